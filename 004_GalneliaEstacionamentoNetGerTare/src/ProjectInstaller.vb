Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.ServiceProcess

''' <summary>
''' Without RunInstaller(True), InstallUtil skips this class and registers no service.
''' </summary>
<RunInstaller(True)>
Public Class ProjectInstaller
    Inherits Installer

    'Installer invocado pelo InstallUtil.exe
    'Após a geração do setup normal, executar: c:\windows\microsoft.net\framework\v4.0.30319\InstallUtil.exe EstacionamentoNetGerTarefas.exe
    'Para desinstalar: c:\windows\microsoft.net\framework\v4.0.30319\InstallUtil.exe /u EstacionamentoNetGerTarefas.exe

    'Requires administrator permissions
    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is never assigned in this class, so the Nothing check keeps Dispose from
        ' throwing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs even when disposing is False, so the base Installer's own cleanup always happens.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mServiceProcessInstaller = New System.ServiceProcess.ServiceProcessInstaller()
        Me.mServiceInstaller = New System.ServiceProcess.ServiceInstaller()
        '
        'ServiceProcessInstaller1
        '
        Me.mServiceProcessInstaller.Account = System.ServiceProcess.ServiceAccount.NetworkService
        Me.mServiceProcessInstaller.Password = Nothing
        Me.mServiceProcessInstaller.Username = Nothing
        '
        'ServiceInstaller1
        '
        Me.mServiceInstaller.Description = "Gerenciador de tarefas do Galnelia EstacionamentoNet"
        Me.mServiceInstaller.DisplayName = "EstacionamentoNetGerTarefas"
        Me.mServiceInstaller.ServiceName = "EstacionamentoNetGerTarefas"
        Me.mServiceInstaller.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.mServiceProcessInstaller, Me.mServiceInstaller})

    End Sub

    ''' <summary>
    ''' The process installer supplies the account, the service installer the name and start mode.
    ''' </summary>
    Friend WithEvents mServiceProcessInstaller As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents mServiceInstaller As System.ServiceProcess.ServiceInstaller

    'Do not modify the contents of this method using the Code Editor. Use the Component Designer.
    Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub
End Class
