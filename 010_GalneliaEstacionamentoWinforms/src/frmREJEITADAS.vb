Public Class frmREJEITADAS

    ''' <summary>The rows the import refused, each with its reason; shown as they came.</summary>
    Public Sub RecebeDados(ByVal Dados As DataTable)
        dgvREJEITADOS.DataSource = Dados
    End Sub

    Private Sub frmREJEITADAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        DLLSessao.TraduzGrid(dgvREJEITADOS)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
