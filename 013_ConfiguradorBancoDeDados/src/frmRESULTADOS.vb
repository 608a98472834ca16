''' <summary>
''' Messages of the last create/update run of frmEXEC_SCRIPT: the command and what it gave.
''' </summary>
Public Class frmRESULTADOS
    Inherits Form

    Private ReadOnly _resultados As New DataTable
    Private ReadOnly dgvRESULTADOS As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        _resultados.Columns.Add("Comando")
        _resultados.Columns.Add("Descrição")
        Dim btnFECHAR As New Button With {.Text = "Fechar", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
        Controls.Add(dgvRESULTADOS)
        Controls.Add(btnFECHAR)
        CancelButton = btnFECHAR
        Text = "Resultados"
        ClientSize = New Size(760, 420)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Called from the thread that runs the script: only the table is filled here, the grid shows
    ''' it while the window is open.
    ''' </summary>
    Public Sub AdicionaLinha(ByVal comando As String, ByVal descricao As String)
        SyncLock _resultados
            _resultados.Rows.Add(comando, descricao)
        End SyncLock
    End Sub

    Public Sub LimparResultados()
        SyncLock _resultados
            _resultados.Clear()
        End SyncLock
    End Sub

    Private Sub frmRESULTADOS_Load(sender As Object, e As EventArgs) Handles Me.Load
        dgvRESULTADOS.DataSource = _resultados
    End Sub

    Private Sub frmRESULTADOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        dgvRESULTADOS.DataSource = Nothing
    End Sub

End Class
