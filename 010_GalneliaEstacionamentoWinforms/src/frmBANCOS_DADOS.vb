Imports Galnelia.Comum

Public Class frmBANCOS_DADOS

    ''' <summary>Set by CarregaDados; while it is 0, Concluir inserts instead of updating.</summary>
    Private xID_BANCO As Integer

    ''' <summary>
    ''' If no bank has this id, the method returns early and xID_BANCO keeps its previous value.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Dim consultas As New Consultas(DLLSessao)

        ' Bancos has no lookup of one bank, so the row is read here, as the list reads its rows.
        consultas.PreparaSelectComando("select descricao, numero from bancos where id = @id")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)

        Using dt As DataTable = consultas.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Exit Sub

            xID_BANCO = xID
            txtDESCRICAO.Text = dt.Rows(0)("descricao").ToString
            txtNUMERO.Text = dt.Rows(0)("numero").ToString
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        ' This is checked only when editing. Concluir is disabled if the user is barred from
        ' changing banks, while a new bank is not checked here.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Bancos, RestricoesCadastros.TiposAcao.Alterar)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub frmBANCOS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmBANCOS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTip1)
        ' The translated word "Bancos" is appended to the designer title.
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Bancos")
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub txtNUMERO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNUMERO.KeyPress
        ' Only digits and control keys such as Backspace pass. Because Ctrl+V is a control key,
        ' pasted text is not filtered here.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' The password check comes before anything is built or written.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim bancos As New Bancos(DLLSessao)
        ' Val reads leading digits: "0341" gives 341, "12a" gives 12 and "" gives 0. A number
        ' beyond Integer's range makes CInt throw OverflowException.
        Dim dados As New Bancos.stuBANCO With {.Descricao = txtDESCRICAO.Text, .Numero = CInt(Val(txtNUMERO.Text))}
        Dim resultado As Bancos.ResultadoGravacaoBanco

        If xID_BANCO = 0 Then
            resultado = bancos.IncluirBanco(dados)
        Else
            resultado = bancos.AlterarBanco(xID_BANCO, dados)
        End If

        ' Any result not listed below falls to Case Else and counts as saved: the list is
        ' refreshed and the form closes.
        Select Case resultado
            Case Bancos.ResultadoGravacaoBanco.SemDescricao
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Bancos.ResultadoGravacaoBanco.CaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Bancos.ResultadoGravacaoBanco.DescricaoJaCadastrada
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Banco") & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Bancos.ResultadoGravacaoBanco.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Bancos.ResultadoGravacaoBanco.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' The list is refreshed only if its form has been created.
                If frmBANCOS.IsHandleCreated Then frmBANCOS.AtualizaGrade()
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' This opens the help page for this screen.
        DLLSessao.AbrirAjudaEspecifica("bancos.html")
    End Sub

End Class
