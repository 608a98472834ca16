' Edits boleto layouts stored as rows of the boletos_layouts table, where each row is one command
' of a named layout, with a value and an order, inside a section. A layout list bound to the
' in-memory dtLAYOUTS drives the screen: changing the selected layout or the section combo reloads
' the grid of command lines and the coloured sample from BoletosLayouts, and the grid ends with an
' extra placeholder row. Selecting a grid row copies its field and value into the editor and
' stores its id in btnSALVAR.Tag, which the save and delete buttons then read, with id 0 meaning a
' new line. The name panel creates or renames layouts, and the import link adds a layout from a
' text file.
Imports Galnelia.Comum

Public Class frmBOLETOS_LAYOUTS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One row per layout name with its uppercase-text flag. AjustaTela creates its columns and
    ''' EncheCombos fills its rows; rows are added on create or import, renamed in place and removed
    ''' on delete. The list shows it unsorted, so a list index is also a row index here.
    ''' </summary>
    Private dtLAYOUTS As New DataTable

    ''' <summary>
    ''' Forces a garbage collection once the form has closed.
    ''' </summary>
    Private Sub frmBOLETOS_LAYOUTS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmBOLETOS_LAYOUTS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        CentralizaObjeto(pnlADICIONAR_LAYOUT, Me)
    End Sub

    Private Sub frmBOLETOS_LAYOUTS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' AjustaTela must run first, because it creates the dtLAYOUTS columns that EncheCombos
        ' fills.
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    '- PREPARA TELA PARA USO

    Private Sub AjustaTela()

        ' POSICIONA EM CIMA A ESQUERDA

        Me.Location = New Point(20, 20)

        ' TRADUZ TELA

        DLLSessao.TraduzTela(Me, ToolTip1, False, False)

        'Cria as colunas que guardaram os dados dos layouts no datatable
        dtLAYOUTS.Columns.Add("nome", GetType(String))
        dtLAYOUTS.Columns.Add("textos_maiusculo", GetType(Boolean))
        ' Binding happens after the columns exist. DisplayMember makes the list text the layout
        ' name, which btnREMOVER passes on as the layout to delete.
        lstLAYOUTS.DataSource = dtLAYOUTS
        lstLAYOUTS.DisplayMember = "nome"

    End Sub

    Private Sub EncheCombos()

        Dim dllLayout As New BoletosLayouts(DLLSessao)
        Dim dll As New Consultas(DLLSessao)
        Dim dt As New DataTable
        Dim dtBANCO As DataTable

        'Preenche o combo de campos
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("descricao", GetType(String))
        ' The id is the numeric value that btnSALVAR and cboCAMPO_SelectedIndexChanged cast back
        ' to TCampoLayout. Ids are not consecutive in this list and 44 does not appear, so a combo
        ' position never stands for an id.
        dt.Rows.Add(0, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.Data))
        dt.Rows.Add(1, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.FimCaractere))
        dt.Rows.Add(2, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.Fixo))
        dt.Rows.Add(3, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.FimLinha))
        dt.Rows.Add(4, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NumeroAcesso))
        dt.Rows.Add(5, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NumeroBanco))
        dt.Rows.Add(6, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NomeBanco))
        dt.Rows.Add(7, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CarteirasCobrancaBanco))
        dt.Rows.Add(8, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CodigoCedente))
        dt.Rows.Add(9, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NomeCedente))
        dt.Rows.Add(10, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CpfCnpjCedente))
        dt.Rows.Add(11, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.LogradouroCedente))
        dt.Rows.Add(12, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.ComplementoLogradouroCedente))
        dt.Rows.Add(13, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.BairroCedente))
        dt.Rows.Add(14, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CidadeCedente))
        dt.Rows.Add(39, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.UfCedente))
        dt.Rows.Add(15, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CepCedente))
        dt.Rows.Add(40, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.ContaCedente))
        dt.Rows.Add(16, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CodigoSacado))
        dt.Rows.Add(17, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NomeSacado))
        dt.Rows.Add(18, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CpfCnpjSacado))
        dt.Rows.Add(19, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.LogradouroSacado))
        dt.Rows.Add(20, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.BairroSacado))
        dt.Rows.Add(21, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CidadeSacado))
        dt.Rows.Add(22, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.FavorDe))
        dt.Rows.Add(23, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.DataVencimento))
        dt.Rows.Add(24, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.DataDocumento))
        dt.Rows.Add(25, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NumeroDocumento))
        dt.Rows.Add(26, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.ValorDocumento))
        dt.Rows.Add(27, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.DataProcessamento))
        dt.Rows.Add(29, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.NossoNumero))
        dt.Rows.Add(30, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.SequencialArquivo))
        dt.Rows.Add(31, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.SequencialLinha))
        dt.Rows.Add(32, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.InstrucoesLinha1))
        dt.Rows.Add(33, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.InstrucoesLinha2))
        dt.Rows.Add(34, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.InstrucoesLinha3))
        dt.Rows.Add(41, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.ContaCobrada))
        dt.Rows.Add(28, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CpfCnpjCedenteNumeros))
        dt.Rows.Add(35, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.CodigoDescontoAbatimento))
        dt.Rows.Add(36, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.ValorDesconto))
        dt.Rows.Add(38, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.ValorMoraMultas))
        dt.Rows.Add(37, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.DataLimitePagamento))
        dt.Rows.Add(42, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.EspecieMoeda))
        dt.Rows.Add(43, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.EspecieDocumento))
        dt.Rows.Add(45, dllLayout.CampoEnumToString(BoletosLayouts.TCampoLayout.InicioCaractere))
        ' Sorting by description and copying the view with ToTable gives the combo a table in
        ' alphabetical order. SelectedIndex 0 is therefore the alphabetically first description,
        ' not id 0.
        dt.DefaultView.Sort = "descricao"
        cboCAMPO.DisplayMember = "descricao"
        cboCAMPO.ValueMember = "id"
        cboCAMPO.DataSource = dt.DefaultView.ToTable
        cboCAMPO.SelectedIndex = 0

        dt = New DataTable
        dt.Columns.Add("id", GetType(Byte))
        dt.Columns.Add("descricao", GetType(String))
        ' Section ids come from TSecaoLayout and are stored in a Byte column. The SelectedValue is
        ' later embedded in the grid query and cast back to the enum.
        dt.Rows.Add(BoletosLayouts.TSecaoLayout.Cabecalho, DLLSessao.TraduzPalavra("Cabeçalho", False, False))
        dt.Rows.Add(BoletosLayouts.TSecaoLayout.Detalhe, DLLSessao.TraduzPalavra("Detalhe", False, False))
        dt.Rows.Add(BoletosLayouts.TSecaoLayout.Rodape, DLLSessao.TraduzPalavra("Rodapé", False, False))
        cboSECAO.DataSource = dt
        cboSECAO.DisplayMember = "descricao"
        cboSECAO.ValueMember = "id"
        ' Index 1 is Detalhe, the section shown by default and again after a layout is created or
        ' imported.
        cboSECAO.SelectedIndex = 1

        ' The layout list is built from distinct name/flag pairs of the line rows themselves, so a
        ' layout is known only through its stored lines.
        dtBANCO = dll.RetornaTabela("select distinct nome, textos_maiusculo from boletos_layouts order by nome", 0, False)
        For Each dr As DataRow In dtBANCO.Rows
            ' Converted to Boolean to fit the typed column.
            dtLAYOUTS.Rows.Add(dr.Item("nome"), CBool(dr.Item("textos_maiusculo")))
        Next

        ' Loads the grid for whatever the list selected after filling. With no layouts,
        ' SelectedIndex is -1, which clears the grid and disables the line buttons.
        lstLAYOUTS_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' A Tag of Nothing marks the panel as creating a new layout. The double-click path sets it
        ' to the old name for a rename.
        txtNOME.Tag = Nothing
        txtNOME.Clear()
        chkTEXTOS_MAIUSCULO.Checked = False
        pnlADICIONAR_LAYOUT.BringToFront()
        pnlADICIONAR_LAYOUT.Visible = True
        txtNOME.Focus()
    End Sub

    Private Sub btnADD_BOLETO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_BOLETO_OK.Click
        Dim dll As New BoletosLayouts(DLLSessao)
        Dim msgError As String
        Dim processou As Boolean = False

        ' TestaNomeLayout gets the old name (none for a new layout) and the typed one. A non-empty
        ' result is the message to show.
        msgError = dll.TestaNomeLayout(CStr(txtNOME.Tag), txtNOME.Text)
        If Not String.IsNullOrEmpty(msgError) Then
            MsgBox(msgError, MsgBoxStyle.Exclamation)
            txtNOME.Focus()
            Exit Sub
        End If

        ' Runs a trimmed, case-insensitive duplicate check. When renaming, processou skips the row
        ' holding the old name and is reset for each row. For example, renaming 'Layout A' to
        ' 'LAYOUT A' matches only its own row, so it passes.
        For Each dr As DataRow In dtLAYOUTS.Rows
            If txtNOME.Tag IsNot Nothing Then
                If dr.Item("nome").ToString.Trim.ToUpper.Equals(txtNOME.Tag.ToString.Trim.ToUpper) Then
                    processou = True
                End If
            End If

            If Not processou AndAlso dr.Item("nome").ToString.Trim.ToUpper.Equals(txtNOME.Text.Trim.ToUpper) Then
                MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " '" & DLLSessao.TraduzPalavra("Layout", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrado com este nome", False, False), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
                Exit Sub
            End If
            processou = False
        Next

        ' A new layout is only added to dtLAYOUTS here and nothing is written to the database. Its
        ' name and flag reach storage only when btnSALVAR saves a line, because each line carries
        ' them.
        If txtNOME.Tag Is Nothing Then
            cboSECAO.SelectedIndex = 1
            Dim drNEW As DataRow = dtLAYOUTS.NewRow
            drNEW.Item("nome") = txtNOME.Text
            drNEW.Item("textos_maiusculo") = chkTEXTOS_MAIUSCULO.Checked
            dtLAYOUTS.Rows.Add(drNEW)
            ' The new row is last in the unsorted list, so selecting the last item selects it and
            ' reloads the grid.
            lstLAYOUTS.SelectedIndex = lstLAYOUTS.Items.Count - 1
        Else
            ' The flag update is given the new name, so it comes after the rename.
            dll.AlteraNome(txtNOME.Tag.ToString, txtNOME.Text)
            dll.AlteraTextosMaiusculo(txtNOME.Text, chkTEXTOS_MAIUSCULO.Checked)
            Dim dr As DataRow
            ' The panel was opened by double-clicking the selected item, so the list index still
            ' points at the row being renamed.
            dr = dtLAYOUTS.Rows(lstLAYOUTS.SelectedIndex)
            dr.Item("nome") = txtNOME.Text
            dr.Item("textos_maiusculo") = chkTEXTOS_MAIUSCULO.Checked
        End If

        ' Reloads the grid under the new name; that handler also hides the panel.
        lstLAYOUTS_SelectedIndexChanged(sender, e)
        pnlADICIONAR_LAYOUT.Visible = False

    End Sub

    Private Sub lstLAYOUTS_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLAYOUTS.DoubleClick
        ' Double-click opens the panel in rename mode. Tag keeps the current name so the OK
        ' handler can rename it and skip it in the duplicate check.
        If lstLAYOUTS.SelectedItem Is Nothing Then Return

        Dim drv As DataRowView
        drv = lstLAYOUTS.SelectedItem
        txtNOME.Text = drv.Item("nome").ToString
        txtNOME.Tag = txtNOME.Text
        chkTEXTOS_MAIUSCULO.Checked = CBool(drv.Item("textos_maiusculo"))

        pnlADICIONAR_LAYOUT.BringToFront()
        pnlADICIONAR_LAYOUT.Visible = True
        txtNOME.Focus()
    End Sub

    Private Sub lstLAYOUTS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLAYOUTS.SelectedIndexChanged
        ' Any change of layout or section cancels a pending create or rename.
        pnlADICIONAR_LAYOUT.Visible = False
        If lstLAYOUTS.SelectedIndex = -1 Then
            dgvGRADE.DataSource = Nothing
            ' Called directly so the buttons reflect the now empty grid.
            dgvGRADE_SelectionChanged(sender, e)
        Else
            Dim drv As DataRowView
            drv = lstLAYOUTS.SelectedItem
            ' txtNOME also serves as the current layout name: the query below and btnSALVAR both
            ' read it.
            txtNOME.Text = drv.Item("nome").ToString
            chkTEXTOS_MAIUSCULO.Checked = CBool(drv.Item("textos_maiusculo"))
            '
            Dim dll As New Consultas(DLLSessao)
            Dim dllLayout As New BoletosLayouts(DLLSessao)
            Dim dt As New DataTable
            ' Fetches the layout's lines in the chosen section, ordered by ordem. Single quotes in
            ' the name are doubled for the SQL literal.
            dt = dll.RetornaTabela("select id, comando, valor, ordem from boletos_layouts where nome = '" &
                                   txtNOME.Text.Replace("'", "''") & "' and secao = " & cboSECAO.SelectedValue.ToString &
                                   " order by ordem", 0, False)
            ' Swaps the numeric comando for its description. The text column is placed at ordinal
            ' 1 and comando is dropped, leaving id, comando_texto, valor, ordem.
            dt.Columns.Add("comando_texto", GetType(String))
            dt.Columns("comando_texto").SetOrdinal(1)
            For Each dr As DataRow In dt.Rows
                dr.Item("comando_texto") = dllLayout.CampoEnumToString(CInt(dr.Item("comando")))
            Next
            dt.Columns.Remove("comando")
            ' Adds a placeholder row in that column order with id 0. Selecting it means a new line
            ' to the selection handler and to the save button.
            dt.Rows.Add(0, "< " & DLLSessao.TraduzPalavra("Adicionar uma nova linha", False, False) & " >", "", 0)
            dgvGRADE.DataSource = dt
            dgvGRADE.Columns("id").Visible = False
            dgvGRADE.Columns("comando_texto").HeaderText = DLLSessao.TraduzPalavra("Comando", False, False)
            ' The two visible columns split the width minus 30; for example, a 430-pixel grid
            ' gives each 200.
            dgvGRADE.Columns("comando_texto").Width = (dgvGRADE.Width - 30) / 2
            dgvGRADE.Columns("valor").HeaderText = DLLSessao.TraduzPalavra("Valor", False, False)
            dgvGRADE.Columns("valor").Width = (dgvGRADE.Width - 30) / 2
            dgvGRADE.Columns("ordem").Visible = False
            '
            Dim rowIndex As Integer
            ' Selects and scrolls to the placeholder, so after each reload the editor is ready to
            ' add a line. The explicit call then updates the editor and buttons from that
            ' selection.
            rowIndex = dgvGRADE.Rows.Count - 1
            dgvGRADE.Rows(rowIndex).Selected = True
            dgvGRADE.FirstDisplayedScrollingRowIndex = rowIndex
            dgvGRADE_SelectionChanged(sender, e)
            '
            Dim strList As New List(Of String)
            Dim strColorList As New List(Of Color)
            rtbEXEMPLO.Clear()
            ' ExemploLayout fills the two lists in parallel: each text segment has its colour at
            ' the same index.
            dllLayout.ExemploLayout(txtNOME.Text, CType(cboSECAO.SelectedValue, BoletosLayouts.TSecaoLayout), strList, strColorList)
            Dim i As Integer
            For i = 0 To strList.Count - 1
                rtbEXEMPLO.AppendText(strList(i))
                ' Selects the segment just appended. After 'ABC' then '12', TextLength is 5, so
                ' start 3 with length 2 gets the colour. Collapsing the selection to the end keeps
                ' the next append from inheriting it.
                rtbEXEMPLO.Select(rtbEXEMPLO.TextLength - strList(i).Length, strList(i).Length)
                rtbEXEMPLO.SelectionColor = strColorList(i)
                rtbEXEMPLO.Select(rtbEXEMPLO.TextLength, 0)
            Next
        End If
    End Sub

    Private Sub btnADD_BOLETO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD_BOLETO_FECHAR.Click
        pnlADICIONAR_LAYOUT.Visible = False
        ' The panel reuses txtNOME and the flag, so they go back to the selected layout's values.
        If lstLAYOUTS.SelectedItem IsNot Nothing Then
            Dim drv As DataRowView
            drv = lstLAYOUTS.SelectedItem
            txtNOME.Text = drv.Item("nome").ToString
            chkTEXTOS_MAIUSCULO.Checked = CBool(drv.Item("textos_maiusculo"))
        End If
    End Sub

    Private Sub cboSECAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSECAO.SelectedIndexChanged
        ' Switching section reloads the grid and sample for the same layout.
        lstLAYOUTS_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btnREMOVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER.Click
        If lstLAYOUTS.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma linha para excluir", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        ' Asks for confirmation before removing the selected layout.
        If Not MsgBox(DLLSessao.TraduzPalavra("Deseja excluir a linha selecionada?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim dll As New BoletosLayouts(DLLSessao)

        ' The String overload is given the list text, which is the layout name. NECESSARIO_EXCECAO
        ' is reported as current-account records still linked to the layout.
        Select Case dll.ExcluirLayout(Me.lstLAYOUTS.Text)
            Case BoletosLayouts.ResultadoExclusaoLayout.NECESSARIO_EXCECAO
                MsgBox(DLLSessao.TraduzPalavra("Não foi possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Layout", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem registros em", False, False).ToLower & " '" & DLLSessao.TraduzPalavra("Contas Correntes", False, False) & "' " & DLLSessao.TraduzPalavra("associados a ele", False, False).ToLower, MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoExclusaoLayout.USUARIO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case Else
                ' Any other result, OK included, drops the row from dtLAYOUTS, which removes it
                ' from the bound list.
                dtLAYOUTS.Rows.RemoveAt(Me.lstLAYOUTS.SelectedIndex)
        End Select
    End Sub

    Private Sub dgvGRADE_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvGRADE.ColumnAdded
        ' Sorting is off on every grid column, keeping rows in ordem with the placeholder last,
        ' where the reload selects it.
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    Private Sub dgvGRADE_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvGRADE.SelectionChanged
        ' No selection, which also happens when no layout is selected, disables save and delete.
        If dgvGRADE.SelectedRows.Count = 0 Then
            btnSALVAR.Enabled = False
            btnEXCLUIR.Enabled = False
        Else
            btnSALVAR.Enabled = True
            btnEXCLUIR.Enabled = True
            Dim id As Integer
            ' The hidden id decides the mode. Id 0 is the placeholder, which resets field and
            ' value; any other id loads that line into the editor.
            id = CType(dgvGRADE.SelectedRows.Item(0).Cells("id").Value, Integer)
            If id = 0 Then
                cboCAMPO.SelectedIndex = 0
                txtCONFIG.Clear()
            Else
                ' The combo is matched by description because the grid holds only the text from
                ' CampoEnumToString. With no match, the previous field stays selected.
                For i As Integer = 0 To cboCAMPO.Items.Count - 1
                    Dim drv As DataRowView
                    drv = cboCAMPO.Items.Item(i)
                    If drv.Item("descricao").ToString = dgvGRADE.SelectedRows.Item(0).Cells("comando_texto").Value.ToString Then
                        cboCAMPO.SelectedIndex = i
                        Exit For
                    End If
                Next
                txtCONFIG.Text = dgvGRADE.SelectedRows.Item(0).Cells("valor").Value.ToString
            End If
            ' Tag carries the selected line's id to btnSALVAR and btnEXCLUIR.
            btnSALVAR.Tag = id
        End If
    End Sub

    Private Sub btnSALVAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR.Click
        Dim dll As New BoletosLayouts(DLLSessao)
        Dim stuLAYOUT As New BoletosLayouts.stuLAYOUT
        Dim id As Integer
        ' This is the id stored by the selection handler: 0 inserts, and anything else updates
        ' that row.
        id = CType(btnSALVAR.Tag, Integer)
        stuLAYOUT.Nome = txtNOME.Text
        stuLAYOUT.Secao = CType(cboSECAO.SelectedValue, BoletosLayouts.TSecaoLayout)
        stuLAYOUT.TextosEmMaiusculo = Me.chkTEXTOS_MAIUSCULO.Checked
        stuLAYOUT.Campo = CType(cboCAMPO.SelectedValue, BoletosLayouts.TCampoLayout)
        stuLAYOUT.Valor = txtCONFIG.Text
        ' FimLinha is accepted only in Rodape. In Cabecalho or Detalhe the save stops before any
        ' library call.
        If (stuLAYOUT.Secao = BoletosLayouts.TSecaoLayout.Cabecalho Or stuLAYOUT.Secao = BoletosLayouts.TSecaoLayout.Detalhe) And stuLAYOUT.Campo = BoletosLayouts.TCampoLayout.FimLinha Then
            MsgBox(DLLSessao.TraduzPalavra("Este campo pode ser configurado somente na Seção Rodapé", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        '
        Dim result As BoletosLayouts.ResultadoGravacaoLayout
        If id = 0 Then
            ' A new line gets its ordem from NovaOrdem for this layout name. An existing line
            ' keeps the value from the hidden ordem column.
            stuLAYOUT.Ordem = dll.NovaOrdem(stuLAYOUT.Nome)
            result = dll.IncluirLayout(stuLAYOUT)
        Else
            stuLAYOUT.Ordem = CType(dgvGRADE.SelectedRows.Item(0).Cells("ordem").Value, Integer)
            result = dll.AlterarLayout(id, stuLAYOUT)
        End If
        '
        Select Case result
            ' Each failure code maps to a message. Only OK reloads the grid, which reselects the
            ' placeholder.
            Case BoletosLayouts.ResultadoGravacaoLayout.NOME_LAYOUT_INVALIDO
                MsgBox(DLLSessao.TraduzPalavra("Preencha o", False, False) & " '" & DLLSessao.TraduzPalavra("Nome", False, False) & "' " & DLLSessao.TraduzPalavra("do layout", False, False), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoGravacaoLayout.NOME_LAYOUT_CARACTERES_INVALIDOS
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Nome", False, False) & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCrLf & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoGravacaoLayout.JA_EXISTE_PARAMETROS_CONFIGURADOS
                MsgBox(DLLSessao.TraduzPalavra("Já existe um campo configurado com essa ordem", False, False), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoGravacaoLayout.CAMPO_CONFIG_INVALIDO
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Configuração", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtCONFIG.Focus()
            Case BoletosLayouts.ResultadoGravacaoLayout.CAMPO_CONFIG_CARACTERES_INVALIDOS
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Configuração", False, False) & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos", False, False) & vbCrLf & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtCONFIG.Focus()
            Case BoletosLayouts.ResultadoGravacaoLayout.REGISTRO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoGravacaoLayout.USUARIO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoGravacaoLayout.OK
                lstLAYOUTS_SelectedIndexChanged(sender, e)
        End Select
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim dll As New BoletosLayouts(DLLSessao)
        Dim id As Integer
        ' Reads the same Tag as save. The placeholder's id 0 has nothing to delete.
        id = CType(btnSALVAR.Tag, Integer)
        If id = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma linha para excluir", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        '
        Select Case dll.ExcluirLayout(id)
            Case BoletosLayouts.ResultadoExclusaoLayout.REGISTRO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoExclusaoLayout.USUARIO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case BoletosLayouts.ResultadoExclusaoLayout.OK
                lstLAYOUTS_SelectedIndexChanged(sender, e)
        End Select
    End Sub

    Private Sub cboCAMPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCAMPO.SelectedIndexChanged
        ' With nothing selected there is no field to describe.
        If cboCAMPO.SelectedIndex = -1 Then Exit Sub
        '
        Dim dll As New BoletosLayouts(DLLSessao)
        Dim campo As BoletosLayouts.TCampoLayout
        campo = CType(cboCAMPO.SelectedValue, BoletosLayouts.TCampoLayout)
        ' Fixo gets its own hint before the type lookup. Other fields get a hint by the type
        ' RetornaTipoCampo reports, and a type outside the three cases leaves the previous hint.
        If campo = BoletosLayouts.TCampoLayout.Fixo Then
            lblDICA.Text = DLLSessao.TraduzPalavra("Digite o texto que aparecerá fixo nas linhas do arquivo. Ex.: TEXTO FIXO.", False, False)
        Else
            Select Case dll.RetornaTipoCampo(campo)
                Case BoletosLayouts.TDadosCampo.Numerico
                    lblDICA.Text = DLLSessao.TraduzPalavra("Preencha a configuração com 0 (zeros a esquerda), E (alinhado a esquerda) ou D (alinhado a direita) para a quantidade de dígitos. Ex.: 00000.", False, False)
                Case BoletosLayouts.TDadosCampo.Texto
                    Dim dica1 As String = DLLSessao.TraduzPalavra("Preencha a quantidade de caracteres para o campo. Ex.: 50", False, False)
                    Dim dica2 As String = DLLSessao.TraduzPalavra("ou informe a posição inicial e a quantidade de caracteres. Ex.: sub(1,50).", False, False)
                    lblDICA.Text = String.Format("{0}{1}{2}", dica1, vbNewLine, dica2)
                Case BoletosLayouts.TDadosCampo.Data
                    lblDICA.Text = DLLSessao.TraduzPalavra("Preencha o formato para a data e/ou hora. Ex.: dd/MM/aaaa HH:mm.", False, False)
            End Select
        End If
    End Sub

    Private Sub lnkIMPORTAR_ARQUIVO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIMPORTAR_ARQUIVO.LinkClicked
        ' Using disposes the dialog once the import is done.
        Using fileDialog As New OpenFileDialog
            fileDialog.Multiselect = False
            fileDialog.Filter = DLLSessao.TraduzPalavra("Arquivos Texto", False, False) & "|*.txt|" & DLLSessao.TraduzPalavra("Todos os Arquivos", False, False) & "|*.*"
            Dim result As DialogResult
            result = fileDialog.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Dim dllLAYOUT As New BoletosLayouts(DLLSessao)
                Dim nomeLayout As String = ""
                Dim textosMaiusculo As Boolean = False
                ' nomeLayout and textosMaiusculo are read back after the call to build the new
                ' list row.
                If dllLAYOUT.ImportarArquivoLayout(fileDialog.FileName, nomeLayout, textosMaiusculo) Then
                    ' As after creating a layout, the section returns to Detalhe and the new last
                    ' row is selected, which loads its grid.
                    cboSECAO.SelectedIndex = 1
                    Dim drNEW As DataRow = dtLAYOUTS.NewRow
                    drNEW.Item("nome") = nomeLayout
                    drNEW.Item("textos_maiusculo") = textosMaiusculo
                    dtLAYOUTS.Rows.Add(drNEW)
                    lstLAYOUTS.SelectedIndex = lstLAYOUTS.Items.Count - 1
                    MsgBox(DLLSessao.TraduzPalavra("Arquivo importado com êxito", False, False), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Falha ao importar arquivo de layout", False, False), MsgBoxStyle.Critical)
                End If
            End If
        End Using
    End Sub
End Class
