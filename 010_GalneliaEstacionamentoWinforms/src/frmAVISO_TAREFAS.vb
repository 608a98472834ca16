''' <summary>
''' Shows pending task notices. The caller hands a DataTable to CarregarDados, which binds it to the
''' grid as it is, and Load translates both the screen and the grid's headers.
''' </summary>
Public Class frmAVISO_TAREFAS

    ''' <summary>
    ''' The pending notices of AvisoTarefa.RetornarAvisosPendentes, as they come.
    ''' </summary>
    Public Sub CarregarDados(ByVal Avisos As DataTable)
        dgvAVISOS.DataSource = Avisos
    End Sub

    Private Sub frmAVISO_TAREFAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        DLLSessao.TraduzGrid(dgvAVISOS)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
