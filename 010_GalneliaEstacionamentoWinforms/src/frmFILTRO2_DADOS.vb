Imports Galnelia.Comum

''' <summary>
''' Edits one Filtro2 record: its description and the processes run for a person let in or refused.
''' Carrega_dados turns the form into an edit of a stored record, and a successful save refreshes
''' frmFILTRO2's grid and closes the form.
''' </summary>
Public Class frmFILTRO2_DADOS

    ''' <summary>Set by Carrega_dados; while it is 0, Concluir inserts instead of updating.</summary>
    Private xID_FILTRO As Integer

    ''' <summary>
    ''' Must run after Load has bound the process combos, or SelectedValue cannot find the stored
    ''' ids. When LocalizarFiltro2 finds nothing, the id stays 0 and Concluir will insert.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)
        Dim dados As New Filtro2.stuFILTRO2

        If Not New Filtro2(DLLSessao).LocalizarFiltro2(xID, dados) Then Exit Sub

        xID_FILTRO = xID
        txtDESCRICAO.Text = dados.Descricao
        cboPROCESSO_LIBERADO.SelectedValue = dados.ProcessoLiberadoID
        cboPROCESSO_NEGADO.SelectedValue = dados.ProcessoNegadoID
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        ' Saving is disabled when VerificaRestricaoCadastro returns True for this user with the
        ' Departamentos screen and the Alterar action.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Departamentos, RestricoesCadastros.TiposAcao.Alterar)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub frmFILTRO2_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmFILTRO2_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, ToolTipFiltro2_Dados)
        ' The label shows the configured plural name, which is also appended to the title. The "
        ' |" separator follows it, and lblSTATUS is then placed 8 pixels after Label1's width.
        Label1.Text = DLLSessao.LerConfig("Nome_Filtro2_Plural")
        Me.Text &= " " & Label1.Text
        Label1.Text &= " |"
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        EncheCombo(cboPROCESSO_LIBERADO)
        EncheCombo(cboPROCESSO_NEGADO)
    End Sub

    ''' <summary>The processes run when a person of this group is let in or refused; id 0 is none.</summary>
    Private Sub EncheCombo(ByVal combo As ComboBox)
        ' Separate tables for the two combos keep their selections from moving together.
        Dim processos As DataTable = New Consultas(DLLSessao).RetornaTabela("select id, descricao from processos order by descricao")
        Dim nenhum As DataRow = processos.NewRow
        nenhum("id") = 0
        nenhum("descricao") = ""
        ' Id 0 with a blank description heads the list and means no process.
        processos.Rows.InsertAt(nenhum, 0)

        combo.DataSource = processos
        combo.DisplayMember = "descricao"
        combo.ValueMember = "id"
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' Testa_Senha with the Cadastro password type must pass before anything is written.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim filtro As New Filtro2(DLLSessao)
        ' A combo left on the blank row sends 0 as the process id.
        Dim dados As New Filtro2.stuFILTRO2 With {.Descricao = txtDESCRICAO.Text,
                                                  .ProcessoLiberadoID = CInt(cboPROCESSO_LIBERADO.SelectedValue),
                                                  .ProcessoNegadoID = CInt(cboPROCESSO_NEGADO.SelectedValue)}
        Dim resultado As Filtro2.ResultadoGravacaoFiltro2

        ' With no record loaded the id is 0 and a new record is inserted; otherwise the loaded one
        ' is altered.
        If xID_FILTRO = 0 Then
            resultado = filtro.IncluirFiltro2(dados)
        Else
            resultado = filtro.AlterarFiltro2(xID_FILTRO, dados)
        End If

        Select Case resultado
            Case Filtro2.ResultadoGravacaoFiltro2.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Filtro2.ResultadoGravacaoFiltro2.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um registro cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Filtro2.ResultadoGravacaoFiltro2.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Filtro2.ResultadoGravacaoFiltro2.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Filtro2.ResultadoGravacaoFiltro2.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            ' Every result not listed above counts as saved: the grid of frmFILTRO2 is refreshed
            ' when that screen has a window, and this form closes.
            Case Else
                If frmFILTRO2.IsHandleCreated Then frmFILTRO2.Atualiza_Grade()
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("departamentos.html")
    End Sub

End Class
