Namespace My.Resources

    ''' <summary>
    ''' The program's resources (Galnelia.Estacionamento.Estacao.Resources). The report template is
    ''' not in the repository: it has no entry, so it reads as Nothing (a blank template).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Galnelia.Estacionamento.Estacao.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property rel_movimentacoes_caixas_estacao() As Byte()
            Get
                Return CType(ResourceManager.GetObject("rel_movimentacoes_caixas_estacao"), Byte())
            End Get
        End Property

    End Module

End Namespace
