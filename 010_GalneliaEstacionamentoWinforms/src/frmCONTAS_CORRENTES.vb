' Lists the current accounts from the contas_correntes table in a grid and lets the user filter
' them, open one for editing, add a new one or delete the selected rows. On load, AjustaTela
' translates the screen and enables Incluir and Excluir from the user's restrictions before
' AtualizaGrade fills the grid. AtualizaGrade always ends by reapplying the quick search filter,
' so every reload keeps the current search. Editing and adding both go through
' frmCONTAS_CORRENTES_DADOS. The Alterar button and the Delete key reuse the grid and Excluir
' handlers, passing Nothing for both arguments.
Imports Galnelia.Comum

Public Class frmCONTAS_CORRENTES

    Private Sub frmCONTAS_CORRENTES_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        System.GC.Collect()

    End Sub

    ''' <summary>
    ''' The wait cursor covers both steps. AjustaTela runs first, so translation and permissions are
    ''' set before the grid is bound and filtered.
    ''' </summary>
    Private Sub frmCONTAS_CORRENTES_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        AjustaTela()
        AtualizaGrade()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub AjustaTela()

        Me.Top = 10
        Me.Left = 10

        modPRINCIPAL.DLLSessao.TraduzTela(Me, ToolTip1)
        Me.Text &= " " & modPRINCIPAL.DLLSessao.TraduzPalavra("Contas Correntes")

        ' This runs after TraduzTela, so Label2 is placed 8 pixels past Label1's width as it
        ' stands after translation.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = modPRINCIPAL.DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim autorizacao As New Comum.RestricoesCadastros(modPRINCIPAL.DLLSessao)
        Dim ContasCorrentes As Comum.RestricoesCadastros.TiposTelasCadastro = Comum.RestricoesCadastros.TiposTelasCadastro.ContasCorrentes
        Dim Acoes As Comum.RestricoesCadastros.TiposAcao = Comum.RestricoesCadastros.TiposAcao.Incluir

        ' VerificaRestricaoCadastro returning True means the action is restricted, so each button
        ' is enabled only when the call returns False. Alterar is not checked here.
        btnINCLUIR.Enabled = Not autorizacao.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, ContasCorrentes, Acoes)
        btnEXCLUIR.Enabled = Not autorizacao.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, ContasCorrentes, Galnelia.Comum.RestricoesCadastros.TiposAcao.Excluir)

    End Sub

    Public Sub AtualizaGrade()

        Dim objConsultas As New Consultas(modPRINCIPAL.DLLSessao)

        Dim sSql As New Text.StringBuilder

        sSql.Append("select id, descricao ")
        sSql.Append("from contas_correntes ")
        sSql.Append("order by descricao")

        ' The grid's column names come from the select list. The lookups of "id" and "descricao"
        ' here and in the other handlers depend on those exact aliases.
        dgvGRADE.DataSource = objConsultas.RetornaTabela(sSql.ToString, CInt(modPRINCIPAL.DLLSessao.DadosUsuario.ID))
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("descricao").HeaderText = modPRINCIPAL.DLLSessao.TraduzPalavra("Descrição")
        dgvGRADE.Columns("descricao").Width = 500
        modPRINCIPAL.DLLSessao.TraduzGrid(dgvGRADE)

        ' This reapplies whatever is in the quick search box, so a reload after a deletion still
        ' shows only the filtered rows.
        AplicaFiltro()

    End Sub

    ''' <summary>
    ''' This uses CurrentRow rather than SelectedRows and ignores both arguments, which lets
    ''' btnALTERAR call it with Nothing. The data form is opened first, then loaded with the row's
    ''' id.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            modPRINCIPAL.Abre_Form(frmCONTAS_CORRENTES_DADOS)
            frmCONTAS_CORRENTES_DADOS.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If

    End Sub

    ''' <summary>
    ''' Deletion asks for an administrator password, then a confirmation, then deletes the selected
    ''' rows one at a time.
    ''' </summary>
    Private Sub btnEXCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEXCLUIR.Click

        Dim sMens As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then

            Beep()

        Else

            If dgvGRADE.SelectedRows.Count = 1 Then
                sMens = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
            Else
                sMens = modPRINCIPAL.DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
            End If

            ' The password check comes after the message is built but before the confirmation. A
            ' failed check leaves without deleting anything.
            If Not Testa_Senha(Usuarios.TipoSenha.Administrador) Then Exit Sub

            If MessageBox.Show(sMens, modPRINCIPAL.DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                Cursor.Current = Cursors.WaitCursor

                ' While this button is disabled, dgvGRADE_KeyDown also ignores the Delete key, so
                ' a second deletion cannot start during the loop.
                btnEXCLUIR.Enabled = False

                Dim Contas As New ContasCorrentes(modPRINCIPAL.DLLSessao)

                ' Each row is deleted by its own call. Any result handled below shows a message
                ' and leaves the loop, so later rows are not attempted while earlier deletions
                ' remain. For example, with three rows selected where the second has Contas a
                ' Pagar, the first is deleted, a message appears and the third is left as is.
                ' Results not listed in the Select let the loop continue.
                For Each Row As DataGridViewRow In dgvGRADE.SelectedRows

                    Dim Resultado As ContasCorrentes.ResultadoExclusaoContaCorrente = _
                        Contas.ExcluirContaCorrente(CInt(Row.Cells("id").Value))

                    Select Case Resultado
                        Case ContasCorrentes.ResultadoExclusaoContaCorrente.ContaUtilizadaPeloSistema
                            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir esta") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Conta Corrente") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("pois ela é utilizada internamente pelo sistema"), MsgBoxStyle.Exclamation)
                            Exit For
                        Case ContasCorrentes.ResultadoExclusaoContaCorrente.ExistemContasAPagarAssociadas
                            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir esta") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Conta Corrente") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("pois existem") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Contas a Pagar") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("associadas a ela"), MsgBoxStyle.Exclamation)
                            Exit For
                        Case ContasCorrentes.ResultadoExclusaoContaCorrente.ExistemContasAReceberAssociadas
                            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir esta") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Conta Corrente") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("pois existem") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Contas a Receber") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("associadas a ela"), MsgBoxStyle.Exclamation)
                            Exit For
                        Case ContasCorrentes.ResultadoExclusaoContaCorrente.ExistemUsuariosAssociados
                            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Não é possível excluir esta") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Conta Corrente") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("pois existem") & " '" &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("Usuários") & "' " &
                                   modPRINCIPAL.DLLSessao.TraduzPalavra("associadas a ela"), MsgBoxStyle.Exclamation)
                            Exit For
                        Case ContasCorrentes.ResultadoExclusaoContaCorrente.RegistroNaoEncontrado
                            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                            Exit For
                        Case ContasCorrentes.ResultadoExclusaoContaCorrente.UsuariosNaoEncontrado
                            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                            Exit For
                    End Select

                Next

                ' The grid is reloaded even when the loop stopped early, so rows that were already
                ' deleted disappear from it.
                AtualizaGrade()

                btnEXCLUIR.Enabled = True

                Cursor.Current = Cursors.Default

            End If

        End If

    End Sub

    ''' <summary>
    ''' The form is opened without calling CarregaDados, unlike the edit path, so it receives no
    ''' record id.
    ''' </summary>
    Private Sub btnINCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnINCLUIR.Click

        modPRINCIPAL.Abre_Form(frmCONTAS_CORRENTES_DADOS)

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnALTERAR.Click

        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The Delete key follows the same permission as the button, because Enabled was set from the
    ''' Excluir restriction in AjustaTela.
    ''' </summary>
    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvGRADE.KeyDown

        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa

        AplicaFiltro()

    End Sub

    ''' <summary>
    ''' Filtering is delegated to modPUBLICO with the grid and the raw search text. It is called
    ''' both after every reload and on each Pesquisa event.
    ''' </summary>
    Private Sub AplicaFiltro()

        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHELP.Click

        ' This opens the help page for this screen through the session object.
        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("contascorrentes.html")

    End Sub

End Class
