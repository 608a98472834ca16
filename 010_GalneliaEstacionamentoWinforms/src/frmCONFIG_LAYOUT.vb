''' <summary>
''' Edits the ordered list of entries in the layout_acesso_pessoal table, where each entry pairs a
''' field type with a value. CarregarDados fills the grid. The overlay panel pnlCONFIG serves both
''' insert and edit: its Tag is Nothing when inserting and holds the row's ordem when editing.
''' btnOK_Click saves through m_layoutAcessoPessoal and then reloads the grid. The field combo
''' supplies the grid's display names and also drives the hint label for the value.
''' </summary>
Public Class frmCONFIG_LAYOUT


    ''' <summary>
    ''' Shared layout object built with DLLSessao. Its CamposLayout list feeds the combo, and btnOK
    ''' and btnEXCLUIR persist changes through its include, alter and delete methods.
    ''' </summary>
    Private m_layoutAcessoPessoal As Comum.LayoutAcessoPessoal = New Comum.LayoutAcessoPessoal(DLLSessao)

    Public Sub New()

        ' Esta chamada é necessária para o designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        DLLSessao.TraduzTela(Me)

    End Sub

    ''' <summary>
    ''' Adds a Campo_Nome column by selecting each row's numeric campo as the combo index and
    ''' reading back the combo text, so campo 2 shows the third combo item. This depends on the
    ''' combo's DataSource already being set. It also leaves the combo on the last row's field,
    ''' which fires the hint handler.
    ''' </summary>
    Private Sub CarregarDados()

        Dim CONS As Comum.Consultas = New Comum.Consultas(DLLSessao)
        Dim SQL As New Text.StringBuilder

        SQL.Append("SELECT ordem, campo, valor ")
        SQL.Append("FROM layout_acesso_pessoal  ")
        SQL.Append("ORDER BY ordem ")

        Dim tb As DataTable = CONS.RetornaTabela(SQL.ToString, 0)

        tb.Columns.Add("Campo_Nome", GetType(System.String))

        For i As Integer = 0 To tb.Rows.Count - 1

            cboCAMPO.SelectedIndex = CInt(tb.Rows(i)("campo"))

            tb.Rows(i)("campo_nome") = cboCAMPO.Text

        Next

        ' Grid column positions follow the SELECT order (0 ordem, 1 campo, 2 valor), with the
        ' added Campo_Nome at 3. dgvGRADE_CellDoubleClick reads cells 0 to 2 by position, so
        ' reordering the query breaks editing.
        With dgvGRADE
            .DataSource = tb
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).HeaderText = "Valor"
            .Columns(3).HeaderText = "Campo"
            ' Shows the readable field name before the value even though it is the last data
            ' column.
            .Columns(3).DisplayIndex = 1

            .Columns(2).Width = 250
            .Columns(3).Width = 130
        End With

        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Sub frmCONFIG_LAYOUT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmCONFIG_LAYOUT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Centres the panel with integer division: an 800-wide form and a 300-wide panel give Left
        ' = 400 - 150 = 250.
        pnlCONFIG.Left = (Me.Width \ 2) - (pnlCONFIG.Width \ 2)
        pnlCONFIG.Top = (Me.Height \ 2) - (pnlCONFIG.Height \ 2)

        'Preenche os combos
        cboCAMPO.DataSource = m_layoutAcessoPessoal.CamposLayout


        ' Must run after the combo is bound, because CarregarDados maps campo numbers through the
        ' combo's items.
        CarregarDados()

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        ' Only hides the panel without saving. The next include or edit resets Tag.
        pnlCONFIG.Visible = False

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim layout As Comum.LayoutAcessoPessoal.stuLAYOUT

        ' An index of -1 remains after btnINCLUIR clears the combo and no field was then chosen.
        If cboCAMPO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um campo corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The field type is stored as the combo position, which is the same number CarregarDados
        ' maps back to a name.
        layout.Campo = cboCAMPO.SelectedIndex
        layout.Valor = txtVALOR.Text

        ' Tag tells the mode. Nothing means a new entry that takes NovaOrdem as its position.
        ' Otherwise Tag is the edited row's ordem, which AlterarLayout receives as its key, while
        ' layout.Ordem stays unset.
        If pnlCONFIG.Tag Is Nothing Then
            layout.Ordem = m_layoutAcessoPessoal.NovaOrdem
            m_layoutAcessoPessoal.IncluirLayout(layout)
        Else
            m_layoutAcessoPessoal.AlterarLayout(CType(pnlCONFIG.Tag, Integer), layout)
        End If

        pnlCONFIG.Visible = False
        ' Reloads so the grid reflects the saved entry and recomputes its Campo_Nome.
        CarregarDados()

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        cboCAMPO.SelectedIndex = -1
        txtVALOR.Text = ""

        pnlCONFIG.Visible = True
        ' Clearing Tag puts the panel into insert mode for btnOK_Click.
        pnlCONFIG.Tag = Nothing

        cboCAMPO.Focus()

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click

        ' Reuses the double-click handler, which ignores sender and e, so passing Nothing is
        ' accepted.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.Rows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        ' Keeps the hidden ordem as the edit key, then restores the field and value from the
        ' current row. valor may be DBNull, in which case the text box is cleared.
        pnlCONFIG.Tag = CType(dgvGRADE.CurrentRow.Cells(0).Value, Integer)

        cboCAMPO.SelectedIndex = CType(dgvGRADE.CurrentRow.Cells(1).Value, Integer)

        If Not IsDBNull(dgvGRADE.CurrentRow.Cells(2).Value) Then
            txtVALOR.Text = CType(dgvGRADE.CurrentRow.Cells(2).Value, String)
        Else
            txtVALOR.Text = ""
        End If


        pnlCONFIG.Visible = True
        cboCAMPO.Focus()

    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        ' Without a current row there is no ordem to delete.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' Only an explicit Yes continues.
        If MessageBox.Show(DLLSessao.TraduzPalavra("Tem certeza que deseja excluir esta linha?"), DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' Disables the button while deleting, which stops repeat clicks from running another
        ' delete on the same row. The delete uses the hidden ordem column as its key.
        Cursor.Current = Cursors.WaitCursor
        btnEXCLUIR.Enabled = False

        m_layoutAcessoPessoal.ExcluirLayout(CInt(dgvGRADE.CurrentRow.Cells(0).Value))

        btnEXCLUIR.Enabled = True
        CarregarDados()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub SecBOTAO1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SecBOTAO1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows a hint for the value expected by the selected field type. The combo index is cast
    ''' directly to TiposCampos, so the enum values must match the combo positions. An index of -1
    ''' and any type without its own case hide the panel.
    ''' </summary>
    Private Sub cboCAMPO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCAMPO.SelectedIndexChanged

        If cboCAMPO.SelectedIndex < 0 Then
            pnlDICA.Visible = False
            Exit Sub
        End If

        Select Case CType(cboCAMPO.SelectedIndex, Comum.LayoutAcessoPessoal.TiposCampos)
            Case Comum.LayoutAcessoPessoal.TiposCampos.CabecalhoArquivo
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o texto que será utilizado no cabeçalho do arquivo")

            Case Comum.LayoutAcessoPessoal.TiposCampos.RodapeArquivo
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o texto que será utilizado no rodapé do arquivo")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Contador
                pnlDICA.Visible = True
                ' The counter format is given as a digit mask, such as 0000.
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o formato do contador") & " - Ex.:0000"

            Case Comum.LayoutAcessoPessoal.TiposCampos.Espaco
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o texto que será utilizado")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Espacos
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de espaços em branco que serão utilizados")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Matricula
                pnlDICA.Visible = True
                ' The alignment hint is assembled from separately translated, lower-cased words.
                ' CodigoFuncionario and Motivo repeat the same text.
                lblDICA.Text = DLLSessao.TraduzPalavra("Formato utilizando") & " '0' " & DLLSessao.TraduzPalavra("para zeros").ToLower() & _
                                ", 'e' " & DLLSessao.TraduzPalavra("ou").ToLower() & " 'd' " & DLLSessao.TraduzPalavra("Para alinhar à").ToLower() & _
                                " " & DLLSessao.TraduzPalavra("Esquerda").ToLower() & "/" & DLLSessao.TraduzPalavra("Direita").ToLower() & _
                                " - Ex.: 0000000 " & DLLSessao.TraduzPalavra("ou") & " eeeeee"

            Case Comum.LayoutAcessoPessoal.TiposCampos.CodigoFuncionario
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Formato utilizando") & " '0' " & DLLSessao.TraduzPalavra("para zeros").ToLower() & _
                               ", 'e' " & DLLSessao.TraduzPalavra("ou").ToLower() & " 'd' " & DLLSessao.TraduzPalavra("Para alinhar à").ToLower() & _
                               " " & DLLSessao.TraduzPalavra("Esquerda").ToLower() & "/" & DLLSessao.TraduzPalavra("Direita").ToLower() & _
                               " - Ex.: 0000000 " & DLLSessao.TraduzPalavra("ou") & " eeeeee"

            Case Comum.LayoutAcessoPessoal.TiposCampos.Nome
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de caracteres que serão utilizados para o nome")

            Case Comum.LayoutAcessoPessoal.TiposCampos.RG
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de caracteres que serão utilizados para o RG")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Data
                pnlDICA.Visible = True
                ' Date and hour hints give .NET custom format strings as examples (dd/MM/yyyy,
                ' HH:mm).
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o formato que será utilizado para a data") & " - Ex.: dd/MM/yyyy"

            Case Comum.LayoutAcessoPessoal.TiposCampos.Hora
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o formato que será utilizado para a hora") & " - Ex.: HH:mm"

            Case Comum.LayoutAcessoPessoal.TiposCampos.Equipamento
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de caracteres que serão utilizados para a descrição do equipamento")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Descricao
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de caracteres que serão utilizados para a descrição")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Motivo
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Formato utilizando") & " '0' " & DLLSessao.TraduzPalavra("para zeros").ToLower() & _
                               ", 'e' " & DLLSessao.TraduzPalavra("ou").ToLower() & " 'd' " & DLLSessao.TraduzPalavra("Para alinhar à").ToLower() & _
                               " " & DLLSessao.TraduzPalavra("Esquerda").ToLower() & "/" & DLLSessao.TraduzPalavra("Direita").ToLower() & _
                               " - Ex.: 0000000 " & DLLSessao.TraduzPalavra("ou") & " eeeeee"

            Case Comum.LayoutAcessoPessoal.TiposCampos.Classificacao
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de caracteres que serão utilizados para a classificação")

            Case Comum.LayoutAcessoPessoal.TiposCampos.Sentido
                pnlDICA.Visible = True
                lblDICA.Text = DLLSessao.TraduzPalavra("Informe o número de caracteres que serão utilizados para o sentido (numérico)")

            Case Else
                pnlDICA.Visible = False
        End Select

    End Sub
End Class
