' Lists the current user's internal messages in a grid, either the ones received or the ones sent,
' depending on which option is checked, and lets the list be filtered by quick search text.
' CarregaDados queries the messages, adds text columns for sender name, recipient name and
' formatted date, binds the table and sets up the columns, then calls AplicaFiltro. AplicaFiltro
' builds a row filter over every string column and then calls PintaGrid, which bolds unread
' received messages. Load translates and sizes the form, Shown performs the first data load, and
' the option handlers reload only once the window handle exists. Double-clicking an unread
' received row marks it read before its details dialog opens.
Imports Galnelia.Comum.modPUBLICO
Public Class frmMENSAGENS_USUARIOS

    ''' <summary>
    ''' Both fonts are shared by all rows: PintaGrid applies the bold one to unread received rows,
    ''' and the double-click handler restores the regular one after a row is marked read.
    ''' </summary>
    Private FONTE_NEGRITO As New Font("Verdana", 8.25!, FontStyle.Bold, GraphicsUnit.Point)
    Private FONTE_NORMAL As New Font("Verdana", 8.25!, FontStyle.Regular, GraphicsUnit.Point)

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Close()
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.AjustaTela()
    End Sub

    Private Sub frmMENSAGENS_USUARIOS_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Data is loaded here, after Load has translated and sized the form, so the grid is filled
        ' once the form is on screen.
        Me.CarregaDados()

    End Sub

    Private Sub AjustaTela()
        '-----------------------------------------------------------------
        '03/11/2009
        '----------
        'Procedimento de ajuste da tela
        '-----------------------------------------------------------------
        DLLSessao.TraduzTela(Me, ToolTipMensagens_Usuarios)
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' A form hosted inside a parent container goes to a fixed offset, while a top-level form
        ' is centred on the screen; both get the same 930 by 600 size.
        If Me.Parent IsNot Nothing Then

            Me.Location = New Point(10, 10)
            Me.Size = New Size(930, 600)
        Else

            Me.Size = New Size(930, 600)
            Me.CenterToScreen()
        End If
        '-----------------------------------------------------------------
    End Sub

    Private Sub CarregaDados()
        Dim oConsultas As New Comum.Consultas(DLLSessao)
        Dim oUsuarios As New Comum.Usuarios(DLLSessao)
        Dim sSQL As New System.Text.StringBuilder
        Dim dtGRADE As DataTable

        ' The query selects rows where the current user is the recipient (received option) or the
        ' sender (sent option), newest first; the integer user ID is appended directly.
        sSQL.Append("select id, remetente_id, destino_id, data, assunto, lido from usuarios_mensagens where ")
        If optRECEBIDAS.Checked Then
            sSQL.Append("destino_id = ")
        Else
            sSQL.Append("remetente_id = ")
        End If
        sSQL.Append(DLLSessao.DadosUsuario.ID.ToString)

        sSQL.Append(" order by data desc")

        dtGRADE = oConsultas.RetornaTabela(sSQL.ToString)

        ' These added columns are string-typed, which makes them searchable, because AplicaFiltro
        ' builds its filter only from string columns. For example, a row with remetente_id 5 gets
        ' remetente set to the name returned for user 5, and its data becomes text such as
        ' 07/04/2015 14:30:00.
        dtGRADE.Columns.Add("remetente", GetType(String))
        dtGRADE.Columns.Add("destino", GetType(String))
        dtGRADE.Columns.Add("data_c", GetType(String))

        For Each oRow As DataRow In dtGRADE.Rows
            oRow("remetente") = oUsuarios.RetornaNome(CInt(oRow("remetente_id")))
            oRow("destino") = oUsuarios.RetornaNome(CInt(oRow("destino_id")))
            oRow("data_c") = CDate(oRow("data")).ToString("dd/MM/yyyy HH:mm:ss")
        Next

        ' Clearing the columns before rebinding removes the checkbox column added by a previous
        ' received load, so switching options does not stack duplicate columns.
        dgvGRADE.Columns.Clear()
        dgvGRADE.DataSource = dtGRADE

        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("remetente_id").Visible = False
        dgvGRADE.Columns("destino_id").Visible = False
        dgvGRADE.Columns("data").Visible = False

        dgvGRADE.Columns("assunto").HeaderText = "Assunto"
        dgvGRADE.Columns("lido").HeaderText = "Lido"
        dgvGRADE.Columns("remetente").HeaderText = "Remetente"
        dgvGRADE.Columns("destino").HeaderText = "Destinatário"
        dgvGRADE.Columns("data_c").HeaderText = "Data"

        dgvGRADE.Columns("remetente").Width = 150
        dgvGRADE.Columns("destino").Width = 150
        dgvGRADE.Columns("data_c").Width = 150
        dgvGRADE.Columns("assunto").Width = 250
        dgvGRADE.Columns("lido").Width = 40
        dgvGRADE.Columns("lido").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' For received messages on these three database types, lido is shown through a checkbox
        ' column bound to the same field, copying the generated column's header, width, position
        ' and alignment before that column is hidden. The hidden column stays named lido, so
        ' Cells("lido") keeps reading it. Other database types keep the generated column visible,
        ' and sent messages hide the read state entirely.
        If optRECEBIDAS.Checked Then

            If (DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLSERVER _
                    Or DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.MYSQL _
                    Or DLLSessao.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLANYWHERE) Then

                Dim oColuna As New DataGridViewCheckBoxColumn With {
                            .DataPropertyName = "lido"}

                oColuna.HeaderText = dgvGRADE.Columns("lido").HeaderText
                oColuna.Width = dgvGRADE.Columns("lido").Width
                oColuna.DisplayIndex = dgvGRADE.Columns("lido").DisplayIndex
                oColuna.HeaderCell.Style.Alignment = dgvGRADE.Columns("lido").HeaderCell.Style.Alignment

                dgvGRADE.Columns.Add(oColuna)
                dgvGRADE.Columns("lido").Visible = False
            End If

        Else
            dgvGRADE.Columns("lido").Visible = False
        End If

        ' Index 0 is the hidden id column, so the visible order starts with sender, recipient and
        ' date.
        dgvGRADE.Columns("remetente").DisplayIndex = 1
        dgvGRADE.Columns("destino").DisplayIndex = 2
        dgvGRADE.Columns("data_c").DisplayIndex = 3

        DLLSessao.TraduzGrid(dgvGRADE)
        AplicaFiltro()
    End Sub


    Private Sub PintaGrid()

        ' Pintando grid
        If optRECEBIDAS.Checked Then

            For Each oLINHA As DataGridViewRow In dgvGRADE.Rows
                ' Only rows whose lido value is false are bolded, and only in received mode; sent
                ' messages keep the default font.
                If Not CBool(oLINHA.Cells("lido").Value) Then
                    For i As Integer = 0 To oLINHA.Cells.Count - 1
                        oLINHA.Cells(i).Style.Font = FONTE_NEGRITO
                    Next
                End If
            Next

        End If

    End Sub

    Private Sub optRECEBIDAS_CheckedChanged(sender As Object, e As EventArgs) Handles optRECEBIDAS.CheckedChanged
        '-----------------------------------------------------------------
        '08/03/2010
        '----------
        'Verifica se o handle do form já foi criado
        '-----------------------------------------------------------------
        If Not IsHandleCreated Then
            Exit Sub
        End If
        '-----------------------------------------------------------------
        If optRECEBIDAS.Checked Then
            lblSUBTITULO.Text = DLLSessao.TraduzPalavra("Mensagens Recebidas")
            Me.CarregaDados()
        End If
    End Sub

    Private Sub optENVIADAS_CheckedChanged(sender As Object, e As EventArgs) Handles optENVIADAS.CheckedChanged
        '-----------------------------------------------------------------
        '08/03/2010
        '----------
        'Verifica se o handle do form já foi criado
        '-----------------------------------------------------------------
        If Not IsHandleCreated Then
            Exit Sub
        End If
        '-----------------------------------------------------------------
        If optENVIADAS.Checked Then
            lblSUBTITULO.Text = DLLSessao.TraduzPalavra("Mensagens Enviadas")
            Me.CarregaDados()
        End If
    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        Dim oFORM As New frmMENSAGENS_USUARIOS_DADOS

        ' The new-message form is opened through modPRINCIPAL.Abre_Form when this form is hosted
        ' in a parent, matching the layout choice in AjustaTela; otherwise it opens as a separate
        ' window. It is not modal, so this grid is not reloaded when it closes.
        If Me.Parent IsNot Nothing Then

            modPRINCIPAL.Abre_Form(oFORM)
        Else
            oFORM.Show()
        End If

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        Dim oRowPrincipal As DataGridViewRow = dgvGRADE.CurrentRow

        If oRowPrincipal Is Nothing Then Exit Sub

        ' Cells(0) is the id column, first in the query's select list; it is hidden but still
        ' holds the value.
        Dim nID As Integer = CInt(oRowPrincipal.Cells(0).Value)

        ' For an unread received message, MarcarLido updates the stored state, and the row's fonts
        ' and lido cell are then updated locally, so the grid shows the change without a reload.
        If optRECEBIDAS.Checked AndAlso Not CBool(oRowPrincipal.Cells("lido").Value) Then
            Dim oMensagens As New Comum.UsuariosMensagens(DLLSessao)
            oMensagens.MarcarLido(nID)

            For i As Integer = 0 To oRowPrincipal.Cells.Count - 1
                oRowPrincipal.Cells(i).Style.Font = FONTE_NORMAL
            Next
            oRowPrincipal.Cells("lido").Value = True
        End If

        Dim olForm As New frmMENSAGENS_USUARIOS_DETALHES

        olForm.InformaID(nID)
        olForm.ShowDialog()
    End Sub

