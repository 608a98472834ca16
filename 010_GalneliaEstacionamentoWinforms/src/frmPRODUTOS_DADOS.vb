' Edit form for a single product record, used both to create one and to change one. CarregaDados
' fills the fields from a stored product and remembers its ID, which decides whether a save
' inserts or alters. Saving runs through EnviaDados: a password check, then ConsisteDados (which
' may create a new product type from text typed in the combo), then the insert or update, with
' each result code mapped to a translated message and a focused field. Both the Concluir button
' and the stock link save first, and the stock link then opens the stock-control screen for the
' saved ID.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Public Class frmPRODUTOS_DADOS

    ''' <summary>
    ''' Per-user permission checks for registration screens; used to enable Concluir and to decide
    ''' whether a typed product type may be created.
    ''' </summary>
    Dim m_restricaoCadastro As New Comum.RestricoesCadastros(DLLSessao)
    ''' <summary>
    ''' ID of the product being edited; 0 means a new product. It is set by CarregaDados on a
    ''' successful lookup and by EnviaDados after a successful save, so later saves from this same
    ''' form become alterations.
    ''' </summary>
    Dim xID_PRODUTO As Integer = 0

    ''' <summary>
    ''' Loads product xID into the controls. If the lookup fails, the fields and xID_PRODUTO stay as
    ''' they were, and the form remains in insert mode when it was new.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Cursor.Current = Cursors.WaitCursor

        Dim DLL_PE As Produtos = New Produtos(DLLSessao)
        Dim PRODUTO As Produtos.stuPRODUTO
        Dim ProdutoLocalizado As Boolean

        ' The structure is reset to its defaults before being filled by the lookup.
        PRODUTO = Nothing

        ProdutoLocalizado = DLL_PE.LocalizarProduto(xID, PRODUTO)

        If ProdutoLocalizado = True Then
            xID_PRODUTO = xID
            txtCODIGO.Text = PRODUTO.Codigo
            txtDESCRICAO.Text = PRODUTO.Descricao
            ' Selects the type by its ID in string form rather than by its display text.
            Procura_Item_Combo(cboTIPO, PRODUTO.TipoProdutoID.ToString)
            txtVALOR.Text = AcertaSeparador(PRODUTO.Valor)
            chkBLOQUEAR_ACESSO.Checked = PRODUTO.BloquearAcesso
            ' The tolerance box is filled only when blocking is on; otherwise
            ' chkBLOQUEAR_ACESSO_CheckedChanged leaves it disabled and empty.
            If PRODUTO.BloquearAcesso Then txtBLOQUEIO_TOLERANCIA.Text = PRODUTO.BloquearTolerancia.ToString()
            txtESTOQUE_MINIMO.Text = AcertaSeparador(PRODUTO.EstoqueMinimo)
            txtESTOQUE_ATUAL.Text = AcertaSeparador(PRODUTO.EstoqueAtual)

            ' The status label switches to the translated "Editar" only for a found product.
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar", False, False)
            txtCODIGO.Focus()
        End If

        ' This runs whether or not the product was found; a new entry is governed by the Incluir
        ' rule and an existing one by the Alterar rule.
        btnCONCLUIR.Enabled = Not m_restricaoCadastro.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Cadastros_Produtos, If(xID_PRODUTO = 0, RestricoesCadastros.TiposAcao.Incluir, RestricoesCadastros.TiposAcao.Alterar))

        Cursor.Current = Cursors.Default
    End Sub

