Public Class frmSPLASH

    ''' <summary>
    ''' Shown by Inicia_APP before the database is known: only the language file is read by then.
    ''' </summary>
    Private Sub frmSPLASH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        With My.Application.Info.Version
            lblVERSAO.Text = String.Format(DLLSessao.TraduzPalavra("Versão") & ": {0}.{1}.{2}", .Major, .Minor, .Build)
        End With
    End Sub

    ''' <summary>
    ''' Closes the splash: TestaFecharSplash once the main window is shown, or Inicia_APP when the
    ''' database is not configured.
    ''' </summary>
    Public Sub DoClose()
        Me.Close()
    End Sub

End Class
