Imports Galnelia.Comum

''' <summary>
''' Register screen for classifications. A grid lists them, and one editing panel serves both insert
''' and edit: xID_CLASSIFICACAO decides whether Concluir calls IncluirClassificacao or
''' AlterarClassificacao. Incluir, Alterar and a double-click fill the panel. A successful Concluir
''' clears the panel through btnCANCELAR_Click and reloads the grid. Excluir deletes the selected
''' rows one at a time. RestricoesCadastros gates Incluir and Excluir once on load, and gates
''' Concluir each time a record is loaded for editing.
''' </summary>
Public Class frmCLASSIFICACAO

    ''' <summary>
    ''' Id of the classification in the editing panel; 0 while a new one is typed, so Concluir
    ''' inserts.
    ''' </summary>
    Private xID_CLASSIFICACAO As Integer

    Private Sub frmCLASSIFICACAO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmCLASSIFICACAO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The wait cursor covers both the layout work and the first database read.
        Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, toolTipClassificacao)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Classificações")
        ' Label2 is placed after translation so it follows Label1's final width.
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim restricoes As New RestricoesCadastros(DLLSessao)
        ' These restrictions are read once. Excluir's enabled state also gates the Delete key in
        ' dgvGRADE_KeyDown.
        btnINCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.Incluir)
        btnEXCLUIR.Enabled = Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.Excluir)
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a fresh table, so the previous selection and sort are lost. The quick
    ''' search is then reapplied so the typed text still filters the new rows.
    ''' </summary>
    Public Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)

        dgvGRADE.DataSource = consultas.RetornaTabela("select id, descricao from classificacoes order by descricao")
        ' The id column is hidden but kept; CarregaDados and the delete loop read it through
        ' Cells("id").
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 500

        ' Translation runs after the header text is set, so "Descrição" is the text it translates.
        DLLSessao.TraduzGrid(dgvGRADE)
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    ''' <summary>Loads one classification into the editing panel.</summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Dim dados As New Classificacoes.stuCLASSIF

        ' If the classification is not found, the panel and the current id are left exactly as
        ' they were.
        If Not New Classificacoes(DLLSessao).LocalizarClassificacao(xID, dados) Then Exit Sub

        xID_CLASSIFICACAO = xID
        txtDESCRICAO.Text = dados.Descricao
        chkEXIGIR_SERVICO.Checked = dados.ExigirServicos
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        pnlDADOS.Enabled = True
        ' The panel opens even when the Alterar restriction applies, but Concluir is disabled, so
        ' the data can be viewed and not saved.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.Alterar)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' Resetting the id to 0 makes Concluir insert. Concluir is enabled without a check because
        ' Incluir itself was already gated on load.
        xID_CLASSIFICACAO = 0
        txtDESCRICAO.Text = ""
        chkEXIGIR_SERVICO.Checked = False
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Incluir")
        pnlDADOS.Enabled = True
        btnCONCLUIR.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' CurrentRow is Nothing when the grid has no rows.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' This reads CurrentRow rather than e, which is why btnALTERAR can call this handler
            ' with Nothing arguments.
            CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        xID_CLASSIFICACAO = 0
        txtDESCRICAO.Text = ""
        chkEXIGIR_SERVICO.Checked = False
        ' Only the panel is disabled; Concluir keeps its enabled state until the panel is opened
        ' again.
        pnlDADOS.Enabled = False
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim classificacoes As New Classificacoes(DLLSessao)
        Dim dados As New Classificacoes.stuCLASSIF With {.Descricao = txtDESCRICAO.Text, .ExigirServicos = chkEXIGIR_SERVICO.Checked}
        Dim resultado As Classificacoes.ResultadoGravacaoClassif

        ' Id 0 means the panel holds a new classification.
        If xID_CLASSIFICACAO = 0 Then
            resultado = classificacoes.IncluirClassificacao(dados)
        Else
            resultado = classificacoes.AlterarClassificacao(xID_CLASSIFICACAO, dados)
        End If

        Select Case resultado
            Case Classificacoes.ResultadoGravacaoClassif.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Classificacoes.ResultadoGravacaoClassif.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe uma") & " '" & DLLSessao.TraduzPalavra("Classificação") & "' " & DLLSessao.TraduzPalavra("cadastrada com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Classificacoes.ResultadoGravacaoClassif.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Classificacoes.ResultadoGravacaoClassif.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Classificacoes.ResultadoGravacaoClassif.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' After a save the panel is cleared and the grid reloaded, so the new or changed
                ' row shows up.
                btnCANCELAR_Click(Nothing, Nothing)
                AtualizaGrade()
        End Select
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String

        ' With no selected rows nothing happens beyond the beep. Otherwise the prompt is built
        ' before the password is asked for.
        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            ' A single row is named by its description; several rows get a generic question.
            msg = DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The Exclusao password is checked before the confirmation is shown, so cancelling either
        ' one deletes nothing.
        If Not Testa_Senha(Usuarios.TipoSenha.Exclusao) Then Exit Sub

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' Disabling the button also blocks the Delete key path until the loop ends.
        btnEXCLUIR.Enabled = False

        Dim classificacoes As New Classificacoes(DLLSessao)

        ' Stops at the first refusal; rows deleted before it stay deleted.
        For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
            ' Results other than the three refusals need no case, and the loop moves on to the
            ' next row.
            Select Case classificacoes.ExcluirClassificacao(CInt(linha.Cells("id").Value))
                Case Classificacoes.ResultadoExclusaoClassif.PessoasNaClassificacao
                    MsgBox(DLLSessao.TraduzPalavra("O registro não pode ser excluído pois existem pessoas cadastradas nele"), MsgBoxStyle.Exclamation)
                    Exit For
                Case Classificacoes.ResultadoExclusaoClassif.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
                Case Classificacoes.ResultadoExclusaoClassif.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        ' The grid is reloaded even after a refusal, so rows deleted before it disappear from the
        ' list.
        AtualizaGrade()
        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key goes through the same handler and is ignored while Excluir is restricted
        ' or busy.
        If btnEXCLUIR.Enabled AndAlso e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        ' This reruns only the filter on the rows already loaded; the database is not queried
        ' again.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("classificacoes.html")
    End Sub

End Class
