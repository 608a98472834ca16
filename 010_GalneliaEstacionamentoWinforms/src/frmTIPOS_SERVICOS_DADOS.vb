Imports Galnelia.Comum

''' <summary>
''' Edits one service-type description, either loading an existing row through CarregaDados or
''' starting blank for a new one. Concluir first checks the user's registration password, then
''' inserts when xID_TIPO_SERVICO is 0 or updates otherwise, and shows a translated warning for each
''' rejected result. Any other result refreshes the list form's grid and closes. CarregaDados must
''' run before a save for that save to be an edit.
''' </summary>
Public Class frmTIPOS_SERVICOS_DADOS

    ''' <summary>Set by CarregaDados; while it is 0, Concluir inserts instead of updating.</summary>
    Private xID_TIPO_SERVICO As Integer

    Public Sub CarregaDados(ByVal xID As Integer)
        Dim consultas As New Consultas(DLLSessao)

        ' TiposServicos has no lookup of one type, so the row is read here, as the list reads its rows.
        consultas.PreparaSelectComando("select descricao from tipos_servicos where id = @id")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)

        Using dt As DataTable = consultas.RetornaSelectComando()
            ' With no matching row the method leaves before setting the id, status label or button
            ' state, so the form stays in insert mode.
            If dt.Rows.Count = 0 Then Exit Sub

            xID_TIPO_SERVICO = xID
            txtDESCRICAO.Text = dt.Rows(0)("descricao").ToString
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        ' A True result means the logged-in user is restricted from altering service types, so
        ' Concluir is disabled.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.eTiposServicos, RestricoesCadastros.TiposAcao.Alterar)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub frmTIPOS_SERVICOS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmTIPOS_SERVICOS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, toolTipTiposServicos)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Tipos de Serviços")
        ' Placed after TraduzTela, so it uses Label1's width after translation.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' A failed password check returns with nothing saved and the form still open.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim tipos As New TiposServicos(DLLSessao)
        Dim dados As New TiposServicos.stuTIPO_SERVICO With {.Descricao = txtDESCRICAO.Text}
        Dim resultado As TiposServicos.ResultadoGravacaoTipoServico

        If xID_TIPO_SERVICO = 0 Then
            resultado = tipos.IncluirTipoServico(dados)
        Else
            resultado = tipos.AlterarTipoServico(xID_TIPO_SERVICO, dados)
        End If

        ' Each listed result keeps the form open for correction. EstruturaIncorreta is reported to
        ' the user as a record not found.
        Select Case resultado
            Case TiposServicos.ResultadoGravacaoTipoServico.CampoNaoPreenchido
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case TiposServicos.ResultadoGravacaoTipoServico.CaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case TiposServicos.ResultadoGravacaoTipoServico.CadastroDuplicado
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Tipo de Serviço") & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case TiposServicos.ResultadoGravacaoTipoServico.EstruturaIncorreta
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case TiposServicos.ResultadoGravacaoTipoServico.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' The grid is refreshed only when the list form has a window handle, but this form
                ' closes either way.
                If frmTIPOS_SERVICOS.IsHandleCreated Then frmTIPOS_SERVICOS.AtualizaGrade()
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tiposservicos.html")
    End Sub

End Class
