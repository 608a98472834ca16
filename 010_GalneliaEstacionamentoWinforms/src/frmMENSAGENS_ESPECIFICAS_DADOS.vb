Imports Galnelia.Comum

''' <summary>
''' Edits one specific message: the person it is for, its text, its popup text and the equipment
''' that shows it. Load fills the equipment list with only the models whose type
''' EnviaMensagemEspecifica accepts. CarregarDados then loads a stored message into the fields and
''' checks its equipment, so it needs that list already bound. Two ids hold the form's state:
''' xID_MENSAGEM chooses insert or update in Concluir, and xID_PESSOA is the person sent with the
''' message. Concluir shows a warning for each failed result; on success it refreshes the message
''' list if that window exists, then closes.
''' </summary>
Public Class frmMENSAGENS_ESPECIFICAS_DADOS

    ''' <summary>Set by CarregarDados; while it is 0, Concluir inserts instead of updating.</summary>
    Private xID_MENSAGEM As Integer
    ''' <summary>
    ''' Stays 0 until InformaPessoa finds the person. Picking an id with no row in pessoas keeps the
    ''' person chosen before.
    ''' </summary>
    Private xID_PESSOA As Integer

    Public Sub CarregarDados(ByVal xID As Integer)
        Dim dados As New MensagensEspecificas.stuMensagemEspecifica

        ' A message that is not found leaves every field as it was and xID_MENSAGEM at 0, so the
        ' form keeps inserting.
        If Not New MensagensEspecificas(DLLSessao).LocalizarMensagem(xID, dados) Then Exit Sub

        xID_MENSAGEM = xID
        InformaPessoa(dados.PessoaID)
        txtMENSAGEM.Text = dados.Mensagem
        txtMENSAGEM_POPUP.Text = dados.MensagemPopup
        For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
            ' Each item is a DataRowView of the table bound in Load, and it is checked when its id
            ' is in the message's list. Equipment that the Load filter left out has no item to
            ' check, so the next save sends only listed equipment.
            lstEQUIPAMENTOS.SetItemChecked(i, dados.Equipamentos.Contains(CInt(CType(lstEQUIPAMENTOS.Items(i), DataRowView)("id"))))
        Next

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        ' The edit right is checked only here: Concluir is disabled when the user has the Alterar
        ' restriction on this screen. A new message keeps the button's initial state.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.MENSAGENS_ESPECIFICAS, RestricoesCadastros.TiposAcao.Alterar)
    End Sub

    Private Sub InformaPessoa(ByVal pessoaID As Integer)
        Dim consultas As New Consultas(DLLSessao)
        ' The id goes in as an integer parameter. When no row comes back, neither the id nor the
        ' name shown changes.
        consultas.PreparaSelectComando("select nome from pessoas where id = @id")
        consultas.Insere_Parametro("@id", pessoaID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Exit Sub
            xID_PESSOA = pessoaID
            txtPESSOA.Text = dt.Rows(0)("nome").ToString
        End Using
    End Sub

    Private Sub frmMENSAGENS_ESPECIFICAS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmMENSAGENS_ESPECIFICAS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipMensagensEspecificas_Dados)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Mensagens Específicas")
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' Only the equipment models that show these messages are offered; none checked is all of them.
        Dim disponiveis As New ListaEquipamentosDisponiveis(DLLSessao)
        ' Select() returns an array of the rows, so rows can be deleted inside the loop.
        ' AcceptChanges then removes them for good, so the list binds only the models that were
        ' kept.
        Dim equipamentos As DataTable = New Consultas(DLLSessao).RetornaTabela("select id, descricao, tipo from equipamentos order by descricao")
        For Each linha As DataRow In equipamentos.Select()
            If Not disponiveis.EnviaMensagemEspecifica(CInt(linha("tipo"))) Then linha.Delete()
        Next
        equipamentos.AcceptChanges()
        lstEQUIPAMENTOS.DataSource = equipamentos
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"
    End Sub

    Private Sub btnPESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPESSOA.Click
        ' A result of 0 is taken as no pick and leaves the current person in place.
        Dim pessoaID As Integer = AbrePessoasProcura(0)
        If pessoaID <> 0 Then InformaPessoa(pessoaID)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim mensagens As New MensagensEspecificas(DLLSessao)
        ' Data takes the current time on every save, edits included. The equipment list starts
        ' empty, so only checked items go in.
        Dim dados As New MensagensEspecificas.stuMensagemEspecifica With {.PessoaID = xID_PESSOA, .Data = Now, .Mensagem = txtMENSAGEM.Text,
                                                                         .MensagemPopup = txtMENSAGEM_POPUP.Text, .Equipamentos = New List(Of Integer)}
        For Each item As DataRowView In lstEQUIPAMENTOS.CheckedItems
            dados.Equipamentos.Add(CInt(item("id")))
        Next

        Dim resultado As MensagensEspecificas.ResultadoGravacaoMensagem
        ' xID_MENSAGEM stays 0 unless CarregarDados found a message, so the choice between insert
        ' and update rests on it alone.
        If xID_MENSAGEM = 0 Then
            resultado = mensagens.IncluirMensagem(dados)
        Else
            resultado = mensagens.AlterarMensagem(xID_MENSAGEM, dados)
        End If

        ' Each failure shows its warning and keeps the form open, with focus on the field
        ' concerned where there is one. Any other result counts as saved.
        Select Case resultado
            Case MensagensEspecificas.ResultadoGravacaoMensagem.PessoaNaoEncontrada
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Pessoa"), MsgBoxStyle.Exclamation)
                btnPESSOA.Focus()
            Case MensagensEspecificas.ResultadoGravacaoMensagem.MensagemVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Mensagem"), MsgBoxStyle.Exclamation)
                txtMENSAGEM.Focus()
            Case MensagensEspecificas.ResultadoGravacaoMensagem.MensagemCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Mensagem") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtMENSAGEM.Focus()
            Case MensagensEspecificas.ResultadoGravacaoMensagem.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case MensagensEspecificas.ResultadoGravacaoMensagem.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' The list form is refreshed only if its window has already been created.
                If frmMENSAGENS_ESPECIFICAS.IsHandleCreated Then frmMENSAGENS_ESPECIFICAS.AtualizarGrade()
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("mensagensespecificas.html")
    End Sub

End Class
