''' <summary>
''' Keeps app-wide state: Inicia_APP loads the language file and sets two flags from command-line
''' switches, and Finaliza_APP collects garbage and exits.
''' </summary>
Module modPRINCIPAL
    Public Traducao As New Galnelia.Traducao.Traducao() 'Utilizado para todo o sistema

    Public somente_parar As Boolean
    Public silenciar As Boolean

    Public Sub Inicia_APP()
        Traducao.LerArquivoIdioma()

        For Each arg As String In My.Application.CommandLineArgs
            ' Matching ignores case and uses the prefix, so "-PARAR" or "-pararx" also sets the
            ' flag.
            If arg.ToLower.StartsWith("-parar") Then
                somente_parar = True
            End If
            If arg.ToLower.StartsWith("-silenciar") Then
                silenciar = True
            End If
        Next
    End Sub

    Public Sub Finaliza_APP()
        GC.Collect()
        Application.Exit()
    End Sub

End Module
