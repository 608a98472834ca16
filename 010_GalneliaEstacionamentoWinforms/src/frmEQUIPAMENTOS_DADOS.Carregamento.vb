' Loads one stored equipment record, chosen by its ID, into the edit form's controls and puts the
' form into edit mode. CarregarDados asks the equipment library for the record and fills the
' controls only when it is found: it first fills the combos, then copies each field into its
' control, removes the equipment's own row from the lstEQUIPAMENTOS list and ticks the equipments
' returned by a consistency query. Along the way it sets the form-level state xID_EQUIPAMENTOS,
' alterou_dados and restri_alt, and a wait cursor is shown for the whole load.
Partial Public Class frmEQUIPAMENTOS_DADOS
    Inherits System.Windows.Forms.Form

#Region "Declarações de Variaveis"

#End Region

    Public Sub CarregarDados(ByVal xID As Integer)
        Cursor.Current = Cursors.WaitCursor

        Dim DLLEquipamentos As New Comum.Equipamentos(modPRINCIPAL.DLLSessao)
        Dim stuDados As New Comum.Equipamentos.stuEQUIPAMENTO
        Dim DLLUsuarios As New Comum.Usuarios(modPRINCIPAL.DLLSessao)
        Dim DLLConsultas As New Comum.Consultas(modPRINCIPAL.DLLSessao)

        Dim stRetorno As String = ""
        Dim dt As DataTable
        Dim rowIndex As Integer, itemIndex As Integer

        ' When the record is not found, no control is filled, but the model and USB check at the
        ' end still runs against whatever cboMODELO already holds.
        If DLLEquipamentos.LocalizarEquipamento(xID, stuDados) Then
            ' The combos are filled before any Procura_Item_Combo or FindString call, so those
            ' searches have items to match.
            EncherCombos()
            xID_EQUIPAMENTOS = xID
            txtCODIGO.Text = stuDados.Codigo
            txtDESCRICAO.Text = stuDados.Descricao
            Procura_Item_Combo(cboMODELO, stuDados.Tipo.ToString())
            chkDESATIVADO.Checked = stuDados.Desativado
            ' FindString matches by prefix, while the speed and communication combos use exact
            ' matching.
            cboVERSAO.SelectedIndex = cboVERSAO.FindString(stuDados.VersaoEpron.ToString)
            ' The Online flag goes into whichever of the two checkboxes is visible.
            If chkONLINE.Visible Then
                chkONLINE.Checked = stuDados.Online
            Else
                chkREPORTAREVENTOSONLINE.Checked = stuDados.Online
            End If
            cboVELOCIDADE.SelectedIndex = cboVELOCIDADE.FindStringExact(stuDados.Velocidade.ToString)
            ' A zero port leaves the text box as it was; TempoMsg below follows the same rule.
            If stuDados.PortaCOM <> 0 Then txtPORTA.Text = stuDados.PortaCOM.ToString
            ' The communication type enum is turned into the combo's display text. SMS, and any
            ' value not listed, leaves the text empty.
            Select Case stuDados.TipoComunicacao
                Case Comum.TipoComunicacao.Serial
                    stRetorno = "Serial"
                Case Comum.TipoComunicacao.USB
                    stRetorno = "USB"
                Case Comum.TipoComunicacao.Modem
                    stRetorno = "Modem"
                Case Comum.TipoComunicacao.TcpIp
                    stRetorno = "Tcp/Ip"
                Case Comum.TipoComunicacao.Paralela
                    stRetorno = "Paralela"
                Case Comum.TipoComunicacao.GPRS
                    stRetorno = "GPRS"
                Case Comum.TipoComunicacao.SMS
                    stRetorno = ""
            End Select
            cboCOMUNICACAO.SelectedIndex = cboCOMUNICACAO.FindStringExact(stRetorno)
            txtIP.Text = stuDados.IP
            chkCATRACA.Checked = stuDados.Catraca
            ' Only Entrada (index 0) and Saida (index 1) tick the checkbox; any other value leaves
            ' chkIGNORAR_REGS unchanged.
            Select Case stuDados.IgnorarRegistro
                Case Comum.Equipamentos.TiposIgnorarRegistro.Entrada
                    chkIGNORAR_REGS.Checked = True
                    cmbIGNORAR_REGS.SelectedIndex = 0
                Case Comum.Equipamentos.TiposIgnorarRegistro.Saida
                    chkIGNORAR_REGS.Checked = True
                    cmbIGNORAR_REGS.SelectedIndex = 1
            End Select
            chkLADO.Checked = stuDados.LadoAutomatico
            chkGIRO.Checked = stuDados.ControlarGiro
            chkSENHA.Checked = stuDados.SolicitarSenha
            If stuDados.TempoMsg <> 0 Then txtTEMPO_MSG.Text = stuDados.TempoMsg.ToString
            Procura_Item_Combo(cboAMBIENTE, stuDados.AmbienteID.ToString())
            Procura_Item_Combo(cboPROC_LIBERADO, stuDados.ProcessoLiberadoID.ToString())
            Procura_Item_Combo(cboPROC_NEGADO, stuDados.ProcessoNegadoID.ToString())
            Procura_Item_Combo(cboPROC_CONECTADO, stuDados.ProcessoConectadoID.ToString())
            Procura_Item_Combo(cboPROC_DESCONECTADO, stuDados.ProcessoDesconectadoID.ToString())
            If stuDados.CameraID > 0 Then
                chkDRV_CAMERA.Checked = True
                Procura_Item_Combo(cboCAMERA, stuDados.CameraID.ToString())
            End If
            ' The handler is called directly so that its logic runs even when Checked did not
            ' change. A CheckedChanged event fires only when the value changes.
            chkDRV_CAMERA_CheckedChanged(Nothing, Nothing)
            ' The equipment's own row is found by its description in the list's bound DataTable
            ' and removed, so the list no longer shows it.
            dt = DirectCast(lstEQUIPAMENTOS.DataSource, DataTable)
            itemIndex = Procura_Item_Datatable(dt, "descricao", stuDados.Descricao)
            dt.Rows.RemoveAt(itemIndex)
            txtINCLUIDO.Text = DLLUsuarios.RetornaNome(stuDados.ControleReg.CriacaoIDUsuario) & " - " & stuDados.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            If stuDados.ControleReg.AlteracaoIDUsuario <> 0 Then
                txtALTERADO.Text = DLLUsuarios.RetornaNome(stuDados.ControleReg.AlteracaoIDUsuario) & " - " & stuDados.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If
            pnlUSUARIOS.Visible = True
            ' Returns the descriptions of the equipments linked to this one through
            ' equipamentos_consistencia. Any returned row ticks chkATIVAR.
            dt = DLLConsultas.RetornaTabela("select descricao from equipamentos, equipamentos_consistencia " + _
                                            " where equipamentos.id = consistencia_id and equipamento_id = " & stuDados.ID, 0, False)
            If dt.Rows.Count <> 0 Then chkATIVAR.Checked = True
            For rowIndex = 0 To dt.Rows.Count - 1
                ' A row carrying this equipment's own description maps to index 0 instead of being
                ' searched for, because its own row was removed above.
                If CStr(dt.Rows(rowIndex).Item(0)) = stuDados.Descricao Then
                    itemIndex = 0
                Else
                    itemIndex = lstEQUIPAMENTOS.FindStringExact(CStr(dt.Rows(rowIndex).Item(0)))
                End If
                lstEQUIPAMENTOS.SetItemChecked(itemIndex, True)
            Next
            dt.Dispose()
            chkCOMUNICAR_SERVIDOR.Checked = stuDados.ComunicarServidor
            If stuDados.ControlarTicketsEstacionamento Then
                chkCONTROLARTICKETESTACIONAMENTO.Checked = True
                Procura_Item_Combo(cboTIPO_VEICULO, stuDados.TipoVeiculoId.ToString())
            Else
                chkCONTROLARTICKETESTACIONAMENTO.Checked = False
            End If
            chkEXIGIR_PRIMEIRO_ACESSO.Checked = stuDados.ExigirPrimeiroAcessoEntrada
            ' A Nothing value means closing is off. Otherwise its text goes into the masked box.
            If stuDados.UsarFechamentoAcessos Is Nothing Then
                chkUSAR_FECHAMENTO.Checked = False
            Else
                chkUSAR_FECHAMENTO.Checked = True
                mskFECHAMENTO.Text = stuDados.UsarFechamentoAcessos
            End If
            ' alterou_dados is cleared only after every control has been filled.
            alterou_dados = False
            lblSTATUS.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Editar", False, False)
            txtCODIGO.Focus()
            Dim _Restricoes_Cadastros As New Comum.RestricoesCadastros(modPRINCIPAL.DLLSessao)
            ' When the user has a restriction on altering equipment registrations, Concluir is
            ' disabled and restri_alt is set.
            If _Restricoes_Cadastros.VerificaRestricaoCadastro(modPRINCIPAL.DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Equipamentos_Cadastro, Comum.RestricoesCadastros.TiposAcao.Alterar) Then
                btnCONCLUIR.Enabled = False
                restri_alt = True
            End If
        End If

        ' For this model over USB, communicating with the server is unticked and locked, which
        ' overrides the value loaded above.
        If CByte(cboMODELO.SelectedValue) = HENRY_PRIMME_PRIMMESF_ARGOS Then
            If cboCOMUNICACAO.Text = "USB" Then
                chkCOMUNICAR_SERVIDOR.Checked = False
                chkCOMUNICAR_SERVIDOR.Enabled = False
            End If
        End If

        Cursor.Current = Cursors.Default
    End Sub

End Class
