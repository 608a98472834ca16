Namespace My

    ''' <summary>
    ''' My.Settings: the settings of MySettings.Designer.vb (equipment and classification filters,
    ''' window size, clearing), kept per user by the framework's settings provider.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.VisuEstacionamentoNet.MySettings
            Get
                Return Global.VisuEstacionamentoNet.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
