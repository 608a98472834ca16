''' <summary>
''' Shows the due date of the monthly registration. InformaDataVencimento writes the date after the
''' translated label word, loading translates the screen, the link opens frmREGISTRO as a modal
''' dialog, and the close button closes the form.
''' </summary>
Public Class frmREG_AVISO_MEN

    ''' <summary>
    ''' Shown by TestaRegistro when RegistroSistema.MostrarAvisoRegistroMensalidade gives the due
    ''' date of the monthly registration.
    ''' </summary>
    Public Sub InformaDataVencimento(ByVal DataVencimento As String)
        ' The date text is shown exactly as the caller passes it; it is not parsed or reformatted
        ' here.
        lblVENCIMENTO.Text = DLLSessao.TraduzPalavra("Vencimento") & ": " & DataVencimento
    End Sub

    Private Sub frmREG_AVISO_MEN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub lnkREGISTRAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREGISTRAR.LinkClicked
        frmREGISTRO.ShowDialog()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
