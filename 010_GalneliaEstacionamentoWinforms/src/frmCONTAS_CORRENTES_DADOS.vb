' Provides a dialog for creating or editing a checking-account record, including its bank link and
' its boleto settings. Load fills the bank and layout combos. The caller may call CarregaDados
' with a record ID to fill the controls and remember the ID in xID_CONTA. On Concluir, a password
' check runs first and then ConsisteDados. ConsisteDados can add a new bank from the typed text
' and refill the combos. The controls are then copied into a structure, and the record is inserted
' when xID_CONTA is 0 or updated otherwise. Each result code turns into a message and a focused
' field, and only success refreshes the list form and closes.
Imports Galnelia.Comum

Public Class frmCONTAS_CORRENTES_DADOS

    ''' <summary>
    ''' ID of the record being edited, where 0 means a new record. Only CarregaDados changes it, and
    ''' only when the lookup succeeds. btnCONCLUIR_Click reads it to choose between insert and
    ''' update.
    ''' </summary>
    Dim xID_CONTA As Integer = 0

    ''' <summary>
    ''' Fills every control from the record found by xID. If LocalizarContaCorrente returns False,
    ''' the controls and xID_CONTA are left unchanged, so a later save inserts a new record. The
    ''' wait cursor is reset to the default at the end in either case.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim objContas As New ContasCorrentes(DLLSessao)
        Dim stuConta As New ContasCorrentes.stuCONTA_CORRENTE

        If objContas.LocalizarContaCorrente(xID, stuConta) Then
            xID_CONTA = xID

            Me.txtDESCRICAO.Text = stuConta.Descricao
            Me.txtAGENCIA.Text = stuConta.Agencia
            Me.txtN_CONTA_CORRENTE.Text = stuConta.NumeroContaCorrente
            Me.txtAGENCIA_DIGITO.Text = stuConta.AgenciaDigito
            Me.txtCONTA_CORRENTE_DIGITO.Text = stuConta.ContaCorrenteDigito
            ' A BancoID of 0 or less is shown as index 0. EncheCombos puts its "<Nenhum>" row at
            ' that index.
            If stuConta.BancoID > 0 Then
                Procura_Item_Combo(Me.cboBANCO, stuConta.BancoID.ToString)
            Else
                Me.cboBANCO.SelectedIndex = 0
            End If
            ' The saved balance goes through AcertaSeparador. txtSALDO_INICIAL_LostFocus applies
            ' the same call to typed values, so loaded and typed text end up in the same form.
            Me.txtSALDO_INICIAL.Text = AcertaSeparador(stuConta.SaldoInicial)

            ' Any date not after 01/01/1753 is shown as a blank mask. A record saved with an empty
            ' date holds Nothing, which is 01/01/0001 for a Date, so it falls into this branch.
            If stuConta.DataAbertura > CDate("01/01/1753") Then
                Me.mskDATA_ABERTURA.Text = stuConta.DataAbertura.ToString("dd/MM/yyyy")
            Else
                Me.mskDATA_ABERTURA.Text = ""
            End If

            Me.chkGERAR_BOLETOS.Checked = stuConta.GeraBoletos
            Me.txtCOD_CEDENTE.Text = stuConta.CodCedente
            Me.txtCOD_CEDENTE_DIGITO.Text = stuConta.CodCedenteDigito
            Me.txtNUMERO_CONVENIO.Text = stuConta.NumeroConvenio
            Me.txtCARTEIRA.Text = stuConta.Carteira
            Me.txtVARIACAO_CARTEIRA.Text = stuConta.VariacaoCarteira
            Me.txtINSTRUCOES.Text = stuConta.Instrucoes
            Me.cboLAYOUT_BOLETO.Text = stuConta.LayoutBoleto
            Me.txtMODALIDADE.Text = stuConta.Modalidade

            ' The status label reads "Editar" (translated) only when an existing record was
            ' loaded.
            Me.lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            Me.txtDESCRICAO.Focus()

            Dim objRestriD As New RestricoesCadastros(DLLSessao)
            ' Concluir is disabled when VerificaRestricaoCadastro reports a restriction for this
            ' user on the Editar action. This check runs only when an existing record is loaded.
            Me.btnCONCLUIR.Enabled = Not objRestriD. _
                      VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                RestricoesCadastros.TiposTelasCadastro.Categorias_Lançto,
                                                RestricoesCadastros.TiposAcao.Editar)
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The calendar is placed at a fixed position on the form. It opens on the date already typed,
    ''' but only when that text parses as a date.
    ''' </summary>
    Private Sub btnDATA_ABERTURA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDATA_ABERTURA.Click
        Me.mc.Left = 250
        Me.mc.Top = 112

        If IsDate(Me.mskDATA_ABERTURA.Text) Then
            Me.mc.SetDate(CDate(Me.mskDATA_ABERTURA.Text))
        End If

        Me.mc.BringToFront()
        Me.mc.Visible = True
    End Sub

    ''' <summary>
    ''' Writes the picked day in the same dd/MM/yyyy form used by CarregaDados, then hides the
    ''' calendar again.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        Me.mskDATA_ABERTURA.Text = Me.mc.SelectionStart.ToString("dd/MM/yyyy")
        Me.mc.Visible = False
    End Sub

    Private Sub frmCONTAS_CORRENTES_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs a full garbage collection each time this form is closed.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' The layout is set up before the combos are filled. EncheCombos keeps any bank text already
    ''' shown in cboBANCO.
    ''' </summary>
    Private Sub frmCONTAS_CORRENTES_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub AjustaTela()
        Me.Top = 5
        Me.Left = 110

        DLLSessao.TraduzTela(Me)
        ' The suffix is added after TraduzTela has run on the whole form, and is translated on its
        ' own.
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Contas Correntes")
        ' The status label is placed 8 pixels to the right of Label1, using Label1's width after
        ' translation.
        Me.lblSTATUS.Left = Me.Label1.Left + Me.Label1.Width + 8
    End Sub

    ''' <summary>
    ''' Binds cboBANCO to all banks sorted by description, with a "&lt;Nenhum&gt;" row of id 0 at
    ''' the top. Binds cboLAYOUT_BOLETO to the distinct layout names. ConsisteDados calls it again
    ''' after it adds or finds a bank.
    ''' </summary>
    Private Sub EncheCombos()
        Dim tabela As DataTable
        Dim linha As DataRow
        Dim objCONSULTAS As New Consultas(DLLSessao)
        Dim xSEL As String

        tabela = objCONSULTAS.RetornaTabela("select id, descricao from bancos order by descricao")

        linha = tabela.NewRow
        ' The id 0 row is what a save sends as BancoID when no bank is chosen. CarregaDados also
        ' maps any BancoID of 0 or less to this row.
        linha("id") = 0
        linha("descricao") = "<" + DLLSessao.TraduzPalavra("Nenhum") + ">"
        tabela.Rows.InsertAt(linha, 0)

        ' The current text is saved before rebinding, because changing DataSource resets the
        ' selection.
        xSEL = Me.cboBANCO.Text
        Me.cboBANCO.DataSource = tabela.Copy
        Me.cboBANCO.DisplayMember = "descricao"
        Me.cboBANCO.ValueMember = "id"

        ' Reselects the saved text in the new list. For example, after ConsisteDados adds a bank
        ' named "X", the text "X" now matches a row, so SelectedValue becomes that bank's id.
        ' FindStringExact returns -1 when nothing matches, which the next step replaces with index
        ' 0.
        Me.cboBANCO.SelectedIndex = cboBANCO.FindStringExact(xSEL)

        If Me.cboBANCO.SelectedIndex = -1 Then
            Me.cboBANCO.SelectedIndex = 0
        End If

        tabela = objCONSULTAS.RetornaTabela("select distinct nome from boletos_layouts")

        ' No ValueMember is set, so the layout is saved and loaded through the combo's Text only.
        Me.cboLAYOUT_BOLETO.DataSource = tabela.Copy
        Me.cboLAYOUT_BOLETO.DisplayMember = "nome"

        ' An empty layout table leaves the combo with no selection.
        If (Me.cboLAYOUT_BOLETO.Items.Count > 0) Then
            Me.cboLAYOUT_BOLETO.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the date and the bank before saving. On a problem it shows a message, usually focuses
    ''' the field, and returns False. Otherwise it returns True, and along the way it may create a
    ''' bank and refill the combos.
    ''' </summary>
    Private Function ConsisteDados() As Boolean
        Dim objRestriP As New RestricoesCadastros(DLLSessao)

        ' An empty mask shows "__/__/____" and is accepted as "no date". Any other text must
        ' parse. For example, "31/02/2020" fails IsDate and stops the save.
        If Not IsDate(mskDATA_ABERTURA.Text) And mskDATA_ABERTURA.Text <> "__/__/____" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente"), MsgBoxStyle.Exclamation)
            mskDATA_ABERTURA.Focus()
            Return (False)
        End If

        ' Lines up the layout selection with the typed text. Text not found in the list gives
        ' index -1, and the text itself is still what gets saved.
        Me.cboLAYOUT_BOLETO.SelectedIndex = cboLAYOUT_BOLETO.FindStringExact(Me.cboLAYOUT_BOLETO.Text)

        ' Text typed into the bank combo only gets an index if it matches a listed description
        ' exactly. Otherwise the index is -1, and the code below looks the bank up or creates it.
        Me.cboBANCO.SelectedIndex = cboBANCO.FindStringExact(Me.cboBANCO.Text)

        If Me.cboBANCO.SelectedIndex = -1 Then
            Dim banco As New Bancos(DLLSessao)

            ' When RetornaID finds the description in the database, the bank already exists but is
            ' missing from the combo. The Else branch refills the combos so it can be selected by
            ' text.
            If Not banco.RetornaID(Me.cboBANCO.Text) > 0 Then
                ' A user restricted from the Incluir action cannot create the bank, so the typed
                ' text is rejected.
                If objRestriP.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                        RestricoesCadastros.TiposTelasCadastro.Categorias_Lançto,
                                                        RestricoesCadastros.TiposAcao.Incluir) Then
                    MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Banco") + "' " + DLLSessao.TraduzPalavra("corretamente").ToLower, MsgBoxStyle.Exclamation)
                    Me.cboBANCO.Focus()
                    Return (False)
                Else
                    ' The new bank is created with only its description, taken from the combo
                    ' text.
                    Dim stuDados As New Bancos.stuBANCO

                    stuDados.Descricao = Me.cboBANCO.Text
                    Select Case banco.IncluirBanco(stuDados)
                        Case Bancos.ResultadoGravacaoBanco.CaracteresInvalidos
                            MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Banco") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                            Me.cboBANCO.Focus()
                            Return (False)

                        Case Bancos.ResultadoGravacaoBanco.DescricaoJaCadastrada
                            MsgBox(DLLSessao.TraduzPalavra("Já existe um") + " '" + DLLSessao.TraduzPalavra("Banco") + "' " + DLLSessao.TraduzPalavra("cadastrado com este nome"), MsgBoxStyle.Exclamation)
                            Me.cboBANCO.Focus()
                            Return (False)

                        Case Bancos.ResultadoGravacaoBanco.SemDescricao
                            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Banco") + "'", MsgBoxStyle.Exclamation)
                            Me.cboBANCO.Focus()
                            Return (False)

                        Case Bancos.ResultadoGravacaoBanco.RegistroNaoEncontrado
                            MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                            Return (False)

                        Case Bancos.ResultadoGravacaoBanco.UsuarioNaoEncontrado
                            MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                            Return (False)
                        ' After a successful insert, the combos are refilled. EncheCombos then
                        ' reselects the new bank by its text, so SelectedValue holds its id for
                        ' the save.
                        Case Bancos.ResultadoGravacaoBanco.Concluido
                            EncheCombos()
                    End Select
                End If
            Else
                EncheCombos()
            End If
        End If
        ' Also reached when the bank text matched a listed entry from the start.
        Return (True)
    End Function


    ''' <summary>
    ''' The level-4 password check runs before validation, so a refused password never changes
    ''' anything, including bank creation in ConsisteDados.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.SenhaNivel4) Then
            Exit Sub
        End If

        If Not ConsisteDados() Then
            Exit Sub
        End If

        Dim objContas As New ContasCorrentes(DLLSessao)
        Dim stuDados As New ContasCorrentes.stuCONTA_CORRENTE

        stuDados.Descricao = Me.txtDESCRICAO.Text
        stuDados.Agencia = Me.txtAGENCIA.Text
        stuDados.NumeroContaCorrente = Me.txtN_CONTA_CORRENTE.Text
        ' SelectedValue comes from the id column, so it is 0 for "<Nenhum>".
        stuDados.BancoID = CInt(Me.cboBANCO.SelectedValue)
        If IsDate(Me.mskDATA_ABERTURA.Text) Then
            stuDados.DataAbertura = CDate(Me.mskDATA_ABERTURA.Text)
        Else
            ' Nothing stores 01/01/0001. CarregaDados shows that value as a blank date.
            stuDados.DataAbertura = Nothing
        End If
        stuDados.GeraBoletos = Me.chkGERAR_BOLETOS.Checked
        stuDados.AgenciaDigito = Me.txtAGENCIA_DIGITO.Text
        stuDados.ContaCorrenteDigito = Me.txtCONTA_CORRENTE_DIGITO.Text
        stuDados.CodCedente = Me.txtCOD_CEDENTE.Text
        stuDados.CodCedenteDigito = Me.txtCOD_CEDENTE_DIGITO.Text
        stuDados.NumeroConvenio = Me.txtNUMERO_CONVENIO.Text
        stuDados.Carteira = Me.txtCARTEIRA.Text
        stuDados.VariacaoCarteira = Me.txtVARIACAO_CARTEIRA.Text
        stuDados.Instrucoes = Me.txtINSTRUCOES.Text
        stuDados.LayoutBoleto = Me.cboLAYOUT_BOLETO.Text
        ' CDbl raises InvalidCastException for text that is not numeric, such as an empty box.
        stuDados.SaldoInicial = CDbl(Me.txtSALDO_INICIAL.Text)
        stuDados.Modalidade = Me.txtMODALIDADE.Text

        Dim resultado As ContasCorrentes.ResultadoGravacaoContaCorrente

        ' xID_CONTA stays 0 unless CarregaDados loaded a record, so only a successfully loaded
        ' record is updated in place.
        If xID_CONTA = 0 Then
            resultado = objContas.IncluirContaCorrente(stuDados)
        Else
            resultado = objContas.AlterarContaCorrente(xID_CONTA, stuDados)
        End If

        ' Each failure code shows a message and focuses the matching control, and the form stays
        ' open so the user can correct it. Only Concluido refreshes the list and closes the form.
        Select Case resultado
            Case ContasCorrentes.ResultadoGravacaoContaCorrente.CaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Descrição") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.txtDESCRICAO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.DescricaoJaCadastrada
                MsgBox(DLLSessao.TraduzPalavra("Já existe uma") + " '" + DLLSessao.TraduzPalavra("Conta Corrente") + "' " + DLLSessao.TraduzPalavra("cadastrada com esta descrição"), MsgBoxStyle.Exclamation)
                Me.txtDESCRICAO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDescricao
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                Me.txtDESCRICAO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.AgenciaCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Agência") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.txtAGENCIA.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.NumeroContaCorrenteCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Nº Conta Corrente") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.txtN_CONTA_CORRENTE.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDigitoAgencia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Dígito da Agência"), MsgBoxStyle.Exclamation)
                Me.txtAGENCIA_DIGITO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemAgencia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Agência"), MsgBoxStyle.Exclamation)
                Me.txtAGENCIA.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDigitoAgenciaInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Dígito da Agência") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.txtAGENCIA_DIGITO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemNumeroContaCorrente
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Número da Conta Corrente"), MsgBoxStyle.Exclamation)
                Me.txtN_CONTA_CORRENTE.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDigitoContaCorrente
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Dígito da Conta Corrente"), MsgBoxStyle.Exclamation)
                Me.txtCONTA_CORRENTE_DIGITO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDigitoContaCorrenteInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Dígito da Conta Corrente") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.txtCONTA_CORRENTE_DIGITO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemCodigoCedente
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Código Cedente"), MsgBoxStyle.Exclamation)
                Me.txtCOD_CEDENTE.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemCodigoCedenteInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Código Cedente") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                ' Checking the box fires chkGERAR_BOLETOS_CheckedChanged, which enables the boleto
                ' fields. The focused field must be enabled to take focus, and the same step is
                ' repeated for each boleto field reported with invalid characters.
                Me.chkGERAR_BOLETOS.Checked = True
                Me.txtCOD_CEDENTE.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDigitoCodigoCedente
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Dígito do Código Cedente"), MsgBoxStyle.Exclamation)
                Me.txtCOD_CEDENTE_DIGITO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemDigitoCodigoCedenteInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Dígito do Código Cedente") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.chkGERAR_BOLETOS.Checked = True
                Me.txtCOD_CEDENTE_DIGITO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemNumeroConvenio
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Número do Convênio"), MsgBoxStyle.Exclamation)
                Me.txtNUMERO_CONVENIO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemNumeroConvenioInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Número do Convênio") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.chkGERAR_BOLETOS.Checked = True
                Me.txtNUMERO_CONVENIO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemCarteira
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Carteira"), MsgBoxStyle.Exclamation)
                Me.txtCARTEIRA.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemCarteiraInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Carteira") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.chkGERAR_BOLETOS.Checked = True
                Me.txtCARTEIRA.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemVariacaoCarteira
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Variação da Carteira"), MsgBoxStyle.Exclamation)
                Me.txtVARIACAO_CARTEIRA.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemVariacaoCarteiraInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Variação da Carteira") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.chkGERAR_BOLETOS.Checked = True
                Me.txtVARIACAO_CARTEIRA.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemInstrucao
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Instruções"), MsgBoxStyle.Exclamation)
                Me.txtINSTRUCOES.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemLayoutBoleto
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Layout do Boleto"), MsgBoxStyle.Exclamation)
                Me.cboLAYOUT_BOLETO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemLayoutBoletoInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Layout do Boleto") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.chkGERAR_BOLETOS.Checked = True
                Me.cboLAYOUT_BOLETO.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.SemInstrucaoInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Instruções") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Me.chkGERAR_BOLETOS.Checked = True
                Me.txtINSTRUCOES.Focus()

            Case ContasCorrentes.ResultadoGravacaoContaCorrente.Concluido
                ' Refreshes the list on frmCONTAS_CORRENTES before this form closes.
                frmCONTAS_CORRENTES.AtualizaGrade()
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Enables or disables all eight boleto fields together to match the checkbox. Their contents
    ''' are kept and are still sent on save when disabled.
    ''' </summary>
    Private Sub chkGERAR_BOLETOS_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGERAR_BOLETOS.CheckedChanged
        Me.txtCOD_CEDENTE.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.txtCOD_CEDENTE_DIGITO.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.txtNUMERO_CONVENIO.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.txtCARTEIRA.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.txtVARIACAO_CARTEIRA.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.txtINSTRUCOES.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.cboLAYOUT_BOLETO.Enabled = Me.chkGERAR_BOLETOS.Checked
        Me.txtMODALIDADE.Enabled = Me.chkGERAR_BOLETOS.Checked
    End Sub

    Private Sub txtSALDO_INICIAL_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSALDO_INICIAL.LostFocus
        With txtSALDO_INICIAL
            ' The separator is normalized first, and the length limit is applied afterwards to the
            ' normalized text.
            .Text = AcertaSeparador(.Text)

            ' Keeps only the leftmost MaxLength characters. With MaxLength 10, "123456789,00" (12
            ' characters) becomes "123456789,".
            If .Text.Length > .MaxLength Then
                .Text = .Text.Substring(0, .MaxLength)
            End If
        End With
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' Opens the help page for this screen through the session object.
        DLLSessao.AbrirAjudaEspecifica("contascorrentes.html")
    End Sub
End Class
