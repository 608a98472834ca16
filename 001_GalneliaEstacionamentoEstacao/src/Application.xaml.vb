Partial Public Class Application
    Inherits System.Windows.Application

    ''' <summary>Splash, then the login; the login opens the StationWindow.</summary>
    Private Sub App_Startup(sender As Object, e As System.Windows.StartupEventArgs) Handles Me.Startup
        ' Inicia_APP runs before the login window is built, so the login can rely on anything it
        ' prepares.
        modPRINCIPAL.Inicia_APP()
        Dim login As New frmLOGIN
        login.Show()
    End Sub

    Private Sub App_Error(sender As Object, e As System.Windows.Threading.DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        ' Any unhandled UI exception ends the program. It is logged first, then shown, and then
        ' End stops the process at once.
        GravaErro(e.Exception)
        MsgBox("Ocorreu um erro na execução do sistema " + vbCr + vbCr + e.Exception.Message + vbCr + vbCr + "O programa terá que ser finalizado", MsgBoxStyle.Critical)
        End
    End Sub

    Private Sub App_Exit(sender As Object, e As System.Windows.ExitEventArgs) Handles Me.Exit
        ' Finaliza_APP runs when the application shuts down through WPF's normal exit.
        modPRINCIPAL.Finaliza_APP()
    End Sub

End Class
