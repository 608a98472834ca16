' Lists the banks from the bancos table in a grid sorted by description, narrows the grid with a
' quick-search box, and opens a detail form to add or edit a bank. On load the screen is
' positioned and translated, the add and delete buttons are enabled from the current user's
' registration restrictions, and then the grid is filled. A deletion first asks for a password and
' a confirmation. It then removes each selected row through Bancos, stops at the first failure it
' reports, and reloads the grid. AtualizaGrade is public and reapplies the current quick-search
' text every time it refreshes.
#Region " imports "

Imports System.Text
Imports Galnelia.Comum

#End Region

Public Class frmBANCOS

#Region " Form "

    Private Sub frmBANCOS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmBANCOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10
        modPRINCIPAL.DLLSessao.TraduzTela(Me, ToolTip1)
        Me.Text = Me.Text & " " & modPRINCIPAL.DLLSessao.TraduzPalavra("Bancos")
        ' This runs after TraduzTela, so Label2 is placed 8 pixels right of Label1 using Label1's
        ' width after its text may have been translated.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = modPRINCIPAL.DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim restricao As New RestricoesCadastros(modPRINCIPAL.DLLSessao)
        ' A True result from VerificaRestricaoCadastro means the action is restricted for this
        ' user, so the button is disabled.
        Me.btnINCLUIR.Enabled = Not restricao.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Bancos, RestricoesCadastros.TiposAcao.Incluir)
        Me.btnEXCLUIR.Enabled = Not restricao.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Bancos, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

#End Region

#Region " GRADE "

    Public Sub AtualizaGrade()
        Dim consulta As New Consultas(modPRINCIPAL.DLLSessao)
        Dim sql As New StringBuilder

        sql.Append("select id, descricao ")
        sql.Append("from bancos ")
        sql.Append("order by descricao")

        ' The column names id and descricao returned by this query are the keys used by every
        ' Columns(...) and Cells(...) lookup in the form, so renaming them in the SQL breaks those
        ' lookups.
        dgvGRADE.DataSource = consulta.RetornaTabela(sql.ToString)

        ' The id column is hidden from the user but is still read from Cells("id") to open or
        ' delete a record.
        dgvGRADE.Columns("id").Visible = False

        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 500

        modPRINCIPAL.DLLSessao.TraduzGrid(dgvGRADE)

        ' Reapplying the filter keeps the quick-search text in effect after each reload, for
        ' example after a deletion.
        AplicaFiltro()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' btnALTERAR also calls this handler with Nothing arguments, so the check uses CurrentRow
        ' rather than the event data.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' The form is opened first and the record is loaded into it by id afterwards. Adding a
        ' bank opens the same form without calling CarregaDados.
        modPRINCIPAL.Abre_Form(frmBANCOS_DADOS)
        frmBANCOS_DADOS.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim texto As String = ""

        ' With one selected row, the question names that row's description. With several rows, a
        ' generic question is used.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub

        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            texto = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir") + " '" + dgvGRADE.SelectedRows.Item(0).Cells("descricao").Value.ToString + "' ?"

        Else
            texto = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password check comes before the confirmation, and a failed check exits without any
        ' further message here.
        If Not modPRINCIPAL.Testa_Senha(Usuarios.TipoSenha.Exclusao) Then
            Exit Sub
        End If

        If MessageBox.Show(texto, modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The button is disabled while rows are being deleted. dgvGRADE_KeyDown checks this flag,
        ' so the Delete key cannot start a second deletion meanwhile.
        btnEXCLUIR.Enabled = False
        Dim objBancos As New Bancos(modPRINCIPAL.DLLSessao)

        For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
            ' Results not listed here let the loop continue. Each listed failure shows a message
            ' and exits the loop, so rows already deleted stay deleted and later rows are not
            ' touched. For example, with three selected rows where the second has cheques, the
            ' first is deleted, the loop stops at the second, and the third remains.
            Select Case objBancos.ExcluirBanco(CInt(linha.Cells("id").Value))
                Case Bancos.ResultadoExclusaoBanco.FalhaCampoBancoChequeUtilizado
                    modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir este") + " '" + modPRINCIPAL.DLLSessao.TraduzPalavra("Banco") + "' " + modPRINCIPAL.DLLSessao.TraduzPalavra("pois existem") + " '" + modPRINCIPAL.DLLSessao.TraduzPalavra("Cheques") + "' " + modPRINCIPAL.DLLSessao.TraduzPalavra("associadas a ele"), MsgBoxStyle.Exclamation)
                    Exit For

                Case Bancos.ResultadoExclusaoBanco.FalhaClienteBanco
                    modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir este") + " '" + modPRINCIPAL.DLLSessao.TraduzPalavra("Banco") + "' " + modPRINCIPAL.DLLSessao.TraduzPalavra("pois existem") + " '" + modPRINCIPAL.DLLSessao.TraduzPalavra("Contas Correntes") + "' " + modPRINCIPAL.DLLSessao.TraduzPalavra("associadas a ele"), MsgBoxStyle.Exclamation)
                    Exit For

                Case Bancos.ResultadoExclusaoBanco.FalhaCaixaBanco
                    modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir este") + " '" + modPRINCIPAL.DLLSessao.TraduzPalavra("Banco") + "' " + modPRINCIPAL.DLLSessao.TraduzPalavra("pois existem") + " '" + modPRINCIPAL.DLLSessao.TraduzPalavra("Pessoas") + "' " + modPRINCIPAL.DLLSessao.TraduzPalavra("associadas a ele"), MsgBoxStyle.Exclamation)
                    Exit For

                Case Bancos.ResultadoExclusaoBanco.RegistroNaoEncontrado
                    modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For

                Case Bancos.ResultadoExclusaoBanco.UsuarioNaoEncontrado
                    modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        ' The grid is reloaded whatever the outcome, so it shows only the rows that were actually
        ' removed.
        AtualizaGrade()
        btnEXCLUIR.Enabled = True

        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region " BOTÕES "

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        modPRINCIPAL.Abre_Form(frmBANCOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Passing Nothing is acceptable because the double-click handler reads only
        ' dgvGRADE.CurrentRow.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key follows the same rule as the delete button, including both the user
        ' restriction and the temporary disable during a deletion.
        If Not btnEXCLUIR.Enabled Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

#End Region

#Region " PESQUISA RÁPIDA "

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

#End Region

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("bancos.html")
    End Sub

End Class