#Region "PESQUISA"
    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        Me.AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        Dim sTEXTO As String
        Dim ofiltro As System.Text.StringBuilder
        Dim dt As DataTable

        ' The source is the table bound by CarregaDados, so this must run after a load; filtering
        ' works through its DefaultView.
        dt = CType(dgvGRADE.DataSource, DataTable)
        '-----------------------------------------------------------------

        sTEXTO = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            ofiltro = New System.Text.StringBuilder

            ' Each string column adds one like clause, joined by or, so a row matches if any of
            ' them contains the text. Searching ana therefore includes remetente like '%ana%' or
            ' destino like '%ana%' or data_c like '%ana%', along with any string columns from the
            ' query.
            For Each c As DataColumn In dt.Columns
                If c.DataType Is GetType(String) Then
                    If ofiltro.Length > 0 Then ofiltro.Append(" or ")

                    ofiltro.Append(c.ColumnName + " like '%" + sTEXTO + "%'")
                End If
            Next

            dt.DefaultView.RowFilter = ofiltro.ToString()

        Else
            ' An empty search box clears the filter, so all rows are shown.
            dt.DefaultView.RowFilter = ""
        End If

        ' Rebinding the same table refreshes the grid before PintaGrid reapplies bold fonts to the
        ' unread rows left after filtering.
        dgvGRADE.DataSource = dt
        Me.PintaGrid()
    End Sub


#End Region

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("mensagens.html")
    End Sub
End Class
