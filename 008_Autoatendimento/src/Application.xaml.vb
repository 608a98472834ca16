' Routes WPF application startup and exit to modPRINCIPAL, logs and reports any unhandled
' UI-thread exception before ending the process, and exposes assembly metadata.
Imports System.Reflection
Imports System.Windows
Imports Microsoft.VisualBasic.ApplicationServices


Partial Public Class Application
    Inherits System.Windows.Application


    Private Sub App_Startup(sender As Object, e As System.Windows.StartupEventArgs) Handles Me.Startup
        modPRINCIPAL.IniciarPrograma()
    End Sub

    Private Sub App_Error(sender As Object, e As System.Windows.Threading.DispatcherUnhandledExceptionEventArgs) Handles Me.DispatcherUnhandledException
        ' The error is written before the modal message box appears, so it is recorded even if the
        ' box is never dismissed.
        GravaErro(e.Exception)
        MsgBox("Ocorreu um erro na execução do sistema " + vbCr + vbCr + e.Exception.Message + vbCr + vbCr + "O programa terá que ser finalizado", MsgBoxStyle.Critical)
        End
    End Sub

    Public Sub App_Exit(sender As Object, e As System.Windows.ExitEventArgs) Handles Me.Exit
        modPRINCIPAL.FinalizaPrograma()
    End Sub


    Friend ReadOnly Property Info() As AssemblyInfo
        Get
            ' Each read builds a new AssemblyInfo.
            Return New AssemblyInfo(Assembly.GetExecutingAssembly())
        End Get
    End Property

End Class
