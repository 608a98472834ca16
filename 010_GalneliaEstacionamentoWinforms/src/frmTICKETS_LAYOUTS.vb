' Edits the print layout of each ticket type: every layout is loaded once into
' m_listaTicketsLayouts, and the user picks a ticket type, then a line in lstLINHAS, then an item
' of that line in dgvITENS. Each change is made to the in-memory layout first and then written
' back whole through SalvarLayout, after which the grid, the line list and the text preview are
' reloaded. The layout being edited is always looked up again from the ticket-type combo, so every
' helper works on whatever type is selected. lstLINHAS and dgvITENS are bound once to DataTables
' that are later refilled in place, and m_dadosUltimoTicket supplies the ticket data shown in the
' preview.
Imports Galnelia.Estacionamento

Public Class frmTICKETS_LAYOUTS

    ''' <summary>
    ''' Created on Load with the session; it supplies the lookups, the validation, the preview text
    ''' and the writes to storage.
    ''' </summary>
    Private m_ticketsLayouts As TicketsLayouts
    ''' <summary>
    ''' Loaded once on Load and never reloaded; the editing methods find the current layout in it by
    ''' Tipo and change its Itens directly.
    ''' </summary>
    Private m_listaTicketsLayouts As List(Of TicketsLayouts.TicketLayout)
    ''' <summary>
    ''' Data of a recent ticket, used only to fill the preview; reloaded when the ticket type
    ''' changes or the default layout is imported.
    ''' </summary>
    Private m_dadosUltimoTicket As Tickets.stuTICKET

    Private Sub frmTICKETS_LAYOUTS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Must exist before CarregarLayouts and PreencherCombos, because both call into it.
        m_ticketsLayouts = New Estacionamento.TicketsLayouts(DLLSessao)

        CarregarLayouts()
        AjustarTela()
        ' Runs last because binding cboTIPO_TICKET at its end raises the ticket-type handler,
        ' which needs the loaded layouts and the DataTables that PreencherCombos binds earlier.
        PreencherCombos()

    End Sub

