' Shows floor plans as tabs, places equipment and camera icons on the selected plan, and polls the
' access-event table to list and flash recent accesses next to each equipment icon. CarregaLista
' builds one tab per plan and loads the first plan through CarregaPlanta. CarregaPlanta disposes
' the old icons, rebuilds liEQUIPS and liCAMERAS, and starts tmrPOOL when the plan has at least
' one equipment. Each tick reads events newer than UltimoIDAcesso, appends them to the icon lists
' and starts one worker thread per matching icon; the worker changes images and shows notices
' through Invoke and stops once fechar_tela is set. Context menus and double-clicks read
' icone_clicado, whose Tag holds the equipment or camera ID.
Option Strict On

Imports Galnelia.Estacionamento.EventosRegistrosEstacionamento
Imports Galnelia.Comum.PlantasBaixas
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum.Cameras
Imports Galnelia.Comum

Public Class frmPLANTA_BAIXA
    ''' <summary>
    ''' One tab PictureBox per plan, with the plan id in Tag; CarregaLista disposes and rebuilds
    ''' them on every reload.
    ''' </summary>
    Private liPLANTA_TABS As New List(Of PictureBox)
    ''' <summary>
    ''' Character count of one access line: the name is padded and cut to 30 characters, plus one
    ''' space, which leaves 8 for the time text.
    ''' </summary>
    Private Const LARGURA_LISTA_ACESSOS As Integer = 39

    ''' <summary>
    ''' Runs on the UI thread through Invoke from GeraAvisoEquipamento; it acts only when the
    ''' payload is an sPL_EQUIP, and each call opens a new, non-modal notice window.
    ''' </summary>
    Private Sub ExibeAviso(ByVal dados As Object)
        Dim liEQUIP As sPL_EQUIP
        Dim frmAVISO As frmPLANTA_BAIXA_AVISO

        If dados.GetType Is GetType(sPL_EQUIP) Then
            liEQUIP = CType(dados, sPL_EQUIP)

            frmAVISO = New frmPLANTA_BAIXA_AVISO
            frmAVISO.ExibirAviso(liEQUIP.config.EquipamentoID, liEQUIP.config.AvisoAcesso)
            frmAVISO.Show()
        End If
    End Sub

    Private Delegate Sub dlgEXIBE_AVISO(ByVal dados As Object)

    ''' <summary>
    ''' Target of dlgTROCA_IMAGEM, so worker threads can swap an icon image on the UI thread.
    ''' </summary>
    Private Sub TrocaImagem(ByVal pic As Panel, ByVal imagem As Image)
        pic.BackgroundImage = imagem
    End Sub

    Private Delegate Sub dlgTROCA_IMAGEM(ByVal pic As Panel, ByVal imagem As Image)

    ''' <summary>
    ''' Set only when CarregaPlanta finds the plan.
    ''' </summary>
    Private PlantaID As Integer
    Private liEQUIPS() As sPL_EQUIP
    Private liCAMERAS() As sPL_CAMERA
    ''' <summary>
    ''' Screen cursor position captured on MouseDown, used by MouseUp to compute the drag distance.
    ''' </summary>
    Private pos_x, pos_y As Integer
    Private objCONSULTA As New Consultas(DLLSessao)
    ''' <summary>
    ''' Highest event id already handled; 0 means the next tick only records the current newest id
    ''' and shows nothing.
    ''' </summary>
    Private UltimoIDAcesso As Integer
    ''' <summary>
    ''' Set on closing and read by the worker threads, so they stop before invoking on a form that
    ''' is going away.
    ''' </summary>
    Private fechar_tela As Boolean

    Public Sub CarregaLista()
        Dim liPLANTAS As DataTable
        Dim index As Integer

        Cursor.Current = Cursors.WaitCursor

        ' Stops polling while the icons are rebuilt; CarregaPlanta turns it back on only if the
        ' new plan has equipment.
        tmrPOOL.Enabled = False

        For index = 0 To liPLANTA_TABS.Count - 1
            liPLANTA_TABS.Item(index).Dispose()
        Next

        liPLANTA_TABS.Clear()

        liPLANTAS = objCONSULTA.RetornaTabela("select id, nome from plantas_baixas", 0, False)

        With lstPLANTAS
            .BeginUpdate()

            ' Clearing DataSource first forces the list to rebind to the new table, not keep the
            ' old binding.
            .DataSource = Nothing
            .DataSource = liPLANTAS
            .DisplayMember = "nome"
            .ValueMember = "id"

            .EndUpdate()

            If liPLANTAS.Rows.Count <> 0 Then .SelectedIndex = 0
        End With

        For index = 0 To liPLANTAS.Rows.Count - 1
            Dim pic As New PictureBox
            Dim lab As Label

            With pic
                .Name = "picTAB_PLANTA" + index.ToString

                If index = 0 Then
                    .BackgroundImage = My.Resources.planta_baixa_tab_ativo
                Else
                    .BackgroundImage = My.Resources.planta_baixa_tab_normal
                End If

                .BackgroundImageLayout = ImageLayout.None
                .Size = New Size(148, 27)
                ' Tabs are 148 px wide but spaced 147 px apart, so neighbours overlap by one
                ' pixel; index 2 lands at x = 12 + 294 = 306.
                .Location = New Point(12 + (index * 147), 53)
                .Parent = Me
                ' The plan id rides in Tag so picTAB_PLANTA_Click can load the plan without
                ' looking it up.
                .Tag = liPLANTAS.Rows(index).Item("id")

                AddHandler .Click, AddressOf picTAB_PLANTA_Click
            End With

            lab = New Label

            With lab
                .Name = "picTAB_PLANTA" + index.ToString
                .Font = Me.Font
                .Size = New Size(120, 15)
                .Location = New Point(10, 7)
                .Text = liPLANTAS.Rows(index).Item("nome").ToString
                .Parent = pic
                .BackColor = Color.Transparent
                ' The label covers most of the tab, so it needs the same handler; the handler
                ' resolves the label to its parent PictureBox.
                AddHandler .Click, AddressOf picTAB_PLANTA_Click
            End With

            liPLANTA_TABS.Add(pic)

            ' Only the first plan is loaded, to match the tab drawn as active above.
            If index = 0 Then CarregaPlanta(CInt(liPLANTAS.Rows(index).Item("id")))
        Next

        If liPLANTAS.Rows.Count = 0 Then
            pnlPLANTA.Visible = False
        Else
            pnlPLANTA.Visible = True
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Location = New Point(0, 0)
        ' Fills the main form, minus a margin of 30 px in width and 130 px in height.
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

        DLLSessao.TraduzTela(Me, ToolTipHelp, False, False)

        mnuACOMP_ACESSOS.Text = DLLSessao.TraduzPalavra(mnuACOMP_ACESSOS.Text, False, False)
        mnuCAMERA_VISUALIZAR.Text = DLLSessao.TraduzPalavra(mnuCAMERA_VISUALIZAR.Text, False, False)
        mnuEQUIP_CAMERA.Text = DLLSessao.TraduzPalavra(mnuEQUIP_CAMERA.Text, False, False)
        ConsultarHistóricoToolStripMenuItem.Text = DLLSessao.TraduzPalavra(ConsultarHistóricoToolStripMenuItem.Text, False, False)
    End Sub

    Private Sub lnkCONFIGURAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONFIGURAR.LinkClicked
        pnlCONFIG.Visible = True
        pnlCONFIG.BringToFront()
    End Sub

    Private Sub frmPLANTA_BAIXA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrPOOL.Enabled = False
        ' Tells any running flash thread to stop and lets its filtered catches swallow disposal
        ' errors.
        fechar_tela = True
    End Sub

    Private Sub frmPLANTA_BAIXA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
    End Sub

    Private Sub frmPLANTA_BAIXA_Resize(ByVal sender As System.Object, ByVal e As EventArgs) Handles Me.Resize
        CentralizaObjeto(Me.pnlCONFIG, Me)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        pnlCONFIG.Visible = False
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        frmPLANTA_BAIXA_DADOS.Show()
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        If lstPLANTAS.SelectedValue Is Nothing Then
            Beep()
        Else
            frmPLANTA_BAIXA_DADOS.Show()
            frmPLANTA_BAIXA_DADOS.CarregaDados(CInt(lstPLANTAS.SelectedValue))
        End If
    End Sub

    Private Sub lstPLANTAS_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPLANTAS.MouseDoubleClick
        btnALTERAR_Click(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        If lstPLANTAS.SelectedValue Is Nothing Then
            Beep()
        Else
            ' The confirmation text is translated, and the selected plan's name is appended in
            ' quotes.
            If MsgBox(DLLSessao.TraduzPalavra("Tem certeza que deseja excluir a planta", False, False) + " '" + lstPLANTAS.Text + "'?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                Dim objPLANTA As New PlantasBaixas(DLLSessao)

                objPLANTA.ExcluirPlantaBaixa(CInt(lstPLANTAS.SelectedValue))

                ' Reloading rebuilds every tab and reopens the first plan, whichever plan was on
                ' screen before.
                CarregaLista()
            End If
        End If
    End Sub

    Private Sub picTAB_PLANTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctl As PictureBox
        Dim count As Integer

        ' Resets every tab to the normal image before marking the clicked one active.
        For count = 0 To liPLANTA_TABS.Count - 1
            liPLANTA_TABS(count).BackgroundImage = My.Resources.planta_baixa_tab_normal
        Next

        If sender.GetType Is GetType(Label) Then
            Dim lab As Label = CType(sender, Label)
            ctl = CType(lab.Parent, PictureBox)
        Else
            ctl = CType(sender, PictureBox)
        End If

        ctl.BackgroundImage = My.Resources.planta_baixa_tab_ativo

        CarregaPlanta(CInt(ctl.Tag))
    End Sub

    Private Sub frmPLANTA_BAIXA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        CarregaLista()
    End Sub

    Public Sub CarregaPlanta(ByVal ID As Integer)
        Dim index As Integer
        Dim liITENS() As stuITEM_PLANTA

        ' Kept off while icons are replaced, so a tick cannot walk a half-built liEQUIPS.
        tmrPOOL.Enabled = False

        ToolTip.RemoveAll()

        Dim objPLANTA As New PlantasBaixas(DLLSessao)
        Dim stuPLANTA As New stuPLANTABAIXA

        ' Disposes each old icon and access list; setting the arrays to Nothing makes
        ' AdicionaEquipamento and AdicionaCamera start again at index 0.
        If Not liEQUIPS Is Nothing Then
            For index = 0 To liEQUIPS.Length - 1
                If Not liEQUIPS(index).controle Is Nothing Then liEQUIPS(index).controle.Dispose()
                If Not liEQUIPS(index).ctl_lista Is Nothing Then liEQUIPS(index).ctl_lista.Dispose()
            Next

            liEQUIPS = Nothing
        End If

        If Not liCAMERAS Is Nothing Then
            For index = 0 To liCAMERAS.Length - 1
                If Not liCAMERAS(index).controle Is Nothing Then liCAMERAS(index).controle.Dispose()
            Next

            liCAMERAS = Nothing
        End If

        pnlPLANTA.Visible = False

        ' Lets the hidden panel repaint before the slower plan load begins.
        Application.DoEvents()

        If objPLANTA.LocalizarPlantaBaixa(ID, stuPLANTA) Then
            pnlSCROLL.Visible = False

            Application.DoEvents()

            pnlPLANTA.BackColor = stuPLANTA.CorFundo
            pnlSCROLL.BackColor = stuPLANTA.CorFundo
            ' Setting the image raises pnlPLANTA_BackgroundImageChanged, which resizes the panel
            ' to the image's size.
            pnlPLANTA.BackgroundImage = stuPLANTA.ImagemPlanta

            If stuPLANTA.TamanhoImagem = TipoTamanhoImagem.Original Then
                pnlPLANTA.BackgroundImageLayout = ImageLayout.None
            Else
                pnlPLANTA.BackgroundImageLayout = ImageLayout.Zoom
            End If

            liITENS = objPLANTA.RetornaItensPlantaBaixa(stuPLANTA.ID)

            ' Items that are neither equipment nor camera are skipped.
            For index = 0 To liITENS.Length - 1
                If liITENS(index).Tipo = TipoItemPlantaBaixa.Equipamento Then
                    AdicionaEquipamento(liITENS(index).Localizacao, objPLANTA.RetornaConfigEquipamento(liITENS(index).Config))
                ElseIf liITENS(index).Tipo = TipoItemPlantaBaixa.Camera Then
                    AdicionaCamera(liITENS(index).Localizacao, objPLANTA.RetornaConfigCamera(liITENS(index).Config))
                End If
            Next

            Me.PlantaID = ID

            pnlPLANTA.Visible = True
            pnlSCROLL.Visible = True
        End If

        ' Resetting to 0 makes the first tick record only the current newest event id, so the
        ' lists show only accesses that happen after the plan opens.
        UltimoIDAcesso = 0

        ' If the plan is not found or has no equipment, liEQUIPS stays Nothing and polling stays
        ' off.
        If Not liEQUIPS Is Nothing Then
            tmrPOOL.Enabled = True
        End If
    End Sub

    Private Sub AdicionaEquipamento(ByVal Local As Point, ByVal nova_config As PlantasBaixas.stuPLANTA_CONFIG_EQUIP)
        Dim index As Integer

        If liEQUIPS Is Nothing Then
            ' The array grows by one element per item, and the new entry is always the last index.
            Array.Resize(liEQUIPS, 1)
        Else
            Array.Resize(liEQUIPS, liEQUIPS.Length + 1)
        End If

        Dim objEQUIP As New Equipamentos(DLLSessao)

        index = liEQUIPS.Length - 1

        With liEQUIPS(index)
            .controle = New System.Windows.Forms.Panel
            .config = nova_config
            .catraca = objEQUIP.ECatraca(.config.EquipamentoID)
            .nome = objEQUIP.RetornaDescricao(.config.EquipamentoID)

            With liEQUIPS(index).controle
                ' The "equip" prefix is how Icone_MouseDown and Icone_DoubleClick tell equipment
                ' apart from cameras.
                .Name = "equip" + index.ToString
                .Parent = pnlPLANTA
                .Location = Local
                .Size = New System.Drawing.Size(32, 32)
                .BackColor = System.Drawing.Color.Transparent
                .BorderStyle = System.Windows.Forms.BorderStyle.None

                If liEQUIPS(index).catraca Then
                    .BackgroundImage = My.Resources.iCATRACA
                Else
                    .BackgroundImage = My.Resources.iEQUIPS
                End If

                .BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
                .BringToFront()
                ' The equipment ID in Tag is what the context-menu handlers read from
                ' icone_clicado.
                .Tag = nova_config.EquipamentoID

                AddHandler .MouseDown, AddressOf Icone_MouseDown
                AddHandler .DoubleClick, AddressOf Icone_DoubleClick

                ToolTip.SetToolTip(liEQUIPS(index).controle, DLLSessao.TraduzPalavra("Equipamento", False, False) + ": " + liEQUIPS(index).nome)
            End With

            ' A list is created only when a count is configured; tmrPOOL_Tick checks the same
            ' count before writing to ctl_lista.
            If liEQUIPS(index).config.QuantidadeExibirAcessos <> 0 Then
                liEQUIPS(index).ctl_lista = New System.Windows.Forms.RichTextBox()

                With liEQUIPS(index).ctl_lista
                    .Name = "lista" + index.ToString
                    .Parent = pnlPLANTA
                    .Location = New System.Drawing.Point(Local.X, Local.Y + 32)
                    ' 14 px per line, so a count of 5 gives a list 70 px high, placed just below
                    ' the 32 px icon.
                    .Size = New System.Drawing.Size(250, liEQUIPS(liEQUIPS.Length - 1).config.QuantidadeExibirAcessos * 14)
                    .BackColor = System.Drawing.Color.LightYellow
                    .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                    .ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
                    .ReadOnly = True
                    .BringToFront()
                End With
            End If
        End With
    End Sub

    Private Sub AdicionaCamera(ByVal Local As Point, ByVal nova_config As PlantasBaixas.stuPLANTA_CONFIG_CAMERA)
        Dim index As Integer
        Dim objCAM As New Cameras(DLLSessao)

        If liCAMERAS Is Nothing Then
            Array.Resize(liCAMERAS, 1)
        Else
            Array.Resize(liCAMERAS, liCAMERAS.Length + 1)
        End If

        index = liCAMERAS.Length - 1

        With liCAMERAS(index)
            .controle = New System.Windows.Forms.Panel
            .config = nova_config

            With liCAMERAS(index).controle
                ' The "camera" prefix routes right-clicks to mnuCAMERA and double-clicks to the
                ' camera viewer.
                .Name = "camera" + index.ToString
                .Parent = pnlPLANTA
                .Location = Local
                .Size = New System.Drawing.Size(32, 32)
                .BackColor = System.Drawing.Color.Transparent
                .BorderStyle = System.Windows.Forms.BorderStyle.None
                .BackgroundImage = My.Resources.iCAMERA
                .BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
                .BringToFront()
                .Tag = nova_config.CameraID

                AddHandler .MouseDown, AddressOf Icone_MouseDown
                AddHandler .DoubleClick, AddressOf Icone_DoubleClick

                ToolTip.SetToolTip(liCAMERAS(index).controle, DLLSessao.TraduzPalavra("Câmera", False, False) + ": " + objCAM.RetornaDescricao(nova_config.CameraID))
            End With
        End With
    End Sub

    Private Sub pnlPLANTA_BackgroundImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlPLANTA.BackgroundImageChanged
        If pnlPLANTA.BackgroundImage Is Nothing = False Then
            ' The panel takes the image's pixel size, so pnlSCROLL can scroll across a large plan.
            pnlPLANTA.Size = New System.Drawing.Size(pnlPLANTA.BackgroundImage.Width, pnlPLANTA.BackgroundImage.Height)
            pnlPLANTA.Visible = True
        Else
            pnlPLANTA.Visible = False
        End If
    End Sub

    Private Sub pnlPLANTA_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPLANTA.MouseDown
        ' Screen coordinates are used so the drag distance stays correct even though the panel
        ' moves while scrolling.
        Me.pos_x = Cursor.Position.X
        Me.pos_y = Cursor.Position.Y

        pnlPLANTA.Cursor = Cursors.NoMove2D
    End Sub

    Private Sub pnlPLANTA_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlPLANTA.MouseUp
        Dim newLoc As Point

        ' AutoScrollPosition reads back as negative offsets but is set with positive ones, hence
        ' the sign flip below.
        newLoc = pnlSCROLL.AutoScrollPosition

        ' Example: position read as (-100,-50), pressed at (500,400) and released at (450,380),
        ' which gives (150,70); dragging up and left scrolls down and right.
        newLoc.X = newLoc.X * -1 + (Me.pos_x - Cursor.Position.X)
        newLoc.Y = newLoc.Y * -1 + (Me.pos_y - Cursor.Position.Y)

        pnlSCROLL.AutoScrollPosition = newLoc

        Me.pnlPLANTA.Cursor = Cursors.Default
    End Sub

    Private Sub tmrPOOL_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPOOL.Tick
        Dim dt As DataTable
        Dim sb As New Text.StringBuilder
        Dim equip As Integer
        Dim ok As Boolean
        Dim equip_dispara_aviso As New List(Of Integer)
        Dim sbLINHA As New Text.StringBuilder

        ' Turned off for the whole tick so ticks cannot overlap; if a query throws, the timer is
        ' not turned back on.
        tmrPOOL.Enabled = False

        If UltimoIDAcesso = 0 Then
            sb.Append("select id from eventos_registros order by id desc")

            dt = objCONSULTA.RetornaTabela(sb.ToString, 1, False)

            If dt.Rows.Count <> 0 Then
                UltimoIDAcesso = CInt(dt.Rows(0).Item(0))
            End If
        Else
            Dim equip_id As Integer
            Dim idx As Integer
            Dim tipo_acesso As TipoRegistro
            Dim ctl As RichTextBox

            With sb
                .Length = 0
                ' When the event has no person, the ticket id is shown in its place, cast to a
                ' text type whose syntax depends on the database.
                .Append("select eventos_registros.id, data, hora, case when pessoas.nome is null then cast(eventos_registros.ticket_id as ")
                If DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.Oracle OrElse DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleManaged Then
                    .Append("nvarchar2(50)")
                Else
                    .Append("nvarchar")
                End If

                .Append(") else pessoas.nome end as nome, equipamento_id, tipo as tipo_acesso ")
                .Append("from eventos_registros left join pessoas on pessoas.id = eventos_registros.pessoa_id ")
                .Append("where equipamento_id IN (")

                ' Builds a plain IN list from each icon's equipment ID; for IDs 3 and 7 it gives
                ' "IN (3, 7 )".
                For equip = 0 To liEQUIPS.Length - 1
                    .Append(liEQUIPS(equip).config.EquipamentoID)

                    If equip <> liEQUIPS.Length - 1 Then
                        .Append(", ")
                    End If
                Next

                .Append(" ) AND eventos_registros.id > ")
                .Append(UltimoIDAcesso)
                ' Rows come grouped by equipment and newest first, not in id order, so the highest
                ' id must be tracked row by row below.
                .Append(" ORDER BY equipamento_id, data desc, hora desc")
            End With

            dt = objCONSULTA.RetornaTabela(sb.ToString, 0, False)

            For equip = 0 To dt.Rows.Count - 1
                equip_id = CInt(dt.Rows(equip).Item("equipamento_id"))

                ' Each row is checked against every icon, because each icon applies its own
                ' direction filter.
                For idx = 0 To liEQUIPS.Length - 1
                    ok = (liEQUIPS(idx).config.EquipamentoID = equip_id)
                    tipo_acesso = CType(CByte(dt.Rows(equip).Item("tipo_acesso")), TipoRegistro)

                    ' Entrada keeps entries and denials, Saida keeps exits and denials, and any
                    ' other setting keeps every type.
                    Select Case liEQUIPS(idx).config.ExibirSentido
                        Case PlantaConfigEquipSentidos.Entrada
                            If tipo_acesso <> TipoRegistro.AcessoEntrada AndAlso tipo_acesso <> TipoRegistro.AcessoNegado Then
                                ok = False
                            End If

                        Case PlantaConfigEquipSentidos.Saida
                            If tipo_acesso <> TipoRegistro.AcessoSaida AndAlso tipo_acesso <> TipoRegistro.AcessoNegado Then
                                ok = False
                            End If
                    End Select

                    If ok Then
                        ' Icon indexes are stored once each, so an icon gets one flash thread per
                        ' tick however many rows match it.
                        If equip_dispara_aviso.Contains(idx) = False Then equip_dispara_aviso.Add(idx)
                        ' Overwritten for each matching row, so after the loop it holds the result
                        ' of that icon's last matching row in query order.
                        liEQUIPS(idx).ultimo_acesso_negado = (tipo_acesso = TipoRegistro.AcessoNegado)

                        If liEQUIPS(idx).config.QuantidadeExibirAcessos <> 0 Then
                            sbLINHA.Length = 0
                            sbLINHA.Append(HoraSegundos(CInt(dt.Rows(equip).Item("hora"))))
                            sbLINHA.Append(" ")
                            ' PadRight then Append with 30 characters gives exactly 30: "Ana"
                            ' gains 27 spaces, and a 40-character name keeps its first 30.
                            sbLINHA.Append(dt.Rows(equip).Item("nome").ToString.PadRight(30), 0, 30)

                            ctl = liEQUIPS(idx).ctl_lista

                            ' The line break is added only between lines, so the list never starts
                            ' with a blank line.
                            If ctl.TextLength <> 0 Then
                                ctl.AppendText(Chr(13) + Chr(10))
                            End If

                            ctl.AppendText(sbLINHA.ToString)
                            ' Selects the tail just appended so only that line is coloured red for
                            ' a denial or black otherwise.
                            ctl.Select(ctl.TextLength - LARGURA_LISTA_ACESSOS, LARGURA_LISTA_ACESSOS)

                            If liEQUIPS(idx).ultimo_acesso_negado Then
                                ctl.SelectionColor = Color.Red
                            Else
                                ctl.SelectionColor = Color.Black
                            End If

                            ' Moves the caret to the end and scrolls, keeping the newest text
                            ' visible in a list without scrollbars.
                            ctl.Select(ctl.TextLength - 1, 0)
                            ctl.ScrollToCaret()
                        End If
                    End If
                Next

                If CInt(dt.Rows(equip).Item("id")) > UltimoIDAcesso Then
                    UltimoIDAcesso = CInt(dt.Rows(equip).Item("id"))
                End If
            Next
        End If

        For equip = 0 To equip_dispara_aviso.Count - 1
            Dim t As New Threading.Thread(AddressOf GeraAvisoEquipamento)

            ' The icon's entry is passed as the thread argument, and the thread unboxes it.
            t.Start(liEQUIPS(equip_dispara_aviso.Item(equip)))
        Next

        tmrPOOL.Enabled = True
    End Sub

    Private Sub GeraAvisoEquipamento(ByVal IndiceEquipamento As Object)
        Dim count_wait As Double
        ' The thread receives its own copy of the icon's entry, so a plan reload that clears
        ' liEQUIPS does not affect it.
        Dim equip As sPL_EQUIP = CType(IndiceEquipamento, sPL_EQUIP)
        Dim imagem_negado, imagem_normal As Image

        ' The alert image is the denied icon when the last matching row was a denial, and the
        ' accepted icon otherwise, in catraca or equipment form.
        If equip.ultimo_acesso_negado Then
            If equip.catraca Then
                imagem_negado = My.Resources.iCATRACA_NEGADO
            Else
                imagem_negado = My.Resources.iEQUIPS_NEGADO
            End If
        Else
            If equip.catraca Then
                imagem_negado = My.Resources.iCATRACA_ACESSO
            Else
                imagem_negado = My.Resources.iEQUIPS_ACESSO
            End If
        End If

        If equip.config.AvisoAcesso.Length <> 0 Then
            ' Invoke blocks this thread until the notice window has been created on the UI thread.
            Me.Invoke(New dlgEXIBE_AVISO(AddressOf ExibeAviso), New Object() {equip})
        End If

        Try
            'Pisca ícone
            While count_wait <= 2
                ' The loop runs at count_wait 0, 0.5, 1, 1.5 and 2, which is five passes of 500 ms
                ' each, so the alert image stays for about 2.5 s.
                If fechar_tela Then
                    Exit Sub
                End If

                Me.Invoke(New dlgTROCA_IMAGEM(AddressOf TrocaImagem), New Object() {equip.controle, imagem_negado})

                Threading.Thread.Sleep(500)

                count_wait += 0.5
            End While

            If equip.catraca Then
                imagem_normal = My.Resources.iCATRACA
            Else
                imagem_normal = My.Resources.iEQUIPS
            End If

            ' Checked again after the loop so the final Invoke is skipped when the form started
            ' closing during the last sleep.
            If fechar_tela Then
                Exit Sub
            End If

            Me.Invoke(New dlgTROCA_IMAGEM(AddressOf TrocaImagem), New Object() {equip.controle, imagem_normal})
        Catch ex As ObjectDisposedException When fechar_tela
        Catch ex As InvalidOperationException When fechar_tela
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the context-menu and double-click handlers; it holds the icon last pressed or
    ''' double-clicked.
    ''' </summary>
    Private icone_clicado As Control
    Private Sub Icone_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        icone_clicado = CType(sender, Control)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If icone_clicado.Name.StartsWith("equip") Then
                ' The menu opens at the click point relative to the icon.
                mnuEQUIP.Show(icone_clicado, New System.Drawing.Point(e.X, e.Y))
            ElseIf icone_clicado.Name.StartsWith("camera") Then
                mnuCAMERA.Show(icone_clicado, New System.Drawing.Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub Icone_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        icone_clicado = CType(sender, Control)

        If icone_clicado.Name.StartsWith("equip") Then
            AbrirAcompanhamentos(CInt(icone_clicado.Tag))
        ElseIf icone_clicado.Name.StartsWith("camera") Then
            ' The viewer handler reads icone_clicado, which was set just above.
            mnuCAMERA_VISUALIZAR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub AbrirAcompanhamentos(ByVal IDEquipamento As Integer)
        Dim frmACOMP As New frmACOMP_ACESSOS

        ' A new tracking window is opened on every call; it is shown before the equipment is
        ' selected.
        frmACOMP.Show()
        frmACOMP.SelecionaEquipamento(IDEquipamento)
    End Sub

    Private Sub mnuACOMP_ACESSOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuACOMP_ACESSOS.Click
        AbrirAcompanhamentos(CInt(icone_clicado.Tag))
    End Sub

    Private Sub mnuEQUIP_CAMERA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEQUIP_CAMERA.Click
        Dim IDEquip As Integer = CInt(icone_clicado.Tag)
        Dim dt As DataTable = objCONSULTA.RetornaTabela("select camera_id from equipamentos where id = " + IDEquip.ToString, 0, False)
        Dim camera_id As Integer

        ' A missing row or a NULL camera_id leaves camera_id at 0, which leads to the message
        ' below.
        If dt.Rows.Count <> 0 Then
            If IsDBNull(dt.Rows(0).Item(0)) = False Then
                camera_id = CInt(dt.Rows(0).Item(0))
            End If
        End If

        If camera_id = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não há câmera associada a este equipamento", False, False), MsgBoxStyle.Exclamation)
        Else
            Dim frmDVR As New frmDVR_CAPTURAR

            frmDVR.Show()
            frmDVR.AbrirCamera(camera_id, False, True, False)
        End If

        dt.Dispose()
    End Sub

    Private Sub mnuCAMERA_VISUALIZAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCAMERA_VISUALIZAR.Click
        ' The camera ID comes from the icon's Tag, set in AdicionaCamera.
        Dim IDCamera As Integer = CInt(icone_clicado.Tag)
        Dim frmDVR As New frmDVR_CAPTURAR

        frmDVR.Show()
        frmDVR.AbrirCamera(IDCamera, False, True, False)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click

        ' Opens the help page for this screen.
        DLLSessao.AbrirAjudaEspecifica("plantasbaixas.html")

    End Sub
End Class
