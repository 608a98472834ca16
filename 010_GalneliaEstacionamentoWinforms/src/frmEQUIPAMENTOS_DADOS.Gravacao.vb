' Edits one equipment record: it fills the form's lists from the database, reacts to the chosen
' model, and on Concluir copies every field into a stuEQUIPAMENTO structure and sends it to
' Galnelia.Comum.Equipamentos to insert or update. AjustarTela runs at load and must fill the
' combos before the model and communication adjustments read their values. SalvarDados turns each
' numeric result code from the data layer into a translated message and a focused field. On
' success it rebuilds the list of equipments this one activates, refreshes the grid on
' frmEQUIPAMENTOS and clears the alterou_dados flag shared with the rest of the class.
Partial Public Class frmEQUIPAMENTOS_DADOS
  Inherits System.Windows.Forms.Form

#Region "DESIGNER"
#End Region

  ''' <summary>
  ''' Returns True when the caller may close the form: when restri_alt is set (nothing is saved) or
  ''' when the data layer's result matches none of the error codes below; False keeps the form open.
  ''' </summary>
  Private Function SalvarDados() As Boolean
    Dim xResultado As Galnelia.Comum.Equipamentos.ResultadoGravacaoEquipamento

    If restri_alt Then
      Return True
    End If

    ' Exit Function returns the Boolean default False, so a failed local check leaves the form
    ' open just like a data-layer rejection.
    If ConsistirDados() = False Then
      Exit Function
    End If

    Dim xEquip As New Galnelia.Comum.Equipamentos(DLLSessao)

    Dim equipamento As New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
    With equipamento
      .Codigo = txtCODIGO.Text
      .Descricao = txtDESCRICAO.Text
      .Tipo = cboMODELO.SelectedValue

      ' When chkONLINE is hidden for the current model, the Online field takes its value from
      ' chkREPORTAREVENTOSONLINE instead.
      If chkONLINE.Visible Then
        .Online = chkONLINE.Checked
      Else
        .Online = chkREPORTAREVENTOSONLINE.Checked
      End If

      .ComunicarServidor = chkCOMUNICAR_SERVIDOR.Checked

      .Desativado = chkDESATIVADO.Checked

      ' Integer.MinValue marks the speed as not applicable; when the combo is enabled, text that
      ' does not parse yields 0 (for example "abc" gives 0 and "9600" gives 9600).
      If cboVELOCIDADE.Enabled Then
        Int32.TryParse(cboVELOCIDADE.Text, .Velocidade)
      Else
        .Velocidade = Integer.MinValue
      End If

      If txtPORTA.Enabled Then
        Short.TryParse(txtPORTA.Text, .PortaCOM)
      Else
        .PortaCOM = Short.MinValue
      End If

      ' Matching is on the exact combo text, so "Tcp/Ip" must keep this spelling; any other text,
      ' including empty, becomes Nenhuma.
      Select Case cboCOMUNICACAO.Text
        Case "Serial" : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.Serial
        Case "USB" : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.USB
        Case "Modem" : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.Modem
        Case "Tcp/Ip" : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.TCP
        Case "Paralela" : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.Paralela
        Case "GPRS" : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.GPRS
        Case Else : .TipoComunicacao = Galnelia.Comum.TipoComunicacao.Nenhuma
      End Select
      .IP = txtIP.Text
      .TempoAcionamento = Integer.MinValue
      .Catraca = chkCATRACA.Checked
      ' The item order comes from EncherCombos: index 0 is Entrada and 1 is Saída; no selection
      ' (-1) maps to Nenhum.
      Select Case cmbIGNORAR_REGS.SelectedIndex
        Case 0 : .IgnorarRegistro = Galnelia.Comum.Equipamentos.TiposIgnorarRegistro.Entrada
        Case 1 : .IgnorarRegistro = Galnelia.Comum.Equipamentos.TiposIgnorarRegistro.Saida
        Case Else : .IgnorarRegistro = Galnelia.Comum.Equipamentos.TiposIgnorarRegistro.Nenhum
      End Select
      .LadoAutomatico = chkLADO.Checked
      .ControlarGiro = chkGIRO.Checked
      .SolicitarSenha = chkSENHA.Checked
      ' Config is not edited on this form; it is read back through RetornaConfig for the current
      ' ID, which is 0 for a new record.
      .Config = xEquip.RetornaConfig(xID_EQUIPAMENTOS)
      ' Val reads the leading number of the text, so "3 beta" gives 3; no selection is stored as
      ' Integer.MinValue.
      If cboVERSAO.SelectedIndex <> -1 Then
        .VersaoEpron = Val(cboVERSAO.Text)
      Else
        .VersaoEpron = Integer.MinValue
      End If

      'TEMPO MENSAGEM
      If IsNumeric(txtTEMPO_MSG.Text) Then
        .TempoMsg = CInt(txtTEMPO_MSG.Text)
      Else
        .TempoMsg = Integer.MinValue
      End If

      ' Index 0 is the "<Nenhum>" row added in EncherCombos, which sorts first because its ordem
      ' is empty, so only index 1 or above stores a real ambiente.
      If cboAMBIENTE.SelectedIndex > 0 Then
        .AmbienteID = cboAMBIENTE.SelectedValue
      Else
        .AmbienteID = Integer.MinValue
      End If

      'DRV
      If chkDRV_CAMERA.Checked And cboCAMERA.SelectedIndex > -1 Then
        .CameraID = cboCAMERA.SelectedValue
      Else
        .CameraID = 0
      End If

      'PROCESSOS
      If cboPROC_LIBERADO.Text.Length <> 0 Then
        .ProcessoLiberadoID = cboPROC_LIBERADO.SelectedValue
      End If

      If cboPROC_NEGADO.Text.Length <> 0 Then
        .ProcessoNegadoID = cboPROC_NEGADO.SelectedValue
      End If

      If cboPROC_CONECTADO.Text.Length <> 0 Then
        .ProcessoConectadoID = cboPROC_CONECTADO.SelectedValue
      End If

      If cboPROC_DESCONECTADO.Text.Length <> 0 Then
        .ProcessoDesconectadoID = cboPROC_DESCONECTADO.SelectedValue
      End If

      .ControlarTicketsEstacionamento = chkCONTROLARTICKETESTACIONAMENTO.Checked

      If cboTIPO_VEICULO.SelectedIndex > -1 Then
        .TipoVeiculoId = cboTIPO_VEICULO.SelectedValue
      Else
        .TipoVeiculoId = 0
      End If

      ' These two fields are set only when at least one equipment is checked in the list;
      ' otherwise they keep the structure defaults.
      If lstEQUIPAMENTOS.CheckedItems.Count > 0 Then
        .ExigirPrimeiroAcessoEntrada = chkEXIGIR_PRIMEIRO_ACESSO.Checked
        If chkUSAR_FECHAMENTO.Checked Then
          .UsarFechamentoAcessos = mskFECHAMENTO.Text
        Else
          .UsarFechamentoAcessos = Nothing
        End If
      End If
    End With

    ' An ID of 0 marks a new record; any other value is the record being edited.
    If xID_EQUIPAMENTOS = 0 Then
      xResultado = xEquip.IncluirEquipamento(equipamento)
    Else
      xResultado = xEquip.AlterarEquipamento(xID_EQUIPAMENTOS, equipamento)
    End If

    ' Each error code gets its own message and, where a field is involved, focus; a code not
    ' listed here falls through and is handled as a successful save.
    Select Case xResultado
      Case 14 'Codigo nao numerico
        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Código") & "' " & DLLSessao.TraduzPalavra("deve ser numérico"), MsgBoxStyle.Exclamation)
        txtCODIGO.Focus()
        Return False
      Case 2 'Codigo invalido
        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Código") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
        txtCODIGO.Focus()
        Return False
      Case 1 'Codigo vazio
        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo código"), MsgBoxStyle.Exclamation)
        txtCODIGO.Focus()
        Return False
      Case 8 'Config invalido
        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Config") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
        Return False
      Case 5 'Descricao invalida
        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
        txtDESCRICAO.Focus()
        Return False
      Case 4 'Descricao duplicada
        MsgBox(DLLSessao.TraduzPalavra("Já existe um equipamento cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
        txtDESCRICAO.Focus()
        Return False
      Case 10 'IP duplicado
        MsgBox(DLLSessao.TraduzPalavra("Já existe um equipamento cadastrado com este IP"), MsgBoxStyle.Exclamation)
        txtIP.Focus()
        Return False
      Case 3 'Descricao vazia
        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo descrição"), MsgBoxStyle.Exclamation)
        txtDESCRICAO.Focus()
        Return False
      Case 7 'IP invalido
        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("IP") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
        txtIP.Focus()
        Return False
      Case HENRY_PRIMME_PRIMMESF_ARGOS 'Registro nao encontrado
        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
        Return False
      Case 6
        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Marca") & " / " & DLLSessao.TraduzPalavra("Modelo"), MsgBoxStyle.Exclamation)
        txtCODIGO.Focus()
        Return False
      Case 9 'IP vazio
        ' With Modem communication the txtIP box holds a phone number, so the empty-value message
        ' names the phone instead of the IP.
        If cboCOMUNICACAO.Text = "Modem" Then
          MsgBox(DLLSessao.TraduzPalavra("Preencha o telefone corretamente"), MsgBoxStyle.Exclamation)
        Else
          MsgBox(DLLSessao.TraduzPalavra("Preencha o IP corretamente"), MsgBoxStyle.Exclamation)
        End If
        txtIP.Focus()
        Return False
      Case 11
        MsgBox(DLLSessao.TraduzPalavra("Preencha a porta COM corretamente"), MsgBoxStyle.Exclamation)
        txtPORTA.Focus()
        Return False
      Case 12 ' velocidade vazia
        MsgBox(DLLSessao.TraduzPalavra("Preencha a velocidade corretamente"), MsgBoxStyle.Exclamation)
        cboVELOCIDADE.Focus()
        Return False
      Case 13 'Porta LPT1 nao suportada
        MsgBox(DLLSessao.TraduzPalavra("Preencha a porta LPT corretamente"), MsgBoxStyle.Exclamation)
        txtPORTA.Focus()
        Return False
      Case 18
        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
        Return False
      Case 19
        MsgBox(DLLSessao.TraduzPalavra("O limite de equipamentos foi atingido"), MsgBoxStyle.Exclamation)
        Return False
    End Select

    ' A new record's ID is looked up by description, which is only unambiguous because code 4
    ' rejects duplicate descriptions.
    If xID_EQUIPAMENTOS = 0 Then 'se for gravação 
      xID_EQUIPAMENTOS = xEquip.RetornaID(equipamento.Descricao)
    End If

    ' All existing activation links are removed first, so unchecked equipments disappear; with
    ' chkATIVAR off, the equipment keeps no links at all.
    xEquip.ApagaConsistencia(xID_EQUIPAMENTOS)

    If chkATIVAR.Checked = True Then 'FAZER O EQUIP ATIVAR OS OUTROS
      Dim i As Integer
      For i = 0 To lstEQUIPAMENTOS.CheckedItems.Count - 1
        Dim xRV As DataRowView = lstEQUIPAMENTOS.CheckedItems.Item(i)

        ' Row(0) is the ID column; the placeholder row with ID 0 ("<Próprio equipamento>") stands
        ' for this equipment and is saved with its own ID.
        If CInt(xRV.Row(0)) = 0 Then
          xEquip.IncluiConsistencia(xID_EQUIPAMENTOS, xID_EQUIPAMENTOS)
        Else
          xEquip.IncluiConsistencia(xID_EQUIPAMENTOS, CInt(xRV.Row(0)))
        End If
      Next
    End If

    ' Refreshes the list on the main equipment form so the new or changed record shows, then marks
    ' this form's data as saved.
    frmEQUIPAMENTOS.Atualiza_Grade()
    alterou_dados = False
    Return True
  End Function

  Private Sub frmEQUIPAMENTOS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    GC.Collect()
  End Sub

  Private Sub frmEQUIPAMENTOS_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    AjustarTela()
  End Sub


  ''' <summary>
  ''' Fixes the window position, translates the screen, fills the lists, then brings the dependent
  ''' controls in line with the initial state.
  ''' </summary>
  Private Sub AjustarTela()
    Me.Top = 30
    Me.Left = 110

    DLLSessao.TraduzTela(Me, ToolTip)

    Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Equipamentos")

    pnlCONSISTENCIA.Left = 370
    pnlCONSISTENCIA.Top = 65


    ' Must come before AjustarModelo, which reads cboMODELO.SelectedValue and needs the combo
    ' already bound.
    EncherCombos()
    pnlOPCOES.Location = New System.Drawing.Point(319, 62)

    ' The checkbox handlers are called directly with Nothing so their enabling and visibility
    ' rules apply before any user click; they must not rely on sender or e.
    chkCATRACA_CheckedChanged(Nothing, Nothing)
    chkIGNORAR_REGS_CheckedChanged(Nothing, Nothing)
    chkONLINE_CheckedChanged(Nothing, Nothing)
    chkREPORTAREVENTOSONLINE_CheckedChanged(Nothing, Nothing)

    AjustarModelo(cboMODELO.SelectedValue)
    ' Tcp/Ip is the communication layout applied to a blank form.
    AjustarComunicacao("Tcp/Ip")

    ' Without the IntegracaoDRV_Sistema setting, the camera option is hidden and the options panel
    ' shrinks by the 30 pixels it used.
    If DLLSessao.LerConfig("IntegracaoDRV_Sistema") = "" Then
      chkDRV_CAMERA.Visible = False
      cboCAMERA.Visible = False
      pnlOPCOES.Height = pnlOPCOES.Height - 30
    End If

    'Centraliza o painel de processos
    CentralizaObjeto(pnlPROCESSO, Me)
  End Sub


  Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
    Close()
  End Sub


  ''' <summary>
  ''' The recording password is checked first; the form closes only if SalvarDados returns True, so
  ''' any rejected input keeps the user's entries on screen.
  ''' </summary>
  Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
    If Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Gravacao) = False Then
      Exit Sub
    End If

    If SalvarDados() Then
      Close()
    End If
  End Sub


  Private Sub frmEQUIPAMENTOS_DADOS_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    txtCODIGO.Focus()
  End Sub

  Private Sub EncherCombos()

    Dim xEQUIP As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao, False)
    Dim dtTabela As New DataTable
    Dim xCon As New Galnelia.Comum.Consultas(DLLSessao)

    ''carrega combo modelo
    dtTabela = xEQUIP.RetornaLista(False)
    ' Computed display column; a row with marca "A" and modelo "B" shows as "A - B", while ID
    ' stays the stored value.
    dtTabela.Columns.Add("Marca_Modelo", GetType(String))

    Dim i As Integer
    For i = 0 To dtTabela.Rows.Count - 1
      dtTabela.Rows(i)("marca_modelo") = dtTabela.Rows(i)("marca").ToString & " - " & dtTabela.Rows(i)("modelo").ToString
    Next

    With cboMODELO
      .DataSource = dtTabela
      .DisplayMember = "marca_modelo"
      .ValueMember = "ID"
      ' Tag is set only after binding, because assigning DataSource raises SelectedIndexChanged
      ' and the handler ignores events until Tag is 1.
      .Tag = 1
    End With

    'CARREGAR COMBO AMBIENTES
    dtTabela = xCon.RetornaTabela("SELECT ID, DESCRICAO, DESCRICAO as ordem FROM AMBIENTES ORDER BY ordem", 0)
    ' Placeholder row with ID 0 and an empty ordem, so sorting the view by ordem places it first
    ' and index 0 means no ambiente.
    dtTabela.Rows.Add(0, "<" & DLLSessao.TraduzPalavra("Nenhum") & ">", "")

    dtTabela.DefaultView.Sort = "ordem"
    With cboAMBIENTE
      .DataSource = dtTabela
      .DisplayMember = "DESCRICAO"
      .ValueMember = "ID"
      .SelectedIndex = 0
    End With

    ''carrega lista disponivel p/ associar    
    dtTabela = xCon.RetornaTabela("SELECT ID, DESCRICAO, DESCRICAO as ordem FROM equipamentos ORDER BY ordem", 0)
    ' ID 0 here means this equipment itself; SalvarDados swaps it for the real ID when saving
    ' links.
    dtTabela.Rows.Add(0, "<" & DLLSessao.TraduzPalavra("Próprio equipamento") & ">", "")

    dtTabela.DefaultView.Sort = "ordem"
    With lstEQUIPAMENTOS
      .DataSource = dtTabela
      .DisplayMember = "DESCRICAO"
      .ValueMember = "ID"
    End With


    'carrega combo ignorar registros
    With cmbIGNORAR_REGS
      .BeginUpdate()
      .Items.Clear()
      .Items.Add(DLLSessao.TraduzPalavra("Entrada"))
      .Items.Add(DLLSessao.TraduzPalavra("Saída"))
      .EndUpdate()
    End With

    'Carregar combo de processos
    With cboPROC_LIBERADO
      ' Each process combo gets its own table, so choosing in one combo does not move the
      ' selection of the others.
      .DataSource = xCon.RetornaTabela("select id, descricao from processos order by descricao", 0)
      .DisplayMember = "descricao"
      .ValueMember = "id"
      ' Starting with no selection leaves Text empty, which SalvarDados reads as no process
      ' chosen.
      .SelectedIndex = -1
    End With

    With cboPROC_NEGADO
      .DataSource = xCon.RetornaTabela("select id, descricao from processos order by descricao", 0)
      .DisplayMember = "descricao"
      .ValueMember = "id"
      .SelectedIndex = -1
    End With

    With cboPROC_CONECTADO
      .DataSource = xCon.RetornaTabela("select id, descricao from processos order by descricao", 0)
      .DisplayMember = "descricao"
      .ValueMember = "id"
      .SelectedIndex = -1
    End With

    With cboPROC_DESCONECTADO
      .DataSource = xCon.RetornaTabela("select id, descricao from processos order by descricao", 0)
      .DisplayMember = "descricao"
      .ValueMember = "id"
      .SelectedIndex = -1
    End With

    ' The processes link is shown only when at least one process exists.
    If cboPROC_LIBERADO.Items.Count <> 0 Then
      lnkPROCESSOS.Visible = True
    End If

    ''Carregar combo de cameras
    With cboCAMERA
      .DataSource = xCon.RetornaTabela("select id, descricao from cameras order by descricao", 0)
      .DisplayMember = "descricao"
      .ValueMember = "id"
      .SelectedIndex = -1
    End With

    'TIPO DE VEICULO
    With cboTIPO_VEICULO
      .DataSource = xCon.RetornaTabela("select id, descricao from tipos_veiculos order by ordem", 0)
      .DisplayMember = "descricao"
      .ValueMember = "id"
      .SelectedIndex = -1
    End With

  End Sub


  ''' <summary>
  ''' Runs on every model change once EncherCombos has set Tag to 1, reapplying model-dependent
  ''' layout, the server-communication rule and the turnstile option.
  ''' </summary>
  Private Sub cboMODELO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMODELO.SelectedIndexChanged

    If CInt(cboMODELO.Tag) <> 1 Then
      Exit Sub
    End If

    AjustarModelo(cboMODELO.SelectedValue)
    AplicarConsistenciaEquipamentoDesativado()

    Dim tipo As Integer = cboMODELO.SelectedValue

    ' Models that must talk through the server force that option on and lock it while online or
    ' event reporting is checked; the USB case below forces it off and locks it.
    If Galnelia.Comum.ListaEquipamentosDisponiveis.DeveComunicarPeloServidor(tipo) AndAlso (chkONLINE.Checked OrElse chkREPORTAREVENTOSONLINE.Checked) Then
      chkCOMUNICAR_SERVIDOR.Enabled = False
      chkCOMUNICAR_SERVIDOR.Checked = True
    ElseIf tipo = HENRY_PRIMME_PRIMMESF_ARGOS AndAlso cboCOMUNICACAO.Text = "USB" Then
      chkCOMUNICAR_SERVIDOR.Checked = False
      chkCOMUNICAR_SERVIDOR.Enabled = False
    Else
      chkCOMUNICAR_SERVIDOR.Enabled = True
    End If

    'Oculta catraca
    If Galnelia.Comum.modPUBLICO.ESPECIAL_SYSCOM_ZK AndAlso (CInt(cboMODELO.SelectedValue) = 21 OrElse CInt(cboMODELO.SelectedValue) = 33) Then
      chkCATRACA.Visible = False
    Else
      chkCATRACA.Visible = True
    End If

    ' The communication layout is reapplied with the current text, because AjustarModelo may have
    ' changed which fields apply.
    AjustarComunicacao(cboCOMUNICACAO.Text)

    alterou_dados = True
  End Sub

End Class
