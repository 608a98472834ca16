''' <summary>
''' SQL Server instances visible on the network; OK gives the chosen server and instance.
''' </summary>
Public Class frmLISTA_DB
    Inherits Form

    ''' <summary>
    ''' Both properties stay empty unless OK is pressed with a row selected.
    ''' </summary>
    Public Property NomeServidor As String = ""
    Public Property NomeInstancia As String = ""

    Private ReadOnly dgvSERVIDORES As New DataGridView With {.Location = New Point(12, 12), .Size = New Size(460, 220), .ReadOnly = True,
        .AllowUserToAddRows = False, .RowHeadersVisible = False, .MultiSelect = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(316, 240)}
    Private ReadOnly btnCANCELAR As New Button With {.Text = "Cancelar", .Location = New Point(397, 240), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Controls.AddRange(New Control() {dgvSERVIDORES, btnOK, btnCANCELAR})
        CancelButton = btnCANCELAR
        Text = "Servidores SQL Server"
        ClientSize = New Size(484, 275)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Shown fires after the window is displayed, so the slow network enumeration runs with the
    ''' empty grid visible instead of delaying the open. It still blocks the UI thread.
    ''' </summary>
    Private Sub frmLISTA_DB_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.WaitCursor
        Try
            ' GetDataSources returns a DataTable whose ServerName and InstanceName columns are the
            ' ones btnOK reads by name.
            dgvSERVIDORES.DataSource = System.Data.Sql.SqlDataSourceEnumerator.Instance.GetDataSources()
        Catch ex As Exception
            MsgBox("Não foi possível listar os servidores SQL Server", MsgBoxStyle.Exclamation)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' With no current row, OK does nothing and the dialog stays open.
        If dgvSERVIDORES.CurrentRow Is Nothing Then Exit Sub
        Dim linha As DataRowView = CType(dgvSERVIDORES.CurrentRow.DataBoundItem, DataRowView)
        NomeServidor = Convert.ToString(linha("ServerName"))
        ' Convert.ToString turns DBNull into an empty string, so a default instance gives an empty
        ' NomeInstancia.
        NomeInstancia = Convert.ToString(linha("InstanceName"))
        DialogResult = DialogResult.OK
    End Sub

End Class
