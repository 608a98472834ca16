''' <summary>
''' The splash shown while the program starts and while the main window is being opened after the
''' login. frmLOGIN and frmPRINCIPAL close it when they have loaded.
''' </summary>
Partial Public Class frmSPLASH

    Private Shared _splash As frmSPLASH

    Public Shared Sub AbreSplashWindow()
        _splash = New frmSPLASH()
        _splash.Show()
        ' Lets the window draw before the caller goes on with its work on this thread.
        _splash.Dispatcher.Invoke(Sub()
                                  End Sub, Windows.Threading.DispatcherPriority.Background)
    End Sub

    ''' <summary>
    ''' Does nothing when no splash is open.
    ''' </summary>
    Public Shared Sub FechaSplashWindow()
        If _splash IsNot Nothing Then _splash.Close()
        _splash = Nothing
    End Sub

End Class
