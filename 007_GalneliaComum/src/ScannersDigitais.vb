Imports System.Runtime.Serialization

''' <summary>
''' Leitores biométricos de mesa (USB) e os tipos de biometria que o sistema conhece.
''' Nenhum SDK de leitor é carregado aqui: sem leitor conectado, a captura falha com a mensagem
''' de leitor não conectado.
''' </summary>
Public Class ScannersDigitais

    Private minhaSESSAO As Sessao

    ''' <summary>Origem (fabricante/formato) de um template biométrico.</summary>
    Public Enum TiposBiometrias As Integer
        DESCONHECIDO = 0
        NaoInformado = 0
        Galnelia = 1
        ' ControliD 14 e Tecnibra 4: os números que a tela de digitais compara (cmbSEL_EQUIP).
        ControliD = 14
        Primme = 3
        Anviz = 6
        Anviz_640 = 5
        Tecnibra = 4
        IHM = 4
        Topdata = 7
        Inners = 8
        TopDataNitgem = 9
        TOPDATA_LC = 10
        NitgenLC = 10
        Topdata7x = 11
        TopDataDoisDedos = 12
        DigitalPersona = 13
        Handkey = 2
        IRHand = 2
        Sagem = 15
        TrixNeokoros = 16
        Neokoros = 16
        Virdi = 17
        Virdi2 = 18
        Nitgen = 19
        Vetronic = 20
        Henry7x = 21
        Henry7x_2 = 22
        HenryVS7x = 23
        Henry72_8x = 24
        HenryZIG_7xx = 25
        Hamster7x = 26
        HamsterQ7x = 27
        Mega8x = 28
        Innovate7x = 29
        Inova = 30
        RwZigLock = 31
        ZigLock_RW = 31
        ZigLock = 32
        GalneliaBioWeb = 34
        Galnelia_BioWeb = 34
        BioWeb = 34
        BiometriaWeb = 34
        GalneliaWeb = 35
        GalneliaCaptor = 36
        Suprema = 37
        Madis = 38
        MadisSagem = 39
        DimepSagem = 40
        SagemSTVista = 41
        CrossMatch = 42
        CrossMatch10Fingers = 43
        Trix = 44
        TrixXTM = 45
        Trix_7x = 46
        TrixZK = 47
        Trix_Zk = 47
        Coisa = 48
        Cama2000 = 49
        R503 = 50
        URU4000 = 51
        IDLE = 52
        Interlaken = 53
        Face = 34
        Facial = 55
        Biofacial = 56
        Rostos = 57
        FacialThink6x = 58
        FacialThinkAtivo = 59
        BioSc = 60
        Dex2Digital = 61
        DigicomCS = 62
        Secugen = 63
        SecugenCV = 64
        CardiasN = 65
        Iclass = 66
        ICARD = 67
        ZkFinger = 68
        ZkFace = 69
        ZkIrisBio = 70
        Zk = 71
        ZKTeco = 72
        UrtechIrisBio = 73
        Futronic = 74
        HenryBioLeitor = 75
        SecMCANet = 76
        ControlIDter = 77
        Digital = 78
        SOMENTE_SISTEMA = 79
        BioIT = 80
        Biometrix = 81
        Proveu = 82
        DescartesCelular2 = 83
        Hexagon = 84
        ValidatorAlfanet466 = 85
        Palm = 86
        HoneywellUbio = 87
        HoneywellNGo = 88
        IDBio_API = 89
        Idbio = 90
        Mifare = 91
        OptFoto = 92
    End Enum

    Public Enum ModelosFutronic As Integer
        Fs80 = 0
        Fs88 = 1
    End Enum

    ''' <summary>Resultado de uma captura de digital.</summary>
    <DataContract>
    <KnownType(GetType(Bitmap))>
    Public Structure TemplateScanner
        <DataMember> Public Property Template As Byte()
        <DataMember> Public Property Qualidade As Integer
        <DataMember> Public Property Imagem As Image
        <DataMember> Public Property BytesImagem As Byte()
        <DataMember> Public Property Falha As Boolean
        <DataMember> Public Property MensagemFalha As String
    End Structure

    Public Sub New(ByVal Sessao As Sessao)
        minhaSESSAO = Sessao
    End Sub

    ''' <summary>Nenhum leitor de mesa está conectado a esta máquina.</summary>
    Public Function ScannerConectado(ByVal tipo As TiposBiometrias) As Boolean
        Return False
    End Function

    Public Function CapturaUma(ByVal tipo As TiposBiometrias, ByVal templateComparar() As Byte, Optional ByVal controle As Object = Nothing, Optional ByVal mensagem As String = "", Optional ByVal janela As IntPtr = Nothing) As TemplateScanner
        Return New TemplateScanner With {
            .Falha = True,
            .MensagemFalha = minhaSESSAO.TraduzPalavra("Leitor biométrico não conectado", False, False)
        }
    End Function

    Public Sub CancelaCapturaUma(ByVal tipo As TiposBiometrias)
    End Sub

    ''' <summary>Junta as amostras num template pelo leitor; sem leitor conectado, devolve o erro.</summary>
    Public Function MergeTemplate(ByVal tipo As TiposBiometrias, ByVal equipamentoID As Integer, ByVal templates As IEnumerable) As stuRESPOSTA_OFFLINE
        Return New stuRESPOSTA_OFFLINE With {.ErroComunicacao = True, .MensagemErro = minhaSESSAO.TraduzPalavra("Leitor biométrico não conectado", False, False)}
    End Function

    ''' <summary>True quando o mesmo template, do mesmo tipo, já está gravado em outra digital
    ''' (digitalID: a que se edita, 0 na inclusão).</summary>
    Public Function ConferirDigital(ByVal tipo As TiposBiometrias, ByVal template() As Byte, ByVal digitalID As Integer) As Boolean
        If template Is Nothing OrElse template.Length = 0 Then Return False
        Dim db = Cria_Database(minhaSESSAO)
        db.PreparaSelectComando("SELECT id FROM pessoas_digitais WHERE tipo_biometria = @tipo AND template = @template AND id <> @id", 1)
        db.Insere_Parametro("@tipo", CInt(tipo))
        db.Insere_Parametro("@template", template)
        db.Insere_Parametro("@id", digitalID)
        Return db.RetornaSelectComando().Rows.Count > 0
    End Function

    ''' <summary>Id do equipamento SecBio ligado a esta máquina como leitor: nenhum está (0).</summary>
    Public Function RetornaIdEquipamentoSecBio() As Integer
        Return 0
    End Function

    Public Sub EnviaComandoDescontectar(ByVal equipamentoID As Integer)
    End Sub

    Public Sub EnviaComandoConectar(ByVal equipamentoID As Integer)
    End Sub

End Class
