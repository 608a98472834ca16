Partial Public Class Relatorios

    ''' <summary>Monta o retorno de um relatório: os dados, o subtítulo com os filtros e o logotipo da empresa.</summary>
    Private Function CRIA_TABELA_RETORNO(ByVal Dados As DataTable, ByVal Subtitulo As String, ByVal Logo As Image) As stuRELATORIO
        Return New stuRELATORIO With {.DataTable = Dados, .Subtitulo = Subtitulo, .Logo = Logo}
    End Function

End Class
