Partial Public Class frmUSUARIOS_DADOS
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    ''' <summary>
    ''' Created up front, so the record is not Nothing before a caller assigns one.
    ''' </summary>
    Public xDADOS As Global.Galnelia.Comum.Usuarios.stuUSUARIOS = New Global.Galnelia.Comum.Usuarios.stuUSUARIOS

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose; a finalizer call passes False and
        ' skips them.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
