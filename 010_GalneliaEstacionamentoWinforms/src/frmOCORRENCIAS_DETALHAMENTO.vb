' Lists occurrence detail records in a grid and lets the user open, add or delete them. On load,
' AjustarTela translates the screen and enables the include and delete buttons from the user's
' restrictions. AtualizarGrade then binds the list, and AjustarGrade formats the columns. Enter
' and double-click edit the selected row through the data form. Delete removes records one by one
' and stops at the first failure.
Imports Galnelia.Comum.modPUBLICO
Imports System.Text

Public Class frmOCORRENCIAS_DETALHAMENTO

  Private _detalhamento As New Galnelia.Comum.OcorrenciasDetalhamento(DLLSessao)
  ''' <summary>
  ''' Shares state with Excluir: deleted rows are removed from this bound table so the grid updates
  ''' without reloading.
  ''' </summary>
  Private _tabelaDetalhamentos As DataTable

  Public Sub AtualizarGrade()
    _tabelaDetalhamentos = _detalhamento.ListarDetalhamentos

    ' The key on "id" is what lets Excluir find a row with Rows.Find.
    _tabelaDetalhamentos.PrimaryKey =
      New DataColumn() {_tabelaDetalhamentos.Columns("id")}

    dgvGRADE.DataSource = _tabelaDetalhamentos
  End Sub

  Private Sub AjustarTela()
    Dim RV As New Galnelia.Comum.RestricoesCadastros(DLLSessao)

    With DLLSessao
      .TraduzTela(Me, ToolTipDetalhamento, False, False)

      Me.Text += (" " & .TraduzPalavra("Detalhamento de Ocorrências", False, False))
      txtPESQUISA_RAPIDA.TextoPadrao = .TraduzPalavra("Pesquisa Rápida", False, False)

      ' Runs after TraduzTela, so it uses the label's translated width and leaves an 8-pixel gap.
      lblACAO.Left = lblOCORRENCIAS.Left + lblOCORRENCIAS.Width + 8

      btnINCLUIR.Enabled =
        Not RV.VerificaRestricaoCadastro(.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.ocorrenciasDetalhamento, Galnelia.Comum.RestricoesCadastros.TiposAcao.Incluir)

      btnEXCLUIR.Enabled =
        Not RV.VerificaRestricaoCadastro(.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.ocorrenciasDetalhamento, Galnelia.Comum.RestricoesCadastros.TiposAcao.Excluir)
    End With
  End Sub

  ''' <summary>
  ''' Must run after AtualizarGrade, because the "id" and "nome" columns exist only once the table
  ''' is bound.
  ''' </summary>
  Private Sub AjustarGrade()
    dgvGRADE.Columns("id").Visible = False
    dgvGRADE.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome", False, False)
  End Sub

  ''' <summary>
  ''' Opens the data form without loading any item, unlike Alterar.
  ''' </summary>
  Private Sub Incluir()
    Abre_Form(frmOCORRENCIAS_DETALHAMENTO_DADOS)
  End Sub

  Private Sub Alterar()
    ' With several rows selected, only the first selected row is edited.
    If Not VerificarRegistroSelecionado() Then Return

    Dim idDetalhamento = Convert.ToInt32(dgvGRADE.SelectedRows(0).Cells("id").Value)

    ' Loads the chosen record into the data form before it is shown.
    frmOCORRENCIAS_DETALHAMENTO_DADOS.ListarDetalhamentoItens(idDetalhamento)
    Abre_Form(frmOCORRENCIAS_DETALHAMENTO_DADOS)
  End Sub

  Private Sub Excluir()
    ' The Enabled check also applies the delete restriction to the Delete key, which does not go
    ' through the button.
    If Not VerificarRegistroSelecionado() OrElse Not btnEXCLUIR.Enabled Then Return

    Dim msg As String

    If dgvGRADE.SelectedRows.Count > 1 Then
      msg = DLLSessao.TraduzPalavra("Deseja excluir os registros selecionados?", False, False)
    Else
      msg = DLLSessao.TraduzPalavra("Deseja excluir o registro selecionado?", False, False)
    End If

    If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo,
                       MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
      Return
    End If

    ' For example, with three rows selected, if the second returns 2, the first is removed, the
    ' message is shown, and the third is left untouched.
    For Each itemGrade As DataGridViewRow In dgvGRADE.SelectedRows
      Dim resultado = _detalhamento.Excluir(CInt(itemGrade.Cells("id").Value))

      If resultado <> 0 Then
        TratarResultadoExclusao(resultado)
        Exit For
      Else
        ' Only records the service deleted, with a result of 0, leave the local table.
        _tabelaDetalhamentos.Rows.Remove(_tabelaDetalhamentos.Rows.Find(itemGrade.Cells("id").Value))
      End If
    Next
  End Sub

  Private Sub AplicarFiltro()
    AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
  End Sub

  Private Function VerificarRegistroSelecionado() As Boolean
    Return dgvGRADE.SelectedRows.Count > 0
  End Function

  Private Sub TratarResultadoExclusao(ByVal resultado As Galnelia.Comum.OcorrenciasDetalhamento.ResultadoExclusaoDetalhamento)
    Dim msg = New StringBuilder

    ' Only results 1 and 2 produce a message; other nonzero values end the loop silently.
    Select Case resultado
      Case 1
        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
      Case 2
        msg.Append(DLLSessao.TraduzPalavra("Não foi possível excluir este", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("Detalhamento de Ocorrências", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("pois existem registros em", False, False).ToLower())
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("Ocorrências de Retorno", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("associados a ele", False, False).ToLower())

        MsgBox(msg.ToString(), MsgBoxStyle.Exclamation)
    End Select
  End Sub

#Region "Controles"

  Private Sub frmDETALHAMENTO_OCORRENCIAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    AjustarTela()
    AtualizarGrade()
    AjustarGrade()
  End Sub

  ''' <summary>
  ''' Enter edits and Delete deletes, the same as the buttons.
  ''' </summary>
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
    DLLSessao.AbrirAjudaEspecifica("ocorrencias_detalhamento.html")
  End Sub

#End Region

End Class
