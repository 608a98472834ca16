' Shows return occurrences in a grid where the user can add, edit, delete and quick-filter them.
' On load the screen is translated and the add and delete buttons are enabled from the user's
' registration restrictions. The table is then loaded from OcorrenciasRetorno and the grid columns
' are adjusted. Editing hands the selected id to frmOCORRENCIAS_RETORNO_DADOS before opening it.
' Deletion calls the backend row by row and drops each success from the cached table. The Enter
' and Delete keys and double-click reach the same routines as the buttons.
Imports System.Text
Imports Galnelia.Comum
Public Class frmOCORRENCIAS_RETORNO

    Private _retorno As OcorrenciasRetorno = New OcorrenciasRetorno(DLLSessao)
    ''' <summary>
    ''' Table bound to the grid; successful deletions remove rows here directly, so the grid updates
    ''' without reloading.
    ''' </summary>
    Private _tabelaRetornos As DataTable

    Public Sub AtualizarGrade()
        _tabelaRetornos = _retorno.ListarRetornos()
        ' Rows.Find in Excluir needs this primary key on id; without it DataTable.Find throws.
        _tabelaRetornos.PrimaryKey = {_tabelaRetornos.Columns("id")}

        dgvGRADE.DataSource = _tabelaRetornos
    End Sub

    Private Sub AjustarTela()
        Dim restricoes = New RestricoesCadastros(DLLSessao)

        DLLSessao.TraduzTela(Me, ToolTipRetorno)

        Me.Text &= " " & DLLSessao.TraduzPalavra("Ocorrências de Retorno")
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Computed after TraduzTela, so it uses the label's current width: the action label starts
        ' 8 pixels past the occurrences label's right edge.
        lblACAO.Left = lblOCORRENCIAS.Left + lblOCORRENCIAS.Width + 8

        ' Each button is enabled only when no restriction is found for this user, this screen and
        ' that action.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.OcorrenciasRetorno, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.OcorrenciasRetorno, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    Private Sub AjustarGrade()
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
    End Sub

    Private Sub Incluir()
        Abre_Form(frmOCORRENCIAS_RETORNO_DADOS)
    End Sub

    Private Sub Alterar()
        If (Not VerificarRegistroSelecionado()) Then
            Return
        End If

        ' Only the first selected row is edited, even when several are selected.
        Dim id = Convert.ToInt32(dgvGRADE.SelectedRows(0).Cells("id").Value)
        ' The data form is loaded with the record before it is opened.
        frmOCORRENCIAS_RETORNO_DADOS.ListarOcorrenciasRetornoItens(id)
        Abre_Form(frmOCORRENCIAS_RETORNO_DADOS)
    End Sub

    Private Sub Excluir()
        ' Checking Enabled keeps the Delete key from going around the restriction applied in
        ' AjustarTela.
        If (Not VerificarRegistroSelecionado() OrElse Not btnEXCLUIR.Enabled) Then
            Return
        End If

        Dim msg As String

        If (dgvGRADE.SelectedRows.Count > 1) Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir os registros selecionados?")
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir o registro selecionado?")
        End If

        If (MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
            ' Rows are deleted one at a time. With three selected and the second returning
            ' RegistroEmUso, the first is removed, a message appears and the third is left
            ' untouched.
            For Each row As DataGridViewRow In dgvGRADE.SelectedRows
                Dim resultado = _retorno.Excluir(CInt(row.Cells("id").Value))

                If (resultado <> OcorrenciasRetorno.ResultadoExclusaoOcorrencia.OK) Then
                    TratarResultadoExclusao(resultado)
                    Exit For
                Else
                    ' Find relies on the id primary key set in AtualizarGrade.
                    _tabelaRetornos.Rows.Remove(_tabelaRetornos.Rows.Find(row.Cells("id").Value))
                End If
            Next
        End If
    End Sub

    Private Sub AplicarFiltro()
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Function VerificarRegistroSelecionado() As Boolean
        If (dgvGRADE.SelectedRows.Count = 0) Then
            Return False
        End If

        Return True
    End Function

    Private Sub TratarResultadoExclusao(resultado As OcorrenciasRetorno.ResultadoExclusaoOcorrencia)
        Dim msg As New StringBuilder

        ' Any other non-OK result shows no message here but still ends the deletion loop.
        Select Case resultado
            Case OcorrenciasRetorno.ResultadoExclusaoOcorrencia.NaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case OcorrenciasRetorno.ResultadoExclusaoOcorrencia.RegistroEmUso
                msg.Append(DLLSessao.TraduzPalavra("Não foi possível excluir esta"))
                msg.Append(" ")
                msg.Append(DLLSessao.TraduzPalavra("Ocorrência de Retorno"))
                msg.Append(" ")
                ' Fragments placed mid-sentence are lowercased so the joined message reads as one
                ' sentence.
                msg.Append(DLLSessao.TraduzPalavra("pois existem registros em").ToLower)
                msg.Append(" ")
                msg.Append(DLLSessao.TraduzPalavra("Layouts de Retornos de Boletos"))
                msg.Append(" ")
                msg.Append(DLLSessao.TraduzPalavra("associados a ela").ToLower)
                MsgBox(msg.ToString, MsgBoxStyle.Exclamation)
        End Select
    End Sub

    'EVENTOS
    Private Sub frmOCORRENCIAS_RETORNO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        ' AjustarGrade must follow AtualizarGrade, because the id and nome columns exist only once
        ' the table is bound.
        AtualizarGrade()
        AjustarGrade()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Alterar()
            Case Keys.Delete
                Excluir()
        End Select
    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        Incluir()
    End Sub

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        Alterar()
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        Excluir()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicarFiltro()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        Alterar()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("ocorrencias_retorno")
    End Sub

End Class
