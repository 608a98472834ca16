Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Galnelia.Comum
Imports System.Text
Imports Galnelia.Comum.PessoasVariosNumeros

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one person record from every input on the form, sends it to IncluirPessoa or
    ''' AlterarPessoa, and turns any rejection into a message with the right panel and field shown.
    ''' After an OK result it goes on to write the BioWeb face, the changed photos, the vehicle
    ''' links and the extra numbers, all keyed on xID_PESSOA. It returns True only when the backend
    ''' result is OK and the extra-number check raises none of its handled rejections, or when
    ''' restri_alt short-circuits everything. Any other path returns False, and some of those paths
    ''' have already written data.
    ''' </summary>
    Private Function EnviaDados() As Boolean

        ' When restri_alt is set, nothing is validated or saved, and the call still reports
        ' success.
        If restri_alt Then Return True

        ' Form-level checks run before anything is read into dadosPessoa.
        If Not Consiste_Dados() Then Return False

        ' Several result cases build their message by appending to strMens. Only one case runs per
        ' call, so the builder is still empty whenever a case starts using it.
        Dim strMens As New StringBuilder
        ' Used twice. First it holds the read-back of the generated identifier and is disposed at
        ' once. Later it is pointed at cboFOTOS' data source, which is not disposed here.
        Dim dtbDados As DataTable
        ' Runs the ad hoc SQL in this method: the services check, the identifier read-back and the
        ' vehicle link queries.
        Dim objConsultas As New Galnelia.Comum.Consultas(DLLSessao)
        ' Does the insert or update of the person. It also serves the provisional-number lookup,
        ' the last-ID lookup and each photo write.
        Dim objDados As New Galnelia.Estacionamento.Pessoas(DLLSessao)
        ' Every field of the record is filled from the controls below before it is passed to the
        ' save call. Fields that no branch sets keep the structure's default value.
        Dim dadosPessoa As New Galnelia.Estacionamento.Pessoas.stuPESSOA
        ' Only the three relay flags are set on this value before RetornaString turns it into the
        ' stored text.
        Dim strH7xConfiguracoes As Galnelia.Comum.Henry7x.Config7xPessoa
        Dim objHenry7x As New Galnelia.Comum.Henry7x(DLLSessao)
        ' Used only to ask whether the selected classification demands a linked service.
        Dim objEstac As New Galnelia.Comum.Classificacoes(DLLSessao)
        ' Holds the backend's verdict. It drives both the message Select Case and the final OK
        ' check, and nothing after the save call changes it.
        Dim intResultado As Estacionamento.Pessoas.ResultadoGravacaoPessoa

        ' The services requirement is checked only on the Concluir path. The flag is cleared
        ' before the check, so it is also cleared when the check fails.
        If clicou_concluir Then

            clicou_concluir = False

            ' The classification's SelectedValue is passed as it stands. The services rule
            ' therefore follows whatever classification is selected at the moment Concluir is
            ' pressed.
            If objEstac.VerificarExigirServicos(cboCLASSIF.SelectedValue) Then
                ' The person ID is placed straight into the SQL text. For a new person xID_PESSOA
                ' is still 0 here, so the lookup searches pessoas_servicos for pessoa_id = 0.
                If Not objConsultas.TemRegistros($"select pessoa_id from pessoas_servicos where pessoa_id = {xID_PESSOA}", 0) Then
                    MsgBox($"{DLLSessao.TraduzPalavra("Para utilizar a classificação")} '{cboCLASSIF.Text}' {DLLSessao.TraduzPalavra("é necessário vincular a pessoa a um serviço")}", MsgBoxStyle.Exclamation)
                    ' Opens the services link so the user can link a service before trying again.
                    lnkSERVICOS_LinkClicked(Nothing, Nothing)
                    ' Nothing has been written yet at this point, so returning here leaves the
                    ' database untouched.
                    Return False
                End If
            End If

        End If

        ' HorarioID and NivelID default to 1. The combos below replace them only when the state is
        ' Bloqueado. Integer.MinValue marks an unset marital status.
        dadosPessoa.HorarioID = 1
        dadosPessoa.NivelID = 1
        dadosPessoa.EstadoCivilID = Integer.MinValue

        ' When the identifier is automatic, the placeholder text shown in the box is what gets
        ' sent. The real generated value is read back after a successful save.
        dadosPessoa.NIdentificador = txtMATRICULA.Text

        dadosPessoa.Nome = txtNOME.Text
        ' Company and classification are taken from SelectedValue with no local check. An empty
        ' choice comes back as the EmpresaIDVazia or ClassificacaoIDVazia case handled after the
        ' save call.
        dadosPessoa.EmpresaID = cboEMPRESA.SelectedValue
        dadosPessoa.ClassificacaoID = cboCLASSIF.SelectedValue
        dadosPessoa.NFolha = txtFOLHA.Text

        ' The order of the combo items must match this mapping. Any other index, including -1,
        ' leaves Estado at its default value.
        Select Case cboESTADO.SelectedIndex
            ' Index 0 maps to Ativo. For example, picking the fourth item (index 3) stores
            ' Desligado, and that value triggers the confirmation and number rules further down.
            Case 0
                dadosPessoa.Estado = TipoEstadoPessoa.Ativo
            Case 1
                dadosPessoa.Estado = TipoEstadoPessoa.Bloqueado
            Case 2
                dadosPessoa.Estado = TipoEstadoPessoa.Livre
            Case 3
                dadosPessoa.Estado = TipoEstadoPessoa.Desligado
        End Select


        ' Only an Ativo person takes schedule and level from the combos. Every other state keeps
        ' the value 1 set above. For example, a Livre person with schedule 5 selected is still
        ' sent HorarioID 1.
        If dadosPessoa.Estado = TipoEstadoPessoa.Ativo Then
            ' A combo with no selection leaves HorarioID at 1 even for an Ativo person.
            If cboHORARIO.SelectedIndex <> -1 Then
                dadosPessoa.HorarioID = cboHORARIO.SelectedValue
            End If

            ' The same rule applies to the level: no selection keeps NivelID at 1.
            If cboNIVEL.SelectedIndex <> -1 Then
                dadosPessoa.NivelID = cboNIVEL.SelectedValue
            End If
        End If

        ' Confirmation is asked only when the state changes into Desligado, not when a person who
        ' was already Desligado is saved again.
        If dadosPessoa.Estado = TipoEstadoPessoa.Desligado And estado_antigo <> TipoEstadoPessoa.Desligado Then
            ' Any answer other than Yes returns before the save call. For example, estado_antigo
            ' Ativo with the new state Desligado asks this question, while estado_antigo Desligado
            ' skips it.
            If MsgBox(DLLSessao.TraduzPalavra("Configurar o estado para 'Desligado' irá fazer a pessoa ficar invisível no sistema. Tem certeza que deseja continuar?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then
                Return False
            End If
        End If

        ' Text that does not parse as a date, including a blank mask, stores Nothing.
        If IsDate(mskDATA_INI.Text) Then
            ' IsDate and CDate both parse with the current culture. Text accepted by the check
            ' therefore converts the same way here.
            dadosPessoa.ValidadeDataIni = CDate(mskDATA_INI.Text)
        Else
            dadosPessoa.ValidadeDataIni = Nothing
        End If

        ' The end of validity follows the same rule. Whether the start and end dates form a valid
        ' pair is judged by the backend, which answers with InconsistenciaDatasValidade.
        If IsDate(mskDATA_FIM.Text) Then
            dadosPessoa.ValidadeDataFim = CDate(mskDATA_FIM.Text)
        Else
            dadosPessoa.ValidadeDataFim = Nothing
        End If

        ' The times are stored as text and only when they parse. Otherwise the fields keep their
        ' default value.
        If IsDate(mskHORA_INI.Text) Then
            ' The time goes through as typed, for example "08:30". It is not converted to a date.
            dadosPessoa.ValidadeHoraIni = mskHORA_INI.Text
        End If

        If IsDate(mskHORA_FIM.Text) Then
            dadosPessoa.ValidadeHoraFim = mskHORA_FIM.Text
        End If

        ' Observations are sent as typed. Characters the backend refuses come back as
        ' OBSCaracsInvalidos.
        dadosPessoa.Obs = txtOBS.Text

        ' Both flags are sent as the checkbox states, whether or not their panels are visible.
        dadosPessoa.SemDigital = chkN_DIGITAL.Checked
        dadosPessoa.Master = chkMASTER.Checked

        dadosPessoa.Endereco = txtENDERECO.Text
        dadosPessoa.Bairro = txtBAIRRO.Text
        dadosPessoa.Cidade = txtCIDADE.Text
        dadosPessoa.UF = txtESTADO.Text
        ' "_____-___" is the empty CEP mask. In that case Cep is left unset rather than stored as
        ' mask characters.
        If mskCEP.Text <> "_____-___" Then
            ' A partly filled mask such as "12345-___" is not equal to the empty mask, so it is
            ' sent as typed, underscores included.
            dadosPessoa.Cep = mskCEP.Text
        End If
        dadosPessoa.Telefone = txtTELEFONE.Text
        dadosPessoa.Celular = txtCELULAR.Text
        dadosPessoa.EMail = txtEMAIL.Text

        dadosPessoa.RG = txtRG.Text
        ' The RG issue date follows the same parse-or-Nothing rule as the other dates.
        If IsDate(mskEXPEDICAO.Text) Then
            dadosPessoa.RGExped = CDate(mskEXPEDICAO.Text)
        Else
            dadosPessoa.RGExped = Nothing
        End If
        ' The RG issuer is free text. A bad value returns RGSSPCaracsInvalidos, which opens the
        ' additional panel.
        dadosPessoa.RGSSP = txtSSP.Text
        dadosPessoa.CPF = txtCPF.Text

        dadosPessoa.NomePai = txtPAI.Text
        dadosPessoa.NomeMae = txtMAE.Text
        dadosPessoa.Cargo = txtCARGO.Text
        dadosPessoa.EmpresaNome = txtNOME_EMPRESA.Text
        dadosPessoa.EmpresaFone = txtEMPRESA_FONE.Text
        dadosPessoa.Ramal = txtEMPRESA_RAMAL.Text

        ' An unparsable birth date is stored as Nothing, not rejected.
        If IsDate(mskNASCIMENTO.Text) Then
            dadosPessoa.Nascimento = CDate(mskNASCIMENTO.Text)
        Else
            dadosPessoa.Nascimento = Nothing
        End If

        ' Index 1 means not male. Any other index, including no selection (-1), is stored as male.
        If cboSEXO.SelectedIndex = 1 Then
            dadosPessoa.SexoMasculino = False
        Else
            dadosPessoa.SexoMasculino = True
        End If

        ' Empty combo text leaves EstadoCivilID at Integer.MinValue.
        If cboESTADO_CIVIL.Text.Length <> 0 Then
            ' The check is on the combo's text, not on its index, so text typed into the combo
            ' counts as a choice.
            dadosPessoa.EstadoCivilID = cboESTADO_CIVIL.SelectedValue
        End If

        ' A filter is read only when its label has text, so filters with no label are never sent.
        If lblFILTRO1.Text <> "" Then
            ' The same text-length test is used for each filter. A labelled filter with a blank
            ' combo leaves its Filtro ID at the default value.
            If cboFILTRO1.Text.Length <> 0 Then
                dadosPessoa.Filtro1ID = cboFILTRO1.SelectedValue
            End If
        End If
        If lblFILTRO2.Text <> "" Then
            If cboFILTRO2.Text.Length <> 0 Then
                dadosPessoa.Filtro2ID = cboFILTRO2.SelectedValue
            End If
        End If
        If lblFILTRO3.Text <> "" Then
            If cboFILTRO3.Text.Length <> 0 Then
                dadosPessoa.Filtro3ID = cboFILTRO3.SelectedValue
            End If
        End If
        If lblFILTRO4.Text <> "" Then
            If cboFILTRO4.Text.Length <> 0 Then
                dadosPessoa.Filtro4ID = cboFILTRO4.SelectedValue
            End If
        End If
        If lblFILTRO5.Text <> "" Then
            If cboFILTRO5.Text.Length <> 0 Then
                dadosPessoa.Filtro5ID = cboFILTRO5.SelectedValue
            End If
        End If

        dadosPessoa.Pais = txtNACIONALIDADE.Text
        dadosPessoa.Naturalidade = txtNATURALIDADE.Text
        dadosPessoa.Pais = txtNACIONALIDADE.Text
        ' The provisional number is checked by the backend against both identifier fields and the
        ' extra-numbers list. Each clash has its own result case below.
        dadosPessoa.NProvisorio = txtPROVISORIO.Text

        ' The provisional start and end dates are parsed independently. A mismatched pair is
        ' reported as InconsistenciaDatasProvisorio.
        If IsDate(mskPROVISORIO_INICIO.Text) Then
            dadosPessoa.ProvisorioInicio = CDate(mskPROVISORIO_INICIO.Text)
        Else
            dadosPessoa.ProvisorioInicio = Nothing
        End If

        If IsDate(mskPROVISORIO_FIM.Text) Then
            dadosPessoa.ProvisorioFim = CDate(mskPROVISORIO_FIM.Text)
        Else
            dadosPessoa.ProvisorioFim = Nothing
        End If

        ' Each relay flag is read straight from its checkbox, whether or not the Henry 7x section
        ' is shown.
        strH7xConfiguracoes.Rele1 = chk7XRELE1.Checked
        strH7xConfiguracoes.Rele2 = chk7XRELE2.Checked
        strH7xConfiguracoes.Rele3 = chk7XRELE3.Checked
        ' The three relay flags are turned into a single string by RetornaString.
        dadosPessoa.H7xConfig = objHenry7x.RetornaString(strH7xConfiguracoes)

        ' Both process IDs are set only when their combo shows text. Otherwise they keep the
        ' default value.
        If cboPROC_LIBERADO.Text.Length <> 0 Then
            dadosPessoa.ProcessoLiberadoID = cboPROC_LIBERADO.SelectedValue
        End If
        If cboPROC_NEGADO.Text.Length <> 0 Then
            dadosPessoa.ProcessoNegadoID = cboPROC_NEGADO.SelectedValue
        End If

        ' A hidden checkbox always sends False, whatever its checked state.
        If chkNAO_UTILIZAR_TECLADO.Visible Then
            dadosPessoa.NaoUtilizarTeclado = chkNAO_UTILIZAR_TECLADO.Checked
        Else
            dadosPessoa.NaoUtilizarTeclado = False
        End If

        dadosPessoa.GerarBoletoAutomaticamente = chkGERAR_AUTO_COBRANCA.Checked
        dadosPessoa.UsarEnderecoCobranca = chkUSAR_ENDERECO_COBRANCA.Checked
        ' Unlike BancoID just below, the billing account is assigned from SelectedValue with no
        ' selection check.
        dadosPessoa.ContaBoletoID = cboCONTA_BOLETO.SelectedValue
        dadosPessoa.CobrancaBairro = txtCOBRANCA_BAIRRO.Text
        dadosPessoa.CobrancaCEP = txtCOBRANCA_CEP.Text
        dadosPessoa.CobrancaCidade = txtCOBRANCA_CIDADE.Text
        dadosPessoa.CobrancaEndereco = txtCOBRANCA_ENDERECO.Text
        dadosPessoa.CobrancaUF = txtCOBRANCA_ESTADO.Text

        ' BancoID is set only when a bank is selected. Index 0 counts as a selection.
        If cboBANCO.SelectedIndex > -1 Then
            dadosPessoa.BancoID = cboBANCO.SelectedValue
        End If

        dadosPessoa.Agencia = txtAGENCIA.Text
        dadosPessoa.AgenciaDigito = txtAGENCIA_DIGITO.Text
        dadosPessoa.ContaCorrenteNumero = txtN_CONTA_CORRENTE.Text
        dadosPessoa.ContaCorrenteDigito = txtCONTA_CORRENTE_DIGITO.Text

        ' The combo's item order defines the stored responsible type. Reordering the items changes
        ' the meaning of saved values.
        dadosPessoa.CobrancaTipoResponsavel = cboRESPONSAVEL_COBRANCA.SelectedIndex
        dadosPessoa.CobrancaNomeResponsavel = txtRESPONSAVEL_NOME.Text
        dadosPessoa.CobrancaCPFResponsavel = txtRESPONSAVEL_CPF.Text

        ' The password goes through as typed. When the backend rejects its characters, the result
        ' case shows no message.
        dadosPessoa.Senha = txtSENHA.Text

        ' AmbienteId is sent only when ESPECIAL_APOIO_SPLENDOR is set.
        If ESPECIAL_APOIO_SPLENDOR Then
            ' With ESPECIAL_APOIO_SPLENDOR off, AmbienteId keeps its default value whatever
            ' cboAMBIENTE shows.
            dadosPessoa.AmbienteId = cboAMBIENTE.SelectedValue
        End If

        ' An ID of 0 means a new person. Any other value updates that existing record.
        If xID_PESSOA = 0 Then
            ' Both calls return a ResultadoGravacaoPessoa. Only OK lets the method go on to
            ' photos, vehicles and numbers.
            intResultado = objDados.IncluirPessoa(dadosPessoa)
        Else
            intResultado = objDados.AlterarPessoa(xID_PESSOA, dadosPessoa)
        End If

        ' All panels are closed first, so each case below reopens only the panel that holds the
        ' rejected field.
        FecharTodosPainels()

        ' At most one case runs. Cases for fields on the main area pass the offending control to
        ' Mens_erro. Most billing and responsible-person cases pass Nothing and then show the
        ' panels and set focus themselves.
        Select Case intResultado
            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomeVazio
                ' Name, company, classification, schedule and level errors open no extra panel,
                ' because those fields sit outside the panels closed above.
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} {DLLSessao.TraduzPalavra("nome")} {DLLSessao.TraduzPalavra("corretamente")}", False, txtNOME)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.BairroCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Bairro")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtBAIRRO)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CargoCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Cargo")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtCARGO)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CelularCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Celular")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtCELULAR)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CepCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("CEP")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, mskCEP)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CidadeCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Cidade")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtCIDADE)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.ClassificacaoIDVazia
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Classificação")}'", False, cboCLASSIF)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CPFCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Cpf")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtCPF)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.EmailCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("E-Mail")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtEMAIL)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.EmpresaFoneCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Telefone")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtEMPRESA_FONE)
                ' This case shows the additional panel after Mens_erro has run, then moves focus
                ' to the company phone again.
                pnlADICIONAIS.Visible = True
                txtEMPRESA_FONE.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.EmpresaIDVazia
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Empresa")}'", False, cboEMPRESA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.EmpresaNomeCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Nome da Empresa")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtNOME_EMPRESA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.EnderecoCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Endereço")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtENDERECO)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.EstadoCivilIDVazio
                ' Marital status is reported as missing only by the backend. Here an empty combo
                ' just leaves the Integer.MinValue marker.
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Estado Civil")}'", True, cboESTADO_CIVIL)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.HorarioIDVazio
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Horário")}'", False, cboHORARIO)

            ' The provisional panel is made visible before the message, so the date field can
            ' receive focus.
            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.InconsistenciaDatasProvisorio
                pnlPROVISORIO.Visible = True

                ' The message is pieced together so that each fixed phrase is translated
                ' separately, while the field name comes from configuration.
                strMens.Append(DLLSessao.TraduzPalavra("Inconsistência nas datas"))
                strMens.Append(" ")
                strMens.Append(DLLSessao.TraduzPalavra("do").ToLower)
                strMens.Append(" ")

                ' The provisional field's label comes from RetornaNomeCampo with the config key as
                ' its first argument. The message then uses the name this installation gives the
                ' field.
                strMens.Append(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório"))
                Mens_erro(strMens.ToString, False, mskPROVISORIO_INICIO)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.InconsistenciaDatasValidade
                Mens_erro($"{DLLSessao.TraduzPalavra("Inconsistência nas datas de validade")}", False, mskDATA_INI)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NaturalidadeCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Naturalidade")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtNATURALIDADE)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NFolhaCaracsInvalidos
                ' Here the configured label is also passed through TraduzPalavra, unlike the
                ' provisional label above.
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"))}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", False, txtFOLHA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NFolhaJaExistente
                ' A duplicate NFolha reuses the configured label in the message, and focus goes
                ' back to txtFOLHA.
                Mens_erro($"{DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este")} {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório")}", False, txtFOLHA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NIdentificadorCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", False, txtMATRICULA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                ' This is a clash with another person's main identifier. The next case covers the
                ' same identifier found as someone's provisional number.
                Mens_erro($"{DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este")} {DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))}", False, txtMATRICULA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                Mens_erro($"{DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este")} {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")} em {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")}", False, txtMATRICULA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NivelIDVazio
                ' Level errors pass cboNIVEL. The combo is only read for Ativo people, so other
                ' states send the default level.
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} 'Nível'", False, cboNIVEL)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomeCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Nome")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", False, txtNOME)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomeMaeCaracsInvalidos
                ' Parents' names live in the additional panel, which is shown before the message
                ' so the control can take focus.
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Nome da Mãe")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtMAE)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomePaiCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Nome do Pai")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtPAI)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NProvisorioCaracsInvalidos
                ' The provisional panel is opened so txtPROVISORIO is visible when the error
                ' message points to it.
                pnlPROVISORIO.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", False, txtPROVISORIO)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNIdentificador
                pnlPROVISORIO.Visible = True
                ' This message says the provisional number is already used as an identifier. No
                ' release is offered here, unlike the next case.
                strMens.Append(DLLSessao.TraduzPalavra("Esse"))
                strMens.Append(" ")
                strMens.Append(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório"))
                strMens.Append(" ")
                strMens.Append(DLLSessao.TraduzPalavra("já está sendo utilizado"))
                strMens.Append(" ")
                strMens.Append(DLLSessao.TraduzPalavra("como").ToLower)
                strMens.Append(" ")
                strMens.Append(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório"))
                Mens_erro(strMens.ToString, False, txtPROVISORIO)

            ' When the provisional number is already in use by someone else, the user can release
            ' it from that person instead of getting an error.
            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNProvisorio
                Dim dadosPessoaDest As New Estacionamento.Pessoas.stuPESSOA_REDUZIDO
                ' The reduced record supplies the other person's Nome for the prompt and their ID
                ' for releasing the number.
                dadosPessoaDest = objDados.RetornarPessoaNProvisorioUsado(dadosPessoa.NProvisorio)

                strMens.Append(DLLSessao.TraduzPalavra("Esse"))
                strMens.Append(" ")
                ' The configured label is lower-cased so it reads naturally mid-sentence.
                strMens.Append(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower)
                strMens.Append(" ")
                strMens.Append(DLLSessao.TraduzPalavra("já está sendo usado por"))
                strMens.Append(" ")
                strMens.Append(dadosPessoaDest.Nome)
                strMens.Append(", ")
                strMens.Append(DLLSessao.TraduzPalavra("deseja dar baixa automática do"))
                strMens.Append(" ")
                strMens.Append(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório").ToLower)
                strMens.Append(" ")
                strMens.Append(DLLSessao.TraduzPalavra("para esta pessoa?"))

                If MsgBox(strMens.ToString, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    ' Clears the other person's main identifier number, passing an empty string.
                    ' That frees the number this person is trying to use as the provisional
                    ' number.
                    objDados.AlterarNumero(dadosPessoaDest.ID, TiposNumero.IdentificadorPrincipal, String.Empty, Nothing, Nothing, False)
                    ' The panel is hidden before the retry, so a successful nested save does not
                    ' leave it open.
                    pnlPROVISORIO.Visible = False
                    ' Starts a second, nested save from inside this one, now that the other
                    ' person's number has been released. This outer call still returns False at
                    ' the Sucesso check below, because intResultado is unchanged, so callers get
                    ' the outer result and not the nested one.
                    btnCONCLUIR_Click(Nothing, Nothing)
                Else
                    ' Declining keeps the panel open with focus on the provisional number, so the
                    ' user can type another one.
                    pnlPROVISORIO.Visible = True
                    txtPROVISORIO.Focus()
                End If

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.OBSCaracsInvalidos
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Obs")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", False, txtOBS)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.PaisCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Nacionalidade")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtNACIONALIDADE)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.RamalCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Ramal")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtEMPRESA_RAMAL)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.RegistroNaoEncontrado
                ' No control is passed, so no field is focused for a missing record.
                Mens_erro($"{DLLSessao.TraduzPalavra("Registro não encontrado")}", False, Nothing)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.RGCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("RG")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtRG)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.RGJaExistente
                pnlADICIONAIS.Visible = True
                ' A duplicate RG opens the additional panel and points to txtRG.
                Mens_erro($"{DLLSessao.TraduzPalavra("Já existe um registro com o RG informado")}", True, txtRG)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.RGSSPCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("SSP")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtSSP)

            ' This result shows no message, but the save still fails at the Sucesso check below.
            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.SenhaCaracsInvalidos

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.TelefoneCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Telefone")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtTELEFONE)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.UFCaracsInvalidos
                pnlADICIONAIS.Visible = True
                Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Estado")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", True, txtESTADO)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.UsuarioNaoEncontrado
                ' The user-not-found result gets a message but no control and no panel.
                Mens_erro($"{DLLSessao.TraduzPalavra("Usuário não encontrado")}", False, Nothing)

            ' These results show no message, but the save still fails at the Sucesso check below.
            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.AutoCobranca_SemCPF
                'Até o momento não gera erro

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.AutoCobranca_SemEndereco
                'Até o momento não gera erro

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NFolhaVazio
                ' The empty-NFolha message runs the configured label through TraduzPalavra, like
                ' the invalid-characters case.
                Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"))}' {DLLSessao.TraduzPalavra("corretamente")}", True, txtFOLHA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NIdentificadorIgualProvisorio
                ' The message uses the labels' current text rather than RetornaNomeCampo.
                Mens_erro($"{DLLSessao.TraduzPalavra("O")} {Me.lblN_IDENTIFICADOR.Text} {DLLSessao.TraduzPalavra("deve ser diferente de")} {Me.lblPROVISORIO.Text}", False, txtMATRICULA)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.PerigoDigitaisCadastradas
                ' No control is focused, because the problem is the biometrics on record, not a
                ' value the user can fix in one field.
                Mens_erro($"{DLLSessao.TraduzPalavra("Não é possível limpar o campo")} {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")} {DLLSessao.TraduzPalavra("enquanto houver biometrias cadastradas para esta pessoa.")}", False, Nothing)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CobrancaBairroCaracsInvalidos
                ' Mens_erro gets no control here. The billing panel sits inside the additional
                ' panel, so both are shown and brought forward, and focus is set by hand.
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Bairro") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCOBRANCA_BAIRRO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CobrancaCEPCaracsInvalidos
                ' Each billing-field case repeats the same steps: message, then the additional and
                ' billing panels shown, the billing panel brought to the front, and focus on the
                ' field.
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("CEP") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCOBRANCA_CEP.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CobrancaCidadeCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Cidade") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCOBRANCA_CIDADE.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CobrancaEnderecoCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Endereco") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCOBRANCA_ENDERECO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CobrancaEstadoCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Estado") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCOBRANCA_ESTADO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.AgenciaCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Agência") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtAGENCIA.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.AgenciaDigitoCaracInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Agência Dígito") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtAGENCIA_DIGITO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.ContaCorrenteDigitoCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Conta Corrente Dígito") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCONTA_CORRENTE_DIGITO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.ContaCorrenteNumeroCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Nº Conta Corrente") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtN_CONTA_CORRENTE.Focus()

            ' Empty bank fields use the "Preencha" wording but otherwise follow the same panel and
            ' focus steps as the invalid-character cases.
            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.AgenciaVazia
                Mens_erro(DLLSessao.TraduzPalavra("Preencha a") + " '" + DLLSessao.TraduzPalavra("Agência") + "' " + DLLSessao.TraduzPalavra("corretamente"),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtAGENCIA.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.AgenciaDigitoVazio
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o") + " '" + DLLSessao.TraduzPalavra("Dígito da Agência") + "' " + DLLSessao.TraduzPalavra("corretamente"),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtAGENCIA_DIGITO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.ContaCorrenteVazia
                Mens_erro(DLLSessao.TraduzPalavra("Preencha a") + " '" + DLLSessao.TraduzPalavra("Conta Corrente") + "' " + DLLSessao.TraduzPalavra("corretamente"),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtN_CONTA_CORRENTE.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.ContaCorrenteDigitoVazio
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o") + " '" + DLLSessao.TraduzPalavra("Dígito da Conta Corrente") + "' " + DLLSessao.TraduzPalavra("corretamente"),
            False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtCONTA_CORRENTE_DIGITO.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomePaiResponsavelVazio
                ' Focus is set by hand after showing the additional panel, because Mens_erro gets
                ' no control here.
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Pai") + " " + DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                txtPAI.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomeMaeResponsavelVazio
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Mãe") + " " + DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                txtMAE.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomeResponsavelVazio
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("Nome") + " " + DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                ' Responsible-person errors open the billing panel, because the responsible name
                ' and CPF boxes sit inside it.
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtRESPONSAVEL_NOME.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NomeResponsavelCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Nome") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtRESPONSAVEL_NOME.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CPFResponsavelVazio
                Mens_erro(DLLSessao.TraduzPalavra("Preencha o campo") + " " + DLLSessao.TraduzPalavra("CPF") + " " + DLLSessao.TraduzPalavra("corretamente"), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtRESPONSAVEL_CPF.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.CPFResponsavelCaracsInvalidos
                Mens_erro(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("CPF") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos") + vbCr + MsgCaracteresInvalidos(), False, Nothing)
                pnlADICIONAIS.Visible = True
                pnlCOBRANCA.Visible = True
                pnlCOBRANCA.BringToFront()
                txtRESPONSAVEL_CPF.Focus()

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmVariosNumeros
                ' This clash opens no panel and focuses no field. The user only sees the message.
                Mens_erro(DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") + " " + DLLSessao.TraduzPalavra("em") + " " + DLLSessao.TraduzPalavra("Vários Números Identificadores"), False, Nothing)

            Case Estacionamento.Pessoas.ResultadoGravacaoPessoa.NProvisorioJaExistenteEmVariosNumeros
                Mens_erro(DLLSessao.TraduzPalavra("Já existe uma pessoa cadastrada com este") + " " + DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") + " " + DLLSessao.TraduzPalavra("em") + " " + DLLSessao.TraduzPalavra("Vários Números Identificadores"), False, Nothing)
                ' The provisional clash with the extra numbers opens the provisional panel and
                ' focuses the number box.
                pnlPROVISORIO.Visible = True
                txtPROVISORIO.Focus()

        End Select

        ' Every result other than Sucesso stops here. This includes results whose case shows no
        ' message, and results that match no case at all.
        If intResultado <> Estacionamento.Pessoas.ResultadoGravacaoPessoa.OK Then Return False

        ' A read-only identifier showing the translated "(Automático)" text means the number is
        ' generated when the record is saved. The new ID is fetched, and the generated
        ' n_identificador is read back and displayed. Rows(0) assumes that row exists.
        If txtMATRICULA.ReadOnly And txtMATRICULA.Text = $"({DLLSessao.TraduzPalavra("Automático")})" Then
            ' The ID is replaced by RetornaUltimoID before the generated identifier is read back
            ' with it.
            xID_PESSOA = objDados.RetornaUltimoID()

            ' The ID is built into the SQL text, and the first column of the first row is shown in
            ' the box.
            dtbDados = objConsultas.RetornaTabela($"select n_identificador from pessoas where id = {xID_PESSOA.ToString}", 0, False)
            txtMATRICULA.Text = dtbDados.Rows(0)(0).ToString
            dtbDados.Dispose()
        End If

        ' A new record whose identifier was typed in still needs its ID, because photos, vehicles
        ' and numbers are all keyed on it.
        If xID_PESSOA = 0 Then
            ' After this, an ID of 0 means no ID could be found. All the steps guarded below are
            ' then skipped.
            xID_PESSOA = objDados.RetornaUltimoID()
        End If

        ' Forces a full garbage collection before photos are loaded into new Bitmaps below.
        GC.Collect()

        ' Photos, BioWeb and vehicles are written only for a known person ID.
        If xID_PESSOA <> 0 Then

            ' When BioWeb saving is off, this block is skipped and the save goes straight to the
            ' photo slots.
            If VerificarOpcaoSalvarFaceBioWeb() Then

                ' When saving faces to BioWeb is enabled, the first photo slot is required. An
                ' empty slot aborts the save after the person data has already been written.
                If IsNothing(arrFOTOS(0)) Then
                    InformarErroImagemParaBioWeb()
                    Return False
                End If

                ' A new Bitmap is built from the first photo and passed to SalvarBioWeb.
                Using image As New Bitmap(arrFOTOS(0))

                ' A failed BioWeb write returns False after the person record has already been
                ' stored.
                If Not SalvarBioWeb(image) Then
                    InformarErroImagemParaBioWeb()
                    Return False
                End If

                End Using

            End If

            ' The combo's data source is assigned to a DataTable variable without an explicit
            ' cast. Its row count sets how many photo slots are visited, so arrFOTOS and mudouFoto
            ' need at least that many entries.
            dtbDados = cboFOTOS.DataSource
            Dim intCont As Integer
            Dim objImage As Bitmap
            ' arrFOTOS and mudouFoto are indexed by row position in cboFOTOS' data source, so all
            ' three must stay in the same order. A changed slot with no image passes Nothing to
            ' SalvaFoto.
            For intCont = 0 To dtbDados.Rows.Count - 1
                ' An unchanged slot never builds a Bitmap, so no copy is made for photos that are
                ' not going to be written.
                If arrFOTOS(intCont) Is Nothing OrElse Not mudouFoto(intCont) Then
                    objImage = Nothing

                Else
                    ' A new Bitmap copy is passed to SalvaFoto and disposed below, while the image
                    ' in arrFOTOS stays as it is.
                    objImage = New Bitmap(arrFOTOS(intCont))

                End If

                If mudouFoto(intCont) Then
                    ' The slot is identified by the row's "id" column. For example, a changed slot
                    ' whose image was cleared calls SalvaFoto with Nothing, while an unchanged
                    ' slot makes no call at all.
                    objDados.SalvaFoto(xID_PESSOA, dtbDados.Rows(intCont)("id"), objImage)
                End If

                ' Only the copy made in this loop is disposed.
                If objImage IsNot Nothing Then objImage.Dispose()
            Next

            ' salva veículos da pessoa
            Dim objVeiculos As New Galnelia.Comum.Veiculos(DLLSessao)

            ' Every existing vehicle link is removed first, then the links in veiculos are added
            ' back. An empty veiculos therefore leaves the person with no vehicles.
            Using dtbVinculos As DataTable = objConsultas.RetornaTabela($"select veiculo_id from pessoas_veiculos where pessoa_id = {xID_PESSOA.ToString}", 0, False)
                For Each dtbLinha As DataRow In dtbVinculos.Rows
                    ' Each existing link is deleted one vehicle at a time through
                    ' ApagaVeiculosPessoas.
                    objVeiculos.ApagaVeiculosPessoas(dtbLinha("veiculo_id"), xID_PESSOA)
                Next
            End Using

            If Not String.IsNullOrEmpty(veiculos) Then
                ' veiculos is inserted directly after IN, so it must already be a parenthesised
                ' SQL list, for example "(3,7)".
                Using dtbVeiculos As DataTable = objConsultas.RetornaTabela($"select id from veiculos where id in {veiculos}", 0, False)
                    For Each linha As DataRow In dtbVeiculos.Rows
                        ' Only IDs found in the veiculos table are linked. An ID in the list with
                        ' no matching row is skipped without a message.
                        objVeiculos.IncluiVeiculosPessoas(linha("id"), xID_PESSOA)
                    Next
                End Using
            End If
        End If

        ' This runs only for a person with a positive ID, so numbers are never linked to ID 0.
        If xID_PESSOA > 0 Then
            ' Checks and stores the extra identifier numbers held in dgvVARIOS_NUMEROS.
            Dim objService As New Galnelia.Comum.PessoasVariosNumeros(DLLSessao)
            Dim resultadoVerificacaoNumeros As ResultadoChecaNumeros

            ' The extra ID numbers are checked only after the person, photos and vehicles have
            ' already been written. A rejection here returns False, but those earlier writes stay
            ' in place.
            resultadoVerificacaoNumeros = objService.Checa_Dados(DirectCast(dgvVARIOS_NUMEROS.DataSource, DataTable))

            ' Results not listed here fall through, and the numbers are then deleted and written
            ' again.
            Select Case resultadoVerificacaoNumeros.Resultado
                Case ResultadoGravacaoNumero.NumeroInvalido
                    Mens_erro($"{DLLSessao.TraduzPalavra("O campo")} '{DLLSessao.TraduzPalavra("Número")}' {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{modPRINCIPAL.MsgCaracteresInvalidos()}", False, Nothing)
                    pnlVARIOS_NUMEROS.Visible = True
                    ' The extra-numbers panel is shown so the user can correct the grid before
                    ' saving again.
                    Return False
                Case ResultadoGravacaoNumero.NumeroIdentificadorJaCadastrado
                    ' Substring drops the last character of the refused-numbers list before
                    ' showing it. The list must hold at least one character, or Substring throws.
                    Mens_erro($"{DLLSessao.TraduzPalavra("Já existe pessoa(s) cadastrada(s) com o(s)")} {DLLSessao.TraduzPalavra("número(s)")} {resultadoVerificacaoNumeros.NumeroIdentificadorRecusados.Substring(0, resultadoVerificacaoNumeros.NumeroIdentificadorRecusados.Length - 1)} {DLLSessao.TraduzPalavra("em")} {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")}", False, Nothing)
                    ' Each "already registered" case shows its panel and returns before any
                    ' existing numbers are deleted.
                    pnlVARIOS_NUMEROS.Visible = True
                    Return False
                Case ResultadoGravacaoNumero.NumeroProvisorioJaCadastrado
                    ' The refused provisional numbers are trimmed the same way as the refused
                    ' identifiers before being shown.
                    Mens_erro($"{DLLSessao.TraduzPalavra("Já existe pessoa(s) cadastrada(s) com o(s)")} {DLLSessao.TraduzPalavra("número(s)")} {resultadoVerificacaoNumeros.NumeroProvisorioRecusados.Substring(0, resultadoVerificacaoNumeros.NumeroProvisorioRecusados.Length - 1)} {DLLSessao.TraduzPalavra("em")} {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")}", False, Nothing)
                    pnlVARIOS_NUMEROS.Visible = True
                    Return False
                Case ResultadoGravacaoNumero.NumeroAdicionalJaCadastrado
                    ' Clashes inside the extra-numbers list itself name "Vários Números
                    ' Identificadores" as the place of the clash.
                    Mens_erro($"{DLLSessao.TraduzPalavra("Já existe pessoa(s) cadastrada(s) com o(s)")} {DLLSessao.TraduzPalavra("número(s)")} {resultadoVerificacaoNumeros.NumeroAdicionalRecusados.Substring(0, resultadoVerificacaoNumeros.NumeroAdicionalRecusados.Length - 1)} {DLLSessao.TraduzPalavra("em")} {DLLSessao.TraduzPalavra("Vários Números Identificadores")}", False, Nothing)
                    pnlVARIOS_NUMEROS.Visible = True
                    Return False
                Case ResultadoGravacaoNumero.NumeroNecessidadeNaoEncontrada
                    ' A missing required number stops the save with the panel open.
                    Mens_erro($"{DLLSessao.TraduzPalavra("Preencha o campo")} '{DLLSessao.TraduzPalavra("Número")}' {DLLSessao.TraduzPalavra("corretamente")}", False, Nothing)
                    pnlVARIOS_NUMEROS.Visible = True
                    Return False
            End Select

            ' All of this person's numbers are deleted before the grid rows are inserted again. If
            ' the person is Desligado and the setting below is off, the numbers are deleted and
            ' nothing is inserted back.
            objService.ExcluirNumeroPessoa(xID_PESSOA)

            Dim manterNumerosPessoasDeligadas As Boolean = False
            ' A missing or empty setting means False. Any other text goes through CBool, so it
            ' must convert to a Boolean.
            If Not String.IsNullOrEmpty(DLLSessao.LerConfig("ManterNumerosPessoasDeligadas")) Then
                ' For example, "True" or "1" gives True and "0" gives False. Text that is not
                ' boolean or numeric makes CBool throw.
                manterNumerosPessoasDeligadas = CBool(DLLSessao.LerConfig("ManterNumerosPessoasDeligadas"))
            End If

            ' Numbers are written back unless the person is Desligado, or they are written anyway
            ' when ManterNumerosPessoasDeligadas is True.
            If dadosPessoa.Estado <> TipoEstadoPessoa.Desligado Or manterNumerosPessoasDeligadas Then

                ' Rows are read by column name, so the grid must carry the columns numero,
                ' nivel_id, processo_id_liberado and processo_id_negado.
                For Each dataLine As DataGridViewRow In dgvVARIOS_NUMEROS.Rows

                    Dim dadosNumero As New stuNUMEROS
                    dadosNumero.PessoaID = xID_PESSOA
                    ' The number is stored as text. The level and process values are assigned from
                    ' the cells without conversion.
                    dadosNumero.Numero = dataLine.Cells("numero").Value.ToString
                    dadosNumero.NivelID = dataLine.Cells("nivel_id").Value
                    dadosNumero.ProcessoLiberado = dataLine.Cells("processo_id_liberado").Value
                    dadosNumero.ProcessoNegado = dataLine.Cells("processo_id_negado").Value

                    ' Each grid row becomes one insert, tied to the person's ID.
                    objService.IncluirNumero(dadosNumero)

                Next

            End If

        End If

        ' This is also reached when the ID stays 0 after the last-ID lookup. In that case the
        ' photo, vehicle and number steps are all skipped and True is still returned.
        Return True

    End Function

End Class
