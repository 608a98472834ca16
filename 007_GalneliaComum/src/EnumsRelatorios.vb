''' <summary>Resultado da validação dos filtros de um relatório.</summary>
Public Enum StatusRelatorio
    OK = 0
End Enum

''' <summary>Ordem do relatório de contas a pagar.</summary>
Public Enum OrdemRelatorio
    PrevisaoData = 0
    Vencimento = 1
    Credor = 2
    PrevisaoValor = 3
    ValorPago = 4
End Enum

''' <summary>Ordem do relatório de números provisórios.</summary>
Public Enum OrdemRelNumerosProv
    Nome = 0
End Enum

''' <summary>Data pela qual o relatório por unidade é filtrado (o outro valor é a data de saída).</summary>
Public Enum TipoDataRelatorioUnidade
    DataEntrada = 0
End Enum

''' <summary>Ordem do relatório de pessoas; 0 (nenhuma destas) é a ordem por nome.</summary>
Public Enum ClassificacaoRelatorio
    AlfabeticaListagemSimples = 1
    Horario = 2
    Classificacao = 3
    Nivel = 4
    Situacao = 5
    Validade = 6
    Empresa = 7
End Enum

''' <summary>
''' Segundo argumento de Consultas.RetornaTabela (o limite de linhas): TabelaEmpresa traz a
''' tabela inteira.
''' </summary>
Public Enum TipoRetorno
    TabelaEmpresa = 0
End Enum