#Region "Eventos"

    Private Sub cboTIPO_TICKET_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_TICKET.SelectedIndexChanged

        ' Reloads in dependency order: the field list and the format length for the type, then the
        ' preview data, the lines, the items of the selected line, the item editor, and last the
        ' preview text.
        CarregarCamposTicket()
        CarregarTamanhoFormatoLayout()
        CarregarUltimoTicketLayout()
        CarregarLinhasLayout()

        CarregarConfiguracoesLinhaSelecionada()
        CarregarConfiguracoesItemSelecionado()
        CarregarExemploLayout()

    End Sub

    Private Sub lstLINHAS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLINHAS.SelectedIndexChanged
        CarregarConfiguracoesLinhaSelecionada()
    End Sub

    Private Sub dgvITENS_SelectionChanged(sender As Object, e As EventArgs) Handles dgvITENS.SelectionChanged
        CarregarConfiguracoesItemSelecionado()
    End Sub

    Private Sub btnINCLUIR_LINHA_Click(sender As Object, e As EventArgs) Handles btnINCLUIR_LINHA.Click

        ' Avoids stacking empty lines: if the last line has no items, it is selected instead of
        ' adding another. Selecting by value equal to the item count finds the last line only
        ' while line keys run 1..n.
        If (UltimaLinhaEstaVazia()) Then
            lstLINHAS.SelectedValue = lstLINHAS.Items.Count
            Exit Sub
        End If

        ' The limit comes from the library for each ticket type; reaching it (count >= max) blocks
        ' the new line.
        If (LayoutAtingiuQuantidadeMaximaDeLinhas()) Then
            MsgBox(DLLSessao.TraduzPalavra("Quantidade máxima de linhas atingida para este layout", False, False), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The new empty line exists only in memory; it is not written until some later action
        ' calls SalvarLayout.
        IncluirLinha()
        CarregarLinhasLayout()
        lstLINHAS.SelectedValue = lstLINHAS.Items.Count

    End Sub

    Private Sub btnREMOVER_LINHA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_LINHA.Click

        If (lstLINHAS.Items.Count = 0) Then
            Exit Sub
        End If

        ' Captured before removal, because reloading the list changes the selection.
        Dim linhaSelecionada = BuscarLinhaSelecionada()

        RemoverLinha()
        ' Removal leaves a gap in the line keys, so the layout's lines are passed to the library
        ' before saving and reloading.
        CorrigirLinhasLayout()
        SalvarLayout()
        CarregarLinhasLayout()
        CarregarExemploLayout()

        lstLINHAS.Focus()

        If (lstLINHAS.Items.Count = 0) Then
            Exit Sub
        End If

        If (lstLINHAS.Items.Count < linhaSelecionada) Then

            ' If the list already holds the wanted value, assigning it again would not change the
            ' selection, so the items are reloaded directly.
            If (LinhaSelecionadaPermaneceIgual(lstLINHAS.Items.Count)) Then
                CarregarConfiguracoesLinhaSelecionada()
            Else
                lstLINHAS.SelectedValue = lstLINHAS.Items.Count
            End If

            Exit Sub
        End If

        If (LinhaSelecionadaPermaneceIgual(linhaSelecionada)) Then
            CarregarConfiguracoesLinhaSelecionada()
        Else
            lstLINHAS.SelectedValue = linhaSelecionada
        End If

    End Sub

    ''' <summary>
    ''' Compares the list's current value with a line number; used to decide between reloading the
    ''' items and moving the selection.
    ''' </summary>
    Private Function LinhaSelecionadaPermaneceIgual(linhaSelecionada As Integer) As Boolean

        Return Convert.ToInt32(lstLINHAS.SelectedValue) = linhaSelecionada

    End Function

    Private Sub lnkIMPORTAR_PADRAO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIMPORTAR_PADRAO.LinkClicked

        Dim mensagem As String = DLLSessao.TraduzPalavra("Deseja importar o layout padrão? Todos os itens atuais serão removidos.", False, False)
        Dim resposta As DialogResult

        resposta = MessageBox.Show(mensagem, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If (resposta = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        ' After the user confirms, every line of the current layout is replaced by the default set
        ' and saved at once.
        ImportarLayoutPadrao()
        SalvarLayout()
        CarregarUltimoTicketLayout()
        CarregarLinhasLayout()
        CarregarConfiguracoesLinhaSelecionada()
        CarregarConfiguracoesItemSelecionado()
        CarregarExemploLayout()

    End Sub

    Private Sub cboTIPO_CAMPO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO_CAMPO.SelectedIndexChanged
        AjustarTipoCampoSelecionado()
    End Sub

    Private Sub btnSALVAR_ITEM_Click(sender As Object, e As EventArgs) Handles btnSALVAR_ITEM.Click

        If (ConsistirDadosItem() = False) Then
            Exit Sub
        End If

        ' Grid row index used to restore the selection after the grid is rebuilt.
        Dim ordemRegistro As Integer = dgvITENS.SelectedRows(0).Index
        Dim tipoCampoSelecionado = BuscarTipoCampoItemSelecionado()

        ' An image or quantity field may only be saved when the line has no other items.
        Dim ordemItemSelecionado As Integer = Convert.ToInt32(dgvITENS.CurrentRow.Cells("ordem").Value)
        ' The item being edited is excluded by its Ordem, so saving a lone image item again
        ' passes. The add row has Ordem 0, which no stored item has, so when adding, any existing
        ' item blocks.
        If (BuscarTipoTicketUnico(tipoCampoSelecionado) AndAlso BuscarItensLinhaSelecionada().Exists(Function(x) x.Ordem <> ordemItemSelecionado)) Then
            MsgBox(DLLSessao.TraduzPalavra("Este item somente pode ser incluído em uma linha em branco", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' After a normal field is added, the grid holds one more item and the add row moves down
        ' one. Example: with 2 items the add row is index 2; after saving, it is index 3, so it is
        ' selected again. An image or quantity field is saved only on an empty line and hides the
        ' add row, so index 0, the new item, is kept.
        If (AdicionarNovoItemEstaSelecionado() AndAlso (BuscarTipoTicketUnico(tipoCampoSelecionado) = False)) Then
            ordemRegistro = ordemRegistro + 1
        End If

        SalvarItemSelecionado()
        SalvarLayout()

        CarregarConfiguracoesLinhaSelecionada()
        ' The visible description column is used because a hidden column cannot hold the current
        ' cell.
        dgvITENS.CurrentCell = dgvITENS.Rows(ordemRegistro).Cells("tipo_campo_descricao")
        CarregarConfiguracoesItemSelecionado()
        CarregarExemploLayout()

    End Sub

    Private Sub btnEXCLUIR_ITEM_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR_ITEM.Click

        ' Nothing to delete when no row is current or when the current row is the add row.
        If (TemItemLayoutSelecionado() = False OrElse AdicionarNovoItemEstaSelecionado()) Then
            Exit Sub
        End If

        Dim ordemRegistro As Integer = dgvITENS.SelectedRows(0).Index

        ' Selection moves to the item above the deleted one; row 0 stays 0, which then shows the
        ' next item or the add row.
        If (ordemRegistro > 0) Then
            ordemRegistro = ordemRegistro - 1
        End If

        ExcluirItemSelecionado()
        SalvarLayout()

        CarregarConfiguracoesLinhaSelecionada()
        dgvITENS.CurrentCell = dgvITENS.Rows(ordemRegistro).Cells("tipo_campo_descricao")
        CarregarConfiguracoesItemSelecionado()
        CarregarExemploLayout()

    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("layoutdetickets.html")
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

#End Region

#Region "Métodos Auxilizares"

#Region "Compartilhados"

    Private Sub AjustarTela()

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, tooltip, False, False)

        ' Range text for the quantity field, built from translated words around fixed 2 and 6;
        ' AjustarTipoCampoSelecionado shows it only for that field.
        lblTAMANHO_QUANTIDADE.Text = DLLSessao.TraduzPalavra("De", False, False) & " 2 " & DLLSessao.TraduzPalavra("Até", False, False).ToLower & " 6"

    End Sub

    ''' <summary>
    ''' Builds the grid's column schema, binds it, and then reuses the same DataTable object for the
    ''' line list. It also binds the alignment and ticket-type combos and prepares the field combo.
    ''' </summary>
    Private Sub PreencherCombos()

        Dim dtItems As New DataTable

        dtItems.Columns.Add("ordem", GetType(Integer))
        dtItems.Columns.Add("ticket_tipo", GetType(Short))
        dtItems.Columns.Add("linha", GetType(Short))
        dtItems.Columns.Add("tipo_campo", GetType(Short))
        dtItems.Columns.Add("alinhamento", GetType(Byte))
        dtItems.Columns.Add("formato", GetType(String))
        dtItems.Columns.Add("tipo_campo_descricao", GetType(String))
        dtItems.Columns.Add("tamanho", GetType(Short))
        dtItems.Columns.Add("alinhamento_descricao", GetType(String))
        dtItems.Columns.Add("dados", GetType(Byte()))

        ' A copy is bound so that clearing dtItems' columns below leaves the grid's columns
        ' unchanged.
        dgvITENS.DataSource = dtItems.Copy

        dgvITENS.Columns("ordem").Visible = False
        dgvITENS.Columns("ticket_tipo").Visible = False
        dgvITENS.Columns("linha").Visible = False
        dgvITENS.Columns("tipo_campo").Visible = False
        dgvITENS.Columns("alinhamento").Visible = False
        dgvITENS.Columns("formato").Visible = False
        ' Mono's grid makes no column for a Byte() field.
        If dgvITENS.Columns.Contains("dados") Then dgvITENS.Columns("dados").Visible = False

        dgvITENS.Columns("tipo_campo_descricao").HeaderText = DLLSessao.TraduzPalavra("Campo", False, False)
        ' Widths are 49, 20 and 30 percent of the grid width; a 400-pixel grid gives 196, 80 and
        ' 120.
        dgvITENS.Columns("tipo_campo_descricao").Width = Convert.ToInt32(dgvITENS.Width * 49 / 100)
        dgvITENS.Columns("tamanho").HeaderText = DLLSessao.TraduzPalavra("Tamanho", False, False)
        dgvITENS.Columns("tamanho").Width = Convert.ToInt32(dgvITENS.Width * 20 / 100)
        dgvITENS.Columns("alinhamento_descricao").HeaderText = DLLSessao.TraduzPalavra("Alinhamento", False, False)
        dgvITENS.Columns("alinhamento_descricao").Width = Convert.ToInt32(dgvITENS.Width * 30 / 100)

        Dim dtLinhas As DataTable

        ' Same instance as dtItems; it can be stripped to two columns because it has no rows and
        ' the grid holds its own copy.
        dtLinhas = dtItems
        dtLinhas.Columns.Clear()
        dtLinhas.Columns.Add("valor", GetType(Integer))
        dtLinhas.Columns.Add("descricao", GetType(String))

        lstLINHAS.ValueMember = "valor"
        lstLINHAS.DisplayMember = "descricao"
        lstLINHAS.DataSource = dtLinhas.Copy

        Dim tiposAlinhamento As Dictionary(Of TicketsLayouts.TipoAlinhamento, String)

        tiposAlinhamento = m_ticketsLayouts.BuscarTiposAlinhamento()

        cboTIPO_ALINHAMENTO.ValueMember = "Key"
        cboTIPO_ALINHAMENTO.DisplayMember = "Value"
        cboTIPO_ALINHAMENTO.DataSource = New BindingSource(tiposAlinhamento, Nothing)

        ' Only the members are set here; CarregarCamposTicket supplies the data source, because
        ' the fields depend on the ticket type.
        cboTIPO_CAMPO.ValueMember = "Key"
        cboTIPO_CAMPO.DisplayMember = "Value"

        Dim tiposTicket As Dictionary(Of TicketsLayouts.TipoTicket, String)

        tiposTicket = m_ticketsLayouts.BuscarTiposTicket()

        cboTIPO_TICKET.ValueMember = "Key"
        cboTIPO_TICKET.DisplayMember = "Value"
        ' Bound last; this binding starts the first load of the screen through
        ' cboTIPO_TICKET_SelectedIndexChanged.
        cboTIPO_TICKET.DataSource = New BindingSource(tiposTicket, Nothing)

    End Sub

    Private Sub CarregarLayouts()
        m_listaTicketsLayouts = m_ticketsLayouts.BuscarLayoutsTickets
    End Sub

    ''' <summary>
    ''' The field types offered in the combo depend on the selected ticket type.
    ''' </summary>
    Private Sub CarregarCamposTicket()

        Dim tipoTicket = BuscarTipoTicketSelecionado()
        Dim camposTicket As Dictionary(Of Estacionamento.TicketsLayouts.TipoCampo, String)

        camposTicket = m_ticketsLayouts.BuscarCamposTicket(tipoTicket)

        cboTIPO_CAMPO.DataSource = New BindingSource(camposTicket, Nothing)

    End Sub

    Private Sub CarregarTamanhoFormatoLayout()

        Dim tipoTicket = BuscarTipoTicketSelecionado()

        ' The format text can be no longer than the line width of the ticket type, the same limit
        ' the size validation reports.
        txtFORMATO.MaxLength = m_ticketsLayouts.BuscarTamanhoLinha(tipoTicket)

    End Sub

    Private Sub CarregarUltimoTicketLayout()

        Dim tipoTicket = BuscarTipoTicketSelecionado()
        Dim objTickets As Tickets

        objTickets = New Tickets(DLLSessao, False)

        ' Gerencia tickets preview with the last internal ticket. Every other type uses the last
        ' concluded ticket.
        If (tipoTicket = TicketsLayouts.TipoTicket.Gerencia) Then
            m_dadosUltimoTicket = objTickets.RetornarDadosUltimoTicket(Tickets.TipoEstadoTicket.Interna)
            Exit Sub
        End If

        m_dadosUltimoTicket = objTickets.RetornarDadosUltimoTicket(Tickets.TipoEstadoTicket.Concluido)

    End Sub

#End Region

#Region "Lista de Linhas"

    ''' <summary>
    ''' Refills the bound line table in place. The value is the dictionary key and the caption
    ''' numbers lines by position; Rows.Count + 1 is read before the row is added, so keys 1, 2, 3
    ''' show as "Linha 1", "Linha 2", "Linha 3".
    ''' </summary>
    Private Sub CarregarLinhasLayout()

        Dim ticketLayout As TicketsLayouts.TicketLayout

        ticketLayout = BuscarLayoutSelecionado()

        Dim dtLinhas As DataTable

        ' Relies on PreencherCombos having bound a DataTable to lstLINHAS.
        dtLinhas = lstLINHAS.DataSource
        dtLinhas.Rows.Clear()

        For Each linha In ticketLayout.Itens

            Dim dr As DataRow

            dr = dtLinhas.NewRow()
            dr("valor") = linha.Key
            dr("descricao") = DLLSessao.TraduzPalavra("Linha", False, False) & " " & dtLinhas.Rows.Count + 1
            dtLinhas.Rows.Add(dr)
        Next

    End Sub

#End Region

#Region "Itens da Linha Selecionada"

    ''' <summary>
    ''' Rebuilds the grid rows from the items of the selected line, then appends an add row unless
    ''' the line is held by an image or quantity field.
    ''' </summary>
    Private Sub CarregarConfiguracoesLinhaSelecionada()

        If (lstLINHAS.Items.Count = 0) Then
            Exit Sub
        End If

        Dim itensLinhaSelecionada As List(Of Estacionamento.TicketsLayouts.TicketLayoutItem)

        itensLinhaSelecionada = BuscarItensLinhaSelecionada()

        ' On an empty line this keeps the enum's default value, and BuscarTipoTicketUnico then
        ' decides whether the add row appears.
        Dim tipoCampoLinhaSelecionada As Estacionamento.TicketsLayouts.TipoCampo
        Dim dtItens As DataTable

        dtItens = dgvITENS.DataSource
        dtItens.Rows.Clear()

        For Each item In itensLinhaSelecionada

            Dim dr As DataRow

            dr = dtItens.NewRow

            dr("ordem") = item.Ordem
            dr("ticket_tipo") = item.TipoTicket
            dr("linha") = item.Linha
            dr("tipo_campo") = item.TipoCampo
            dr("alinhamento") = item.Alinhamento
            dr("formato") = item.Formato
            dr("tipo_campo_descricao") = m_ticketsLayouts.TraduzirEnum(item.TipoCampo)

            ' Every item sets the picture box, so after the loop it shows the image of the last
            ' item, or nothing if the last item has no data.
            If (IsNothing(item.Dados)) Then
                picIMAGEM_TICKET.Image = Nothing
                lblCliqueImagem.Visible = True

            Else
                Dim ms As New System.IO.MemoryStream(item.Dados)
                picIMAGEM_TICKET.Image = Image.FromStream(ms)
                lblCliqueImagem.Visible = False
                dr("dados") = item.Dados
            End If

            ' A size of 0 leaves the cell null, so the grid shows it blank.
            If (item.Tamanho > 0) Then
                dr("tamanho") = item.Tamanho
            End If

            dr("alinhamento_descricao") = m_ticketsLayouts.TraduzirEnum(item.Alinhamento)

            dtItens.Rows.Add(dr)
        Next

        ' Only the first item is checked, since an exclusive field is always alone on its line.
        If (itensLinhaSelecionada.Count > 0) Then
            tipoCampoLinhaSelecionada = itensLinhaSelecionada.First.TipoCampo
        End If

        If (BuscarTipoTicketUnico(tipoCampoLinhaSelecionada) = False) Then

            Dim drNovoCampo As DataRow

            drNovoCampo = dtItens.NewRow
            ' Ordem 0 marks the add row; stored items get Ordem 1 or more from
            ' SalvarItemSelecionado.
            drNovoCampo("ordem") = 0
            drNovoCampo("tipo_campo_descricao") = "< " & DLLSessao.TraduzPalavra("Adicionar novo campo", False, False) & " >"
            dtItens.Rows.Add(drNovoCampo)

        End If

    End Sub

    ''' <summary>
    ''' Resets the editor and then fills it from the current grid row. Save is enabled for any
    ''' current row and delete only for a stored item.
    ''' </summary>
    Private Sub CarregarConfiguracoesItemSelecionado()

        ' Changing the field combo runs AjustarTipoCampoSelecionado, which can clear the format
        ' and set the alignment. The stored alignment and format are therefore written after the
        ' field type is set.
        cboTIPO_CAMPO.SelectedIndex = 0
        txtTAMANHO.Text = String.Empty
        cboTIPO_ALINHAMENTO.SelectedIndex = 0
        txtFORMATO.Text = String.Empty

        btnSALVAR_ITEM.Enabled = False
        btnEXCLUIR_ITEM.Enabled = False

        If (TemItemLayoutSelecionado() = False) Then
            Exit Sub
        End If

        If (AdicionarNovoItemEstaSelecionado() = False) Then

            cboTIPO_CAMPO.SelectedValue = CType(Convert.ToInt16(dgvITENS.CurrentRow.Cells("tipo_campo").Value), Estacionamento.TicketsLayouts.TipoCampo)
            txtTAMANHO.Text = Convert.ToString(dgvITENS.CurrentRow.Cells("tamanho").Value)
            cboTIPO_ALINHAMENTO.SelectedValue = CType(Convert.ToByte(dgvITENS.CurrentRow.Cells("alinhamento").Value), Estacionamento.TicketsLayouts.TipoAlinhamento)
            txtFORMATO.Text = Convert.ToString(dgvITENS.CurrentRow.Cells("formato").Value)

            ' Only an image row with stored bytes reloads the picture; otherwise the picture set
            ' while the grid was filled stays.
            If (Convert.ToInt16(dgvITENS.CurrentRow.Cells("tipo_campo").Value) = Estacionamento.TicketsLayouts.TipoCampo.GeralImagem) Then
                If (Not IsDBNull(dgvITENS.CurrentRow.Cells("dados").Value)) Then
                    Dim buffer() As Byte = dgvITENS.CurrentRow.Cells("dados").Value
                    Dim ms As New System.IO.MemoryStream(buffer)
                    picIMAGEM_TICKET.Image = Image.FromStream(ms)
                    lblCliqueImagem.Visible = False
                End If
            End If

            btnEXCLUIR_ITEM.Enabled = True

        Else
            picIMAGEM_TICKET.Image = Nothing
            lblCliqueImagem.Visible = True

        End If

        btnSALVAR_ITEM.Enabled = True

    End Sub

    ''' <summary>
    ''' Builds the preview from the last ticket's data and the whole current layout; lines are
    ''' joined by newlines with none at the end.
    ''' </summary>
    Private Sub CarregarExemploLayout()

        Dim ticketLayout As TicketsLayouts.TicketLayout

        ticketLayout = BuscarLayoutSelecionado()
        Dim textoExemplo As List(Of String)

        textoExemplo = m_ticketsLayouts.MontarTextoExemploItens(m_dadosUltimoTicket, ticketLayout.Itens, ticketLayout.Tipo)

        txtEXEMPLO.Clear()

        For Each linha In textoExemplo

            If (txtEXEMPLO.TextLength > 0) Then
                txtEXEMPLO.AppendText(Environment.NewLine)
            End If

            txtEXEMPLO.AppendText(linha)
        Next

    End Sub

#End Region

#End Region

#Region "Verificações"

    ''' <summary>
    ''' Returns False when there are no lines, so the first click always adds one. Otherwise it
    ''' checks whether the last entry of Itens, in dictionary enumeration order, has no items.
    ''' </summary>
    Private Function UltimaLinhaEstaVazia() As Boolean

        Dim quantidadeLinhas As Int16 = Convert.ToInt16(lstLINHAS.Items.Count)
        Dim ticketLayout As TicketsLayouts.TicketLayout

        If (quantidadeLinhas = 0) Then
            Return False
        End If

        ticketLayout = BuscarLayoutSelecionado()

        Return ticketLayout.Itens.Last.Value.Count = 0

    End Function

    Private Function LayoutAtingiuQuantidadeMaximaDeLinhas() As Boolean

        Dim tipoTicket As TicketsLayouts.TipoTicket
        Dim quantidadeMaximaLinhas As Int16

        tipoTicket = BuscarTipoTicketSelecionado()
        quantidadeMaximaLinhas = m_ticketsLayouts.BuscarQuantidadeMaximaLinhas(tipoTicket)

        ' Any count at or above the per-type maximum counts as reached.
        If (lstLINHAS.Items.Count >= quantidadeMaximaLinhas) Then
            Return True
        End If

        Return False

    End Function

#End Region

#Region "BD / Classes"

    ''' <summary>
    ''' The new key is one past the largest key, or 1 for an empty layout: keys 1, 2, 3 give 4. The
    ''' new line starts with an empty item list.
    ''' </summary>
    Private Sub IncluirLinha()

        Dim TicketLayout As TicketsLayouts.TicketLayout
        Dim ordemLayout As Int16

        TicketLayout = BuscarLayoutSelecionado()
        ordemLayout = 1

        If (TicketLayout.Itens.Keys.Count > 0) Then
            ordemLayout = TicketLayout.Itens.Keys.Max() + Convert.ToInt16(1)
        End If

        TicketLayout.Itens.Add(ordemLayout, New List(Of TicketsLayouts.TicketLayoutItem))

    End Sub

    ''' <summary>
    ''' Removing key 2 from 1, 2, 3 leaves keys 1 and 3 until CorrigirLinhasLayout runs.
    ''' </summary>
    Private Sub RemoverLinha()

        Dim TicketLayout As TicketsLayouts.TicketLayout
        Dim linhaSelecionada As Int16

        TicketLayout = BuscarLayoutSelecionado()
        linhaSelecionada = BuscarLinhaSelecionada()

        TicketLayout.Itens.Remove(linhaSelecionada)

    End Sub

    Private Sub CorrigirLinhasLayout()

        Dim TicketLayout As TicketsLayouts.TicketLayout

        TicketLayout = BuscarLayoutSelecionado()

        m_ticketsLayouts.CorrigirLinhasLayout(TicketLayout.Itens)

    End Sub

    ''' <summary>
    ''' Drops the current lines and puts in their place the default lines the library builds for
    ''' this ticket type.
    ''' </summary>
    Private Sub ImportarLayoutPadrao()

        Dim TicketLayout As TicketsLayouts.TicketLayout

        TicketLayout = BuscarLayoutSelecionado()
        TicketLayout.Itens.Clear()
        TicketLayout.Itens = m_ticketsLayouts.MontarLayoutPadrao(TicketLayout.Tipo)

    End Sub

    ''' <summary>
    ''' Re-enables every input first so that a lock set for the previous field type does not carry
    ''' over, then applies the rules for the new type.
    ''' </summary>
    Private Sub AjustarTipoCampoSelecionado()

        txtFORMATO.Enabled = True
        txtTAMANHO.Enabled = True
        cboTIPO_ALINHAMENTO.Enabled = True
        ExibirCamposPropriedadesImagemTicket()

        ' A field type that takes no format gets the format box cleared and locked, so no stale
        ' format is saved.
        If (m_ticketsLayouts.DevePreencherFormatoItem(BuscarTipoCampoItemSelecionado) = False) Then
            txtFORMATO.Enabled = False
            txtFORMATO.Text = String.Empty
        End If

        lblTAMANHO_QUANTIDADE.Visible = (BuscarTipoCampoItemSelecionado() = TicketsLayouts.TipoCampo.QuantidadeTicket)

    End Sub

    ''' <summary>
    ''' An image field swaps the text inputs for the image panel and locks the alignment on
    ''' centered.
    ''' </summary>
    Private Sub ExibirCamposPropriedadesImagemTicket()

        If (BuscarTipoCampoItemSelecionado() = Estacionamento.TicketsLayouts.TipoCampo.GeralImagem) Then
            pnlCampos.Visible = False
            pnlImagem.Visible = True
            cboTIPO_ALINHAMENTO.Enabled = False
            cboTIPO_ALINHAMENTO.SelectedValue = Estacionamento.TicketsLayouts.TipoAlinhamento.Centralizado
        Else
            pnlImagem.Visible = False
            pnlCampos.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Builds a new item from the editor. An add row (Ordem 0) is appended with the next Ordem;
    ''' otherwise the stored item with the same Ordem is replaced in place, keeping its position in
    ''' the line.
    ''' </summary>
    Private Sub SalvarItemSelecionado()

        Dim ticketLayout As TicketsLayouts.TicketLayout
        Dim linhaSelecionada As Int16
        Dim itensLayout As List(Of TicketsLayouts.TicketLayoutItem)

        ticketLayout = BuscarLayoutSelecionado()
        linhaSelecionada = BuscarLinhaSelecionada()
        itensLayout = ticketLayout.Itens.Item(linhaSelecionada)

        Dim itemLayout As New TicketsLayouts.TicketLayoutItem

        itemLayout.Ordem = Convert.ToInt32(dgvITENS.CurrentRow.Cells("ordem").Value)
        itemLayout.TipoTicket = ticketLayout.Tipo
        itemLayout.Linha = linhaSelecionada
        itemLayout.TipoCampo = BuscarTipoCampoItemSelecionado()

        ' A blank size leaves the item's default size, which the grid shows as blank.
        If (txtTAMANHO.Text.Trim <> String.Empty) Then
            itemLayout.Tamanho = Convert.ToInt16(txtTAMANHO.Text)
        End If

        itemLayout.Alinhamento = CByte(cboTIPO_ALINHAMENTO.SelectedValue)

        If (txtFORMATO.Text.Trim <> String.Empty) Then
            itemLayout.Formato = txtFORMATO.Text
        End If

        If (itemLayout.TipoCampo = Estacionamento.TicketsLayouts.TipoCampo.GeralImagem) Then
            If Not picIMAGEM_TICKET.Image Is Nothing Then
                Dim ms As New System.IO.MemoryStream
                ' The picture is stored as BMP bytes.
                picIMAGEM_TICKET.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                Dim buffer() As Byte = ms.ToArray()
                itemLayout.Dados = buffer
            End If
        End If

        If (itemLayout.Ordem = 0) Then

            If (itensLayout.Count = 0) Then
                itemLayout.Ordem = 1
            Else
                ' The next Ordem is one past the largest in the line: orders 1, 2, 5 give 6.
                itemLayout.Ordem = itensLayout.Max(Function(x) x.Ordem) + 1
            End If
            itensLayout.Add(itemLayout)

        Else

            Dim indiceItemSelecionado As Integer = itensLayout.FindIndex(Function(x) x.Ordem = itemLayout.Ordem)
            itensLayout.Item(indiceItemSelecionado) = itemLayout

        End If

    End Sub

    ''' <summary>
    ''' Sends every line of the current layout, with its ticket type, to the library after each
    ''' change.
    ''' </summary>
    Private Sub SalvarLayout()

        Dim TicketLayoutSelecionado As TicketsLayouts.TicketLayout

        TicketLayoutSelecionado = BuscarLayoutSelecionado()

        m_ticketsLayouts.IncluirItens(TicketLayoutSelecionado.Tipo, TicketLayoutSelecionado.Itens)

    End Sub

    Private Sub ExcluirItemSelecionado()

        Dim ticketLayout As TicketsLayouts.TicketLayout
        Dim linhaSelecionada As Int16

        ticketLayout = BuscarLayoutSelecionado()
        linhaSelecionada = BuscarLinhaSelecionada()

        Dim ordemRegistroExclusao = Convert.ToInt32(dgvITENS.CurrentRow.Cells("ordem").Value)
        ' The other items keep their Ordem numbers, so a gap can remain; new items still get the
        ' largest plus one.
        ticketLayout.Itens.Item(linhaSelecionada).RemoveAll(Function(x) x.Ordem = ordemRegistroExclusao)

    End Sub

    ''' <summary>
    ''' An image field is checked by width and file result only, with width 0 when no picture is
    ''' loaded. Any other field has its raw size and format text checked by the library. Each
    ''' failure shows its own message and focuses the related input; any other result passes.
    ''' </summary>
    Private Function ConsistirDadosItem() As Boolean

        Dim resultadoConsistirImagemTicket As TicketsLayouts.ResultadoConsistirDadosItemImagem
        Dim tipoTicketSelecionado As TicketsLayouts.TipoTicket
        Dim tipoCampoSelecionado As TicketsLayouts.TipoCampo
        Dim resultadoConsistirItemTicket As TicketsLayouts.ResultadoConsistenciaItemTicket

        tipoTicketSelecionado = BuscarTipoTicketSelecionado()
        tipoCampoSelecionado = BuscarTipoCampoItemSelecionado()

        If (tipoCampoSelecionado = TicketsLayouts.TipoCampo.GeralImagem) Then

            Dim larguraImagem As Integer

            If (picIMAGEM_TICKET.Image Is Nothing) Then
                larguraImagem = 0
            Else
                larguraImagem = picIMAGEM_TICKET.Image.Width
            End If

            resultadoConsistirImagemTicket = m_ticketsLayouts.ConsistirDadosItemImagem(tipoTicketSelecionado, tipoCampoSelecionado, larguraImagem)

            If (resultadoConsistirImagemTicket = TicketsLayouts.ResultadoConsistirDadosItemImagem.LarguraInvalida) Then
                MsgBox(DLLSessao.TraduzPalavra("A largura da imagem excede o limite permitido", False, False), MsgBoxStyle.Exclamation)
                Return False
            End If

            If (resultadoConsistirImagemTicket = TicketsLayouts.ResultadoConsistirDadosItemImagem.ArquivoInvalido) Then
                MsgBox(DLLSessao.TraduzPalavra("Formato de arquivo inválido", False, False), MsgBoxStyle.Exclamation)
                Return False
            End If

            Return True

        End If

        resultadoConsistirItemTicket = m_ticketsLayouts.ConsistirItemTicket(tipoTicketSelecionado, tipoCampoSelecionado, txtTAMANHO.Text, txtFORMATO.Text)

        If (resultadoConsistirItemTicket = TicketsLayouts.ResultadoConsistenciaItemTicket.TamanhoInvalido) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tamanho", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            txtTAMANHO.Focus()
            Return False
        End If

        If (resultadoConsistirItemTicket = TicketsLayouts.ResultadoConsistenciaItemTicket.TamanhoMaiorQuePermitido) Then
            ' The limit shown is the ticket type's line width, the same value used as the format's
            ' MaxLength.
            MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tamanho", False, False) & "' " & DLLSessao.TraduzPalavra("deve ser menor ou igual à", False, False) & " " & m_ticketsLayouts.BuscarTamanhoLinha(tipoTicketSelecionado).ToString(), MsgBoxStyle.Exclamation)
            txtTAMANHO.Focus()
            Return False
        End If

        If (resultadoConsistirItemTicket = TicketsLayouts.ResultadoConsistenciaItemTicket.FormatoInvalido) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Formato", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            txtFORMATO.Focus()
            Return False
        End If

        If (resultadoConsistirItemTicket = TicketsLayouts.ResultadoConsistenciaItemTicket.FormatoCaracteresInvalidos) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Formato", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
            txtFORMATO.Focus()
            Return False
        End If

        Return True

    End Function

    Private Function BuscarLayoutSelecionado() As TicketsLayouts.TicketLayout

        Dim tipoTicketSelecionado As TicketsLayouts.TipoTicket

        tipoTicketSelecionado = BuscarTipoTicketSelecionado()

        ' Looked up again on each call, so the layout always follows the current ticket-type
        ' combo.
        Return m_listaTicketsLayouts.Find(Function(x) x.Tipo = tipoTicketSelecionado)

    End Function

    Private Function BuscarTipoTicketSelecionado() As Estacionamento.TicketsLayouts.TipoTicket

        Dim tipoTicketSelecionado As TicketsLayouts.TipoTicket
        Dim tipoTicketValor As Int16

        ' The combo value is converted through Int16 into the ticket-type enum.
        tipoTicketValor = Convert.ToInt16(cboTIPO_TICKET.SelectedValue)
        tipoTicketSelecionado = tipoTicketValor

        Return tipoTicketSelecionado

    End Function

    Private Function BuscarTipoTicketUnico(tipoCampoSelecionado As Estacionamento.TicketsLayouts.TipoCampo) As Boolean

        ' Image and quantity fields are exclusive: they must be alone on a line and they hide the
        ' add row.
        Return (tipoCampoSelecionado = TicketsLayouts.TipoCampo.GeralImagem OrElse tipoCampoSelecionado = TicketsLayouts.TipoCampo.QuantidadeTicket)

    End Function

    Private Function BuscarItensLinhaSelecionada() As List(Of Estacionamento.TicketsLayouts.TicketLayoutItem)

        Dim linhaSelecionada As Int16

        linhaSelecionada = BuscarLinhaSelecionada()

        If (linhaSelecionada = 0) Then
            Return New List(Of Estacionamento.TicketsLayouts.TicketLayoutItem)
        End If

        Dim TicketLayoutSelecionado As TicketsLayouts.TicketLayout
        Dim itensLayout As List(Of TicketsLayouts.TicketLayoutItem)

        TicketLayoutSelecionado = BuscarLayoutSelecionado()
        itensLayout = TicketLayoutSelecionado.Itens.Item(linhaSelecionada)

        Return itensLayout

    End Function

    Private Function BuscarLinhaSelecionada() As Int16

        Dim linhaSelecionada As Int16

        ' Leaves 0 when the list has no selection, which BuscarItensLinhaSelecionada treats as no
        ' line.
        If (lstLINHAS.SelectedValue IsNot Nothing) Then
            linhaSelecionada = Convert.ToInt16(lstLINHAS.SelectedValue)
        End If

        Return linhaSelecionada

    End Function

    Private Function TemItemLayoutSelecionado() As Boolean

        Dim existeItemSelecionado As Boolean

        ' The grid can have rows and still have no current row, so both are checked.
        If (dgvITENS.Rows.Count > 0 AndAlso Not dgvITENS.CurrentRow Is Nothing) Then
            existeItemSelecionado = True
        End If

        Return existeItemSelecionado

    End Function

    Private Function AdicionarNovoItemEstaSelecionado() As Boolean

        ' Needs a current row. The delete path checks TemItemLayoutSelecionado first, and the save
        ' button is enabled only when that check passed.
        Dim ordemSelecionada As Integer = Convert.ToInt32(dgvITENS.CurrentRow.Cells("ordem").Value)

        Return ordemSelecionada = 0

    End Function

    Private Function BuscarTipoCampoItemSelecionado() As Estacionamento.TicketsLayouts.TipoCampo
        Return CType(Convert.ToInt16(cboTIPO_CAMPO.SelectedValue), Estacionamento.TicketsLayouts.TipoCampo)
    End Function

#End Region

    ''' <summary>
    ''' Loads a .bmp chosen by the user as the ticket image. It accepts it only when it is 1-bit
    ''' indexed and at most 542 pixels wide; any other image is cleared with a warning.
    ''' </summary>
    Public Sub picIMAGEM_TICKET_Click(sender As Object, e As EventArgs) Handles picIMAGEM_TICKET.Click

        Dim aviso As String
        Dim dialogImagem As New OpenFileDialog

        dialogImagem.Filter = DLLSessao.TraduzPalavra("Imagens", False, False) & "|*.bmp"

        If dialogImagem.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        lblCliqueImagem.Visible = False
        Dim imagemAnterior As Image = picIMAGEM_TICKET.Image
        ' The file is read into memory and the picture is decoded from that stream, so the picture
        ' keeps no handle on the file. The replaced image is disposed only after the new one is
        ' shown.
        picIMAGEM_TICKET.Image = Image.FromStream(New System.IO.MemoryStream(System.IO.File.ReadAllBytes(dialogImagem.FileName)))
        If (imagemAnterior IsNot Nothing) Then imagemAnterior.Dispose()

        ' The width is read before the format check, so an image failing both checks shows both
        ' warnings.
        Dim tamanhoImagem = picIMAGEM_TICKET.Image.Size.Width

        If (picIMAGEM_TICKET.Image.PixelFormat <> Drawing.Imaging.PixelFormat.Format1bppIndexed) Then
            aviso = "Formato de arquivo inválido"
            LimpaPictureBox(picIMAGEM_TICKET, aviso)
        End If

        ' Widths above 542 pixels are rejected here; ConsistirDadosItem checks the width again
        ' through the library when the item is saved.
        If (tamanhoImagem > 542) Then
            aviso = "A largura da imagem excede o limite permitido"
            LimpaPictureBox(picIMAGEM_TICKET, aviso)
        End If

    End Sub

    ''' <summary>
    ''' Clears and disposes the current picture, shows the click hint again and displays the
    ''' translated warning.
    ''' </summary>
    Private Sub LimpaPictureBox(pictureBox As PictureBox, aviso As String)
        Dim imagemAtual As Image = pictureBox.Image
        pictureBox.Image = Nothing
        If (imagemAtual IsNot Nothing) Then imagemAtual.Dispose()
        pictureBox.BackColor = Drawing.Color.White
        pictureBox.Invalidate()
        lblCliqueImagem.Visible = True
        MsgBox(DLLSessao.TraduzPalavra(aviso, False, False), MsgBoxStyle.Exclamation)
    End Sub

    Private Sub txtTAMANHO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTAMANHO.KeyPress

        ' Keys rejected by modPRINCIPAL.CharsPermitidos are swallowed before they reach the size
        ' box.
        If Not modPRINCIPAL.CharsPermitidos(e.KeyChar) Then
            e.Handled = True
            Exit Sub
        End If

    End Sub

End Class
