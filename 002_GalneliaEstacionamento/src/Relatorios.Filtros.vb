' Nested classes of Relatorios that carry the criteria for each report, plus one that carries a
' finished people report's data, all as plain auto-properties with no logic. Callers fill an
' instance, pass it along and read the values back, and no state is shared between instances.
' Unset members keep the language defaults: Integer 0, Boolean False, Date the minimum date, and
' String and object references Nothing. The System.Drawing import is what resolves the Image type
' used for the logo.
Imports System.Drawing
Imports Galnelia.Comum

Partial Public Class Relatorios

#Region "Filtros do relatório de acessos por equipamentos"

    Partial Public Class FiltrosRelatorioAcessoEquipamentos
        ''' <summary>
        ''' Filter ids are plain Integer, so a filter that is never assigned reads as 0 and cannot
        ''' be told apart from one explicitly set to 0.
        ''' </summary>
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer
        Public Property OrdenarPorEquipamento As Boolean
    End Class

#End Region

#Region "Filtros relatório de números usados"

    Public Class FiltrosRelatorioNumerosUsados
        ''' <summary>
        ''' Unqualified here, TipoData resolves to the nested Relatorios.TipoData, the same type the
        ''' bloqueios filter names in full, because lookup inside Relatorios checks its nested
        ''' members first.
        ''' </summary>
        Public Property TipoData As TipoData
        Public Property TipoNumero As TiposNumero
        ''' <summary>
        ''' DataInicio and DataFim are independent values, and nothing here requires the start to
        ''' come before the end. An unset one holds Date.MinValue.
        ''' </summary>
        Public Property DataInicio As Date
        Public Property DataFim As Date
        Public Property PessoaId As Integer
        ''' <summary>
        ''' The name is stored beside PessoaId without being kept in step with it, so changing one
        ''' does not update the other.
        ''' </summary>
        Public Property PessoaNome As String
        Public Property Numero As String
        Public Property IncluirDesligados As Boolean
    End Class

#End Region

#Region "Filtros relatório de números provisórios"
    Public Class FiltrosrelatorioNumerosProvisorios
        Public Property DataInicio As Date
        Public Property DataFim As Date
        Public Property SomenteVencidos As Boolean
        Public Property NumeroProvisorio As String
        Public Property ClassificacaoId As Integer
        Public Property ClassificacaoNome As String
        Public Property Ordem As Integer
        ''' <summary>
        ''' Declared as Byte, so this value is limited to the range 0 through 255.
        ''' </summary>
        Public Property TipoValidade As Byte

    End Class

#End Region

#Region "Filtros relatório de liberações de estacionamento extra"
    Public Class FiltrosRelatorioLiberacoesExtras
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property TipoData As TipoData
        Public Property ClassificacaoId As Integer
        Public Property PessoaId As Integer
    End Class
#End Region

#Region "Filtros relatório de bloqueios"
    Public Class FiltrosRelatorioBloqueiosExtras
        Public Property TipoData As Relatorios.TipoData
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        Public Property ClassificacaoId As Integer
        Public Property ClassificacaoNome As String
        Public Property PessoaId As Integer
        Public Property PessoaNome As String
    End Class
#End Region

#Region "Filtros do relatório de veículos"
    Public Class FiltrosRelatorioVeiculos
        Public Property Placa As String
        Public Property Marca As String
        Public Property Modelo As String
        Public Property Cor As String
        Public Property PessoaId As Integer
        Public Property PessoaNome As String
        Public Property EmpresaId As Integer
        Public Property EmpresaNome As String
        Public Property ClassificacaoId As Integer
        Public Property ClassificacaoNome As String
    End Class
#End Region

#Region "Filtros relatório de último acesso"
    Public Class FiltrosRelatorioUltimoAcesso
        Public Property EmpresaId As Integer
        Public Property ClassificacaoId As Integer
        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer
        Public Property ListarSemAcesso As Boolean
        Public Property OperadorUltimoAcesso As Integer
        ''' <summary>
        ''' Unlike the other numeric filters, this one is nullable, so Nothing marks a missing
        ''' quantity separately from 0. Reading .Value while it is Nothing throws
        ''' InvalidOperationException.
        ''' </summary>
        Public Property QuantidadeUltimoAcesso As Integer?
        Public Property UnidadeUltimoAcesso As Integer

    End Class
#End Region

#Region "Filtros relatório Resumos de Acessos"
    Public Class FiltrosRelatorioResumosDeAcessos
        Public Property DataInicio As Date
        Public Property DataFim As Date
        Public Property ClassificacaoId As Integer
        Public Property EmpresaId As Integer
        Public Property LimiteAcesso As Integer
        Public Property LimiteTempo As Integer
        Public Property TempoGeral As Integer
        Public Property MostrarAcessos As TipoVisualizacaoAcessos
        Public Property CalcularBatidasImpares As Boolean
        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer
        ''' <summary>
        ''' The property and its type share the name TipoCalculoTempoAcumulado. Visual Basic allows
        ''' this, and the name after As still resolves to the type.
        ''' </summary>
        Public Property TipoCalculoTempoAcumulado As TipoCalculoTempoAcumulado
    End Class
#End Region

#Region "Filtros relatório de estatísticas"
    Public Class FiltrosRelatorioEstatisticas
        Public Property DataInicio As Date
        Public Property DataFim As Date
        Public Property EquipamentoId As Integer
        Public Property EmpresaId As Integer
        Public Property ClassificacaoId As Integer
        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer
    End Class
#End Region

#Region "Dados relatório de pessoas"
    Public Class DadosRelatorioPessoas
        ''' <summary>
        ''' The DataTable is held by reference, so any change made to that table through another
        ''' reference is also seen here.
        ''' </summary>
        Public Property DataTable As DataTable
        Public Property Resultado As ResultadoListagemPessoas
        ''' <summary>
        ''' Image implements IDisposable and this class never releases it, so whoever assigns the
        ''' logo decides when it is disposed.
        ''' </summary>
        Public Property Logo As Image
    End Class
#End Region

End Class
