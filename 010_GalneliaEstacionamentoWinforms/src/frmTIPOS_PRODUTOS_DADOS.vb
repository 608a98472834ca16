''' <summary>
''' Edits or creates one product type's description. CarregaDados loads an existing record and
''' remembers its id, then enables the save button only if the user has no restriction on altering
''' product types. The save button asks for the tables password, then inserts when no id was loaded
''' or updates otherwise. It shows a translated message for each failure result, and on success
''' refreshes the list form's grid and closes.
''' </summary>
Public Class frmTIPOS_PRODUTOS_DADOS

	''' <summary>
	''' Zero means a new record. Only a successful lookup in CarregaDados sets it, and the save
	''' handler reads it to choose between insert and update.
	''' </summary>
	Dim xID_TIPO_PRODUTO As Integer = 0

	Public Sub CarregaDados(ByVal xID As Integer)

		Cursor.Current = Cursors.WaitCursor

		Dim xTipos As New Estacionamento.TiposProdutos(DLLSessao)
		Dim xTipoProduto As New Estacionamento.TiposProdutos.stuTIPO_PRODUTO

		' If the lookup fails, the field keeps its prior value and the text box stays unchanged,
		' so a fresh form would still save as an insert.
		If xTipos.LocalizarTipoProduto(xID, xTipoProduto) Then

			xID_TIPO_PRODUTO = xID

			txtDESCRICAO.Text = xTipoProduto.Descricao

			lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar", False, False)

			txtDESCRICAO.Focus()

		End If

		Dim restricoesCadastros As New Comum.RestricoesCadastros(DLLSessao)
		' This check runs whether or not the lookup succeeded, and only here, so a form shown
		' without calling CarregaDados leaves the button in its designer state.
		btnCONCLUIR.Enabled = Not restricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TiposProdutos, Comum.RestricoesCadastros.TiposAcao.Alterar)

		Cursor.Current = Cursors.Default

	End Sub

	Private Sub frmTIPOS_PRODUTOS_DADOS_FormClosed(ByVal sender As Object, _
												   ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		GC.Collect()

	End Sub

	Private Sub frmTIPOS_PRODUTOS_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

		AjustaTela()

	End Sub

	Private Sub AjustaTela()

		Me.Top = 30
		Me.Left = 110

		DLLSessao.TraduzTela(Me, ToolTipTiposProdutos, False, False)

		Me.Text &= " " & DLLSessao.TraduzPalavra("Tipos de Produtos", False, False)

		' This runs after translation so the status label follows Label1's translated width plus
		' an 8-pixel gap.
		lblSTATUS.Left = Label1.Left + Label1.Width + 8

	End Sub

	Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click

		Me.Close()

	End Sub

	Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

		' A failed password check returns before anything is written, leaving the form open.
		If Not Testa_Senha(Comum.Usuarios.TipoSenha.Tabelas) Then
			Exit Sub
		End If

		Dim xTipos As New Estacionamento.TiposProdutos(DLLSessao)
		Dim xTipoProduto As New Estacionamento.TiposProdutos.stuTIPO_PRODUTO
		Dim xRetorno As Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto

		xTipoProduto.Descricao = txtDESCRICAO.Text

		If xID_TIPO_PRODUTO = 0 Then
			xRetorno = xTipos.IncluirTipoProduto(xTipoProduto)
		Else
			xRetorno = xTipos.AlterarTipoProduto(xID_TIPO_PRODUTO, xTipoProduto)
		End If

		' Validation failures return focus to the description for correction. The not-found
		' results only show a message. Only OK closes the form.
		Select Case xRetorno

			Case Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoCaracteresInvalidos
				MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Descrição", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
				txtDESCRICAO.Focus()

			Case Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoJaExiste
				MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo de Produto", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição", False, False), MsgBoxStyle.Exclamation)
				txtDESCRICAO.Focus()

			Case Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoVazia
				MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Descrição", False, False), MsgBoxStyle.Exclamation)
				txtDESCRICAO.Focus()

			Case Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
				MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)

			Case Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto.UsuarioNaoEncontrado
				MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)

			Case Estacionamento.TiposProdutos.ResultadoGravacaoTipoProduto.OK
				' The grid is refreshed before closing so the saved description appears in the
				' list.
				frmTIPOS_PRODUTOS.AtualizaGrade()
				Close()

		End Select

	End Sub

End Class
