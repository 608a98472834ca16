' Builds the main form with two initially disabled timers and a user-support helper, and releases
' designer components on disposal.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento
Imports System.ServiceModel
Imports System.ComponentModel
Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

    ''' <summary>
    ''' Both timers start disabled, so Start must be called or Enabled set before any Tick occurs.
    ''' </summary>
    Private WithEvents tmrMSG As New Timer() With {.Enabled = False, .Interval = 3000}
    Private WithEvents tmrValidarRegistro As New Timer() With {.Enabled = False, .Interval = 60000}

    Private caminho_atualizacao As String = String.Empty

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so DLLSessao must already be usable when
    ''' the form is constructed.
    ''' </summary>
    Dim suporteUsuario As New Galnelia.Comum.SuporteUsuario(DLLSessao)
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
