' Loads the saved configuration into the controls of the frmCONFIG_ESPECIAIS form, one stored key
' per control, in a single pass through RecebeDados. Values come as strings from
' DLLSessao.LerConfig, or from helper objects built around the same session; empty numeric entries
' get a fixed fallback. Most checkboxes are only ever switched on, never off, so the method
' expects controls still at their designer state and calling it twice will not clear earlier
' choices. Some CheckedChanged handlers are called directly so that dependent controls match a
' state that raised no event. Sections guarded by the tem_* flags read their keys only when that
' flag is set.
Imports Galnelia.Comum.ControliD
Imports Galnelia.Comum
Imports Galnelia.Comum.ComumRFID
Imports Galnelia.Estacionamento

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits Form

    ''' <summary>
    ''' Runs top to bottom with no early exit. A CInt, CBool or NumericUpDown assignment that fails
    ''' stops the rest of the loading, so later controls keep their designer values.
    ''' </summary>
    Private Sub RecebeDados()
        ' Shared scratch variable, overwritten by each key read before it is tested.
        Dim texto_config As String

        'Pasta das fotos
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("PastaFotos")
        txtPASTA_FOTOS.Text = texto_config

        'Pasta das digitais
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("PastaDigitais")
        txtPASTA_DIGITAIS.Text = texto_config

        'Identificador automatico
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("NIdentificadorAutomatico")
        ' VB's = compares case-sensitively and treats Nothing as "". Only the exact text "True"
        ' checks the box; "true", "1" or an empty value leave it as it was.
        If texto_config = "True" Then chkIDENT_AUTO.Checked = True

        'Salvar imagens
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("SalvarImagensNoBancoDeDados")
        If texto_config = "True" Then chkSALVAR_IMAGEM_BD.Checked = True

        texto_config = modPRINCIPAL.DLLSessao.LerConfig("DesativarFormatoCnpj")
        ' Equals("True") is case-sensitive, like =, so "TRUE" does not check the box.
        If texto_config.Equals("True") Then
            chkDESATIVAR_FORMATO_CNPJ.Checked = True
        End If

        'Usar Mascara N Identificador
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("UsarMascaraNIdentificador")
        If texto_config.Equals("True") Then
            chkUsarMascaraNIdentificador.Checked = True
        End If

        'Tempo máximo de entrada para saída sem ticket
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("PermitirSaidaTicketTolerancia")
        If texto_config.Equals("True") Then
            chkPermitirSaidaTicketTolerancia.Checked = True
        End If

        Dim texto_temp_maximo_saida_ticket = modPRINCIPAL.DLLSessao.LerConfig("TempoMaximoSaidaTicket")
        ' An empty key shows the fallback "15". Any stored text, numeric or not, is copied
        ' unchanged.
        If texto_temp_maximo_saida_ticket = "" Then
            txtTEMPOMAXIMOSAIDATICKET.Text = "15"
        Else
            txtTEMPOMAXIMOSAIDATICKET.Text = texto_temp_maximo_saida_ticket
        End If

        'multa ticket vencido
        texto_config = modPRINCIPAL.DLLSessao.LerConfig(modPUBLICO.CONFIG_Multa_Ticket_Vencido)
        txtMULTA.Text = texto_config

        ' revalidar ticket vencido
        texto_config = modPRINCIPAL.DLLSessao.LerConfig(modPUBLICO.CONFIG_Revalidar_Ticket_Vencido)
        If texto_config.Equals("True") Then
            chkREVALIDAR_TICKET_VENCIDO.Checked = True
        End If

        ' alterar valor multa
        texto_config = modPRINCIPAL.DLLSessao.LerConfig(modPUBLICO.CONFIG_Permitir_Alterar_Valor_Multa)
        If texto_config.Equals("True") Then
            chkALTERAR_VALOR_MULTA.Checked = True
        End If

        'config especial
        txtESPECIAL.Text = DLLSessao.LerConfig("Config_Especial")

        'porta checkin
        txtPORTA_CHECKIN.Text = modPRINCIPAL.DLLSessao.LerConfig("PortaServidorComunicacaoCheckin")

        ' The device section is read only when tem_henry7x8x is set. Otherwise txtCAM_KERNEL and
        ' txtH7X_VERSAO keep their designer text.
        If Me.tem_henry7x8x = True Then

            ' Assigned to the form field objH7X, not a local, so the instance created here stays
            ' reachable from the rest of the form.
            objH7X = New Galnelia.Comum.Henry7x(DLLSessao)

            'Caminho kernel 7.0
            txtCAM_KERNEL.Text = objH7X.RetornaCaminhoKernel7x(False)

            'Versão kernel 7.0
            txtH7X_VERSAO.Text = objH7X.RetornaVersaoKernel()
        End If

        Dim strMenor = modPRINCIPAL.DLLSessao.LerConfig("NUMERO_IDE_ENTRE_MENOR")
        Dim strMaior = modPRINCIPAL.DLLSessao.LerConfig("NUMERO_IDE_ENTRE_MAIOR")

        ' Both bounds must be non-empty for the range to be shown. If only one is stored, the
        ' checkbox stays unchecked and both text boxes stay blank. And evaluates both sides, which
        ' is harmless here because neither call has side effects.
        If Not String.IsNullOrEmpty(strMaior) And Not String.IsNullOrEmpty(strMenor) Then
            chkSUGESTAO_N_ENTRE.Checked = True
            txtSUGESTAO_N_ENTRE_MAIOR.Text = strMaior
            txtSUGESTAO_N_ENTRE_MENOR.Text = strMenor
        End If
        ' The caption is replaced with the translated phrase for the session's language every time
        ' the data is loaded.
        chkSUGESTAO_N_ENTRE.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Sugerir números entre", False, False)

        'RECEBER NOMES DOS FILTROS
        txtFILTRO1_SINGULAR.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro1")
        txtFILTRO1_PLURAL.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro1_Plural")
        txtFILTRO2_SINGULAR.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro2")
        txtFILTRO2_PLURAL.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro2_Plural")
        txtFILTRO3_SINGULAR.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro3")
        txtFILTRO3_PLURAL.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro3_Plural")
        txtFILTRO4_SINGULAR.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro4")
        txtFILTRO4_PLURAL.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro4_Plural")
        txtFILTRO5_SINGULAR.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro5")
        txtFILTRO5_PLURAL.Text = modPRINCIPAL.DLLSessao.LerConfig("Nome_Filtro5_Plural")

        'Nivel de segurança
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Henry7x_Nivel_Seguranca")
        ' Empty or missing gives "5". A stored "3" shows as "3". The text box takes any string, so
        ' no range check happens here.
        If texto_config = "" Then texto_config = "5"
        txtNIVEL_SEGURANCA.Text = texto_config

        'Tempo Pesquisa
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Henry7x_Tempo_Pesquisa")
        If texto_config = "" Then texto_config = "0"
        txtTEMPO_PESQUISA.Text = texto_config

        'Qualidade minima
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Henry7x_Qualidade_Minima")
        If texto_config = "" Then texto_config = "70"
        txtQUALIDADE_MIN.Text = texto_config

        'Minima quantidade captura
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Henry7x_Minimo_Captura")
        If texto_config = "" Then texto_config = "2"
        txtMINIMO_CAPTURA.Text = texto_config

        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Henry7x_Detectar_Centro_Dedo")
        ' In VB, <> Nothing on a string also treats "" as Nothing, so both missing and empty skip
        ' CBool. CBool accepts "True"/"False" in any case and numeric text ("0" gives False, "2"
        ' gives True), and throws InvalidCastException on other text.
        If texto_config <> Nothing Then chkDETECTAR_CENTRO.Checked = CBool(texto_config)

        ' The key is read whatever the flag, but the checkbox is applied only under tem_henry7x8x.
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Henry7x_Suprema_Formato_Iso")
        If Me.tem_henry7x8x = True Then
            If texto_config <> Nothing Then chkSUPREMA_FORCAR_ISO.Checked = CBool(texto_config)
        End If

        'usar DVR
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("IntegracaoDRV_Sistema")
        ' Any non-blank value, not just "True", turns the DVR option on.
        If Not String.IsNullOrWhiteSpace(texto_config) Then
            chkUSAR_DVR.Checked = True
        Else
            ' When the box stays unchecked, setting Checked would raise no event, so the handler
            ' is called directly with Nothing arguments. That applies the unchecked-state layout
            ' to the dependent controls.
            chkUSAR_DVR_CheckedChanged(Nothing, Nothing)
        End If

        'Desativar provisorio
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Desativar_Provisorio")
        If texto_config = "True" Then chkDESATIVAR_PROVISORIO.Checked = True

        'Sugestao
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("SugestaoNIdentificador")
        ' The sub-options below are read only after this box is set. A disabled suggestion leaves
        ' the digit and copy controls at their designer values.
        If texto_config = "True" Then chkHABILITAR_SUGESTAO.Checked = True
        If chkHABILITAR_SUGESTAO.Checked = True Then
            'NIdentificador numero de digitos
            texto_config = modPRINCIPAL.DLLSessao.LerConfig("Sugestao_Quantidade_Digitos")
            If Not String.IsNullOrEmpty(texto_config) Then
                chkSUGESTAO_N_DIGITOS.Checked = True
                ' The stored digit count is assigned through the NumericUpDown's Text, not Value,
                ' so the string is not converted here.
                nudSUGESTAO_N_DIGITOS.Text = texto_config
            End If
            'Manter NIdentificador como Matricula
            texto_config = modPRINCIPAL.DLLSessao.LerConfig("Sugestao_Copiar_N_Folha")
            If texto_config = "True" Then chkSUGESTAO_COPIAR_N_FOLHA.Checked = True
        End If

        'Email origem
        txtEMAIL_ORIGEM.Text = modPRINCIPAL.DLLSessao.LerConfig("Email_Endereco_Origem")

        'Smtp server
        txtEMAIL_SMTP.Text = modPRINCIPAL.DLLSessao.LerConfig("Email_Servidor_SMTP")

        'Usuario email
        txtEMAIL_USUARIO.Text = modPRINCIPAL.DLLSessao.LerConfig("Email_Credencial_Usuario")

        'Senha email
        txtEMAIL_SENHA.Text = modPRINCIPAL.DLLSessao.LerConfig("Email_Credencial_Senha")

        'IP servidor online
        If modPRINCIPAL.DLLSessao.LerConfig("IPServidor_Manualmente") = "True" Then
            ' Inverted mapping: a manual IP ("True") leaves the box unchecked, and anything else,
            ' including empty, checks it.
            chkIP_SERVIDOR_ONLINE.Checked = False
        Else
            chkIP_SERVIDOR_ONLINE.Checked = True
        End If
        txtIP_SERVIDOR_ONLINE.Text = modPRINCIPAL.DLLSessao.LerConfig("IPServidorOnline")
        ' Called after both the checkbox and the IP text are set, so the handler sees the final
        ' values whether or not CheckedChanged already fired.
        chkIP_SERVIDOR_ONLINE_CheckedChanged(Nothing, Nothing)

        'DVR captura foto
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("DVR_Capturar_Foto")
        If texto_config = "True" Then chkDVR_CAPTURA_FOTOS.Checked = True

        'SMS conta
        txtSMS_CONTA.Text = modPRINCIPAL.DLLSessao.LerConfig("HumamSMSConta")

        'SMS senha
        txtSMS_SENHA.Text = modPRINCIPAL.DLLSessao.LerConfig("HumamSMSSenha")

        'SMS DDD
        txtDDD.Text = modPRINCIPAL.DLLSessao.LerConfig("HumamSMSDDDPadrao")

        'exibir N Folha no Display
        If DLLSessao.LerConfig("ExibirNFolhaDisplay") = "True" Then
            chkEXIBIR_NFOLHA_DISPLAY.Checked = True
        Else
            chkEXIBIR_NFOLHA_DISPLAY.Checked = False
        End If

        'Feliz Aniver
        If DLLSessao.LerConfig("OnlineExibirFelizAniver").Equals("True") Then
            chkEXIBIR_FELIZ_ANIVER.Checked = True
        Else
            chkEXIBIR_FELIZ_ANIVER.Checked = False
        End If

        'PADRÃO
        texto_config = DLLSessao.LerConfig("Padroes_Pessoas")
        ' Only "True" turns defaults on. The handler below runs in every case so the dependent
        ' controls match the box's state.
        If texto_config = "True" Then chkPessoas_Padroes.Checked = True
        chkPessoas_Padroes_CheckedChanged(Nothing, Nothing)

        ' Person defaults are loaded only when the feature is on. Otherwise every combo and field
        ' of the defaults group keeps its designer state.
        If chkPessoas_Padroes.Checked Then
            Dim pessoas As New Pessoas(DLLSessao)

            Dim padraoPessoa As New Pessoas.stuPESSOA_PADRAO()

            ' The defaults are copied into the controls only when CarregarPadroes returns True. A
            ' False return leaves the whole group untouched.
            If pessoas.CarregarPadroes(padraoPessoa) Then
                ' Ids are matched as text through Procura_Item_Combo; for example, a
                ' ClassificacaoID of 7 looks for "7" in cboCLASSIF.
                Procura_Item_Combo(cboCLASSIF, padraoPessoa.ClassificacaoID.ToString())
                Procura_Item_Combo(cboEMPRESA, padraoPessoa.EmpresaID.ToString())
                ' The combo items must be in the order Ativo, Bloqueado, Livre, Desligado (indexes
                ' 0 to 3). Any other Estado leaves the current selection as it is.
                Select Case padraoPessoa.Estado
                    Case TipoEstadoPessoa.Apto
                        cboESTADO.SelectedIndex = 0
                    Case TipoEstadoPessoa.Suspenso
                        cboESTADO.SelectedIndex = 1
                    Case TipoEstadoPessoa.Livre
                        cboESTADO.SelectedIndex = 2
                    Case TipoEstadoPessoa.Desligado
                        cboESTADO.SelectedIndex = 3
                End Select
                Procura_Item_Combo(cboHORARIO, padraoPessoa.HorarioID.ToString())
                Procura_Item_Combo(cboNIVEL, padraoPessoa.NivelID.ToString())
                ' For a Date, Nothing is the type's default (MinValue), so an unset validity date
                ' is skipped and the masked box keeps its current text.
                If Not padraoPessoa.ValidadeDataIni = Nothing Then
                    ' Written as day/month/four-digit year to fit the masked input.
                    mskDATA_INI.Text = padraoPessoa.ValidadeDataIni.ToString("dd/MM/yyyy")
                End If
                If Not padraoPessoa.ValidadeDataFim = Nothing Then
                    mskDATA_FIM.Text = padraoPessoa.ValidadeDataFim.ToString("dd/MM/yyyy")
                End If
                If Not padraoPessoa.ValidadeHoraIni = Nothing Then
                    ' The hour is copied as is, with no formatting, unlike the dates above.
                    mskHORA_INI.Text = padraoPessoa.ValidadeHoraIni
                End If
                If Not padraoPessoa.ValidadeHoraFim = Nothing Then
                    mskHORA_FIM.Text = padraoPessoa.ValidadeHoraFim
                End If
                ' Observation and the two flags are assigned without any empty check, so they
                ' always overwrite the controls when defaults load.
                txtOBS.Text = padraoPessoa.Obs
                chkN_DIGITAL.Checked = padraoPessoa.SemDigital
                chkMASTER.Checked = padraoPessoa.Master
            End If

        End If

        'Nome alternativo n identificador
        txtNOME_PESSOAS_N_IDENTIFICADOR.Text = DLLSessao.LerConfig("CONFIG_Nome_Pessoas_NIdentificador")
        txtNOME_PESSOAS_MATRICULA.Text = DLLSessao.LerConfig("CONFIG_Nome_Pessoas_NFolha")
        txtNOME_PESSOAS_N_PROVISORIO.Text = DLLSessao.LerConfig("CONFIG_Nome_Pessoas_NProvisorio")

        '#25885 - [Novo Parâmetro] Avisos de Vencimentos Opcionais, permitindo que o usuário defina se irá exibir
        Dim objAV As New Galnelia.Comum.AvisosVencimento(DLLSessao)
        Dim stuAV As AvisosVencimento.stuCONFIG_AVISOS

        stuAV = objAV.RetornaConfigAvisosVencimento()

        ' A positive day count checks the box and shows it; for example 5 shows "5". Zero or a
        ' negative number unchecks the box and leaves the days text box as it was.
        If stuAV.ExibirDiasAntesVencimento > 0 Then
            chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked = True
            txtAVISO_VENCIMENTO_ANTES_DIAS.Text = stuAV.ExibirDiasAntesVencimento.ToString
        Else
            chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked = False
        End If

        ' A non-empty custom message both checks its box and fills the text. An empty one only
        ' unchecks the box.
        If Not String.IsNullOrEmpty(stuAV.MsgAntesVencimento) Then
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked = True
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text = stuAV.MsgAntesVencimento
        Else
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked = False
        End If

        ' Both branches assign, so the checkbox always mirrors the flag.
        If stuAV.ExibirDentroTolerancia Then
            chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked = True
        Else
            chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked = False
        End If

        If Not String.IsNullOrEmpty(stuAV.MsgDentroTolerancia) Then
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked = True
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text = stuAV.MsgDentroTolerancia
        Else
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked = False
        End If

        'limpa a estrutura stuAV
        stuAV = New AvisosVencimento.stuCONFIG_AVISOS()

        'SSL
        texto_config = DLLSessao.LerConfig("Email_Usar_SSL")
        ' Case-sensitive match; only "True" enables SSL.
        If texto_config.Equals("True") Then
            chkSSL.Checked = True
        End If

        'Porta SMTP
        txtPORTA_SMTP.Text = DLLSessao.LerConfig("Email_Porta_SMTP")

        'IHM qualidade minima
        texto_config = DLLSessao.LerConfig("IHM_Qualidade_Minima")
        If texto_config = "" Then texto_config = "70"
        ' NumericUpDown.Value throws ArgumentOutOfRangeException when the number is outside the
        ' control's Minimum/Maximum, and CInt throws on non-numeric text. The same applies to each
        ' Value assignment below.
        nudTEC_QUALIDADE_MINIMA.Value = CInt(texto_config)

        'IHM minimo cadastro
        texto_config = DLLSessao.LerConfig("IHM_Minimo_Cadastro")
        If texto_config = "" Then texto_config = "2"
        nudTEC_MINIMO_CAPTURA.Value = CInt(texto_config)

        'IHM nivel de segurança
        texto_config = DLLSessao.LerConfig("IHM_Nivel_Seguranca")
        If texto_config = "" Then texto_config = "4"
        ' Note the fallback of 4 here, while the other security-level keys fall back to 5.
        nudTEC_NIVEL_SEGURANCA.Value = CInt(texto_config)

        'IHM timeout identificação
        texto_config = DLLSessao.LerConfig("IHM_Timeout_Identificacao")
        If texto_config = "" Then texto_config = "0"
        nudTEC_TIMEOUT_IDENTIFICACAO.Value = CInt(texto_config)

        'TRIX qualidade minima
        texto_config = DLLSessao.LerConfig("TRIX_Qualidade_Minima")
        If texto_config = "" Then texto_config = "70"
        nudTRIX_QUALIDADE_MINIMA.Value = CInt(texto_config)

        'TRIX minimo captura
        texto_config = DLLSessao.LerConfig("TRIX_Minimo_Captura")
        If texto_config = "" Then texto_config = "2"
        nudTRIX_MINIMO_CAPTURA.Value = CInt(texto_config)

        'TRIX detectar centro do dedo
        texto_config = DLLSessao.LerConfig("TRIX_Detectar_Centro_Dedo")
        ' Assigned directly from the comparison, so "False", empty or any other text unchecks the
        ' box.
        chkTRIX_DETECTAR_CENTRO_DEDO.Checked = texto_config.Equals("True")

        'TRIX ZK qualidade minima
        texto_config = DLLSessao.LerConfig("TRIX_ZK_Qualidade_Minima")
        If texto_config = "" Then texto_config = "70"
        nudTRIX_ZK_QUALIDADE_MINIMA.Value = CInt(texto_config)

        'TRIX ZK minimo captura
        texto_config = DLLSessao.LerConfig("TRIX_ZK_Minimo_Captura")
        If texto_config = "" Then texto_config = "2"
        nudTRIX_ZK_MINIMO_CAPTURA.Value = CInt(texto_config)

        'Porta servidor ZK
        texto_config = DLLSessao.LerConfig("PortaServidorZK")
        ' Blank or whitespace-only values give "8083"; a stored value is kept as text.
        txtPORTA_SERVIDOR_ZKPUSH.Text = If(String.IsNullOrWhiteSpace(texto_config), "8083", texto_config)

        'Virdi nivel de segurança
        texto_config = DLLSessao.LerConfig("Virdi_Nivel_Seguranca")
        If texto_config = "" Then texto_config = "5"
        nudVIRDI_NIVEL_SEGURANCA_CADASTRO.Value = CInt(texto_config)

        'Virdi minimo captura
        texto_config = DLLSessao.LerConfig("Virdi_Minimo_Captura")
        If texto_config = "" Then texto_config = "2"
        nudVIRDI_MINIMO_CAPTURA.Value = CInt(texto_config)

        'Vetronic qualidade minima
        texto_config = DLLSessao.LerConfig("Vetronic_Qualidade_Minima")
        ' With no stored quality, the fallback is the QualidadeMinimaPadraoCaptura property of a
        ' new Vetronic instance, converted to text and then back by CInt below.
        If texto_config = "" Then texto_config = CStr(New Vetronic(DLLSessao).QualidadeMinimaPadraoCaptura)
        nudVETRONIC_QUALIDADE_MINIMA.Value = CInt(texto_config)

        'Vetronic rotacionar biometria
        texto_config = DLLSessao.LerConfig("Vetronic_Rotacionar_Biometria_Capturada")
        chkVETRONIC_ROTACIONAR_BIOMETRIA_CAPTURADA.Checked = texto_config.Equals("True")

        'Permitir acessos via visualizador
        texto_config = DLLSessao.LerConfig("Permitir_Acessos_Via_Visualizador")
        ' A non-empty value both enables the option and holds the equipment id, selected by
        ' SelectedValue. An id not in cboEQUIPAMENTOS leaves the combo without that selection.
        If texto_config <> "" Then
            chkPERMITEVISUALIZAR.Checked = True
            cboEQUIPAMENTOS.SelectedValue = CInt(texto_config)
        End If

        'Recibo
        texto_config = DLLSessao.LerConfig("CampoIdentificadorRecibo")
        If texto_config <> "" Then
            ' The key stores a position in the combo, not a value. An index past the item count
            ' throws ArgumentOutOfRangeException, and empty selects the first item.
            cboIDENTRECIBO.SelectedIndex = CInt(texto_config)
        Else
            cboIDENTRECIBO.SelectedIndex = 0
        End If

        texto_config = DLLSessao.LerConfig("CampoOcultarDadosEmpresa")
        ' Compared with String.Empty, so an empty key skips CBool and leaves the box unchanged.
        ' Stored text goes through CBool as on the Henry7x keys above.
        If texto_config <> String.Empty Then chkRECIBO_OCULTAR_DADOS_EMPRESA.Checked = CBool(texto_config)

        texto_config = DLLSessao.LerConfig("CampoOcultarNumeros")
        If texto_config <> String.Empty Then chkRECIBO_OCULTAR_NUMERO.Checked = CBool(texto_config)

        texto_config = DLLSessao.LerConfig("CampoIncluirObservacao")
        If texto_config <> String.Empty Then chkRECIBO_INCLUIR_OBS.Checked = CBool(texto_config)

        'Impressora
        cboMODELOIMPRESSORA.SelectedValue = ImpressoraTermica.BuscarMarcaModeloImpressoraSelecionadaUsuario(DLLSessao)
        txtCOMANDOCORTE.Text = DLLSessao.LerConfig("ComandoCorteCustomizado")

        texto_config = DLLSessao.LerConfig("NaoImprimirRecibos")
        If texto_config <> String.Empty Then chkN_IMPRIMIR_RECIBO.Checked = CBool(texto_config)

        ' The general biometric settings are fetched once here and only applied further down,
        ' after the two unrelated keys.
        Dim secBio As New Galnelia.Comum.BiometriaGalnelia(DLLSessao)
        Dim configBiometriaGalneliaGeral = secBio.RetornaConfiguracaoGeral()

        texto_config = DLLSessao.LerConfig("NaoPermitirLiberarPessoasEstadoBloqueado")
        ' ToUpper makes this comparison case-insensitive, so "true", "True" and "TRUE" all check
        ' the box, unlike the Equals("True") checks above.
        If texto_config.ToUpper.Equals("TRUE") Then
            chkNAO_PERMITIR_LIB_PES_BLOQ.Checked = True
        Else
            chkNAO_PERMITIR_LIB_PES_BLOQ.Checked = False
        End If

        texto_config = DLLSessao.LerConfig("GravarAcessoLiberacaoPessoa")
        If texto_config.ToUpper.Equals("TRUE") Then
            chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Checked = True
        Else
            chkGRAVAR_ACESSO_LIBERACAO_PESSOA.Checked = False
        End If

        ' The quality is matched against the combo's items through Procura_Item_Combo rather than
        ' set by index.
        modPRINCIPAL.Procura_Item_Combo(cboSECBIO_QUALIDADE_MINIMA, configBiometriaGalneliaGeral.QualidadeMinima)
        ' These Value assignments share the range rule of NumericUpDown, so a stored number
        ' outside a control's bounds throws.
        nudSECBIO_MINIMO_CAPTURAS.Value = configBiometriaGalneliaGeral.MinimoCapturaDigitais
        chkSECBIO_DESATIVAR_CONFERENCIA.Checked = configBiometriaGalneliaGeral.DesativarConferencia
        nudSECBIO_TOLERANCIA.Value = configBiometriaGalneliaGeral.Tolerancia
        nudSECBIO_ROTACAO_MAXIMA.Value = configBiometriaGalneliaGeral.RotacaoMaxima
        ' The license key is shown exactly as returned by the general configuration.
        txtSECBIO_CHAVELICENCA.Text = configBiometriaGalneliaGeral.ChaveLicenca

        '#33410 - [Sugestão] Tamanho mínimo de captura da Anviz
        texto_config = modPRINCIPAL.DLLSessao.LerConfig("Anviz_Minimo_Captura")
        If texto_config = "" Then texto_config = "2"
        nudANVIZ_MIN_DIGITAIS.Value = CInt(texto_config)


        'Moeda
        Dim config_moeda As String()
        Dim config_moeda_padrao As String

        ' The array is read by position further down: 0 for the singular name, 1 for the plural
        ' and 2 for the symbol, so it needs at least three elements.
        config_moeda = modPUBLICO.RetornaMoedaLocal()
        ' The translated word prefixes each label so the user can see the built-in value beside
        ' the editable one.
        config_moeda_padrao = modPRINCIPAL.DLLSessao.TraduzPalavra("Padrão", False, False)

        '[Enhancement Story #27054]
        texto_config = DLLSessao.LerConfig("ExigirJustificativaExcluirContasReceber")
        ' Placed between the currency steps, but it reads and sets only its own checkbox, so the
        ' order does not matter.
        If texto_config <> Nothing Then chkEXIGIR_JUSTIFICATIVA_EXCLUIR_CONTA_RECEBER.Checked = CBool(texto_config)

        ' Builds "(" + translated word + space + PrimeiraLetraMaiuscula of the singular name +
        ' ")". The plural label follows the same pattern, and the symbol label below uses the
        ' symbol unchanged.
        lblMOEDA_NOME_SINGULAR.Text = "(" & (config_moeda_padrao & " " & PrimeiraLetraMaiuscula(config_moeda(0))) & ")"
        lblMOEDA_NOME_PLURAL.Text = "(" & (config_moeda_padrao & " " & PrimeiraLetraMaiuscula(config_moeda(1))) & ")"
        lblMOEDA_SIMBOLO.Text = "(" & (config_moeda_padrao & " " & config_moeda(2)) & ")"

        'moeda_simbolo
        txtMOEDA_SIMBOLO.Text = DLLSessao.LerConfig(modPUBLICO.CONFIG_Moeda_Simbolo)

        'moeda_nome_singular
        txtMOEDA_NOME_SINGULAR.Text = DLLSessao.LerConfig(modPUBLICO.CONFIG_Moeda_Nome_Singular)

        'moeda_nome_plural
        txtMOEDA_NOME_PLURAL.Text = DLLSessao.LerConfig(modPUBLICO.CONFIG_Moeda_Nome_Plural)

        '#38264 - [IMPLEMENTAÇÃO] Tolerância para batidas duplicadas
        texto_config = DLLSessao.LerConfig("ToleranciaBatidasDuplicadas")
        ' Any non-blank value turns the duplicate filter on.
        If Not String.IsNullOrWhiteSpace(texto_config) Then
            chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Checked = True
            ' The key is read a second time rather than reusing texto_config. The stored integer
            ' goes through HoraSegundos to produce the text for the masked tolerance box, and
            ' non-numeric text makes CInt throw.
            Dim tolerancia As String = HoraSegundos(CInt(DLLSessao.LerConfig("ToleranciaBatidasDuplicadas")))
            mskTOLERANCIA.Text = tolerancia
        Else
            ' As with the DVR option, the handler is called directly when the box stays unchecked
            ' so the dependent controls get the disabled layout.
            chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS_CheckedChanged(Nothing, Nothing)
        End If

        ' Carrega qual área será usa como mifare
        texto_config = DLLSessao.LerConfig("CampoLeitorMifare")
        If Not String.IsNullOrEmpty(texto_config) Then
            ' Stored as a combo position; an empty key keeps the designer selection.
            cboMIFARE.SelectedIndex = CInt(texto_config)
        End If

        'Carrega a senha mifare
        texto_config = DLLSessao.LerConfig("CampoChaveMifare")
        If Not String.IsNullOrEmpty(texto_config) Then
            ' The key text is shown unchanged when present, and nothing is written when it is
            ' empty.
            txtSENHA_MIFARE.Text = texto_config
        End If

        ' The whole block runs only when tem_controlId is set. Otherwise these controls keep their
        ' designer values, and their keys are not read.
        If Me.tem_controlId = True Then
            ' Biometria online ControliD

            ' Carrega a qualidade utilizada no reconhecimento online por biometria
            texto_config = DLLSessao.LerConfig(CONFIG_QualidadeBiometriaOnlineControlId)
            ' Missing quality falls back to 40.
            If Not String.IsNullOrEmpty(texto_config) Then
                nudQUALIDADE_CONTROL_ID.Value = CInt(texto_config)
            Else
                nudQUALIDADE_CONTROL_ID.Value = 40
            End If

            ' Carrega qual velocidade que será utilizada no reconhecimento online por biometria
            texto_config = DLLSessao.LerConfig(CONFIG_VelocidadeReconhecimentoBiometriaOnlineControlId)
            If Not String.IsNullOrEmpty(texto_config) Then
                ' The string "0" means automatic speed. Any other value selects manual and is also
                ' the trackbar position; for example "3" selects Manual and places the trackbar at
                ' 3. A value outside the trackbar's range throws ArgumentOutOfRangeException.
                If String.Equals(texto_config, "0") Then
                    cboVELOCIDADE_CONTROLID.SelectedValue = VelocidadeBiometria.Automatica
                Else
                    cboVELOCIDADE_CONTROLID.SelectedValue = VelocidadeBiometria.Manual
                    trkBIO_VELOCIDADE_CONTROLID.Value = CInt(texto_config)
                End If
            Else
                ' With no stored speed, automatic is selected and the trackbar stays where it was.
                cboVELOCIDADE_CONTROLID.SelectedValue = VelocidadeBiometria.Automatica
            End If

            ' Carrega a rotação utilizada no reconhecimento online por biometria
            texto_config = DLLSessao.LerConfig(CONFIG_RotacaoBiometriaOnlineControlId)
            If Not String.IsNullOrEmpty(texto_config) Then
                nudROTACIONAR_CONTROL_ID.Value = CInt(texto_config)
            Else
                ' Missing rotation falls back to 180.
                nudROTACIONAR_CONTROL_ID.Value = 180
            End If

            'Carrega a porta do servidor online
            texto_config = DLLSessao.LerConfig(CONFIG_PortaServidorOnlineControliD)
            If String.IsNullOrWhiteSpace(texto_config) Then
                ' Blank or whitespace gives "9991".
                txtPORTA_SERVIDOR_CONTROL_ID.Text = "9991"
            Else
                txtPORTA_SERVIDOR_CONTROL_ID.Text = texto_config
            End If

            ' Carrega o modelo do hamster
            texto_config = DLLSessao.LerConfig("ModeloHamsterControliD")
            If Not String.IsNullOrWhiteSpace(texto_config) Then
                ' The stored model is matched by integer value; an empty key picks
                ' ModeloHamster.idBio.
                cboMODELO_HAMSTER.SelectedValue = CInt(texto_config)
            Else
                cboMODELO_HAMSTER.SelectedValue = Galnelia.Comum.ControliD.ModeloHamster.idBio
            End If
        End If

        ' Read only when tem_topdata is set.
        If Me.tem_topdata Then
            'Carrega a porta do servidor Topdata
            texto_config = DLLSessao.LerConfig("PortaServidorTopdata")
            If String.IsNullOrWhiteSpace(texto_config) Then
                ' Blank or whitespace gives "3570".
                txtPORTA_SERVIDOR_TOPDATA.Text = "3570"
            Else
                txtPORTA_SERVIDOR_TOPDATA.Text = texto_config
            End If

            texto_config = DLLSessao.LerConfig("ModeloHamsterTopdata")
            If String.IsNullOrWhiteSpace(texto_config) Then
                ' Both branches convert to Byte so the stored value and the default have the same
                ' type. SelectedValue finds an item by comparing values, and a boxed Integer does
                ' not equal a boxed Byte. Convert.ToByte throws on text outside 0 to 255 or on
                ' non-numeric text.
                cboMODELO_HAMSTER_TOPDATA.SelectedValue = Convert.ToByte(Galnelia.Comum.InnerNativo.TModuloBiometrico.innFacial)
            Else
                cboMODELO_HAMSTER_TOPDATA.SelectedValue = Convert.ToByte(texto_config)
            End If

            texto_config = DLLSessao.LerConfig("GravarLogTopdata")
            ' Case-insensitive, and it assigns in both cases, so anything other than a form of
            ' "true" unchecks the box.
            chkGRAVAR_FLUXO_COMUNICACAO_LOG_TOPDATA.Checked = texto_config.ToUpper.Equals("TRUE")
        End If

        If tem_digicon Then

            ' The port comes from the DigiconMcaNet helper rather than a direct key read, and only
            ' when tem_digicon is set.
            txtPORTA_SERVIDOR_DIGICON.Text = New DigiconMcaNet(DLLSessao).RetornarPortaServidor()

        End If

    End Sub

End Class
