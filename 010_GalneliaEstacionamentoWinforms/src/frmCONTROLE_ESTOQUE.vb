' Shows a product's stock movements in a grid and lets a supervisor add a manual movement. A
' caller must first hand over the product id, name and owning product form through
' InformarProduto, and only then show the form, because Load reads those values to fill the label,
' the grid and the stock totals. Adding a movement checks the supervisor password and the typed
' quantity, then saves a record through Estoque. After a successful save, the product form's
' current stock and this grid are refreshed. The print button passes the same product id to a
' report form.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Public Class frmCONTROLE_ESTOQUE

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------- D E C L A R A Ç Õ E S   D E   V A R I Á V E I S   E   C O N S T A N T E S -------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Dim produto_id As Integer
    ''' <summary>
    ''' Set only by InformarProduto. The quantity handler calls AtualizaEstoqueAtual on it after a
    ''' successful save, so it must not be Nothing by then.
    ''' </summary>
    Dim form_produto As frmPRODUTOS_DADOS
    ''' <summary>
    ''' Used only to fill lblPRODUTO in AjustaTela.
    ''' </summary>
    Private _nomeProduto As String
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------- P U B L I C   F U N C T I O N S   /   S U B R O U T I N E S -------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub InformarProduto(ID As Integer, Nome As String, Formulario As frmPRODUTOS_DADOS)
        ' produto_id filters the grid query, becomes ProdutoID of each new stock record and is
        ' passed to the report form.
        produto_id = ID
        _nomeProduto = Nome
        form_produto = Formulario
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------- E V E N T O S ----------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub frmCONTROLE_ESTOQUE_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------- P R I V A T E   F U N C T I O N S   /   S U B R O U T I N E S ----------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub AjustaTela()
        ' CentralizaObjeto runs before TraduzTela, and the product name label is filled
        ' afterwards.
        CentralizaObjeto(pnlINCLUIR, Me)
        DLLSessao.TraduzTela(Me, ToolTipControleEstoque)
        lblPRODUTO.Text = _nomeProduto
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from produtos_estoque for the current product, then reloads the product to
    ''' show its minimum and available stock.
    ''' </summary>
    Private Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)
        Dim SQL As New System.Text.StringBuilder
        SQL.Append("select id, data, hora, obs, quantidade ")
        SQL.Append("from produtos_estoque ")
        SQL.Append("where produto_id = ")
        SQL.Append(produto_id)
        ' Sorts by data then hora, so movements saved on the same date appear in the order of
        ' their HH:mm:ss time.
        SQL.Append(" order by data, hora")
        dgvGRADE.DataSource = consultas.RetornaTabela(SQL.ToString)
        ' The id column stays in the data source but is hidden from the user.
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("data").HeaderText = "Data"
        dgvGRADE.Columns("data").Width = 120
        dgvGRADE.Columns("hora").HeaderText = "Hora"
        dgvGRADE.Columns("hora").Width = 100
        dgvGRADE.Columns("obs").HeaderText = "Observações"
        dgvGRADE.Columns("obs").Width = 250
        dgvGRADE.Columns("quantidade").HeaderText = "Quantidade"
        dgvGRADE.Columns("quantidade").Width = 100
        ' Shows quantities with exactly two decimals, so a stored 5 displays as 5.00 in the
        ' current culture's separator.
        dgvGRADE.Columns("quantidade").DefaultCellStyle.Format = "0.00"

        DLLSessao.TraduzGrid(dgvGRADE)

        Dim produtos As New Produtos(DLLSessao)
        Dim produto As New Produtos.stuPRODUTO
        ' When the product lookup fails, both labels keep whatever they showed before.
        If produtos.LocalizarProduto(produto_id, produto) Then
            lblMINIMO.Text = AcertaSeparador(produto.EstoqueMinimo).ToString
            lblDISPONIVEL.Text = AcertaSeparador(produto.EstoqueAtual).ToString
            ' Available stock below the minimum turns red. For example, available 3 with minimum 5
            ' is red, while 5 with 5 is blue because the test is strict.
            If produto.EstoqueAtual < produto.EstoqueMinimo Then
                lblDISPONIVEL.ForeColor = Color.Red
            Else
                lblDISPONIVEL.ForeColor = Color.Blue
            End If
        End If
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '----------------------------------------------------------------- I N C L U I R ----------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' Resets the panel on every opening, so earlier input never carries over. The default
        ' "0,00" is rejected by the OK handler until the user changes it.
        txtQUANTIDADE.Text = "0,00"
        txtOBS.Clear()
        pnlINCLUIR.BringToFront()
        pnlINCLUIR.Visible = True
        txtQUANTIDADE.Focus()
    End Sub

    Private Sub btnINCLUIR_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR_FECHAR.Click
        ' Only hides the panel; the typed values are cleared on the next opening instead.
        pnlINCLUIR.Visible = False
    End Sub

    Private Sub txtQUANTIDADE_LostFocus(sender As Object, e As EventArgs) Handles txtQUANTIDADE.LostFocus
        ' Passes the text through AcertaSeparador when focus leaves, before the length cut below.
        txtQUANTIDADE.Text = AcertaSeparador(txtQUANTIDADE.Text)
        ' Keeps only the leftmost 10 characters to respect MaxLength 10. For example,
        ' "12345678,90" (11 characters) becomes "12345678,9".
        If txtQUANTIDADE.TextLength > 10 Then txtQUANTIDADE.Text = txtQUANTIDADE.Text.Substring(0, 10)
    End Sub

    Private Sub btnINCLUIR_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR_OK.Click
        ' Stops silently when Testa_Senha for Usuarios.TipoSenha.Supervisor returns False, before
        ' any input is checked.
        If Testa_Senha(Usuarios.TipoSenha.Supervisor) = False Then Exit Sub
        ' OrElse keeps CType from running on non-numeric text. Any value that converts to zero,
        ' such as "0,00" under the current culture, is refused; nonzero values of either sign pass
        ' on to IncluirEstoque.
        If Not IsNumeric(txtQUANTIDADE.Text) OrElse CType(txtQUANTIDADE.Text, Double) = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a quantidade corretamente"), MsgBoxStyle.Exclamation)
            txtQUANTIDADE.Focus()
            Exit Sub
        End If

        ' Disabled after validation and re-enabled at the end on every outcome, including caught
        ' exceptions, so the button cannot start a second save while one is running.
        btnINCLUIR_OK.Enabled = False

        Dim estoque As New Estoque(DLLSessao)

        Dim produto_estoque As New Estoque.stuESTOQUE

        ' Date and time come from two separate Now calls. The time is stored as 24-hour text, such
        ' as 14:05:09.
        produto_estoque.Data = Now.Date
        produto_estoque.Hora = Now.ToString("HH:mm:ss")
        produto_estoque.ProdutoID = produto_id
        produto_estoque.OBS = txtOBS.Text
        produto_estoque.Quantidade = CType(txtQUANTIDADE.Text, Double)
        ' Every movement entered here gets the origin
        ' PorEntradaTraloucaProdutoDentroEstacionamento.
        produto_estoque.TipoOrigem = Estoque.TiposDeOrigemEstoque.PorEntradaTraloucaProdutoDentroEstacionamento

        Try
            ' The result code picks either the refresh path or one translated warning. A code not
            ' listed in the cases leaves the panel open with no message.
            Dim result = estoque.IncluirEstoque(produto_estoque)

            Select Case result
                Case Estoque.ResultadoGravacaoEstoque.SemErro
                    ' The product form is refreshed before this grid, and the panel closes only on
                    ' SemErro.
                    form_produto.AtualizaEstoqueAtual()
                    AtualizaGrade()
                    pnlINCLUIR.Visible = False
                Case Estoque.ResultadoGravacaoEstoque.CampoHoraQuantidadeInvalida
                    ' This code is reported to the user as the product's stock turning negative.
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível inserir o registro pois a quantidade em estoque do produto ficará negativa"), MsgBoxStyle.Exclamation)
                Case Estoque.ResultadoGravacaoEstoque.CampoHoraInvalido
                    MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Hora") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos") & vbCr & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
                Case Estoque.ResultadoGravacaoEstoque.CampoHoraVazio
                    MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Hora") & "'", MsgBoxStyle.Exclamation)
                Case Estoque.ResultadoGravacaoEstoque.CampoOBSInvalido
                    MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Observações") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos") & vbCr & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
                    ' Only the observations error moves focus back to its field.
                    txtOBS.Focus()
                Case Estoque.ResultadoGravacaoEstoque.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                Case Estoque.ResultadoGravacaoEstoque.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                Case Estoque.ResultadoGravacaoEstoque.ProdutoNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Produto não encontrado"), MsgBoxStyle.Exclamation)
            End Select
        Catch ex As Exception
            ' Any exception from the save or refresh is shown and logged through GravaErro, and
            ' the panel stays open.
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro inesperado") & ": " & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            GravaErro(ex)
        End Try

        btnINCLUIR_OK.Enabled = True
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmCONTROLE_ESTOQUE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A wait cursor covers the screen setup and the first query.
        Cursor.Current = Cursors.WaitCursor
        ' AjustaTela runs before AtualizaGrade, so translations and the product name are in place
        ' before the grid is loaded.
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnIMPRIMIR_Click(sender As Object, e As EventArgs) Handles btnIMPRIMIR.Click
        Dim formREL_PRODUTOS As New frmREL_PRODUTOS
        Abre_Form(formREL_PRODUTOS)
        ' The product id is handed to the report form after Abre_Form has been called on it.
        formREL_PRODUTOS.InformaProdutoFluxoEstoque(produto_id)
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

End Class
