' Enumerations of the equipment layer: equipment type ids (column equipamentos.tipo), readers,
' access directions and online answers. The type ids are one numbering (TipoEquipamento); the
' other type enums name the same ids as their callers call them.

''' <summary>
''' Tipo (modelo) de equipamento gravado em equipamentos.tipo: o id do modelo no catálogo de
''' ListaEquipamentosDisponiveis (as comunicações comparam esses números também por extenso:
''' 8 SecMCANet, 13 Henry SF, 17 Primme, 21 Trix ZK, 22/24 MCANet, 26/30/39/42 Control iD,
''' 28/35 Madis, 34 Neokoros, 37 ZigLock, 40 CheckIn, 45/48 ZK Push). Acima de 100 ficam os
''' modelos genéricos de arquivo (equipamentos_modelos). Nomes repetidos são o mesmo modelo como
''' cada chamador o nomeia.
''' </summary>
Public Enum TipoEquipamento As Integer
    Henry7x = 1
    Henry6x = 2
    HenryPrisma = 4
    HenryMicroAcessoPrimme = 7
    SecMCANet = 8
    HenryRep = 9
    Trix = 11
    TrixXTM = 11
    ICARD = 11
    AnvizFacial = 12
    Henry_FR_Prox_SW = 13
    IRHandKey = 14
    Tecnibra = 15
    Catraca_Tecnibra_Tecpass = 16
    Primme = 17
    GerenciadorInners = 18
    Henry710 = 19
    Virdi = 20
    TrixIpClass = 21
    TrixZK3 = 21
    DigiconMCANet = 22
    IDClass = 22
    Catraca_Tempo_Real_ZK_TS_1000 = 23
    MCANetMatrix = 24
    MCAEX = 24
    Catraca_Tempo_Real_ZK_TS_2000 = 25
    ControlIdIDSecure = 26
    ControliDElitec = 26
    CatracasMecanicas_I = 27
    Madis2701 = 28
    CatracasMecanicas_II = 29
    ControliDiDAccess = 30
    GerenciadorControliD = 30
    TOPDATA_T9 = 30
    Proveu = 31
    Vetronic = 32
    ZkInBio = 33
    Neokoros = 34
    NEOKOR100 = 34
    Iris = 34
    DimepMadises = 35
    DimepMadisBioIP = 35
    Dimep = 36
    RwZigLock = 37
    Suprema = 38
    ControliDiDFlex = 39
    CONTROLID_OLD = 39
    GalneliaCheckIn = 40
    Dixi = 41
    ControliDiDBlock = 42
    MiniTouch = 42
    ParkingCam = 43
    Interlaken = 44
    ZigPush = 45
    ZKTechnologyIface700 = 45
    ControliDiDBox = 46
    ZkTecoPush = 48
    ZKPushMini = 48
    ZKTechnologyProFace_X = 48
    iDAccessNano = 47
    iDAccessX = 49
    iDUHF = 50
    Digicon_REP_1510_Ethernet = 51
    Digicon_REP_1510_USB = 52
    Gerenciador_Digicon_Ethernet = 53
    Maxtel = 54
    CQS = 55
    IDData = 56
    Axis1001 = 57
    Biomtech = 58
    ''' <summary>O visualizador de acessos (VisuEstacionamentoNet) cadastrado como equipamento: libera pelo servidor online.</summary>
    VisuDeAcesso = 59
End Enum

''' <summary>Leitora ou periférico de onde veio um acesso.</summary>
Public Enum TiposPerifericos As Integer
    Indefinido = 0
    NAO_IDENTIFICADO = 0
    Padrao = 0
    Teclado = 1
    Senha = 1
    leitor_Teclado = 1
    Proximidade = 2
    LeitorProximidade = 2
    CartaoProximidade = 2
    leitor_Proximidade = 2
    Biometria = 3
    LeitorBiometrico = 3
    leitor_Biometrico = 3
    DispositivoBiometrico = 3
    Barras = 4
    LeitorCodigoBarras = 4
    Mifare = 5
    Prox_MIFARE = 5
    CartaoMagnetico = 6
    LeitoraExterna = 7
    Urna = 8
    CheckIn = 9
    CameraBioWeb = 10
    LeitorCartaoTurno = 11
    SeculoID = 12
    LeitorProximidade2 = 13
    SemPeriferico = 14
    Outros = 99
    leitor_Outros = 99
End Enum

''' <summary>Resposta a um acesso online, e o sentido de um giro.</summary>
Public Enum TiposRespostaOnline As Integer
    Nenhuma = 0
    SemLiberacao = 0
    Nao = 0
    NaoLiberado = 0
    AcessoNegado = 0
    Negada = 0
    AcessoNaoPermitido = 0
    Bloqueado = 0
    NaoAcessaEste = 0
    Desistencia = 0
    Liberado = 1
    Prossiga = 1
    Entrada = 1
    LiberaEntrada = 1
    LiberadoCatraca = 2
    Saida = 2
    Saída = 2
    LiberaSaida = 2
    LiberadoSaida = 2
    Ambos = 3
    AmbosOsLados = 3
    LiberarAcesso = 3
    LiberarContinuo = 3
    IgnoraTudo = 4
End Enum

''' <summary>Sentido de um registro de acesso.</summary>
Public Enum TiposRegistroAcesso As Byte
    Entrada = 0
    Saida = 1
    Geral = 2
End Enum

''' <summary>Meio de comunicação do equipamento (equipamentos.tipo_com).</summary>
Public Enum TipoComunicacao As Integer
    Nenhuma = 0
    Serial = 1
    TCP = 2
    TcpIp = 2
    TCP_IP = 2
    USB = 3
    Modem = 4
    Paralela = 5
    GPRS = 6
    SMS = 7
End Enum

''' <summary>Origem dos templates de biometria online de um equipamento.</summary>
Public Enum TipoBiometria As Integer
    HenryOficial = 0
    HenryAlternativo = 1
    Tecnibra = 2
End Enum

''' <summary>Tipo de evento de um registro gravado no arquivo de batidas.</summary>
Public Enum TiposEventoRegsOffline As Byte
    Nenhum = 0
End Enum

''' <summary>Modelos de equipamento ControliD, nos ids de TipoEquipamento.</summary>
Public Enum TiposDispositivos As Integer
    iDAccessNano = TipoEquipamento.iDAccessNano
    iDAccessX = TipoEquipamento.iDAccessX
    iDUHF = TipoEquipamento.iDUHF
End Enum

''' <summary>Tipos de equipamento estrangeiros, nos ids de TipoEquipamento.</summary>
Public Enum TECNOLOGIA_ESTRANGEIRA As Integer
    NEOKOR100 = TipoEquipamento.NEOKOR100
    PRIMME = TipoEquipamento.Primme
    ICARD = TipoEquipamento.ICARD
    TRIXZK = TipoEquipamento.TrixZK3
    CONTROLID = TipoEquipamento.ControlIdIDSecure
    TOPDATA_T9 = TipoEquipamento.TOPDATA_T9
    CONTROLID_OLD = TipoEquipamento.CONTROLID_OLD
    MiniTouch = TipoEquipamento.MiniTouch
    ZKPush = TipoEquipamento.ZigPush
    ZKPushMini = TipoEquipamento.ZKPushMini
End Enum

''' <summary>Tipos de equipamento nacionais, nos ids de TipoEquipamento.</summary>
Public Enum TECNOLOGIA_NACIONAL As Integer
    DimepMadisBioIP = TipoEquipamento.DimepMadisBioIP
End Enum
