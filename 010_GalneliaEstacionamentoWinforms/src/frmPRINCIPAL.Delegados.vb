Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' What AbrirFormPesquisaSatisfacao hands to BeginInvoke to open a form on the UI thread.
    ''' </summary>
    Private Delegate Sub Abrir()

End Class
