' Notice form that translates its controls on load, opens frmGERAR_CONTAS_RECEBER through
' Abre_Form when its link is clicked, and closes itself from btnFECHAR.
Imports Galnelia.Comum

Public Class frmAVISO_CONTAS

    Private Sub frmAVISO_CONTAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub lnkGERAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGERAR.LinkClicked
        Abre_Form(frmGERAR_CONTAS_RECEBER)
    End Sub

End Class
