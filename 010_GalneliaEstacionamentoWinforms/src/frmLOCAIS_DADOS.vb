' Adds or edits one Locais record through the Locais business class. CarregaDados, called with an
' ID, loads an existing record, remembers its ID in xID_LOCAL and sets the save button from the
' user's save restriction. btnCONCLUIR then uses xID_LOCAL to choose between insert and update,
' and turns the result code into a translated message or a refresh of frmLOCAIS. If CarregaDados
' is not called, or finds nothing, the ID stays 0 and saving inserts a new record.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Public Class frmLOCAIS_DADOS

    ''' <summary>
    ''' Zero means a new record; it is set only when CarregaDados finds the record.
    ''' </summary>
    Dim xID_LOCAL As Integer = 0

    Public Sub CarregaDados(ByVal xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim bllLocais As New Locais(DLLSessao)
        Dim xDados As New Locais.stuLOCAL

        ' When the lookup fails, the ID, the text box and the button are left as they were, so a
        ' later save inserts.
        If bllLocais.LocalizarLocal(xID, xDados) = True Then

            xID_LOCAL = xID

            txtDESCRICAO.Text = xDados.Descricao

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            txtDESCRICAO.Focus()

            Dim rest As New RestricoesCadastros(DLLSessao)
            ' The button is disabled when VerificaRestricaoCadastro returns True for this user,
            ' this screen and the save action.
            btnCONCLUIR.Enabled = Not rest.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                         RestricoesCadastros.TiposTelasCadastro.LocaisCadastro,
                                                         RestricoesCadastros.TiposAcao.Gravacao)

        End If

        ' The cursor is restored whether or not the record was found.
        Cursor.Current = Cursors.Default


    End Sub


    Private Sub frmLOCAIS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmLOCAIS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
    End Sub
    Private Sub AjustaTela()

        Top = 30
        Left = 110

        'Traduz os controles do form
        DLLSessao.TraduzTela(Me, toolTipLocaisDados)

        Text = Text & " " & DLLSessao.TraduzPalavra("Locais")
        ' This runs after TraduzTela, so the label is placed 8 pixels past Label1's width as it
        ' stands after translation.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' If the enabling password is not confirmed, the click ends without saving.
        If Not Testa_Senha(Usuarios.TipoSenha.Habilitacao) Then Exit Sub

        Dim bllLocais = New Locais(DLLSessao)
        Dim xLocal As New Locais.stuLOCAL

        xLocal.Descricao = txtDESCRICAO.Text

        'Gravando o cadastro
        Dim nResultadoAlteracao As Locais.ResultadoGravacaoLocal
        ' For example, after CarregaDados(5) finds the record, xID_LOCAL is 5 and the record is
        ' updated; left at 0, a new one is inserted.
        If xID_LOCAL = 0 Then
            nResultadoAlteracao = bllLocais.IncluirLocal(xLocal)
        Else
            nResultadoAlteracao = bllLocais.AlterarLocal(xID_LOCAL, xLocal)
        End If
        ' For the description errors, the form stays open and focus returns to the text box. The
        ' not-found results show a message only.
        Select Case nResultadoAlteracao
            Case Locais.ResultadoGravacaoLocal.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") &
                       "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Locais.ResultadoGravacaoLocal.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Local") & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Locais.ResultadoGravacaoLocal.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Locais.ResultadoGravacaoLocal.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)

            Case Locais.ResultadoGravacaoLocal.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)

            Case Locais.ResultadoGravacaoLocal.OK

                ' The list grid is refreshed before this form closes, so it shows the saved
                ' description.
                frmLOCAIS.AtualizaGrade()
                Me.Close()
        End Select

    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("locais.html")
    End Sub
End Class
