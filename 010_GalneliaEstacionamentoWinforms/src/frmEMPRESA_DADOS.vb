' Edits one company record. Carrega_dados fills the controls from a record found by ID and stores
' that ID in xID_EMPRESA, while the Load handler sets up layout, translation, the document masks
' and the document-type combo. btnCONCLUIR_Click copies the controls back into a record and
' inserts it when xID_EMPRESA is 0, otherwise updates it. On an update it passes mudouLogo so the
' logo change is reported to the save. Each failure result maps to a translated message and focus
' on the matching field. desabilitarFormatoCnpj, read from configuration at load, turns the
' document box into free text and stops the combo from swapping masks.
Imports Galnelia.Estacionamento.Empresas
Imports Galnelia.Comum

Public Class frmEMPRESA_DADOS
    ''' <summary>
    ''' Zero means the form is creating a new company; it becomes nonzero only when Carrega_dados
    ''' finds the record, and btnCONCLUIR_Click uses it to choose between insert and update.
    ''' </summary>
    Public xID_EMPRESA As Integer
    ''' <summary>
    ''' Set to True by choosing or clearing a logo, and passed to AlterarEmpresa; nothing in the
    ''' form resets it to False.
    ''' </summary>
    Private mudouLogo As Boolean
    ''' <summary>
    ''' True only when the configuration value "DesativarFormatoCnpj" is exactly the string "True",
    ''' since Equals is case-sensitive; "true" leaves the masks active.
    ''' </summary>
    Private desabilitarFormatoCnpj As Boolean

    ''' <summary>
    ''' When the lookup fails, no control changes and xID_EMPRESA keeps its value, so an unsaved
    ''' form still saves as a new company.
    ''' </summary>
    Sub Carrega_dados(ByVal xID As Integer)
        Cursor.Current = Cursors.WaitCursor

        Dim DLLEmpresas As New Galnelia.Estacionamento.Empresas(DLLSessao)
        Dim Empresa As New Galnelia.Estacionamento.Empresas.stuEMPRESA
        Dim DLLUsuarios As New Galnelia.Comum.Usuarios(DLLSessao)

        If DLLEmpresas.LocalizarEmpresa(xID, Empresa) Then
            ' Guarda o ID
            xID_EMPRESA = xID

            txtNOME.Text = Empresa.Nome
            ' The type is set before the document text because changing the selection fires
            ' cboTIPO_DOCUMENTO_SelectedIndexChanged, which clears mskDOCUMENTO and swaps its
            ' mask; writing the document first would lose it.
            cboTIPO_DOCUMENTO.SelectedValue = CInt(Empresa.TipoDocumento)
            mskDOCUMENTO.Text = Empresa.CNPJ
            txtINSCRICAO.Text = Empresa.Inscricao
            txtENDERECO.Text = Empresa.Endereco
            txtBAIRRO.Text = Empresa.Bairro
            txtCIDADE.Text = Empresa.Cidade
            mskCEP.Text = Empresa.CEP
            txtUF.Text = Empresa.UF
            txtFONE.Text = Empresa.Telefone
            txtFAX.Text = Empresa.Fax
            txtOBS.Text = Empresa.Obs
            txtRESPONSAVEL.Text = Empresa.Responsavel
            txtRESPONSAVELCARGO.Text = Empresa.ResponsavelCargo
            txtRESPONSAVELEMAIL.Text = Empresa.ResponsavelEmail
            ' An empty stored country keeps whatever txtPAIS already holds, such as the default
            ' that Ajusta_Tela writes.
            If Not String.IsNullOrEmpty(Empresa.Pais) Then
                txtPAIS.Text = Empresa.Pais
            End If

            pctLOGO.Image = Empresa.Logo

            ' Informações de Controle
            txtINCLUIDO.Text = DLLUsuarios.RetornaNome(Empresa.ControleReg.CriacaoIDUsuario) & " - " & Empresa.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            ' An alteration user ID of 0 is treated as never altered, and txtALTERADO is left as
            ' it was.
            If Empresa.ControleReg.AlteracaoIDUsuario <> 0 Then
                txtALTERADO.Text = DLLUsuarios.RetornaNome(Empresa.ControleReg.AlteracaoIDUsuario) & " - " & Empresa.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If
            ' The control panel is shown only after a record has been loaded, so new companies
            ' never show it.
            pnlUSUARIOS.Visible = True

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            txtNOME.Focus()

            Dim DLLRestricoesCadastros As New Galnelia.Comum.RestricoesCadastros(DLLSessao)
            ' Saving an existing company is allowed only when the current user has no restriction
            ' on the Alterar action for the company screen; when the lookup fails, this check is
            ' skipped.
            btnCONCLUIR.Enabled = Not DLLRestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.telaCadastroEmpresas, RestricoesCadastros.TiposAcao.Alterar)

        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmEMPRESA_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmEMPRESA_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ajusta_Tela()
    End Sub

    ''' <summary>
    ''' Builds a two-row table, CNPJ first and CPF second. The order matters because the selection
    ''' handler maps index 0 to the CNPJ mask and index 1 to the CPF mask.
    ''' </summary>
    Private Sub CarregarComboTipoDocumento()
        Dim table As New DataTable

        table.Columns.Add("id", GetType(TiposRespostaOnline))
        table.Columns.Add("descricao", GetType(String))

        table.Rows.Add(TDocumento.CNPJ, DLLSessao.TraduzPalavra("CNPJ"))
        table.Rows.Add(TDocumento.CPF, DLLSessao.TraduzPalavra("CPF"))

        ' ValueMember and DisplayMember are set before DataSource so the binding uses the id and
        ' descricao columns as soon as the rows attach.
        cboTIPO_DOCUMENTO.ValueMember = "id"
        cboTIPO_DOCUMENTO.DisplayMember = "descricao"
        ' Binds a copy of the table, so the combo holds its own DataTable instance rather than the
        ' local one.
        cboTIPO_DOCUMENTO.DataSource = table.Copy()
    End Sub

    ''' <summary>
    ''' Runs from the Load handler. It positions and translates the form, applies the document and
    ''' CEP mask options, and loads the document-type combo last.
    ''' </summary>
    Sub Ajusta_Tela()
        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, ToolTipEmpresa_Dados)

        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Empresas")

        ' Places the status label 8 pixels to the right of Label1's right edge, whatever width the
        ' translated text gives Label1.
        lblSTATUS.Left = Label1.Width + Label1.Left + 8
        ' Prefills the country with the value from RetornaPais; Carrega_dados overwrites it only
        ' with a non-empty stored country.
        txtPAIS.Text = Galnelia.Comum.modPUBLICO.RetornaPais

        desabilitarFormatoCnpj = DLLSessao.LerConfig("DesativarFormatoCnpj").Equals("True")
        If desabilitarFormatoCnpj Then
            ' Twenty positions that each accept any character replace the CNPJ/CPF layout, so
            ' documents of other formats can be typed.
            mskDOCUMENTO.Mask = "&&&&&&&&&&&&&&&&&&&&"
            ' A space prompt shows unfilled positions as blanks instead of the default prompt
            ' character.
            mskDOCUMENTO.PromptChar = " "
        End If

        ' For any language other than Brazilian Portuguese, the CEP box is replaced by the control
        ' returned from LimparMascaraCep.
        If Not DLLSessao.Idioma = Language.Português_Brasileiro Then
            mskCEP = LimparMascaraCep(mskCEP)
        End If

        ' Loaded after desabilitarFormatoCnpj is set, so any selection event fired by the binding
        ' already sees the final flag value.
        CarregarComboTipoDocumento()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        'Testa senha, se estiver habilitado
        If Not Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.gravar) Then
            Exit Sub
        End If

        ' Disabled while saving so a second click cannot start another save; it is re-enabled
        ' after the save returns, whatever the result.
        btnCONCLUIR.Enabled = False
        'Inicializa a Empresa
        Dim DLLEmpresas As New Galnelia.Estacionamento.Empresas(DLLSessao, True)
        Dim Empresa As New Galnelia.Estacionamento.Empresas.stuEMPRESA
        'Carrega os campos no Objeto
        Empresa.Nome = txtNOME.Text
        Empresa.Bairro = txtBAIRRO.Text
        ' A CEP box holding exactly five spaces and a dash is treated as blank, and the record's
        ' CEP is left unset.
        If mskCEP.Text <> "     -" Then
            Empresa.CEP = mskCEP.Text
        End If
        Empresa.Cidade = txtCIDADE.Text
        ' When the digits of the document reduce to "0", the document is left unset, unless
        ' free-text mode is on, in which case the typed text is always stored.
        If Somente_Numeros(mskDOCUMENTO.Text) <> "0" OrElse desabilitarFormatoCnpj Then
            Empresa.CNPJ = mskDOCUMENTO.Text
        End If
        Empresa.Endereco = txtENDERECO.Text
        Empresa.Fax = txtFAX.Text
        Empresa.Inscricao = txtINSCRICAO.Text
        Empresa.Obs = txtOBS.Text
        Empresa.Responsavel = txtRESPONSAVEL.Text
        Empresa.ResponsavelCargo = txtRESPONSAVELCARGO.Text
        Empresa.ResponsavelEmail = txtRESPONSAVELEMAIL.Text
        Empresa.Telefone = txtFONE.Text
        Empresa.UF = txtUF.Text
        Empresa.Pais = txtPAIS.Text

        ' An empty picture box leaves Logo unset. Otherwise, New Bitmap draws the shown image into
        ' a separate bitmap, so the record does not hold the picture box's own Image object.
        If Not IsNothing(pctLOGO.Image) Then
            Empresa.Logo = New Bitmap(pctLOGO.Image)
        End If

        ' Reads the id of the selected combo row and casts it to TDocumento.
        Empresa.TipoDocumento = DirectCast(cboTIPO_DOCUMENTO.SelectedValue, TDocumento)

        'Tenta gravar o objeto
        Dim RESULT As ResultadoGravacaoEmpresa
        ' A zero ID inserts. Any other ID updates that company and passes mudouLogo along with the
        ' record.
        If xID_EMPRESA = 0 Then
            RESULT = DLLEmpresas.IncluirEmpresa(Empresa)
        Else
            RESULT = DLLEmpresas.AlterarEmpresa(xID_EMPRESA, Empresa, mudouLogo)
        End If
        btnCONCLUIR.Enabled = True

        ' Each listed result shows a translated message and focuses the related field, leaving the
        ' form open for correction; any result not listed falls to Case Else and is treated as
        ' saved.
        Select Case RESULT
            Case ResultadoGravacaoEmpresa.DuplicouChave
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe uma") & " " & DLLSessao.TraduzPalavra("empresa", True) & " " & DLLSessao.TraduzPalavra("cadastrada com esta descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNOME.Focus()
            Case ResultadoGravacaoEmpresa.NomeEmBranco
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("nome"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNOME.Focus()
            Case ResultadoGravacaoEmpresa.NomeInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNOME.Focus()
            Case ResultadoGravacaoEmpresa.CNPJFaltando
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo CNPJ/CPF corretamente."), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                mskDOCUMENTO.Focus()
            Case ResultadoGravacaoEmpresa.InscricaoFaltando
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Inscrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtINSCRICAO.Focus()
            Case ResultadoGravacaoEmpresa.DuplicouCNPJ
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe uma empresa cadastrada com este CNPJ"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                mskDOCUMENTO.Focus()
            Case ResultadoGravacaoEmpresa.CNPJInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("CNPJ") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                mskDOCUMENTO.Focus()
            Case ResultadoGravacaoEmpresa.InscricaoInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Inscrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtINSCRICAO.Focus()
            Case ResultadoGravacaoEmpresa.EnderecoInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Endereço") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtENDERECO.Focus()
            Case ResultadoGravacaoEmpresa.BairroInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Bairro") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBAIRRO.Focus()
            Case ResultadoGravacaoEmpresa.CidadeInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cidade") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtCIDADE.Focus()
            Case ResultadoGravacaoEmpresa.CepInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("CEP") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                mskCEP.Focus()
            Case ResultadoGravacaoEmpresa.EstadoInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Estado") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtUF.Focus()
            Case ResultadoGravacaoEmpresa.TelefoneInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Telefone") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtFONE.Focus()
            Case ResultadoGravacaoEmpresa.FaxInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Fax") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtFAX.Focus()
            Case ResultadoGravacaoEmpresa.ObsInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Obs") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtOBS.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelFaltando
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Nome do Responsável"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVEL.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome do Responsável") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVEL.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelCargoFaltando
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Cargo do Responsável"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVELCARGO.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelCargoInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cargo do Responsável") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVELCARGO.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelEmailFaltando
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("E-mail do Responsável"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVELEMAIL.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelEmailInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("E-mail do Responsável") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVELEMAIL.Focus()
            Case ResultadoGravacaoEmpresa.ResponsavelEmailFormatoInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("E-mail do Responsável") & "' " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRESPONSAVELEMAIL.Focus()
            Case ResultadoGravacaoEmpresa.PaisFaltando
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("País"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPAIS.Focus()
            Case ResultadoGravacaoEmpresa.PaisInvalido
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("País") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPAIS.Focus()
            ' When the record or user is not found, only a message is shown, and the form stays
            ' open.
            Case ResultadoGravacaoEmpresa.RegistroNãoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case ResultadoGravacaoEmpresa.UsuarioNãoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                ' Refreshes the company grid only when the list form already has a window handle,
                ' then closes this form.
                If My.Forms.frmEMPRESA.IsHandleCreated Then My.Forms.frmEMPRESA.Atualiza_Grade()
                Close()
        End Select
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Single-file picker limited to common image extensions. A cancelled dialog leaves both
        ' the logo and mudouLogo unchanged.
        Dim OpenFD As New OpenFileDialog

        With OpenFD
            .Multiselect = False
            .Filter = DLLSessao.TraduzPalavra("Arquivos de imagem") & " (*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png"
            .Title = DLLSessao.TraduzPalavra("Selecione um arquivo") & "..."
        End With

        If OpenFD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' AbrirImagem loads the chosen file, and the change is flagged so the update path
            ' reports it through mudouLogo.
            pctLOGO.Image = AbrirImagem(OpenFD.FileName)
            mudouLogo = True
        End If
    End Sub

    Private Sub btnLIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLIMPAR.Click
        ' Clearing counts as a change: the next update gets mudouLogo True together with a record
        ' whose Logo is unset.
        pctLOGO.Image = Nothing
        mudouLogo = True
        GC.Collect()
    End Sub

    Private Sub lnkALTERAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALTERAR.LinkClicked
        ' The country box is enabled only here.
        txtPAIS.Enabled = True
        txtPAIS.Focus()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("empresa.html")
    End Sub

    ''' <summary>
    ''' In free-text mode the handler returns at once, so the twenty-character mask from Ajusta_Tela
    ''' and any typed text are kept.
    ''' </summary>
    Private Sub cboTIPO_DOCUMENTO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_DOCUMENTO.SelectedIndexChanged
        If desabilitarFormatoCnpj Then
            Return
        End If

        ' The text is cleared before the mask changes so digits typed under one layout are not
        ' refitted into the other.
        mskDOCUMENTO.Text = String.Empty

        ' Index 0 gets the 14-digit CNPJ mask (2+3+3+4+2 digits) and index 1 the 11-digit CPF mask
        ' (3+3+3+2). Any other index, such as -1 when nothing is selected, falls back to the CNPJ
        ' mask.
        If cboTIPO_DOCUMENTO.SelectedIndex = 0 Then
            mskDOCUMENTO.Mask = "##,###,###/####-##"
        ElseIf cboTIPO_DOCUMENTO.SelectedIndex = 1 Then
            mskDOCUMENTO.Mask = "###,###,###-##"
        Else
            mskDOCUMENTO.Mask = "##,###,###/####-##"
        End If
    End Sub
End Class
