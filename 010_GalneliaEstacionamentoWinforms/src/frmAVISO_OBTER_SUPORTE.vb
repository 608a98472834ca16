Imports Galnelia.Comum

Public Class frmAVISO_OBTER_SUPORTE

    ''' <summary>
    ''' On load, the form only translates its fixed texts through DLLSessao.
    ''' </summary>
    Private Sub frmAVISO_OBTER_SUPORTE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    ''' <summary>
    ''' A new SuporteUsuario is built on each click. Process.Start then hands the returned address
    ''' to the system, which opens it with its default handler.
    ''' </summary>
    Private Sub lnkOBTER_SUPORTE_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOBTER_SUPORTE.LinkClicked
        ' The same address as the Help menu's "Obter suporte".
        Process.Start(New SuporteUsuario(DLLSessao).RetornaURLObterSuporte)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
