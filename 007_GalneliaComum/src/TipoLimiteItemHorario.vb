''' <summary>
''' Período do limite de acessos de uma faixa de horário (horarios_itens.tipo_limite). Os dois nomes
''' de cada valor são os que as telas e a comunicação on-line usam; INTERVALO_DIAS conta dias com
''' acesso na semana.
''' </summary>
Public Enum TipoLimiteItemHorario
    PorDia = 0
    DIARIO = 0
    PorSemana = 1
    SEMANAL = 1
    PorMes = 2
    MENSAL = 2
    PorDiasSemana = 3
    INTERVALO_DIAS = 3
End Enum
