''' <summary>
''' Produto da suíte em execução (Sessao.TipoSistema). Estacionamento e EstacionamentoNet são o
''' mesmo produto.
''' </summary>
Public Enum TiposSistema
    AcessoNet = 0
    ClubeNet = 1
    AcademiaNet = 2
    EscolaNet = 3
    EstacionamentoNet = 4
    Estacionamento = 4
End Enum
