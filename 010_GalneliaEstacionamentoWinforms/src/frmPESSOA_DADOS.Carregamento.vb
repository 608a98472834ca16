' Fills the person registration form, either with a stored person's record or with configured
' defaults. Carrega_dados looks the person up by ID and copies each field into the form's text
' boxes, masked boxes and combos. It then loads photos, vehicle links, relay settings and the
' extra-numbers grid, and applies edit restrictions. Carrega_Dados_Padroes fills a smaller set of
' the same controls from defaults. Both expect the combos to be populated already, since
' Procura_Item_Combo is given IDs as strings. Carrega_dados also expects cboFOTOS and
' dgvVARIOS_NUMEROS to already hold DataTable sources.
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.ControlsNet
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Drawing.Imaging
Imports System.Text
Imports Newtonsoft.Json
Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads person xID into the form for editing. If LocalizarPessoa returns False, no control is
    ''' changed and xID_PESSOA keeps its previous value. Only CalculaIdade runs and the cursor is
    ''' reset.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)

        ' The wait cursor covers every database call below and is set back to the default at the
        ' end of the method.
        Cursor.Current = Cursors.WaitCursor

        Dim bd As New Galnelia.Estacionamento.Pessoas(DLLSessao)

        Dim rsPESSOA As Galnelia.Estacionamento.Pessoas.stuPESSOA

        Dim rsUSUARIO As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim rsCONSULTA As DataTable

        Dim bdCMP As New Consultas(DLLSessao)

        Dim LHenry7x As New Galnelia.Comum.Henry7x(DLLSessao)

        Dim rsPESSOA_7X As New Galnelia.Comum.Henry7x.Config7xPessoa

        Dim rsVEICULOS As Galnelia.Comum.Veiculos

        ' Every step up to m_ehInclusaoPessoa runs only when the lookup succeeds and rsPESSOA has
        ' been filled.
        If bd.LocalizarPessoa(xID, rsPESSOA) Then

            ' The loaded ID is kept in a field because the photo and vehicle loads below read
            ' Me.xID_PESSOA rather than the parameter.
            Me.xID_PESSOA = xID

            txtMATRICULA.Text = rsPESSOA.NIdentificador
            txtNOME.Text = rsPESSOA.Nome

            Procura_Item_Combo(cboCLASSIF, rsPESSOA.ClassificacaoID.ToString())
            Procura_Item_Combo(cboEMPRESA, rsPESSOA.EmpresaID.ToString())
            Procura_Item_Combo(cboHORARIO, rsPESSOA.HorarioID.ToString())
            Procura_Item_Combo(cboNIVEL, rsPESSOA.NivelID.ToString())

            txtFOLHA.Text = rsPESSOA.NFolha

            ' Maps the state enum to fixed combo positions 0 to 3. Any other value leaves the
            ' current selection unchanged.
            Select Case rsPESSOA.Estado
                Case TipoEstadoPessoa.Desbloquaeada : cboESTADO.SelectedIndex = 0
                Case TipoEstadoPessoa.Bloqueada : cboESTADO.SelectedIndex = 1
                Case TipoEstadoPessoa.Provisorio : cboESTADO.SelectedIndex = 2
                Case TipoEstadoPessoa.Periodista : cboESTADO.SelectedIndex = 3
            End Select

            ' Keeps the state as loaded, so it is still available after the user changes
            ' cboESTADO.
            Me.estado_antigo = rsPESSOA.Estado

            ' A date equal to Nothing is the default DateTime and means unset, so the mask keeps
            ' its current text. Set dates are written as two-digit day and month followed by a
            ' four-digit year.
            If rsPESSOA.ValidadeDataIni <> Nothing Then mskDATA_INI.Text = rsPESSOA.ValidadeDataIni.ToString("dd/MM/yyyy")
            If rsPESSOA.ValidadeDataFim <> Nothing Then mskDATA_FIM.Text = rsPESSOA.ValidadeDataFim.ToString("dd/MM/yyyy")

            ' The hour fields are strings and are copied only when present.
            If Not rsPESSOA.ValidadeHoraIni Is Nothing Then mskHORA_INI.Text = rsPESSOA.ValidadeHoraIni
            If Not rsPESSOA.ValidadeHoraFim Is Nothing Then mskHORA_FIM.Text = rsPESSOA.ValidadeHoraFim


            txtOBS.Text = rsPESSOA.Obs
            chkN_DIGITAL.Checked = rsPESSOA.SemDigital
            chkMASTER.Checked = rsPESSOA.Master
            ' The creator name is always shown with its timestamp. The last-change line is filled
            ' only when AlteracaoIDUsuario differs from its default.
            txtINCLUIDO.Text = rsUSUARIO.RetornaNome(rsPESSOA.ControleReg.CriacaoIDUsuario) + " - " + rsPESSOA.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            If rsPESSOA.ControleReg.AlteracaoIDUsuario <> Nothing Then
                txtALTERADO.Text = rsUSUARIO.RetornaNome(rsPESSOA.ControleReg.AlteracaoIDUsuario) + " - " + rsPESSOA.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            txtENDERECO.Text = rsPESSOA.Endereco
            txtBAIRRO.Text = rsPESSOA.Bairro
            txtCIDADE.Text = rsPESSOA.Cidade
            txtESTADO.Text = rsPESSOA.UF
            mskCEP.Text = rsPESSOA.Cep
            txtTELEFONE.Text = rsPESSOA.Telefone
            txtCELULAR.Text = rsPESSOA.Celular
            txtEMAIL.Text = rsPESSOA.EMail
            txtRG.Text = rsPESSOA.RG
            If rsPESSOA.RGExped <> Nothing Then mskEXPEDICAO.Text = rsPESSOA.RGExped.ToString("dd/MM/yyyy")
            txtSSP.Text = rsPESSOA.RGSSP
            txtCPF.Text = rsPESSOA.CPF
            txtPAI.Text = rsPESSOA.NomePai
            txtMAE.Text = rsPESSOA.NomeMae
            txtNOME_EMPRESA.Text = rsPESSOA.EmpresaNome
            txtCARGO.Text = rsPESSOA.Cargo
            txtEMPRESA_FONE.Text = rsPESSOA.EmpresaFone
            txtEMPRESA_RAMAL.Text = rsPESSOA.Ramal
            ' Index 0 stands for male and index 1 for every other case.
            If rsPESSOA.SexoMasculino Then
                cboSEXO.SelectedIndex = 0
            Else
                cboSEXO.SelectedIndex = 1
            End If

            If rsPESSOA.Nascimento <> Nothing Then mskNASCIMENTO.Text = rsPESSOA.Nascimento.ToString("dd/MM/yyyy")
            Procura_Item_Combo(cboESTADO_CIVIL, rsPESSOA.EstadoCivilID.ToString())
            txtNACIONALIDADE.Text = rsPESSOA.Pais
            txtNATURALIDADE.Text = rsPESSOA.Naturalidade

            ' A filter combo is set only when its label has text. A filter with an empty label is
            ' skipped.
            If lblFILTRO1.Text <> "" Then Procura_Item_Combo(cboFILTRO1, rsPESSOA.Filtro1ID.ToString())
            If lblFILTRO2.Text <> "" Then Procura_Item_Combo(cboFILTRO2, rsPESSOA.Filtro2ID.ToString())
            If lblFILTRO3.Text <> "" Then Procura_Item_Combo(cboFILTRO3, rsPESSOA.Filtro3ID.ToString())
            If lblFILTRO4.Text <> "" Then Procura_Item_Combo(cboFILTRO4, rsPESSOA.Filtro4ID.ToString())
            If lblFILTRO5.Text <> "" Then Procura_Item_Combo(cboFILTRO5, rsPESSOA.Filtro5ID.ToString())

            txtPROVISORIO.Text = rsPESSOA.NProvisorio
            If rsPESSOA.ProvisorioInicio <> Nothing Then mskPROVISORIO_INICIO.Text = rsPESSOA.ProvisorioInicio.ToString("dd/MM/yyyy")
            If rsPESSOA.ProvisorioFim <> Nothing Then mskPROVISORIO_FIM.Text = rsPESSOA.ProvisorioFim.ToString("dd/MM/yyyy")

            ' The users panel is shown only after an existing record has loaded.
            pnlUSUARIOS.Visible = True

            ' H7xConfig is decoded by RetornaConfig7xPessoa into the three relay flags used below.
            rsPESSOA_7X = LHenry7x.RetornaConfig7xPessoa(rsPESSOA.H7xConfig)

            chk7XRELE1.Checked = rsPESSOA_7X.Rele1
            chk7XRELE2.Checked = rsPESSOA_7X.Rele2
            chk7XRELE3.Checked = rsPESSOA_7X.Rele3

            Procura_Item_Combo(cboPROC_LIBERADO, rsPESSOA.ProcessoLiberadoID.ToString())
            Procura_Item_Combo(cboPROC_NEGADO, rsPESSOA.ProcessoNegadoID.ToString())

            Me.chkNAO_UTILIZAR_TECLADO.Checked = rsPESSOA.NaoUtilizarTeclado

            ' Loads one photo per row of the photo combo's table, stored at the same position in
            ' arrFOTOS. The array needs at least as many slots as the table has rows.
            rsCONSULTA = DirectCast(cboFOTOS.DataSource, DataTable)
            For N As Integer = 0 To rsCONSULTA.Rows.Count - 1

                arrFOTOS(N) = bd.AbreFoto(xID_PESSOA, CInt(rsCONSULTA.Rows(N).Item("id")))
            Next

            ' Calls the selection handler directly so the display matches the current photo
            ' selection once the photos are loaded.
            cboFOTOS_SelectedIndexChanged(Nothing, Nothing)

            rsVEICULOS = New Galnelia.Comum.Veiculos(DLLSessao)
            ' The vehicle links are kept in a form field for the rest of the form's code.
            Me.veiculos = rsVEICULOS.RetornaLigacoesVeiculos(Me.xID_PESSOA)

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            txtMATRICULA.Focus()

            ' If a change restriction applies, the Concluir button is disabled and restri_alt is
            ' set. The check uses the classification when xClassifID is positive, otherwise the
            ' person screen as a whole.
            Dim bdRESTRICOES As New RestricoesCadastros(DLLSessao)

            'Quando não tem acesso a Classificação, o combo classificação esta vazio
            'se não tem preenchido classif_id
            If xClassifID > 0 Then
                If bdRESTRICOES.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, xClassifID, RestricoesCadastros.TiposAcao.Alterar) Then
                    btnCONCLUIR.Enabled = False
                    restri_alt = True
                End If

            Else
                If bdRESTRICOES.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Pessoas, RestricoesCadastros.TiposAcao.Alterar) Then
                    btnCONCLUIR.Enabled = False
                    restri_alt = True
                End If
            End If

            chkGERAR_AUTO_COBRANCA.Checked = rsPESSOA.GerarBoletoAutomaticamente
            chkUSAR_ENDERECO_COBRANCA.Checked = rsPESSOA.UsarEnderecoCobranca
            Procura_Item_Combo(cboCONTA_BOLETO, rsPESSOA.ContaBoletoID.ToString())
            txtCOBRANCA_BAIRRO.Text = rsPESSOA.CobrancaBairro
            txtCOBRANCA_CEP.Text = rsPESSOA.CobrancaCEP
            txtCOBRANCA_CIDADE.Text = rsPESSOA.CobrancaCidade
            txtCOBRANCA_ENDERECO.Text = rsPESSOA.CobrancaEndereco
            txtCOBRANCA_ESTADO.Text = rsPESSOA.CobrancaUF

            Procura_Item_Combo(cboBANCO, rsPESSOA.BancoID.ToString())
            txtAGENCIA.Text = rsPESSOA.Agencia
            txtAGENCIA_DIGITO.Text = rsPESSOA.AgenciaDigito
            txtN_CONTA_CORRENTE.Text = rsPESSOA.ContaCorrenteNumero
            txtCONTA_CORRENTE_DIGITO.Text = rsPESSOA.ContaCorrenteDigito
            ' The stored responsible-party type is used directly as the combo index, so it must
            ' fall within the combo's item range.
            cboRESPONSAVEL_COBRANCA.SelectedIndex = rsPESSOA.CobrancaTipoResponsavel
            txtRESPONSAVEL_NOME.Text = rsPESSOA.CobrancaNomeResponsavel
            txtRESPONSAVEL_CPF.Text = rsPESSOA.CobrancaCPFResponsavel

            ' An empty stored password leaves txtSENHA as it was.
            If Not String.IsNullOrEmpty(rsPESSOA.Senha) Then
                txtSENHA.Text = rsPESSOA.Senha
            End If

            ' The environment combo is set only when the ESPECIAL_APOIO_SPLENDOR flag is on.
            If ESPECIAL_APOIO_SPLENDOR Then cboAMBIENTE.SelectedValue = rsPESSOA.AmbienteId

            ' The extra-numbers grid is loaded only when its link is visible. The LEFT JOINs keep
            ' numbers that have no level or process, and fetch the description texts for those
            ' that do.
            If lnkVARIOS_NUMEROS.Visible Then
                Dim SQL As New StringBuilder
                SQL.Append("SELECT ")
                SQL.Append("    pv.*, n.descricao AS nivel_texto, pl.descricao AS proc_liberado_texto, ")
                SQL.Append("    pn.descricao AS proc_negado_texto ")
                SQL.Append("FROM ")
                SQL.Append("    pessoas_varios_numeros pv ")
                SQL.Append("    LEFT JOIN niveis n ON n.id = pv.nivel_id ")
                SQL.Append("    LEFT JOIN processos pl ON pl.id = pv.processo_id_liberado ")
                SQL.Append("    LEFT JOIN processos pn ON pn.id = pv.processo_id_negado ")
                SQL.Append("WHERE ")
                SQL.Append("    pessoa_id = " & xID)

                Using rsVARIOS As DataTable = bdCMP.RetornaTabela(SQL.ToString, 0, False)

                    Dim dtVarios = DirectCast(dgvVARIOS_NUMEROS.DataSource, DataTable)
                    ' The grid table is cleared before copying, so loading another person does not
                    ' mix in or duplicate earlier rows.
                    dtVarios.Clear()

                    For Each drConsulta As DataRow In rsVARIOS.Rows

                        Dim drVarios = dtVarios.NewRow

                        drVarios("pessoa_id") = drConsulta("pessoa_id")
                        drVarios("numero") = drConsulta("numero")

                        ' A NULL ID becomes 0 with empty text. For example, a row whose nivel_id
                        ' is NULL gets nivel_id 0 and nivel_texto empty. The same rule applies to
                        ' both process columns below.
                        If IsDBNull(drConsulta("nivel_id")) Then
                            drVarios("nivel_id") = 0
                            drVarios("nivel_texto") = String.Empty
                        Else
                            drVarios("nivel_id") = drConsulta("nivel_id")
                            drVarios("nivel_texto") = drConsulta("nivel_texto")
                        End If

                        If IsDBNull(drConsulta("processo_id_liberado")) Then
                            drVarios("processo_id_liberado") = 0
                            drVarios("processo_liberado_texto") = String.Empty
                        Else
                            drVarios("processo_id_liberado") = drConsulta("processo_id_liberado")
                            drVarios("processo_liberado_texto") = drConsulta("proc_liberado_texto")
                        End If

                        If IsDBNull(drConsulta("processo_id_negado")) Then
                            drVarios("processo_id_negado") = 0
                            drVarios("processo_negado_texto") = String.Empty
                        Else
                            drVarios("processo_id_negado") = drConsulta("processo_id_negado")
                            drVarios("processo_negado_texto") = drConsulta("proc_negado_texto")
                        End If

                        dtVarios.Rows.Add(drVarios)

                    Next
                End Using

                ' The ID columns stay in the table for later use but are hidden, so the grid shows
                ' only the number and the description texts.
                dgvVARIOS_NUMEROS.Columns("pessoa_id").Visible = False
                dgvVARIOS_NUMEROS.Columns("nivel_id").Visible = False
                dgvVARIOS_NUMEROS.Columns("processo_id_liberado").Visible = False
                dgvVARIOS_NUMEROS.Columns("processo_id_negado").Visible = False
            End If

            ' Marks the form as editing an existing person rather than adding a new one.
            m_ehInclusaoPessoa = False


        End If

        ' Runs whether or not the lookup succeeded, so the age reflects whatever the birth-date
        ' mask now holds.
        CalculaIdade()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fills classification, company, state, schedule, level, validity, notes and flags from the
    ''' saved defaults. This happens only when the Padroes_Pessoas setting is exactly the string
    ''' "True" and CarregarPadroes returns True.
    ''' </summary>
    Public Sub Carrega_Dados_Padroes()

        If DLLSessao.LerConfig("Padroes_Pessoas") = "True" Then
            Dim Pessoas As New Pessoas(DLLSessao)
            Dim PessoaPadrao As New Pessoas.stuPESSOA_PADRAO

            If Pessoas.CarregarPadroes(PessoaPadrao) Then
                ' A disabled classification combo is left as it is, so the default does not
                ' override it.
                If cboCLASSIF.Enabled Then
                    Procura_Item_Combo(cboCLASSIF, PessoaPadrao.ClassificacaoID.ToString())
                End If

                Procura_Item_Combo(cboEMPRESA, PessoaPadrao.EmpresaID.ToString())

                ' Uses the same state-to-index mapping as Carrega_dados. Other values leave the
                ' selection unchanged.
                Select Case PessoaPadrao.Estado
                    Case TipoEstadoPessoa.Desbloquaeada : cboESTADO.SelectedIndex = 0
                    Case TipoEstadoPessoa.Bloqueada : cboESTADO.SelectedIndex = 1
                    Case TipoEstadoPessoa.Provisorio : cboESTADO.SelectedIndex = 2
                    Case TipoEstadoPessoa.Periodista : cboESTADO.SelectedIndex = 3
                End Select

                Procura_Item_Combo(cboHORARIO, PessoaPadrao.HorarioID.ToString())
                Procura_Item_Combo(cboNIVEL, PessoaPadrao.NivelID.ToString())

                ' Default dates equal to Nothing and absent hour strings leave the masks
                ' untouched, as when loading a person.
                If PessoaPadrao.ValidadeDataIni <> Nothing Then mskDATA_INI.Text = PessoaPadrao.ValidadeDataIni.ToString("dd/MM/yyyy")
                If PessoaPadrao.ValidadeDataFim <> Nothing Then mskDATA_FIM.Text = PessoaPadrao.ValidadeDataFim.ToString("dd/MM/yyyy")
                If Not PessoaPadrao.ValidadeHoraIni Is Nothing Then mskHORA_INI.Text = PessoaPadrao.ValidadeHoraIni
                If Not PessoaPadrao.ValidadeHoraFim Is Nothing Then mskHORA_FIM.Text = PessoaPadrao.ValidadeHoraFim

                txtOBS.Text = PessoaPadrao.Obs
                chkN_DIGITAL.Checked = PessoaPadrao.SemDigital
                chkMASTER.Checked = PessoaPadrao.Master
            End If
        End If

    End Sub

End Class