#Region "Eventos"

    Private Sub frmPRODUTOS_DADOS_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    ''' <summary>
    ''' The layout and translation run first, then the type list is loaded from the database.
    ''' </summary>
    Private Sub frmPRODUTOS_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AjustaTela()
        EncheCombos()
    End Sub
#End Region

#Region "Rotinas"
    ''' <summary>
    ''' Places the form at a fixed screen position, translates its controls and tooltips, and
    ''' appends the translated word to the existing caption.
    ''' </summary>
    Private Sub AjustaTela()
        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, ToolTipProdutos, False, False)

        Me.Text &= " " & DLLSessao.TraduzPalavra("Produtos", False, False)

        ' The status label is placed 8 pixels to the right of Label1, whose width can change after
        ' translation.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    ''' <summary>
    ''' Rebinds the type combo to all product types, ordered by description, with "id" as the value
    ''' and "descricao" as the shown text.
    ''' </summary>
    Private Sub EncheCombos()
        Dim DLL_PE As New Consultas(DLLSessao)

        ' The current text is captured before rebinding, because setting DataSource resets the
        ' selection.
        Dim xTipoProdutoSelecionado As String = cboTIPO.Text

        cboTIPO.DataSource = DLL_PE.RetornaTabela("select id, descricao from produtos_tipos order by descricao", 0, False)

        cboTIPO.DisplayMember = "descricao"
        cboTIPO.ValueMember = "id"

        If cboTIPO.Items.Count > 0 Then
            ' Restores the earlier choice by exact text match. If nothing matches, the index
            ' becomes -1 and the combo has no selection.
            cboTIPO.SelectedIndex = cboTIPO.FindStringExact(xTipoProdutoSelecionado)
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub txtVALOR_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVALOR.LostFocus
        txtVALOR.Text = AcertaSeparador(txtVALOR.Text)
        ' Only the first 8 characters are kept, matching MaxLength; for example, "1234567,00"
        ' becomes "1234567,".
        If txtVALOR.TextLength > 8 Then txtVALOR.Text = txtVALOR.Text.Substring(0, 8)
    End Sub

    Private Sub txtESTOQUE_MINIMO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtESTOQUE_MINIMO.LostFocus
        txtESTOQUE_MINIMO.Text = AcertaSeparador(txtESTOQUE_MINIMO.Text)
        ' Only the first 10 characters are kept; for example, "123456789,00" becomes "123456789,".
        If txtESTOQUE_MINIMO.TextLength > 10 Then txtESTOQUE_MINIMO.Text = txtESTOQUE_MINIMO.Text.Substring(0, 10)
    End Sub

#Region "Grava"
    ''' <summary>
    ''' Makes sure the type combo holds a real type before the product is saved, and returns False
    ''' after showing a message when it cannot.
    ''' </summary>
    Private Function ConsisteDados() As Boolean
        Dim DLL_PE As TiposProdutos
        Dim TIPO As TiposProdutos.stuTIPO_PRODUTO
        Dim ResultadoTIPO As TiposProdutos.ResultadoGravacaoTipoProduto
        Dim TemRestricaoParaCadastrar As Boolean

        ' Re-syncs the selection with whatever is typed. For example, typing the exact text of an
        ' existing type selects that row; any other text gives -1.
        cboTIPO.SelectedIndex = cboTIPO.FindStringExact(cboTIPO.Text)

        ' When no existing type matches, the typed text is treated as a new type to be created.
        If cboTIPO.SelectedIndex = -1 Then 'verifica se o tipo foi digitado

            DLL_PE = New TiposProdutos(DLLSessao)

            TIPO = Nothing
            TIPO.Descricao = cboTIPO.Text

            ' Checks whether the user may add product types; this only matters when text was
            ' actually typed.
            TemRestricaoParaCadastrar = m_restricaoCadastro.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Cadastros_Tipos_Produtos, RestricoesCadastros.TiposAcao.Incluir)

            'se tem o texto mas não foi selecionado nenhum item e tem restrição para cadastrar, avisa o usuário
            If Not String.IsNullOrEmpty(cboTIPO.Text) AndAlso TemRestricaoParaCadastrar Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Tipo", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                cboTIPO.Focus()
                Return False
            End If

            ' An empty text also reaches this call, and its result is handled by the Select Case
            ' below.
            ResultadoTIPO = DLL_PE.IncluirTipoProduto(TIPO)

            Select Case ResultadoTIPO
                Case TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoCaracteresInvalidos
                    MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                    cboTIPO.Focus()
                    Return False
                Case TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoJaExiste
                    MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrado com esta", False, False) & " " & DLLSessao.TraduzPalavra("descrição", False, False).ToLower, MsgBoxStyle.Exclamation)
                    cboTIPO.Focus()
                    Return False
                Case TiposProdutos.ResultadoGravacaoTipoProduto.DescricaoVazia
                    MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "'", MsgBoxStyle.Exclamation)
                    cboTIPO.Focus()
                    Return False
                Case TiposProdutos.ResultadoGravacaoTipoProduto.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Return False
                Case TiposProdutos.ResultadoGravacaoTipoProduto.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                    Return False
                Case TiposProdutos.ResultadoGravacaoTipoProduto.OK
                    ' Reloads the list so that the new type is selected by its text and
                    ' SelectedValue holds its ID for EnviaDados.
                    EncheCombos()
            End Select
        End If

        ' Result codes not listed above also end up here and count as success.
        Return True
    End Function

    ''' <summary>
    ''' Saves the form contents as a new product or as changes to xID_PRODUTO. It returns True only
    ''' when the save reports OK.
    ''' </summary>
    Public Function EnviaDados() As Boolean
        Dim DLL_PE As Produtos
        Dim PRODUTO As Produtos.stuPRODUTO
        Dim ResultadoGravacao As Produtos.ResultadoGravacaoProduto

        ' The password check comes before ConsisteDados, so that a new type is never created by a
        ' user who fails it.
        If Testa_Senha(Usuarios.TipoSenha.Especial) = False Then Return False
        If Not ConsisteDados() Then Return False

        DLL_PE = New Produtos(DLLSessao)

        PRODUTO = Nothing
        PRODUTO.Codigo = txtCODIGO.Text
        PRODUTO.Descricao = txtDESCRICAO.Text
        ' With no selection, SelectedValue is Nothing, and CInt turns that into 0.
        PRODUTO.TipoProdutoID = CInt(cboTIPO.SelectedValue)
        PRODUTO.BloquearAcesso = chkBLOQUEAR_ACESSO.Checked
        ' Byte.TryParse rejects values outside 0–255 and leaves the field at 0 in that case. For
        ' example, "300" passes IsNumeric but fails the parse, so it is saved as 0.
        If IsNumeric(txtBLOQUEIO_TOLERANCIA.Text) Then Byte.TryParse(txtBLOQUEIO_TOLERANCIA.Text, PRODUTO.BloquearTolerancia)
        ' Each failed TryParse stores 0. For example, an empty Valor box becomes 0.
        Double.TryParse(txtVALOR.Text, PRODUTO.Valor)
        Double.TryParse(txtESTOQUE_MINIMO.Text, PRODUTO.EstoqueMinimo)
        Double.TryParse(txtESTOQUE_ATUAL.Text, PRODUTO.EstoqueAtual)

        If xID_PRODUTO = 0 Then
            ResultadoGravacao = DLL_PE.IncluirProduto(PRODUTO)
        Else
            'ALTERAR
            ResultadoGravacao = DLL_PE.AlterarProduto(xID_PRODUTO, PRODUTO)
        End If

        ' Each failure shows a translated message and usually moves focus to the field at fault,
        ' and the form stays open.
        Select Case ResultadoGravacao
            Case Produtos.ResultadoGravacaoProduto.CodigoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Código", False, False) & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtCODIGO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.CodigoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " " & DLLSessao.TraduzPalavra("Produto", False, False) & " " & DLLSessao.TraduzPalavra("cadastrado com este", False, False) & " " & DLLSessao.TraduzPalavra("Código", False, False), MsgBoxStyle.Exclamation)
                txtCODIGO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.CodigoVazio
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Código", False, False) & "'", MsgBoxStyle.Exclamation)
                txtCODIGO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Descrição", False, False) & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " " & DLLSessao.TraduzPalavra("Produto", False, False) & " " & DLLSessao.TraduzPalavra("cadastrado com esta", False, False) & " " & DLLSessao.TraduzPalavra("Descrição", False, False), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Descrição", False, False) & "'", MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.EstoqueMinimoMenorZero
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Estoque Mínimo", False, False) & " " & DLLSessao.TraduzPalavra("deve ser maior do que zero", False, False), MsgBoxStyle.Exclamation)
                txtESTOQUE_MINIMO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.ValorMenorZero
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Valor", False, False) & " " & DLLSessao.TraduzPalavra("deve ser maior do que zero", False, False), MsgBoxStyle.Exclamation)
                txtVALOR.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.TipoProdutoNaoExiste
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
                cboTIPO.Focus()
                Return False
            Case Produtos.ResultadoGravacaoProduto.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                Return False
            Case Produtos.ResultadoGravacaoProduto.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                Return False
            Case Produtos.ResultadoGravacaoProduto.OK
                ' Reading the ID back by code also gives a newly inserted product its ID, which
                ' lnkESTOQUE_LinkClicked then passes on.
                xID_PRODUTO = DLL_PE.RetornaID(PRODUTO.Codigo)  'usado para que com relação a tela funcione como uma alteração.
                Return True
        End Select

        'NÃO DEVE OCORRER
        Return False
    End Function
#End Region

    ''' <summary>
    ''' On a successful save, the grid on the default frmPRODUTOS instance is refreshed before this
    ''' form closes.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If EnviaDados() = True Then
            My.Forms.frmPRODUTOS.AtualizaGrade()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloads only the current-stock value of the product in xID_PRODUTO. If the lookup fails, the
    ''' box keeps its text.
    ''' </summary>
    Public Sub AtualizaEstoqueAtual()
        Dim DLL_PE As Produtos = New Produtos(DLLSessao)
        Dim PRODUTO As Produtos.stuPRODUTO
        Dim ProdutoLocalizado As Boolean

        PRODUTO = Nothing

        ProdutoLocalizado = DLL_PE.LocalizarProduto(xID_PRODUTO, PRODUTO)

        If ProdutoLocalizado = True Then txtESTOQUE_ATUAL.Text = AcertaSeparador(PRODUTO.EstoqueAtual)
    End Sub

    Private Sub chkBLOQUEAR_ACESSO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBLOQUEAR_ACESSO.CheckedChanged
        If chkBLOQUEAR_ACESSO.Checked = True Then
            txtBLOQUEIO_TOLERANCIA.Enabled = True
        Else
            ' The text is cleared so that a disabled box saves no tolerance, because EnviaDados
            ' parses the tolerance only when the text is numeric.
            txtBLOQUEIO_TOLERANCIA.Enabled = False
            txtBLOQUEIO_TOLERANCIA.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The product is saved first so that it has an ID. If the save fails, the stock screen is not
    ''' opened.
    ''' </summary>
    Private Sub lnkESTOQUE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkESTOQUE.LinkClicked
        If EnviaDados() = True Then
            'tem que ir para a tela de controle de estoque
            Dim DadosProduto As String
            Dim frmESTOQUE As New frmCONTROLE_ESTOQUE

            ' This builds a display label such as "P01 - Ticket" from the code and description
            ' boxes.
            DadosProduto = txtCODIGO.Text & " - " & txtDESCRICAO.Text

            ' Passes the ID and label, along with this form itself, to the stock-control screen
            ' before it is opened.
            frmESTOQUE.InformarProduto(xID_PRODUTO, DadosProduto, Me)

            Abre_Form(frmESTOQUE)
        End If
    End Sub
#End Region

End Class
