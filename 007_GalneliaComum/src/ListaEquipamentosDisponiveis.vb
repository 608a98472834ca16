Imports Galnelia.DBA

''' <summary>
''' Catálogo dos modelos de equipamento suportados: para cada id de modelo (TipoEquipamento,
''' gravado em equipamentos.tipo) a marca, a descrição, as versões de firmware, os meios de
''' comunicação e o que o modelo faz (on-line, off-line, digitais, senha, envio de configurações,
''' liberação manual...). Os modelos genéricos de arquivo (equipamentos_modelos, ids acima de 100)
''' entram com a marca "Modelo" e só trabalham off-line.
''' </summary>
Public Class ListaEquipamentosDisponiveis

    ''' <summary>
    ''' Speeds returned by RetornaDadosPorVersaoEpron, separated by ";", only when the model lists
    ''' serial communication.
    ''' </summary>
    Private Const VELOCIDADES_SERIAL As String = "9600;19200;38400;57600;115200"

    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' Set by the constructor. RetornaLista uses it to keep only models that some registered
    ''' equipamento uses.
    ''' </summary>
    Private m_somenteCadastrados As Boolean
    ''' <summary>
    ''' Filled by the first ModelosGenericos call and kept for this instance's lifetime. Each new
    ''' instance reads the table again.
    ''' </summary>
    Private m_modelosGenericos As List(Of Modelo)

    ''' <summary>Meios de comunicação de um modelo (letras de Modelo.Comunicacoes).</summary>
    Private Const COM_SERIAL As Char = "S"c, COM_TCP As Char = "T"c, COM_USB As Char = "U"c, COM_MODEM As Char = "M"c, COM_LPT As Char = "P"c, COM_GPRS As Char = "G"c

    ''' <summary>
    ''' Defaults cover a model that is on-line and off-line, TCP only, usable as catraca, with no
    ''' password and 20 identifier digits. Catalog entries override only what differs.
    ''' </summary>
    Private Class Modelo
        Public Id As Integer
        Public Marca As String
        Public Descricao As String
        Public VersoesEpron As String = ""
        ''' <summary>
        ''' Letters, each one a COM_* constant. RetornaDadosPorVersaoEpron tests them with Contains,
        ''' so their order does not matter, and "" means no communication.
        ''' </summary>
        Public Comunicacoes As String = "T"
        Public Online As Boolean = True
        Public Offline As Boolean = True
        Public Digital As Boolean
        Public Biometria As ScannersDigitais.TiposBiometrias
        Public EnvConfig As Boolean
        Public PossivelCatraca As Boolean = True
        Public UsaTempoOnline As Boolean
        ''' <summary>
        ''' Password length. 0 means the model has no password, which is what UsaSenha tests.
        ''' </summary>
        Public Senha As Integer
        Public DigitosNIdentificador As Integer = 20
        Public NIdentificadorComLetras As Boolean
        Public ProvisorioComVirgula As Boolean
        Public Master As Boolean
        Public MensagemEspecifica As Boolean
        Public BioWeb As Boolean
        Public ComunicarServidor As Boolean
        Public GravarSomenteAoGirarDesativado As Boolean
        Public ReportarEventosOnline As Boolean
    End Class

    ''' <summary>Equipamento cadastrado que aceita liberação manual (lista da tela de liberação).</summary>
    Public Class EquipamentoLiberacaoManual
        ''' <summary>
        ''' Periferico is not set by RetornarListaEquipamentosDisponiveisLiberacaoManual, so items
        ''' built there keep 0.
        ''' </summary>
        Public Property Id As Integer
        Public Property Descricao As String
        Public Property Tipo As Integer
        Public Property LiberacaoContinua As Boolean
        ''' <summary>Número do periférico a liberar (0: o equipamento todo).</summary>
        Public Property Periferico As Integer
    End Class

    ''' <summary>Marcas que liberam um acesso pelo sistema (LiberarAcessoPessoa da comunicação on-line).</summary>
    Private Shared ReadOnly MarcasComLiberacao As String() = {"HENRY", "GALNELIA", "PROVEU", "TRIX", "DIGICON", "TECNIBRA", "TOPDATA", "CONTROL ID", "ZK"}
    ''' <summary>Marcas que não liberam continuamente.</summary>
    Private Shared ReadOnly MarcasSemLiberacaoContinua As String() = {"TOPDATA", "PROVEU", "TECNIBRA"}
    ''' <summary>Marcas que não escolhem o sentido da liberação (só ambos os lados).</summary>
    Private Shared ReadOnly MarcasSemSuporteASentido As String() = {"DIGICON", "TECNIBRA", "ZK", "TOPDATA", "TRIX"}

    ''' <summary>
    ''' Shared by every instance and session. It is built once by MontarCatalogo when the class is
    ''' first used. Localizar takes the first entry with a given id, so a repeated id would hide the
    ''' later one.
    ''' </summary>
    Private Shared ReadOnly Catalogo As List(Of Modelo) = MontarCatalogo()

    ''' <summary>
    ''' Each entry sets only the fields that differ from Modelo's defaults. Online = False makes an
    ''' entry off-line only, and Offline = False makes it on-line only. Entries without .Biometria
    ''' keep the zero value of TiposBiometrias.
    ''' </summary>
    Private Shared Function MontarCatalogo() As List(Of Modelo)
        Dim l As New List(Of Modelo)
        ' Henry
        l.Add(New Modelo With {.Id = TipoEquipamento.Henry7x, .Marca = "Henry", .Descricao = "7x", .VersoesEpron = "7;7x;6;5", .Comunicacoes = "STMG", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Henry7x, .EnvConfig = True, .UsaTempoOnline = True, .Senha = 6, .Master = True, .MensagemEspecifica = True, .ComunicarServidor = True, .ReportarEventosOnline = True})
        ' This entry sets neither Digital nor Biometria, so UsaDigital returns False for it. It
        ' still has a 6-digit password and permits master.
        l.Add(New Modelo With {.Id = TipoEquipamento.Henry6x, .Marca = "Henry", .Descricao = "6x", .VersoesEpron = "6;5", .Comunicacoes = "ST", .EnvConfig = True, .UsaTempoOnline = True, .Senha = 6, .Master = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.HenryPrisma, .Marca = "Henry", .Descricao = "Prisma", .VersoesEpron = "7;7x", .Comunicacoes = "ST", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Henry7x, .EnvConfig = True, .UsaTempoOnline = True, .Senha = 6, .Master = True, .ComunicarServidor = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.HenryMicroAcessoPrimme, .Marca = "Henry", .Descricao = "Micro Acesso Primme", .VersoesEpron = "7;7x", .Comunicacoes = "ST", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Henry7x, .EnvConfig = True, .UsaTempoOnline = True, .Senha = 6, .Master = True, .ComunicarServidor = True})
        ' "TU" means TCP and USB. Off-line only and not a catraca.
        l.Add(New Modelo With {.Id = TipoEquipamento.HenryRep, .Marca = "Henry", .Descricao = "REP", .VersoesEpron = "7", .Comunicacoes = "TU", .Online = False, .PossivelCatraca = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Henry_FR_Prox_SW, .Marca = "Henry", .Descricao = "FR/Prox SF", .Comunicacoes = "ST", .Online = False, .PossivelCatraca = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Primme, .Marca = "Henry", .Descricao = "Primme / Primme SF / Argos", .VersoesEpron = "8", .Comunicacoes = "TU", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Primme, .EnvConfig = True, .UsaTempoOnline = True, .Senha = 6, .Master = True, .MensagemEspecifica = True, .ComunicarServidor = True, .ReportarEventosOnline = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Henry710, .Marca = "Henry", .Descricao = "710", .VersoesEpron = "7", .Comunicacoes = "ST", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Henry7x, .EnvConfig = True, .Senha = 6})
        ' Digicon
        l.Add(New Modelo With {.Id = TipoEquipamento.SecMCANet, .Marca = "Digicon", .Descricao = "SecMCANet", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.SecMCANet, .EnvConfig = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.DigiconMCANet, .Marca = "Digicon", .Descricao = "MCANet Top", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.SecMCANet, .EnvConfig = True, .GravarSomenteAoGirarDesativado = True, .ReportarEventosOnline = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.MCANetMatrix, .Marca = "Digicon", .Descricao = "MCANet Control", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.SecMCANet, .EnvConfig = True, .GravarSomenteAoGirarDesativado = True, .ReportarEventosOnline = True})
        ' Serial only and on-line only: Offline = False removes it from the off-line columns of
        ' RetornaLista.
        l.Add(New Modelo With {.Id = TipoEquipamento.CatracasMecanicas_I, .Marca = "Digicon", .Descricao = "Catracas mecânicas I", .Comunicacoes = "S", .Offline = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.CatracasMecanicas_II, .Marca = "Digicon", .Descricao = "Catracas mecânicas II", .Comunicacoes = "S", .Offline = False})
        ' Trix
        l.Add(New Modelo With {.Id = TipoEquipamento.TrixXTM, .Marca = "Trix", .Descricao = "XTM", .Comunicacoes = "ST", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Trix, .Senha = 6})
        l.Add(New Modelo With {.Id = TipoEquipamento.TrixZK3, .Marca = "Trix", .Descricao = "ZK", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.TrixZK, .EnvConfig = True, .Senha = 8})
        ' No Comunicacoes is set, so these keep the default "T".
        l.Add(New Modelo With {.Id = TipoEquipamento.Catraca_Tempo_Real_ZK_TS_1000, .Marca = "Trix", .Descricao = "Catraca tempo real ZK TS-1000", .Offline = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Catraca_Tempo_Real_ZK_TS_2000, .Marca = "Trix", .Descricao = "Catraca tempo real ZK TS-2000", .Offline = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Neokoros, .Marca = "Trix", .Descricao = "Neokoros (Digital Persona FingerVein)", .Comunicacoes = "T", .Offline = False, .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.TrixNeokoros})
        ' Control iD
        l.Add(New Modelo With {.Id = TipoEquipamento.ControlIdIDSecure, .Marca = "Control ID", .Descricao = "iDSecure", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.ControliD, .NIdentificadorComLetras = False, .ProvisorioComVirgula = True})
        ' Seven ids share one settings block. Digital is the only field that differs: it is False
        ' for iDUHF and True for the rest. EhControlIDiDaccess depends on these entries sharing
        ' the brand string.
        For Each m In {New With {.Id = CInt(TipoEquipamento.ControliDiDAccess), .Descricao = "iDAccess"}, New With {.Id = CInt(TipoEquipamento.ControliDiDFlex), .Descricao = "iDFlex"},
                       New With {.Id = CInt(TipoEquipamento.ControliDiDBlock), .Descricao = "iDBlock"}, New With {.Id = CInt(TipoEquipamento.ControliDiDBox), .Descricao = "iDBox"},
                       New With {.Id = CInt(TipoEquipamento.iDAccessNano), .Descricao = "iDAccess Nano"}, New With {.Id = CInt(TipoEquipamento.iDAccessX), .Descricao = "iDAccess X"},
                       New With {.Id = CInt(TipoEquipamento.iDUHF), .Descricao = "iDUHF"}}
            l.Add(New Modelo With {.Id = m.Id, .Marca = "Control ID", .Descricao = m.Descricao, .Comunicacoes = "T", .Digital = m.Id <> TipoEquipamento.iDUHF, .Biometria = ScannersDigitais.TiposBiometrias.ControliD,
                                   .EnvConfig = True, .UsaTempoOnline = True, .Senha = 8, .ProvisorioComVirgula = True, .ComunicarServidor = True, .ReportarEventosOnline = True})
        Next
        ' Outras marcas
        l.Add(New Modelo With {.Id = TipoEquipamento.AnvizFacial, .Marca = "Anviz", .Descricao = "Facial", .Comunicacoes = "TU", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Anviz, .Senha = 6})
        ' No Senha, so UsaSenha is False and RetornarTamanhoSenha returns 0.
        l.Add(New Modelo With {.Id = TipoEquipamento.IRHandKey, .Marca = "IR/Schlage", .Descricao = "HandKey", .Comunicacoes = "ST", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Handkey})
        l.Add(New Modelo With {.Id = TipoEquipamento.Tecnibra, .Marca = "Tecnibra", .Descricao = "TCA IHM", .Comunicacoes = "ST", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Tecnibra, .UsaTempoOnline = True, .Senha = 4})
        l.Add(New Modelo With {.Id = TipoEquipamento.Catraca_Tecnibra_Tecpass, .Marca = "Tecnibra", .Descricao = "Catraca Tecpass", .Comunicacoes = "ST", .Offline = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.GerenciadorInners, .Marca = "Topdata", .Descricao = "Inner", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Topdata, .EnvConfig = True, .UsaTempoOnline = True, .Senha = 6, .ReportarEventosOnline = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Virdi, .Marca = "Virdi", .Descricao = "AC", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Virdi})
        ' Serial and TCP, off-line only.
        l.Add(New Modelo With {.Id = TipoEquipamento.Madis2701, .Marca = "Madis", .Descricao = "2701", .Comunicacoes = "ST", .Online = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.DimepMadises, .Marca = "Madis", .Descricao = "BioIP", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Madis, .EnvConfig = True, .ComunicarServidor = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Dimep, .Marca = "Dimep", .Descricao = "BioIP", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.DimepSagem, .EnvConfig = True, .ComunicarServidor = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Proveu, .Marca = "Proveu", .Descricao = "Proveu", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Proveu, .UsaTempoOnline = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Vetronic, .Marca = "Vetronic", .Descricao = "Vetronic", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Vetronic})
        l.Add(New Modelo With {.Id = TipoEquipamento.ZkInBio, .Marca = "ZK", .Descricao = "InBio", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Zk, .EnvConfig = True, .Senha = 8, .ComunicarServidor = True})
        ' Same settings as the next entry except the description. EhLinhaZKPush accepts both ids.
        l.Add(New Modelo With {.Id = TipoEquipamento.ZigPush, .Marca = "ZK", .Descricao = "Push", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.ZKTeco, .Senha = 8, .NIdentificadorComLetras = True, .ComunicarServidor = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.ZkTecoPush, .Marca = "ZK", .Descricao = "Push (Ultra Verify)", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.ZKTeco, .Senha = 8, .NIdentificadorComLetras = True, .ComunicarServidor = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.RwZigLock, .Marca = "RW", .Descricao = "ZigLock", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.RwZigLock, .PossivelCatraca = False, .ComunicarServidor = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Suprema, .Marca = "Suprema", .Descricao = "BioStation", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Suprema, .ComunicarServidor = True})
        ' The only entry with BioWeb = True, so EhEquipamentoUtilizaBioWeb is True for this model
        ' alone.
        l.Add(New Modelo With {.Id = TipoEquipamento.GalneliaCheckIn, .Marca = "Galnelia", .Descricao = "CheckIn", .Comunicacoes = "T", .Offline = False, .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.GalneliaBioWeb, .EnvConfig = True, .BioWeb = True, .NIdentificadorComLetras = True})
        ' On-line only, no biometrics, not a catraca. Identifiers may contain letters.
        l.Add(New Modelo With {.Id = TipoEquipamento.ParkingCam, .Marca = "Galnelia", .Descricao = "ParkingCam", .Comunicacoes = "T", .Offline = False, .PossivelCatraca = False, .NIdentificadorComLetras = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Dixi, .Marca = "Dixi", .Descricao = "Dixi", .Comunicacoes = "ST", .Online = False, .PossivelCatraca = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Interlaken, .Marca = "Interlaken", .Descricao = "Interlaken", .Comunicacoes = "T", .Digital = True, .Biometria = ScannersDigitais.TiposBiometrias.Interlaken, .ComunicarServidor = True})
        ' Off-line-only entries that cannot be a catraca, one over TCP and one over USB.
        l.Add(New Modelo With {.Id = TipoEquipamento.Digicon_REP_1510_Ethernet, .Marca = "Digicon", .Descricao = "REP 1510 Ethernet", .Comunicacoes = "T", .Online = False, .PossivelCatraca = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Digicon_REP_1510_USB, .Marca = "Digicon", .Descricao = "REP 1510 USB", .Comunicacoes = "U", .Online = False, .PossivelCatraca = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Gerenciador_Digicon_Ethernet, .Marca = "Digicon", .Descricao = "Gerenciador Ethernet", .Comunicacoes = "T", .EnvConfig = True})
        l.Add(New Modelo With {.Id = TipoEquipamento.Maxtel, .Marca = "Maxtel", .Descricao = "Maxtel", .Comunicacoes = "S", .Online = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.CQS, .Marca = "CQS", .Descricao = "CQS", .Comunicacoes = "T", .Online = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.IDData, .Marca = "ID Data", .Descricao = "ID Data", .Comunicacoes = "ST", .Online = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.Axis1001, .Marca = "Axis 1001", .Descricao = "Axis 1001", .Comunicacoes = "T", .Online = False, .PossivelCatraca = False})
        l.Add(New Modelo With {.Id = TipoEquipamento.VisuDeAcesso, .Marca = "Galnelia", .Descricao = "Visu de Acesso", .Comunicacoes = "T", .Offline = False, .PossivelCatraca = False})
        ' Digital is True but Biometria is left at its zero value, which is what
        ' RetornaTipoBiometria returns for this model.
        l.Add(New Modelo With {.Id = TipoEquipamento.Biomtech, .Marca = "Biomtech", .Descricao = "Biomtech", .Comunicacoes = "T", .Online = False, .Digital = True})
        Return l
    End Function

    ''' <summary>
    ''' Same as passing SomenteCadastrados = False, so RetornaLista lists every model.
    ''' </summary>
    Public Sub New(ByVal Sessao As Sessao)
        Me.New(Sessao, False)
    End Sub

    ''' <param name="SomenteCadastrados">Só os modelos de algum equipamento cadastrado.</param>
    Public Sub New(ByVal Sessao As Sessao, ByVal SomenteCadastrados As Boolean)
        minhaSESSAO = Sessao
        m_somenteCadastrados = SomenteCadastrados
    End Sub

#Region "Catálogo"

    ''' <summary>Modelos genéricos de arquivo (equipamentos_modelos), lidos uma vez.</summary>
    Private Function ModelosGenericos() As List(Of Modelo)
        ' Generic models get brand "Modelo", no communications, off-line only (Offline keeps its
        ' default True) and not usable as catraca. The description joins marca and modelo and is
        ' trimmed, so marca "X" with an empty modelo gives "X".
        If m_modelosGenericos Is Nothing Then
            m_modelosGenericos = New List(Of Modelo)
            ' The table is disposed as soon as its rows have been copied into Modelo objects.
            Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select id, marca, modelo from equipamentos_modelos order by id")
                For Each r As DataRow In dt.Rows
                    m_modelosGenericos.Add(New Modelo With {.Id = CInt(r("id")), .Marca = "Modelo", .Descricao = (r("marca").ToString & " " & r("modelo").ToString).Trim,
                                                            .Comunicacoes = "", .Online = False, .PossivelCatraca = False})
                Next
            End Using
        End If
        Return m_modelosGenericos
    End Function

    ''' <summary>
    ''' The catalog is searched first. The generic table is consulted only for ids above 100 that
    ''' the catalog lacks, so a catalog entry wins over a generic row with the same id. Nothing is
    ''' never returned. An unknown id gets a blank model, for which every flag is False, marca and
    ''' description are "", password length is 0 and identifier digits are 20, so callers need no
    ''' null check.
    ''' </summary>
    Private Function Localizar(ByVal Tipo As Integer) As Modelo
        Dim m = Catalogo.FirstOrDefault(Function(x) x.Id = Tipo)
        If m Is Nothing AndAlso Tipo > 100 Then m = ModelosGenericos().FirstOrDefault(Function(x) x.Id = Tipo)
        Return If(m, New Modelo With {.Id = Tipo, .Marca = "", .Descricao = "", .Comunicacoes = "", .Online = False, .Offline = False, .PossivelCatraca = False})
    End Function

    ''' <summary>Modelo do equipamento cadastrado com esse id.</summary>
    Private Function ModeloDoEquipamento(ByVal EquipamentoID As Integer) As Modelo
        ' The type comes from Equipamentos.RetornarModeloEquipamento. A type that matches no model
        ' yields Localizar's blank model.
        Return Localizar(New Equipamentos(minhaSESSAO).RetornarModeloEquipamento(EquipamentoID))
    End Function

    ''' <summary>
    ''' Os modelos: id, marca, modelo, VersoesEpron (separadas por ";") e o que cada um faz.
    ''' IncluirModelos junta os modelos genéricos de arquivo.
    ''' </summary>
    Public Function RetornaLista(Optional ByVal IncluirModelos As Boolean = True) As DataTable
        ' Fifteen columns. The values in dt.Rows.Add follow this exact order, so adding or moving
        ' a column means changing both places.
        Dim dt As New DataTable("equipamentos_disponiveis")
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("marca", GetType(String))
        dt.Columns.Add("modelo", GetType(String))
        dt.Columns.Add("VersoesEpron", GetType(String))
        For Each coluna In {"ONLINE", "OFFLINE", "Digital", "EnvConfig", "PossivelCatraca", "UsaTempoOnline", "EnvDataHora", "EnvListaAcesso",
                            "RecebeBatidas", "GravarSomenteAoGirarDesativado", "UsaReportarEventosOnline"}
            dt.Columns.Add(coluna, GetType(Boolean))
        Next

        ' Concat and Where are lazy. Nothing is enumerated until the sorted loop below.
        Dim modelos As IEnumerable(Of Modelo) = Catalogo
        If IncluirModelos Then modelos = modelos.Concat(ModelosGenericos())
        ' Only models whose id appears in equipamentos.tipo remain. Registered types that match no
        ' model simply contribute nothing.
        If m_somenteCadastrados Then
            Dim tipos As New HashSet(Of Integer)
            Using cad As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select distinct tipo from equipamentos where tipo is not null")
                For Each r As DataRow In cad.Rows
                    tipos.Add(CInt(r(0)))
                Next
            End Using
            modelos = modelos.Where(Function(x) tipos.Contains(x.Id))
        End If

        ' Sorting uses the untranslated description, so the order does not change with the
        ' session's language. Generic models all carry brand "Modelo" and therefore group
        ' together.
        For Each m In modelos.OrderBy(Function(x) x.Marca).ThenBy(Function(x) x.Descricao)
            Dim generico = m.Id > 100
            ' EnvDataHora and EnvListaAcesso repeat Offline. RecebeBatidas is Offline or generic
            ' (id above 100). Generic models already have Offline True, so the generic test only
            ' changes the result for an id above 100 with Offline False.
            dt.Rows.Add(m.Id, m.Marca, minhaSESSAO.TraduzPalavra(m.Descricao), m.VersoesEpron, m.Online, m.Offline, m.Digital, m.EnvConfig, m.PossivelCatraca,
                        m.UsaTempoOnline, m.Offline, m.Offline, m.Offline OrElse generico, m.GravarSomenteAoGirarDesativado, m.ReportarEventosOnline)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Marca do modelo ("Henry", "Control ID", ...; "" para um modelo desconhecido).
    ''' ComModelo junta a descrição ("Henry - 7x"); AgruparModelos devolve "Modelo" para os
    ''' modelos genéricos de arquivo, senão a marca gravada neles.
    ''' </summary>
    Public Function RetornaMarca(ByVal Tipo As Integer, Optional ByVal ComModelo As Boolean = False, Optional ByVal AgruparModelos As Boolean = True) As String
        ' An unknown type gives "". With AgruparModelos False, a generic model's brand is read
        ' from equipamentos_modelos; if that row is missing, "Modelo" is kept.
        Dim m = Localizar(Tipo)
        Dim marca = m.Marca
        If marca = "Modelo" AndAlso Not AgruparModelos Then
            Dim db As IDBConnection = Cria_Database(minhaSESSAO)
            db.PreparaSelectComando("select marca from equipamentos_modelos where id = @id", 1)
            db.Insere_Parametro("@id", Tipo, TiposCampos.Inteiro)
            Using dt As DataTable = db.RetornaSelectComando()
                If dt.Rows.Count > 0 Then marca = dt.Rows(0)(0).ToString
            End Using
        End If
        ' For a generic model the description already starts with its brand, so marca "X" and
        ' modelo "Y" with ComModelo True and AgruparModelos False give "X - X Y".
        If ComModelo AndAlso m.Descricao <> "" Then Return marca & " - " & m.Descricao
        Return marca
    End Function

    ''' <summary>
    ''' Meios de comunicação e velocidades (separadas por ";") do modelo na versão de firmware
    ''' dada; o GPRS só vale para a versão "7x".
    ''' </summary>
    Public Sub RetornaDadosPorVersaoEpron(ByVal Tipo As Byte, ByVal Versao As String, ByRef Serial As Boolean, ByRef TcpIp As Boolean, ByRef Usb As Boolean,
                                         ByRef Modem As Boolean, ByRef Paralela As Boolean, ByRef Gprs As Boolean, ByRef Velocidades As String)
        ' Tipo is a Byte, so only ids 0 to 255 can be asked for here. For example, "STMG" with
        ' Versao "7" gives Serial, TcpIp and Modem True and Gprs False, and Velocidades is the
        ' serial list.
        Dim com = Localizar(Tipo).Comunicacoes
        Serial = com.Contains(COM_SERIAL)
        TcpIp = com.Contains(COM_TCP)
        Usb = com.Contains(COM_USB)
        Modem = com.Contains(COM_MODEM)
        Paralela = com.Contains(COM_LPT)
        ' Exact, case-sensitive comparison: "7x" enables GPRS and "7X" does not.
        Gprs = com.Contains(COM_GPRS) AndAlso Versao = "7x"
        Velocidades = If(Serial, VELOCIDADES_SERIAL, String.Empty)
    End Sub

#End Region

#Region "O que o modelo faz (pelo tipo)"

    ''' <summary>
    ''' This method and the similar ones below return one field of Localizar's model, so an unknown
    ''' type gives False or 0 rather than an error.
    ''' </summary>
    Public Function UsaDigital(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).Digital
    End Function

    Public Function PermiteEnvioDeConfiguracoes(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).EnvConfig
    End Function

    ''' <summary>A biometria do modelo é feita pelo servidor BioWeb (não por templates no equipamento).</summary>
    Public Function EhEquipamentoUtilizaBioWeb(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).BioWeb
    End Function

    ''' <summary>
    ''' Senha 4 gives True here and 4 from RetornarTamanhoSenha.
    ''' </summary>
    Public Function UsaSenha(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).Senha > 0
    End Function

    Public Function RetornarTamanhoSenha(ByVal Tipo As Integer) As Integer
        Return Localizar(Tipo).Senha
    End Function

    ''' <summary>
    ''' No catalog entry, generic model or blank model changes DigitosNIdentificador, so this
    ''' returns 20 for every type.
    ''' </summary>
    Public Function RetornarQuantidadeMaximasDigitosNIdentificador(ByVal Tipo As Integer) As Integer
        Return Localizar(Tipo).DigitosNIdentificador
    End Function

    Public Function UsaNIdentificadorComLetras(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).NIdentificadorComLetras
    End Function

    Public Function PermitirNumeroProvisorioComVirgula(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).ProvisorioComVirgula
    End Function

    Public Function PermitirMaster(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).Master
    End Function

    Public Function EnviaMensagemEspecifica(ByVal Tipo As Integer) As Boolean
        Return Localizar(Tipo).MensagemEspecifica
    End Function

    ''' <summary>Modelos que, on-line, só trabalham através do servidor de comunicação.</summary>
    Public Shared Function DeveComunicarPeloServidor(ByVal Tipo As Integer) As Boolean
        ' Shared, so only the catalog is searched and generic or unknown types return False.
        ' Entries of the brand named in the comparison, checked case-insensitively, return False
        ' even when ComunicarServidor is set.
        Dim m = Catalogo.FirstOrDefault(Function(x) x.Id = Tipo)
        Return m IsNot Nothing AndAlso m.ComunicarServidor AndAlso Not m.Marca.Equals("Henry", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Firmware Digicon (MCANet) controla o giro da catraca por conta própria.</summary>
    Public Shared Function EhFirmwareDigicon(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As Boolean
        ' Compares the structure's Tipo directly, without any catalog lookup.
        Return Equipamento.Tipo = TipoEquipamento.DigiconMCANet OrElse Equipamento.Tipo = TipoEquipamento.MCANetMatrix
    End Function

    ''' <summary>
    ''' A plain id comparison, used by EhHenry8xSuportaCadastroBiometriaViaEquipamento.
    ''' </summary>
    Public Function EhLinha8x(ByVal Tipo As Integer) As Boolean
        Return Tipo = TipoEquipamento.Primme
    End Function

    Public Function EhTrixZk(ByVal Tipo As Integer) As Boolean
        Return Tipo = TipoEquipamento.TrixZK3
    End Function

    Public Function EhLinhaZKPush(ByVal Tipo As Integer) As Boolean
        Return Tipo = TipoEquipamento.ZigPush OrElse Tipo = TipoEquipamento.ZkTecoPush
    End Function

#End Region

#Region "O que o equipamento cadastrado é (pelo id do equipamento)"

    Public Function EhHenry8xSuportaCadastroBiometriaViaEquipamento(ByVal EquipamentoID As Integer) As Boolean
        Dim m = ModeloDoEquipamento(EquipamentoID)
        ' The catalog entry for this id has Digital True, so the second test only matters if that
        ' entry changes.
        Return EhLinha8x(m.Id) AndAlso m.Digital
    End Function

    Public Function EhInterlaken(ByVal EquipamentoID As Integer) As Boolean
        ' These checks compare the model id from ModeloDoEquipamento. For an unknown type the
        ' blank model carries that same type as its id, so the result is simply a comparison of
        ' the stored type.
        Return ModeloDoEquipamento(EquipamentoID).Id = TipoEquipamento.Interlaken
    End Function

    Public Function EhNeokorosSdk(ByVal EquipamentoID As Integer) As Boolean
        Return ModeloDoEquipamento(EquipamentoID).Id = TipoEquipamento.Neokoros
    End Function

    Public Function EhGalneliaCheckIn(ByVal EquipamentoID As Integer) As Boolean
        Return ModeloDoEquipamento(EquipamentoID).Id = TipoEquipamento.GalneliaCheckIn
    End Function

    Public Function EhParkingCam(ByVal EquipamentoID As Integer) As Boolean
        Return ModeloDoEquipamento(EquipamentoID).Id = TipoEquipamento.ParkingCam
    End Function

    Public Function EhRwZigLock(ByVal EquipamentoID As Integer) As Boolean
        Return ModeloDoEquipamento(EquipamentoID).Id = TipoEquipamento.RwZigLock
    End Function

    ''' <summary>Control iD da linha iDAccess (gerenciador Control iD), que cadastra a biometria no próprio equipamento.</summary>
    Public Function EhControlIDiDaccess(ByVal EquipamentoID As Integer) As Boolean
        Dim m = ModeloDoEquipamento(EquipamentoID)
        ' Exact, case-sensitive brand match. Generic models carry brand "Modelo", so they never
        ' match. This is True for every catalog entry of that brand except ControlIdIDSecure.
        Return m.Marca = "Control ID" AndAlso m.Id <> TipoEquipamento.ControlIdIDSecure
    End Function

#End Region

#Region "Liberação manual"

    Public Function RetornarListaMarcasComLiberacao() As List(Of String)
        ' ToList returns a new list, so callers can change it without touching the shared array.
        Return MarcasComLiberacao.ToList()
    End Function

    ''' <summary>Equipamentos ativos e on-line, de marca que libera pelo sistema, por código.</summary>
    Public Function RetornarListaEquipamentosDisponiveisLiberacaoManual() As List(Of EquipamentoLiberacaoManual)
        Dim lista As New List(Of EquipamentoLiberacaoManual)
        Dim banco As IDBConnection = Cria_Database(minhaSESSAO)
        ' Only active, on-line equipamentos are read, in codigo order, and the filter below keeps
        ' that order.
        banco.PreparaSelectComando("select id, codigo, descricao, tipo from equipamentos where desativado = @desativado and on_line = @online order by codigo")
        banco.Insere_Parametro("@desativado", False, TiposCampos.Booleano)
        banco.Insere_Parametro("@online", True, TiposCampos.Booleano)
        Using dt As DataTable = banco.RetornaSelectComando()
            For Each r As DataRow In dt.Rows
                ' A NULL tipo becomes 0 and goes through the same brand lookup as any other type.
                Dim tipo = If(IsDBNull(r("tipo")), 0, CInt(r("tipo")))
                ' AgruparModelos keeps its default True, so generic models come back as "MODELO"
                ' and unknown types as "". Neither is in MarcasComLiberacao, so both are skipped.
                Dim marca = RetornaMarca(tipo).ToUpper
                ' The brand arrays hold upper-case names and are compared with the upper-cased
                ' brand, so a brand stored in mixed case still matches.
                If Not MarcasComLiberacao.Contains(marca) Then Continue For
                ' Descricao combines code and name, e.g. codigo 3 and descricao "Portaria" give "3
                ' - Portaria". LiberacaoContinua is False for brands in
                ' MarcasSemLiberacaoContinua.
                lista.Add(New EquipamentoLiberacaoManual With {.Id = CInt(r("id")), .Tipo = tipo,
                          .Descricao = r("codigo").ToString & " - " & r("descricao").ToString,
                          .LiberacaoContinua = Not MarcasSemLiberacaoContinua.Contains(marca)})
            Next
        End Using
        Return lista
    End Function

    ''' <summary>
    ''' Mensagem com os equipamentos que não liberam só num sentido (vazia quando o sentido é
    ''' ambos os lados ou todos suportam); no máximo dez nomes, como a tela faz.
    ''' </summary>
    Public Function VerificarEquipamentosSemSuporteASentido(ByVal Equipamentos As IEnumerable(Of EquipamentoLiberacaoManual), ByVal Sentido As LiberacoesManuais.SentidoLiberacao) As String
        ' Both directions are supported by every brand, so there is nothing to report.
        If Sentido = LiberacoesManuais.SentidoLiberacao.AmbosOsLados Then Return String.Empty
        Dim semSuporte = Equipamentos.Where(Function(x) MarcasSemSuporteASentido.Contains(RetornaMarca(x.Tipo).ToUpper)).Select(Function(x) x.Descricao).ToList()
        If semSuporte.Count = 0 Then Return String.Empty
        ' At most ten names, joined by a comma and a line break. With twelve unsupported
        ' equipamentos, ten names are listed and then a line with "..." is added.
        Dim texto = minhaSESSAO.TraduzPalavra("Os equipamentos abaixo não permitem escolher o sentido da liberação:") & vbCrLf & String.Join(", " & vbCrLf, semSuporte.Take(10))
        If semSuporte.Count > 10 Then texto &= vbCrLf & "..."
        Return texto
    End Function

#End Region

    ''' <summary>Biometria do modelo (a que os templates enviados ao equipamento devem ter).</summary>
    Friend Function RetornaTipoBiometria(ByVal Tipo As Integer) As ScannersDigitais.TiposBiometrias
        ' Models without Biometria, including unknown and generic ones, return the zero value of
        ' TiposBiometrias.
        Return Localizar(Tipo).Biometria
    End Function

End Class
