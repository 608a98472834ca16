Module modINICIO

    ''' <summary>
    ''' Start of the program: Inicia_APP (session, splash, database, licence check), then the login,
    ''' which opens the default frmPRINCIPAL. The loop has no main form: it ends at Application.Exit,
    ''' called by frmPRINCIPAL when it closes or by the login when it is left at start. Finaliza_APP
    ''' then records the logout.
    ''' </summary>
    <STAThread()>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Inicia_APP()

        frmLOGIN.Show()
        Application.Run()

        Finaliza_APP()
    End Sub

End Module
