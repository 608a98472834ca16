''' <summary>
''' Códigos de log (tabela log, coluna codigo) gravados por GeraLog nas classes do sistema.
''' </summary>
Public NotInheritable Class Log

    ''' <summary>Tabelas de preços.</summary>
    Public Enum TIPO_LOG
        Inclusao = 701
        Alteracao = 702
        Exclusao = 703
    End Enum

End Class

''' <summary>Códigos de log do cadastro de pessoas.</summary>
Public Enum LOG_OPERACAO
    registro_incluido = 704
    registro_alterado = 705
    registro_excluido = 706
    autorizacao_temporaria = 707
End Enum

''' <summary>Códigos de log das operações dos cadastros gerais.</summary>
Public NotInheritable Class DllVHLog

    Public Enum Operacoes
        Estacoes_Inclusao = 711
        Estacoes_Alteracao = 712
        Estacoes_Exclusao = 713
    End Enum

End Class

''' <summary>
''' Tipos de registro de eventos_registros usados nas consultas da comunicação online.
''' </summary>
Public Enum Con_Registros_Online As Byte
    ''' <summary>Entrada de longa duração: não conta como acesso nos limites de acessos.</summary>
    EntradaLongaDuracao = 10
End Enum

''' <summary>Tipo da linha gravada no log de comunicação (LogComunicacao.SalvarLinha).</summary>
Public Enum Con_Registros_LOG
    Online = 1
End Enum
