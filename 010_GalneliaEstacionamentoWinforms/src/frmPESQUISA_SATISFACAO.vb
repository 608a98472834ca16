''' <summary>
''' Translates its controls through the session on load and closes itself when the close button is
''' clicked.
''' </summary>
Public Class frmPESQUISA_SATISFACAO

    Private Sub frmPESQUISA_SATISFACAO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
