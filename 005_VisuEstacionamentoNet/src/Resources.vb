Namespace My.Resources

    ''' <summary>
    ''' My.Resources: the program's embedded art.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        ''' <summary>The tray icon (Imagens\icone.ico).</summary>
        Friend ReadOnly Property icone() As System.Drawing.Icon
            Get
                ' Each read of the property opens the embedded resource and builds a new Icon. The
                ' stream is closed when the Using block exits after the Icon is constructed.
                Using arquivo As IO.Stream = GetType(Resources).Assembly.GetManifestResourceStream("VisuEstacionamentoNet.icone.ico")
                    Return New System.Drawing.Icon(arquivo)
                End Using
            End Get
        End Property

    End Module

End Namespace
