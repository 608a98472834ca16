' Provides a WinForms editor for the layout of the paid-tickets export, with all layout logic
' delegated to an ExportacaoTicketsPagosLayout instance. On load it builds that object, fills the
' field-type and section combos, loads the layout items, and shows the chosen section's items in
' the grid, plus a coloured sample in the rich text box. Selecting a grid row copies its field
' type and configuration into the editor controls. Save, delete and section changes each rebuild
' the grid and the sample from the layout object, so the grid is never edited directly.
Imports Galnelia.Comum

Public Class frmEXPORTACAO_TICKETS_PAGOS_LAYOUT

    Private m_layoutTicketsPagos As Estacionamento.ExportacaoTicketsPagosLayout

    Private Sub AjustarTela()

        Me.Location = New Point(20, 20)

        If Galnelia.Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            lblTITULO.Text = lblTITULO.Text.Replace("Tickets", "Ingressos")
            Me.Text = "Layout de Exportação de Ingressos Pagos"
        End If

        ' Translation runs after the bilheteria wording swap, so it works on the already adjusted
        ' title texts.
        DLLSessao.TraduzTela(Me, ToolTipLayoutExportacaoTickets, False, False)

        txtCONFIG.Focus()

    End Sub

    ''' <summary>
    ''' Selecting the last row fires the grid's selection handling, so the editor controls show that
    ''' row's values after every reload.
    ''' </summary>
    Private Sub CarregarGrade(dataTable As DataTable)
        dgvGRADE.DataSource = dataTable
        dgvGRADE.Columns("campo_descricao").HeaderText = DLLSessao.TraduzPalavra("Campo", False, False)
        dgvGRADE.Columns("campo_configuracao").HeaderText = DLLSessao.TraduzPalavra("Valor", False, False)

        ' The order and type columns stay in the table because BuscarItemSeleionado and the save
        ' handler read them from the row cells.
        dgvGRADE.Columns("ordem").Visible = False
        dgvGRADE.Columns("campo_tipo").Visible = False

        dgvGRADE.Rows(dgvGRADE.Rows.Count - 1).Selected = True
    End Sub

    Private Sub EncherCombos()

        cboCAMPO.DisplayMember = "value"
        cboCAMPO.ValueMember = "key"
        cboCAMPO.DataSource = New BindingSource(m_layoutTicketsPagos.BuscarTiposCampo, Nothing)
        cboCAMPO.SelectedIndex = 0

        cboSECAO.DisplayMember = "value"
        cboSECAO.ValueMember = "key"
        cboSECAO.DataSource = New BindingSource(m_layoutTicketsPagos.BuscarTiposSecao, Nothing)
        cboSECAO.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Expects at least one selected row. The section comes from the section combo, not from the
    ''' row. A row whose ordem is Short.MaxValue yields an item with only Ordem set.
    ''' </summary>
    Private Function BuscarItemSeleionado() As Estacionamento.ExportacaoTicketsPagosLayout.TicketPagoLayoutItem

        Dim dataGridViewRow = dgvGRADE.SelectedRows(0)

        Dim item = New Estacionamento.ExportacaoTicketsPagosLayout.TicketPagoLayoutItem

        item.Ordem = CShort(dataGridViewRow.Cells("ordem").Value)

        If item.Ordem <> Short.MaxValue Then
            item.Secao = CByte(cboSECAO.SelectedValue)
            item.TipoCampo = CShort(dataGridViewRow.Cells("campo_tipo").Value)
            item.Configuracao = dataGridViewRow.Cells("campo_configuracao").Value.ToString
        End If

        Return item

    End Function

    Private Sub CarregarExemplo()

        rtbEXEMPLO.Clear()

        ' Each returned piece carries its own text and colour, so the sample is built piece by
        ' piece.
        Dim listaDeTextoExemplo = m_layoutTicketsPagos.BuscarTextoExemplo(CByte(cboSECAO.SelectedValue))

        For Each textoExemplo In listaDeTextoExemplo

            rtbEXEMPLO.AppendText(textoExemplo.Texto)

            ' Selects just the text appended. For example, if the box now holds 10 characters
            ' after appending "abc", it selects positions 7 to 10 and colours them.
            rtbEXEMPLO.Select(rtbEXEMPLO.TextLength - textoExemplo.Texto.Length, textoExemplo.Texto.Length)
            rtbEXEMPLO.SelectionColor = textoExemplo.Cor

            ' Collapses the selection at the end so the next appended piece does not inherit this
            ' colour.
            rtbEXEMPLO.Select(rtbEXEMPLO.TextLength, 0)

        Next

    End Sub

    Private Sub frmEXPORTACAO_TICKETS_PAGOS_LAYOUT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Must come before EncherCombos, which reads the field and section types from this object.
        m_layoutTicketsPagos = New Estacionamento.ExportacaoTicketsPagosLayout(modPRINCIPAL.DLLSessao)

        AjustarTela()

        EncherCombos()

        m_layoutTicketsPagos.CarregarItensLayout()

        ' Uses the section combo's value, which EncherCombos set to its first entry.
        Dim dataTable = m_layoutTicketsPagos.MontarDataTableSecao(CByte(cboSECAO.SelectedValue))

        CarregarGrade(dataTable)

        ' The sample is only built when the table has more than one row.
        If dataTable.Rows.Count > 1 Then
            CarregarExemplo()
        End If

    End Sub

    Private Sub dgvGRADE_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles dgvGRADE.ColumnAdded
        ' Columns cannot be sorted, so rows keep the order the layout object produces.
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    Private Sub dgvGRADE_SelectionChanged(sender As Object, e As EventArgs) Handles dgvGRADE.SelectionChanged

        txtCONFIG.Text = String.Empty

        If dgvGRADE.SelectedRows.Count = 0 Then
            btnSALVAR.Enabled = False
            btnEXCLUIR.Enabled = False
        Else

            btnSALVAR.Enabled = True

            Dim item = BuscarItemSeleionado()

            ' The Short.MaxValue row cannot be deleted and resets the field type to GeralEspacos
            ' instead of loading stored values.
            If item.Ordem = Short.MaxValue Then
                btnEXCLUIR.Enabled = False
                cboCAMPO.SelectedValue = Estacionamento.ExportacaoTicketsPagosLayout.TipoCampo.GeralEspacos
            Else

                btnEXCLUIR.Enabled = True

                cboCAMPO.SelectedValue = item.TipoCampo
                txtCONFIG.Text = item.Configuracao

            End If

        End If

    End Sub

    Private Sub cboCAMPO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCAMPO.SelectedIndexChanged

        ' The combo can report no value while its data source is being bound, and the cast below
        ' would fail then.
        If cboCAMPO.SelectedValue Is Nothing Then
            Exit Sub
        End If

        Dim tipoCampo = DirectCast(cboCAMPO.SelectedValue, Estacionamento.ExportacaoTicketsPagosLayout.TipoCampo)
        lblDICA.Text = m_layoutTicketsPagos.BuscarTextoDica(tipoCampo)

    End Sub

    Private Sub btnSALVAR_Click(sender As Object, e As EventArgs) Handles btnSALVAR.Click

        Dim tickets As New Estacionamento.ExportacaoTicketsPagosLayout.TicketPagoLayoutItem
        tickets.Secao = CByte(cboSECAO.SelectedValue)
        ' The order is read from the first selected cell rather than through BuscarItemSeleionado.
        tickets.Ordem = CShort(dgvGRADE.SelectedCells(0).Value)
        tickets.TipoCampo = CShort(cboCAMPO.SelectedValue)
        tickets.Configuracao = txtCONFIG.Text

        Dim resultado = m_layoutTicketsPagos.AdicionarAlterarItem(tickets)

        ' A result of 0 means the change was accepted. A result of 1 means the configuration text
        ' was rejected. Any other value leaves the screen as it is.
        Select Case resultado
            Case 0
                CarregarGrade(m_layoutTicketsPagos.MontarDataTableSecao(tickets.Secao))
                CarregarExemplo()
                txtCONFIG.Focus()
            Case 1
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) + " " + lblCONFIGURACAO.Text + " " + DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtCONFIG.Focus()
        End Select

    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        Dim item = BuscarItemSeleionado()
        m_layoutTicketsPagos.RemoverItem(item.Secao, item.Ordem)

        ' The grid is rebuilt from the layout object so the remaining rows and the sample reflect
        ' the removal.
        Dim dataTable = m_layoutTicketsPagos.MontarDataTableSecao(item.Secao)
        CarregarGrade(dataTable)
        CarregarExemplo()
    End Sub

    Private Sub cboSECAO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSECAO.SelectedIndexChanged
        ' Switching section replaces the whole grid and sample with the new section's items.
        Dim dataTable = m_layoutTicketsPagos.MontarDataTableSecao(DirectCast(cboSECAO.SelectedValue, Estacionamento.ExportacaoTicketsPagosLayout.Secao))
        CarregarGrade(dataTable)
        CarregarExemplo()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click

        DLLSessao.AbrirAjudaEspecifica("exportacao_tickets_pagos.html")

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
