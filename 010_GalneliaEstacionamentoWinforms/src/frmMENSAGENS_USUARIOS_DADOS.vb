' Composes a message to one or more users, either from scratch or as a reply when InformaID sets a
' message ID before the form loads. On load, the form fills a checked list with users and, in
' reply mode, finds the original message, checks its sender in the list and prefixes the subject.
' The search button opens a recipient panel. That panel's close button writes the checked users'
' names into the destination box. The finish button saves one message per checked user and shows a
' warning chosen by the last save result.
Imports Galnelia.Comum

Public Class frmMENSAGENS_USUARIOS_DADOS

    ''' <summary>
    ''' Zero means a new message. Any other value is the ID of the message being answered, and it is
    ''' read only by CarregaDados during Load.
    ''' </summary>
    Private xID As Integer = 0

    ' BIBLIOTECAS VISUAIS
    Private Sub frmMENSAGENS_USUARIOS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' EncheCombos must run before CarregaDados, because CarregaDados searches the list items
        ' for the original sender.
        AjustaTela()

        EncheCombos()

        CarregaDados()
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_DADOS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.BringToFront()
    End Sub

    Private Sub AjustaTela()
        DLLSessao.TraduzTela(Me, ToolTipMensagens_Usuarios_Dados, False, False)

        ' The panel is placed here and then re-centered by CentralizaObjeto after the form's own
        ' position is settled.
        pnlUSUARIOS.Location = New Point(276, 10)

        ' A form with no parent is centered on the screen. One hosted inside a parent sits at a
        ' fixed offset of 20,20.
        If (Me.Parent Is Nothing) Then
            Me.CenterToScreen()
        Else
            Me.Location = New Point(20, 20)
        End If

        CentralizaObjeto(pnlUSUARIOS, Me)
    End Sub

    Private Sub CarregaDados()
        If xID = 0 Then
            Exit Sub
        End If

        Dim UsuarioMensagens As New Galnelia.Comum.UsuariosMensagens(DLLSessao)
        Dim dado As New UsuariosMensagens.stUsuarioMensagem

        If Not UsuarioMensagens.LocalizarMensagem(xID, dado) Then
            Exit Sub
        End If

        ' Linear scan for the sender's ID, for example sender 5 at index 2 gets that item checked
        ' and its name shown. If the sender is not in the list (ID 1 or below, or the current
        ' user), nothing is checked and the destination stays empty.
        For index = 0 To lstUSUARIOS.Items.Count - 1
            Dim row As DataRowView = lstUSUARIOS.Items(index)

            If CInt(row.Item("id")) = dado.RemetenteID Then
                txtDESTINO.Text = row.Item("nome").ToString
                lstUSUARIOS.SetItemChecked(index, True)
                Exit For
            End If
        Next

        ' The prefix is added every time, so replying to "RE: Hi" gives "RE: RE: Hi".
        txtASSUNTO.Text = "RE: " & dado.Assunto
        txtTEXTO.Focus()
    End Sub

    Private Sub EncheCombos()
        Dim objConsultas As New Comum.Consultas(DLLSessao)

        ' The query leaves out IDs 0 and 1 and the logged-in user, and sorts by name. The ID is
        ' concatenated as a number from the session.
        lstUSUARIOS.DataSource = objConsultas.RetornaTabela("select id, nome from usuarios where id > 1 and id <> " & DLLSessao.DadosUsuario.ID.ToString & " order by nome", 0, False)
        lstUSUARIOS.DisplayMember = "nome"
        lstUSUARIOS.ValueMember = "id"
    End Sub
    'END

    Public Sub InformaID(ByVal ID As Integer)
        xID = ID
    End Sub

    'BOTÕES
    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnPROCURA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURA.Click
        pnlUSUARIOS.Visible = True
    End Sub

    Private Sub btnUSU_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUSU_FECHAR.Click
        Dim LeituraUsuarios As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim Nomes As New System.Text.StringBuilder

        ' Names are fetched by ID through RetornaNome rather than taken from the list text, and
        ' joined as "Ana; Bruno".
        For Each row As DataRowView In lstUSUARIOS.CheckedItems
            If Nomes.Length > 0 Then
                Nomes.Append("; ")
            End If

            Nomes.Append(LeituraUsuarios.RetornaNome(CInt(row.Item("id"))))
        Next

        txtDESTINO.Text = Nomes.ToString

        pnlUSUARIOS.Visible = False
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        Dim dado As UsuariosMensagens.stUsuarioMensagem
        Dim UsuariosMensagens As New Galnelia.Comum.UsuariosMensagens(DLLSessao)
        Dim res As UsuariosMensagens.ResultadoGravacaoMensagem = 0

        ' The checked items, not the destination text, decide who receives the message.
        If lstUSUARIOS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o destinatário da mensagem", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        For Each row As DataRowView In lstUSUARIOS.CheckedItems
            ' Each recipient gets a fresh record with the same sender, subject and text, the
            ' current time and the unread state.
            dado = New UsuariosMensagens.stUsuarioMensagem

            dado.RemetenteID = DLLSessao.DadosUsuario.ID
            dado.DestinoID = CInt(row.Item("id"))
            dado.Data = Now
            dado.Assunto = txtASSUNTO.Text
            dado.Texto = txtTEXTO.Text
            dado.Lido = False

            res = UsuariosMensagens.IncluirMensagem(dado)

            ' The loop stops at the first non-zero result. Messages already written for earlier
            ' recipients are not undone here.
            If res <> 0 Then
                Exit For
            End If

            dado = Nothing
        Next

        ' Only the final result is examined. The form closes only on GravadoComSucesso, and the
        ' missing-sender case moves focus nowhere.
        Select Case res
            Case UsuariosMensagens.ResultadoGravacaoMensagem.AssuntoComCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("assunto", False, False) & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False), MsgBoxStyle.Exclamation)
                txtASSUNTO.Focus()

            Case UsuariosMensagens.ResultadoGravacaoMensagem.AssuntoNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("assunto", False, False), MsgBoxStyle.Exclamation)
                txtASSUNTO.Focus()

            Case UsuariosMensagens.ResultadoGravacaoMensagem.DestinatarioNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o", False, False) & " " & DLLSessao.TraduzPalavra("destinatário", False, False) & " " & DLLSessao.TraduzPalavra("da", False, False) & " " & DLLSessao.TraduzPalavra("mensagem", False, False), MsgBoxStyle.Exclamation)
                txtDESTINO.Focus()

            Case UsuariosMensagens.ResultadoGravacaoMensagem.RemetenteNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o", False, False) & " " & DLLSessao.TraduzPalavra("remetente", False, False) & " " & DLLSessao.TraduzPalavra("da", False, False) & " " & DLLSessao.TraduzPalavra("mensagem", False, False), MsgBoxStyle.Exclamation)

            Case UsuariosMensagens.ResultadoGravacaoMensagem.TextoComCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("texto", False, False) & " " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False), MsgBoxStyle.Exclamation)
                txtTEXTO.Focus()

            Case UsuariosMensagens.ResultadoGravacaoMensagem.TextoNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("texto", False, False), MsgBoxStyle.Exclamation)
                txtTEXTO.Focus()

            Case UsuariosMensagens.ResultadoGravacaoMensagem.GravadoComSucesso
                Me.Close()

        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' Opens the help page for messages through the session object.
        DLLSessao.AbrirAjudaEspecifica("mensagens.html")
    End Sub
    'END

End Class
