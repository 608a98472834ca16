''' <summary>
''' Estado do cadastro de uma pessoa (pessoas.estado). Os quatro estados são os do combo das telas
''' de pessoas, na ordem em que aparecem: Ativo (0), Bloqueado (1), Livre (2) e Desligado (3, a
''' pessoa some do sistema: as listas filtram "estado &lt;&gt; 3"). Os outros nomes são os mesmos
''' estados com o nome usado por outro produto da família (acesso, academia, imprensa).
''' </summary>
Public Enum TipoEstadoPessoa As Byte
    Ativo = 0
    Normal = 0
    Apto = 0
    Desbloquaeada = 0
    MENSALISTA = 0
    Bloqueado = 1
    Bloqueada = 1
    Suspenso = 1
    Livre = 2
    Liberado = 2
    Provisorio = 2
    VISITANTE = 2
    Desligado = 3
    Inativo = 3
    Periodista = 3
    ''' <summary>Banido: perde os números ao ser gravado (Pessoas.IncluirPessoa).</summary>
    Banido = 4
    Proibido = 4
    ''' <summary>Bloqueado por outro sistema; nunca é enviado aos equipamentos.</summary>
    BloqueadoRemotamente = 5
End Enum

''' <summary>Valores de pessoas.estado escritos em SQL (EstadoPessoa.Inativo.ToString dá "3").</summary>
Public NotInheritable Class EstadoPessoa
    Public Const Inativo As Integer = TipoEstadoPessoa.Inativo
    Private Sub New()
    End Sub
End Class

''' <summary>Como EstadoPessoa, com o nome usado pela comunicação online.</summary>
Public NotInheritable Class EstadosPessoas
    Public Const Inativo As Integer = TipoEstadoPessoa.Inativo
    Private Sub New()
    End Sub
End Class

''' <summary>
''' Estados de pessoas.estado usados nos relatórios de Relatorios2. Bloqueado é o estado de quem
''' tem o acesso controlado pelo horário: Ativo, o único que as telas de pessoas e os padrões de
''' pessoas gravam com horário e nível (os equipamentos dão a esse estado o horário da pessoa).
''' </summary>
Public NotInheritable Class EstadosPis
    Public Const Livre As Integer = TipoEstadoPessoa.Livre
    Public Const Bloqueado As Integer = TipoEstadoPessoa.Ativo
    Public Const Inativo As Integer = TipoEstadoPessoa.Inativo
    Private Sub New()
    End Sub
End Class

''' <summary>Qual número da pessoa (numeros_historico.tipo_numero).</summary>
Public Enum TiposNumero As Byte
    NIdentificador = 0
    IdentificadorPrincipal = 0
    NProvisorio = 1
    Provisorio = 1
    NFolha = 2
    Digital = 3
    Facial = 4
End Enum

''' <summary>Dedo de uma digital (pessoas_digitais.dedo): a letra do dedo na tela menos "A".</summary>
Public Enum TiposDeDedos As Byte
    PolegarEsquerdo = 0
    IndicadorEsquerdo = 1
    MedioEsquerdo = 2
    AnelarEsquerdo = 3
    MinimoEsquerdo = 4
    PolegarDireito = 5
    IndicadorDireito = 6
    MedioDireito = 7
    AnelarDireito = 8
    MinimoDireito = 9
End Enum

''' <summary>Resultado da validação dos filtros de um relatório.</summary>
Public Enum TipoValidacaoFiltro As Integer
    Permitido = 0
    NaoPermitido = 1
End Enum

''' <summary>Qual data da validade da pessoa o relatório de validades usa.</summary>
Public Enum TipoValidade As Integer
    Inicial = 0
    Final = 1
End Enum

''' <summary>Por que a comunicação online negou um acesso (stuRESPOSTA_ONLINE.TipoAcessoNegado).</summary>
Public Enum TipoAcessoNegado As Integer
    Nenhum = 0
    NaoTemAcesso = 1
    EquipamentoDesativado = 2
    SenhaIncorreta = 3
    LeitorRegraNaoPermiteEntrada = 4
    LeitorRegraNaoPermiteSaida = 5
    ProblemasFinanceiro = 6
    LimiteAcessos = 7
    EntradaNaoAutorizada = 8
    SaidaNaoAutorizada = 9
End Enum
