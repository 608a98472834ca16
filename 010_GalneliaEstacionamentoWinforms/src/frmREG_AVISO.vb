''' <summary>
''' Warns that the system is not registered and shows how many accesses are used of those allowed.
''' InformaAcessos writes the counts into the label, loading translates the screen, the link opens
''' frmREGISTRO as a modal dialog, and the close button closes the form.
''' </summary>
Public Class frmREG_AVISO

    ''' <summary>
    ''' Shown by TestaRegistro while an unregistered system is still under its access limit.
    ''' </summary>
    Public Sub InformaAcessos(ByVal Acessos As Integer, ByVal Permitidos As Integer)
        ' Only the template is translated, and the numbers are placed afterwards: with 3 and 10,
        ' {0} becomes 3 and {1} becomes 10.
        lblACESSOS.Text = String.Format(DLLSessao.TraduzPalavra("Acessos utilizados: {0} de {1}"), Acessos, Permitidos)
    End Sub

    Private Sub frmREG_AVISO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub lnkREGISTRAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREGISTRAR.LinkClicked
        frmREGISTRO.ShowDialog()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
