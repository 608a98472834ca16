' Builds and drives the special-settings form. On Load it reads every row of EQUIPAMENTOS to set
' the tem_* brand flags, then calls EncheCombos and RecebeDados. The flags must be set before
' EncheCombos, because the option list adds a brand's entry only when its flag is already True.
' EncheCombos fills the option list and every combo from fixed tables, enum values and database
' queries. Concluir runs ConsisteDados, then EnviarDados, and closes with OK. Cancelar only
' closes, and every close clears objH7X.
Imports System.Text
Imports Galnelia.Comum
Imports Galnelia.Comum.ControliD
Imports Galnelia.Comum.InnerNativo

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills lstOPCOES and the settings combos from in-memory DataTables and queries on the
    ''' session. Several combos first save their current text and then restore it after rebinding.
    ''' </summary>
    Private Sub EncheCombos()
        'Lista de opções
        Dim dtOPCOES As New DataTable
        ' The option codes are fixed numbers, not positions. Codes 4 and 10 are never added, and
        ' 3, 5, 6, 9, 12 to 16, 19 and 24 to 26 are conditional. Code that reads the list must
        ' therefore use the codigo value, not the row index.
        With dtOPCOES
            .Columns.Add("codigo", GetType(System.Int32))
            .Columns.Add("nome", GetType(System.String))

            .Rows.Add(0, DLLSessao.TraduzPalavra("Gerais"))
            .Rows.Add(1, DLLSessao.TraduzPalavra("Caminhos"))
            .Rows.Add(2, DLLSessao.TraduzPalavra("Servidor Online"))
            If tem_henry7x8x Then
                .Rows.Add(3, "Henry 7x e 8x")
            End If
            ' When UsaMiniAcesso is True, the DVR/NVR (5), Emails (6) and SMS (9) options are all
            ' left out.
            If (Not Comum.modPUBLICO.UsaMiniAcesso) Then .Rows.Add(5, DLLSessao.TraduzPalavra("Sistemas DVR/NVR"))
            If (Not Comum.modPUBLICO.UsaMiniAcesso) Then .Rows.Add(6, DLLSessao.TraduzPalavra("Emails"))
            .Rows.Add(7, DLLSessao.TraduzPalavra("Padrões de cadastro"))
            .Rows.Add(8, DLLSessao.TraduzPalavra("Gerenciador de Tarefas"))
            If (Not Comum.modPUBLICO.UsaMiniAcesso) Then .Rows.Add(9, DLLSessao.TraduzPalavra("Servidor SMS"))
            .Rows.Add(11, DLLSessao.TraduzPalavra("Renomear campos"))
            If tem_ihm Then
                ' EQUIP_INOVACESSO must parse as True to show "Inova"; an empty, False or
                ' non-boolean value shows "Tecnibra".
                Dim EquipInova As Boolean
                Boolean.TryParse(DLLSessao.LerConfig("EQUIP_INOVACESSO"), EquipInova)
                Dim ihm As String = If(EquipInova, "Inova", "Tecnibra")
                .Rows.Add(12, ihm)
            End If
            If tem_trix Then
                .Rows.Add(13, "Trix")
            End If
            ' The label for code 14 is chosen by priority: ESPECIAL_SYSCOM_ZK first, then
            ' EQUIP_ZK, then EQUIP_CONTROL_ID, and otherwise Biometrix. For example, with SYSCOM
            ' False and EQUIP_ZK "True", the label is the translated "Linha" plus " ZK". A config
            ' value that does not parse counts as False.
            If tem_trix_zk Then
                Dim trix_zk As String = ""
                Dim EquipZk As Boolean
                Boolean.TryParse(DLLSessao.LerConfig("EQUIP_ZK"), EquipZk)

                If Comum.modPUBLICO.ESPECIAL_SYSCOM_ZK = True Then
                    trix_zk = "AccessPRO - Equipos"
                Else
                    If EquipZk Then
                        trix_zk = DLLSessao.TraduzPalavra("Linha") & " ZK"
                    Else
                        Dim EquipControl As Boolean
                        Boolean.TryParse(DLLSessao.LerConfig("EQUIP_CONTROL_ID"), EquipControl)

                        If EquipControl Then
                            trix_zk = DLLSessao.TraduzPalavra("Linha") & " CX"
                        Else
                            trix_zk = DLLSessao.TraduzPalavra("Linha") & " Biometrix"
                        End If
                    End If
                End If

                .Rows.Add(14, trix_zk)
            End If
            If tem_virdi Then
                .Rows.Add(15, "Proveu")
            End If
            If tem_vetronic Then
                .Rows.Add(16, "Vetronic")
            End If

            .Rows.Add(17, DLLSessao.TraduzPalavra("Visualizador de Acessos"))

            If EhPersonalizado() Then
                ' Only the first space-separated word of the application title is used. A title of
                ' "Xyz Acesso" gives "Biometria Xyz".
                Dim nome = System.Convert.ToString(DLLSessao.TituloAplicacao).Split(" ")
                .Rows.Add(18, "Biometria " & nome(0))
            Else
                .Rows.Add(18, DLLSessao.TraduzPalavra("Biometria Galnelia"))
            End If

            If tem_anviz Then
                Dim bioIT As Boolean
                ' USAR_BIOIT only changes the caption of code 19. A missing or unparseable value
                ' shows "Anviz".
                Boolean.TryParse(DLLSessao.LerConfig("USAR_BIOIT"), bioIT)

                If bioIT Then
                    .Rows.Add(19, "BioIT")
                Else
                    .Rows.Add(19, "Anviz")
                End If
            End If

            .Rows.Add(20, DLLSessao.TraduzPalavra("Recibos"))
            .Rows.Add(21, DLLSessao.TraduzPalavra("Tickets"))
            .Rows.Add(22, DLLSessao.TraduzPalavra("Liberações de Catracas"))
            .Rows.Add(23, DLLSessao.TraduzPalavra("Números"))

            If (tem_controlId) Then
                .Rows.Add(24, "Control ID")
            End If

            If (tem_topdata) Then
                .Rows.Add(25, "Topdata")
            End If

            If (tem_digicon) Then
                .Rows.Add(26, "Digicon")
            End If

        End With
        With lstOPCOES
            ' Tag is "at" only while DataSource, ValueMember and DisplayMember are being set, and
            ' Nothing afterwards. Binding a DataSource can raise SelectedIndexChanged, so any
            ' handler reading Tag sees "at" during those events.
            .Tag = "at"
            .DataSource = dtOPCOES
            .ValueMember = "codigo"
            .DisplayMember = "nome"
            .Tag = Nothing

            'seleciona a primeira opção
            .SelectedIndex = 0
            ' Binding already leaves index 0 selected, so setting SelectedIndex to 0 raises no
            ' change event. The handler is called directly so that the first option's state is
            ' applied.
            lstOPCOES_SelectedIndexChanged(Nothing, Nothing)
        End With

        'mensagens
        Dim dtMSG As New DataTable
        ' The nome column holds the message key and valor holds the translated text. Because
        ' ValueMember is nome, SelectedValue returns a key such as "MSG_Liberado".
        With dtMSG
            .Columns.Add("nome", GetType(System.String))
            .Columns.Add("valor", GetType(System.String))

            .Rows.Add("MSG_Acesso_Limit", DLLSessao.TraduzPalavra("Acesso limitado"))
            .Rows.Add("MSG_Acesso_Restr", DLLSessao.TraduzPalavra("Acesso restrito"))
            .Rows.Add("MSG_Aguardar_Rev", DLLSessao.TraduzPalavra("Aguardar revista"))
            .Rows.Add("MSG_Amb_Lotado", DLLSessao.TraduzPalavra("Ambiente lotado"))
            .Rows.Add("MSG_Entrada_Neg", DLLSessao.TraduzPalavra("Entrada negada"))
            .Rows.Add("MSG_Equip_N_Existe", DLLSessao.TraduzPalavra("Equipamento não existe"))
            .Rows.Add("MSG_Fora_Rota", DLLSessao.TraduzPalavra("Fora da rota"))
            .Rows.Add("MSG_Fora_Validade", DLLSessao.TraduzPalavra("Fora da validade"))
            .Rows.Add("MSG_Fora_Horario", DLLSessao.TraduzPalavra("Fora do horário"))
            .Rows.Add("MSG_Liberado", DLLSessao.TraduzPalavra("Liberado"))
            .Rows.Add("MSG_N_Prov_Bloq", DLLSessao.TraduzPalavra("Nº Provisório bloqueado"))
            .Rows.Add("MSG_Nao_encontrado", DLLSessao.TraduzPalavra("Não encontrado"))
            .Rows.Add("MSG_Pessoa_Bloq", DLLSessao.TraduzPalavra("Pessoa bloqueada"))
            .Rows.Add("MSG_Saida_Neg", DLLSessao.TraduzPalavra("Saída negada"))
            .Rows.Add("MSG_Saldo_Indisp", DLLSessao.TraduzPalavra("Saldo indisponível"))
            .Rows.Add("MSG_Senha_Incorreta", DLLSessao.TraduzPalavra("Senha incorreta"))
            .Rows.Add("MSG_Consultar_Finan", DLLSessao.TraduzPalavra("Consultar Financeiro"))
            .Rows.Add("MSG_Pessoa_Deslig", DLLSessao.TraduzPalavra("Pessoa desligada"))
            .Rows.Add("MSG_Feliz_Aniver", DLLSessao.TraduzPalavra("Feliz aniversário"))
            .Rows.Add("MSG_Ticket_Existente", DLLSessao.TraduzPalavra("Ticket já existente"))
            .Rows.Add("MSG_Ticket_Criado", DLLSessao.TraduzPalavra("Ticket criado"))
        End With
        With cboTIPO_MSG
            .DataSource = dtMSG
            .ValueMember = "nome"
            .DisplayMember = "valor"
            .SelectedIndex = 0
        End With

        ' One StringBuilder is reused for several queries. It is cleared with Remove before each
        ' reuse, and cboCLASSIF gets it while it is still empty.
        Dim objCon As New Galnelia.Comum.Consultas(DLLSessao)
        Dim sql As New StringBuilder
        Dim Usuario As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim Restricao As String

        'cboCLASSIF
        With cboCLASSIF
            ' The text is captured before rebinding. After binding, FindStringExact selects the
            ' matching item, or returns -1, in which case the old text is put back.
            Dim Text As String = .Text
            Dim Flag As Boolean = False

            sql.Append("SELECT ID, DESCRICAO FROM classificacoes")
            ' The restriction string is appended right after "in", so it must be a complete
            ' parenthesised list such as (3,7). An empty string means no restriction is added.
            Restricao = Usuario.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
            If (Restricao <> "") Then
                ' The base query has no WHERE, so this check picks " where id in ". The " and "
                ' branch is used only if the base text already contains "where".
                If sql.ToString.ToLower.Contains("where") Then
                    sql.Append(" and id in ")
                Else
                    sql.Append(" where id in ")
                End If

                sql.Append(Restricao)
            End If
            sql.Append(" ORDER BY DESCRICAO")

            .DataSource = objCon.RetornaTabela(sql.ToString)
            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"

            If Flag = False Then
                .SelectedIndex = .FindStringExact(Text)

                If .SelectedIndex = -1 Then
                    .Text = Text
                End If
            End If
        End With

        'cboEMPRESA
        With cboEMPRESA
            Dim Text As String = .Text

            sql.Remove(0, sql.Length)
            sql.Append("SELECT ID, NOME FROM empresas")
            ' Here " where id in " is appended directly, with no check for an existing WHERE,
            ' because the base query is fixed.
            Restricao = Usuario.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
            If (Restricao <> "") Then
                sql.Append(" where id in ")
                sql.Append(Restricao)
            End If
            sql.Append(" ORDER BY NOME")

            .DataSource = objCon.RetornaTabela(sql.ToString)
            .DisplayMember = "NOME"
            .ValueMember = "ID"
            .SelectedIndex = cboEMPRESA.FindStringExact(Text)

            If .SelectedIndex = -1 Then
                .Text = Text
            End If
        End With

        'cboESTADO
        With cboESTADO
            Dim Text As String = .Text

            ' BeginUpdate and EndUpdate group the four additions into a single repaint.
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Ativo"))
            .Items.Add(DLLSessao.TraduzPalavra("Bloqueado"))
            .Items.Add(DLLSessao.TraduzPalavra("Livre"))
            .Items.Add(DLLSessao.TraduzPalavra("Desligado"))
            .EndUpdate()
            ' Unlike the other combos, the text is not restored when there is no match. An
            ' unmatched old text leaves cboESTADO with no selection.
            .SelectedIndex = .FindStringExact(Text)
        End With

        'cboHORARIO
        With cboHORARIO
            Dim Text As String = .Text
            ' The query leaves out id 1, and a synthetic row with id 1 is inserted at position 0
            ' as "<Por Nível de Acesso>". In this combo, value 1 always means that option. The
            ' lowercase "id" and "nome" used below find their columns because DataTable column
            ' lookup ignores case when names are unique.
            Dim dtHOR As DataTable = objCon.RetornaTabela("SELECT ID, nome FROM horarios where id > 1 ORDER BY nome")
            Dim Row As DataRow = dtHOR.NewRow
            Row("id") = 1
            Row("nome") = "<" & DLLSessao.TraduzPalavra("Por Nível de Acesso") & ">"
            dtHOR.Rows.InsertAt(Row, 0)

            .DataSource = dtHOR
            .DisplayMember = "NOME"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(Text)

            If .SelectedIndex = -1 Then
                .Text = Text
            End If
        End With

        'cboNIVEL
        With cboNIVEL
            Dim Text As String = .Text
            ' Level id 1 is left out of the list, so it can never be chosen here.
            .DataSource = objCon.RetornaTabela("SELECT ID, descricao FROM niveis where id <> 1 ORDER BY descricao")
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(Text)

            If .SelectedIndex = -1 Then
                .Text = Text
            End If
        End With

        'cboEQUIPAMENTOS
        With cboEQUIPAMENTOS
            sql.Remove(0, sql.Length)
            sql.Append("SELECT ID, descricao FROM EQUIPAMENTOS")
            ' The false literal comes from Consultas.BooleanSQL rather than being written into the
            ' SQL. Only equipment that is not deactivated is listed.
            sql.Append(" WHERE desativado = " & objCon.BooleanSQL(False))
            sql.Append(" ORDER BY descricao")
            .DataSource = objCon.RetornaTabela(sql.ToString)
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            ' The combo starts with no equipment selected.
            .SelectedIndex = -1
        End With

        'Qualidade minima biometria
        Dim minimoQualidade As New DataTable
        ' The ids are Byte 1 to 3, so SelectedValue is a Byte and not an Int32.
        minimoQualidade.Columns.Add("id", GetType(Byte))
        minimoQualidade.Columns.Add("descricao", GetType(String))
        minimoQualidade.Rows.Add(CByte(1), DLLSessao.TraduzPalavra("Baixa"))
        minimoQualidade.Rows.Add(CByte(2), DLLSessao.TraduzPalavra("Média"))
        minimoQualidade.Rows.Add(CByte(3), DLLSessao.TraduzPalavra("Alta"))
        cboSECBIO_QUALIDADE_MINIMA.DataSource = minimoQualidade
        cboSECBIO_QUALIDADE_MINIMA.DisplayMember = "descricao"
        cboSECBIO_QUALIDADE_MINIMA.ValueMember = "id"

        'Marca Modelo Impressora 
        cboMODELOIMPRESSORA.ValueMember = "Key"
        cboMODELOIMPRESSORA.DisplayMember = "Value"
        ' The BindingSource is built over the collection of available makes and models, which is
        ' read through its Key and Value members.
        cboMODELOIMPRESSORA.DataSource = New BindingSource(Galnelia.Comum.ImpressoraTermica.BuscarMarcasModelosDisponiveis(DLLSessao), Nothing)
        ' Setting index 0 assumes at least one make/model was returned. On an empty list, WinForms
        ' raises ArgumentOutOfRangeException.
        cboMODELOIMPRESSORA.SelectedIndex = 0

        'cboMIFARE
        With cboMIFARE
            ' The item positions carry the meaning: 0 is disabled, 1 is for person records, and 2
            ' is for parking tickets.
            .Items.Clear()
            .Items.Add("(" & DLLSessao.TraduzPalavra("Desativado") & ")")
            .Items.Add(DLLSessao.TraduzPalavra("Para Cadastro de Pessoas"))
            .Items.Add(DLLSessao.TraduzPalavra("Para Tickets de Estacionamento"))
            .SelectedIndex = 0
        End With

        'cboIDENTRECIBO
        With cboIDENTRECIBO.Items
            .Clear()
            .Add(DLLSessao.TraduzPalavra("Número da Conta"))
            .Add(DLLSessao.TraduzPalavra("Número do Recibo"))
        End With

        'cboVELOCIDADE_CONTROLID
        If (tem_controlId) Then
            Dim dtVelociade As New DataTable
            Dim dtHamster As New DataTable

            dtVelociade.Columns.Add("id", GetType(Int32))
            dtVelociade.Columns.Add("descricao", GetType(String))

            ' Each enum member becomes one row. Its numeric value is the id and its translated
            ' description is the text, so SelectedValue is the enum's integer value.
            For Each item As [Enum] In [Enum].GetValues(GetType(VelocidadeBiometria))
                dtVelociade.Rows.Add(Convert.ToInt32(item), DLLSessao.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(item)))
            Next

            cboVELOCIDADE_CONTROLID.DataSource = dtVelociade
            cboVELOCIDADE_CONTROLID.ValueMember = "id"
            cboVELOCIDADE_CONTROLID.DisplayMember = "descricao"

            dtHamster.Columns.Add("id", GetType(Int32))
            dtHamster.Columns.Add("descricao", GetType(String))

            For Each item As [Enum] In [Enum].GetValues(GetType(Comum.ControliD.ModeloHamster))
                dtHamster.Rows.Add(Convert.ToInt32(item), DLLSessao.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(item)))
            Next
            ' A combo bound to a DataTable shows its DefaultView. This sort lists hamster models
            ' alphabetically by translated description, while the speed list keeps enum order.
            dtHamster.DefaultView.Sort = "descricao ASC"
            cboMODELO_HAMSTER.DataSource = dtHamster
            cboMODELO_HAMSTER.ValueMember = "id"
            cboMODELO_HAMSTER.DisplayMember = "descricao"
        End If

        'Topdata
        If (tem_topdata) Then
            Dim dtModeloBio As New DataTable

            ' The id column is typed as the enum but keeps its underlying Integer, so SelectedValue
            ' is an integer.
            dtModeloBio.Columns.Add("id", GetType(TModuloBiometrico))
            dtModeloBio.Columns.Add("descricao", GetType(String))
            dtModeloBio.Rows.Add(TModuloBiometrico.Nitgen, "Nitgen")
            dtModeloBio.Rows.Add(TModuloBiometrico.LC, "LC")

            ' ValueMember and DisplayMember are set before DataSource, so the bound values are
            ' ready when the data arrives.
            cboMODELO_HAMSTER_TOPDATA.ValueMember = "id"
            cboMODELO_HAMSTER_TOPDATA.DisplayMember = "descricao"
            cboMODELO_HAMSTER_TOPDATA.DataSource = dtModeloBio
        End If
    End Sub


    ''' <summary>
    ''' A blank or whitespace port stops with an error before the firewall is touched. The port is
    ''' passed on as text, with no numeric check here.
    ''' </summary>
    Private Sub AdicionarExcecaoPortaFirewall(ByVal porta As String)
        If String.IsNullOrWhiteSpace(porta) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo porta"), MsgBoxStyle.Critical)
            Return
        End If

        Dim retorno As Integer = Comum.modPUBLICO.AbrirPortaFirewall(porta)

        ' Only a return of 0 counts as success. Any other value shows the failure message.
        If retorno = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Exceção de porta criada com sucesso.") & Environment.NewLine & DLLSessao.TraduzPalavra("Para que as configurações sejam aplicadas, é necessário reiniciar o Serviço Online."), MsgBoxStyle.Information)
            Return
        End If

        MsgBox(DLLSessao.TraduzPalavra("Não foi possível adicionar a exceção ao Firewall do Windows"), MsgBoxStyle.Critical)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub frmCONFIG_ESPECIAIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' objH7X is cleared on every close, whether it comes from Concluir, Cancelar or the
        ' window's own close button.
        objH7X = Nothing
    End Sub

    Private Sub frmCONFIG_ESPECIAIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All settings panels are placed at the same point, to the right of the option list, so
        ' they overlap in one area of the fixed-size form.
        pnlPASTAS_SISTEMA.Location = New Point(202, 32)
        pnlGERAIS.Location = New Point(202, 32)
        pnlCOM_ONLINE.Location = New Point(202, 32)
        pnlHENRY7X.Location = New Point(202, 32)
        pnlFILTROS_PESSOAS.Location = New Point(202, 32)
        pnlDVR.Location = New Point(202, 32)
        pnlEMAIL.Location = New Point(202, 32)
        pnlPADROES_CADASTROS.Location = New Point(202, 32)
        pnlGER_TAREFAS.Location = New Point(202, 32)
        pnlHUMAM_SMS.Location = New Point(202, 32)
        pnlRENOMEAR_CAMPOS.Location = New Point(202, 32)
        pnlTECNIBRA.Location = New Point(202, 32)
        pnlTRIX.Location = New Point(202, 32)
        pnlTRIX_ZK.Location = New Point(202, 32)
        pnlVIRDI.Location = New Point(202, 32)
        pnlVETRONIC.Location = New Point(202, 32)
        pnlVISUALIZADOR_ACESSOS.Location = New Point(202, 32)
        pnlBIOMETRIA_GALNELIA.Location = New Point(202, 32)
        pnlANVIZ.Location = New Point(202, 32)
        pnlRECIBOS.Location = New Point(202, 32)
        pnlTICKETS.Location = New Point(202, 32)
        pnlLIBERACOES_CATRACAS.Location = New Point(202, 32)
        pnlNUMEROS.Location = New Point(202, 32)
        pnlINNOVATRICS.Location = New Point(202, 32)
        pnlTOPDATA.Location = New Point(202, 32)
        pnlDIGICON.Location = New Point(202, 32)

        Me.Size = New System.Drawing.Size(660, 494)

        ' CentralizaObjeto is called before translation. TraduzTela then translates the form's
        ' texts and tooltips through ToolTip1.
        CentralizaObjeto(pnlCONFIG_AVISOS_VENCIMENTO, Me)
        DLLSessao.TraduzTela(Me, ToolTip1)

        Dim objCon As New Galnelia.Comum.Consultas(DLLSessao)
        Dim equipDisponiveis As New Galnelia.Comum.ListaEquipamentosDisponiveis(DLLSessao)
        Dim Equipamentos As DataTable
        Dim i As Int32
        Dim Tipo As Int32

        ' Only TIPO and VERSAO_EPRON are read. Rows(i)(0) below is TIPO.
        Equipamentos = objCon.RetornaTabela("SELECT TIPO, VERSAO_EPRON FROM EQUIPAMENTOS")

        For i = 0 To Equipamentos.Rows.Count - 1
            Tipo = Equipamentos.Rows(i)(0)

            ' Type 17 sets the Henry 7x/8x flag directly, before any brand lookup. Each row sets
            ' at most one flag, because the first matching branch wins.
            If Tipo = 17 Then
                tem_henry7x8x = True
            ElseIf equipDisponiveis.EhTrixZk(Tipo) OrElse equipDisponiveis.EhLinhaZKPush(Tipo) Then
                tem_trix_zk = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Henry" AndAlso Not Equipamentos.Rows(i)("VERSAO_EPRON") Is DBNull.Value AndAlso CInt(Equipamentos.Rows(i)("VERSAO_EPRON")) = 7 Then
                tem_henry7x8x = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Tecnibra" Then
                tem_ihm = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Trix" Then
                tem_trix = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Anviz" Then
                tem_anviz = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Proveu" Then
                tem_virdi = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Vetronic" Then
                tem_vetronic = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Control ID" Then
                tem_controlId = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Topdata" Then
                tem_topdata = True
            ElseIf equipDisponiveis.RetornaMarca(Tipo) = "Digicon" Then
                tem_digicon = True
            End If
        Next

        Equipamentos.Dispose()

        ' The order is required: the flags set above decide which options EncheCombos adds, and
        ' the combos exist before RecebeDados runs.
        Me.EncheCombos()
        Me.RecebeDados()

        chkSUPREMA_FORCAR_ISO.Visible = False

        Dim regSis As New RegistroSistema(DLLSessao)
        ' chkSUPREMA_FORCAR_ISO becomes visible only when this resource check passes. Otherwise it
        ' stays hidden by the line above.
        If regSis.TestarControleRecursos("2017/12") Then
            chkSUPREMA_FORCAR_ISO.Visible = True
        End If
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' If validation fails, the form stays open and nothing is sent.
        If Not Me.ConsisteDados() Then Return

        Me.EnviarDados()

        ' The caller reads OK as confirmation that EnviarDados has run.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
