' Exposes the WCF service operations for fingerprint, person, message, date/time and record
' transfers to equipment, and builds the communication object with settings read from the session.
' Each service operation follows the same pattern: obtain a ComunicacaoOffline for the equipment
' ID inside a Using block, write a translated log line with the ID padded to five digits, forward
' the arguments to the matching offline method and return its stuRESPOSTA_OFFLINE. The private
' lookups find the live device object for an ID in the collections held by the class. The
' constructor must run first, because it sets the session and the shared logger that every
' operation uses.
Imports System
Imports System.Math
Imports System.Windows.Forms

Imports System.ServiceModel
Imports System.Collections.Generic

Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais
Imports Galnelia.Comum.ComunicacaoHenry.Servico
Imports Galnelia.Comum.ComunicacaoHenry.Evento

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "Variáveis"

    ''' <summary>
    ''' Index-aligned with arrCONFIGS: RetornaInstanciaHenry7xComunicacaoServidor takes the position
    ''' found here and reads the Henry7x configuration at that same position, so both must be filled
    ''' in the same order.
    ''' </summary>
    Private lstEQUIPAMENTOS As New List(Of Galnelia.Comum.Equipamentos.stuEQUIPAMENTO)
    Private lstSENHAS As New List(Of stuCTRL_SENHA)

    ''' <summary>
    ''' Starts as an empty structure and is replaced in the constructor by the values that
    ''' ConfigImpressaoFicha.CarregaConfigs loads.
    ''' </summary>
    Private stCONFIGIMPRESSAO As ConfigImpressaoFicha.stuConfigs = New ConfigImpressaoFicha.stuConfigs

    ''' <summary>
    ''' Turned on only when the "OnlineExibirFelizAniver" setting reads as TRUE in the constructor.
    ''' </summary>
    Private _exibirAniversarios As Boolean = False


    'BioNET
    Private bioOnlineHenry7x As Boolean = False
    Private bioOnlineTecnibraIHM As Boolean = False
    Private IHMDigTotalBanco As Integer = 0
    Private IHMDigUltimoId As Integer = 0


    'Proveu Solutions
    Private bioOnlineProveu As Boolean = False
    Private bioOnlineVirdi As Boolean = False

    'Bilhetes

    Private m_listaContextosClientesWcf As New List(Of OperationContext)


    'Lista que vai conter todas as câmeras do tipo BioWeb.

#End Region

#Region "Interface IWCFServicoOnline"
    ''' <summary>
    ''' ArrayDigitais is passed ByRef straight through, so any change the offline call makes to the
    ''' array reaches the WCF caller.
    ''' </summary>
    Public Function ApagarDigitais(IDEquipamento As Integer, ByRef ArrayDigitais() As String) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.ApagarDigitais
        Dim RESPOSTA As stuRESPOSTA_OFFLINE

        ' The Using block disposes the offline object after this single operation, so no
        ' connection object outlives the call.
        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            ' The format "00000" pads the ID to five digits, so ID 42 logs as "00042", while
            ' 123456 keeps all six digits. ApagarDigitaisTodas writes the same text, so the log
            ' does not tell the two delete operations apart.
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Apagar digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            RESPOSTA = objOFF.ApagarDigitais(IDEquipamento, ArrayDigitais, True)
        End Using

        Return RESPOSTA
    End Function

    Public Function ApagarDigitaisTodas(IDEquipamento As Integer) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.ApagarDigitaisTodas
        Dim RESPOSTA As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Apagar digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            RESPOSTA = objOFF.ApagarDigitaisTodas(IDEquipamento, True)
        End Using

        Return RESPOSTA
    End Function

    ''' <summary>
    ''' Lista is forwarded ByRef, so the offline method works on the caller's table.
    ''' </summary>
    Public Function EnviaDigitais(IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviaDigitais
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Enviar digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))

            Resposta = objOFF.EnviaDigitais(IDEquipamento, Lista, True)
        End Using
        Return Resposta
    End Function

    Public Function EnviaMensagensEspeficicas(id_equip As Integer) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviaMensagensEspeficicas
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(id_equip)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Enviar mensagem específica", False, False) & " ID: " & id_equip.ToString("00000"))
            Resposta = objOFF.EnviaMensagensEspeficicas(id_equip, True)
        End Using

        Return Resposta
    End Function

    Public Function EnviarDataHora(IDEquipamento As Integer) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviarDataHora
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Enviar data e hora", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            ' Unlike most other operations, this one passes a third Boolean argument (False) after
            ' True.
            Resposta = objOFF.EnviarDataHora(IDEquipamento, True, False)
        End Using

        Return Resposta
    End Function

    ''' <summary>
    ''' The parameter order differs from the offline call: enviarInadimplentesBloqueado is passed as
    ''' the fourth argument and SomenteMasters as the last one, so keep this mapping if either
    ''' signature changes.
    ''' </summary>
    Public Function EnviarPessoas(IDEquipamento As Integer, SomenteSemDigital As Boolean, IgnorarBloqueados As Boolean, SomenteMasters As Boolean, enviarInadimplentesBloqueado As Boolean) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.EnviarPessoas
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Enviar pessoas", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            Resposta = objOFF.EnviarPessoas(IDEquipamento, SomenteSemDigital, IgnorarBloqueados, enviarInadimplentesBloqueado, True, False, SomenteMasters)
        End Using

        Return Resposta
    End Function

    Public Function RecebeDigitais(IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.RecebeDigitais
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Receber digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            ' The caller's table receives this instance's session before the transfer, so the
            ' table works with the same session as the log and translation calls.
            Lista.minhaSESSAO = minhaSESSAO
            Resposta = objOFF.RecebeDigitais(IDEquipamento, Lista, True)
        End Using

        Return Resposta
    End Function

    ''' <summary>
    ''' Uses the same log text as RecebeDigitais, but it transfers the fingerprints of the one
    ''' person identified by nIdentificador.
    ''' </summary>
    Public Function ReceberDigitaisPessoa(equipamentoId As Integer, nIdentificador As String) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.ReceberDigitaisPessoa
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(equipamentoId)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Receber digitais", False, False) & " ID: " & equipamentoId.ToString("00000"))
            Resposta = objOFF.ReceberDigitaisPessoa(equipamentoId, nIdentificador, True)
        End Using

        Return Resposta
    End Function

    ''' <summary>
    ''' When dtREJEITADOS is omitted, Nothing is forwarded, and the offline method decides how to
    ''' handle the missing table.
    ''' </summary>
    Public Function RecebeRegistros(IDEquipamento As Integer, Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.RecebeRegistros
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Receber registros", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            Resposta = objOFF.RecebeRegistros(IDEquipamento, dtREJEITADOS, True, False)
        End Using

        Return Resposta
    End Function

    Public Function RecebeListaDigitais(IDEquipamento As Integer, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.RecebeListaDigitais
        Dim Resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(IDEquipamento)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Receber lista digitais", False, False) & " ID: " & IDEquipamento.ToString("00000"))
            ' Same session assignment as in RecebeDigitais, done before the list is filled.
            Lista.minhaSESSAO = minhaSESSAO
            Resposta = objOFF.RecebeListaDigitais(IDEquipamento, Lista, True)
        End Using

        Return Resposta
    End Function

    Public Function CadastrarUmaBiometria(equipamentoId As Integer, matricula As String) As stuRESPOSTA_OFFLINE Implements IWCFServicoOnline.CadastrarUmaBiometria
        Dim resposta As stuRESPOSTA_OFFLINE

        Using objOFF As ComunicacaoOffline = RetornarComunicacaoOffline(equipamentoId)
            log_comu.SalvarLinha(TipoPacoteRegistro.Comum, minhaSESSAO.TraduzPalavra("Cadastrar biometria", False, False) & " ID: " & equipamentoId.ToString("00000"))
            resposta = objOFF.CadastrarBiometria(equipamentoId, matricula, True)
        End Using

        Return resposta
    End Function


#End Region

#Region "Funções gerais"
    ''' <summary>
    ''' Returns Nothing when no kernel exists. Otherwise it builds a new Henry7x on every call,
    ''' attached to the kernel the class already holds.
    ''' </summary>
    Private Function RetornaInstanciaHenry7xComunicacaoServidor(EquipamentoID As Integer) As Henry7x
        If mKernel Is Nothing Then
            Return Nothing
        End If

        Dim objH7x As Galnelia.Comum.Henry7x = New Galnelia.Comum.Henry7x(minhaSESSAO)
        objH7x.UsarKernelInstanciado(mKernel)

        'Busca Para que a configuração respeite o mesmo padrão, independente
        'da ordem criada, ou do padrão do equipamento solicitado
        For i As Integer = 0 To lstEQUIPAMENTOS.Count - 1
            ' The first entry with a matching ID decides the result. For example, if ID 7 is at
            ' position 2, H7xThread comes from arrCONFIGS(2). If the ID is absent, H7xThread keeps
            ' whatever value the Henry7x constructor gave it.
            If lstEQUIPAMENTOS(i).ID = EquipamentoID Then
                objH7x.H7xThread = arrCONFIGS(i).H7xIndice
                Exit For
            End If
        Next

        Return objH7x
    End Function

    ''' <summary>
    ''' Scans objPRIMME by position and returns the first device whose online data carries the ID.
    ''' It returns Nothing when the list is Nothing or has no match.
    ''' </summary>
    Private Function RetornarInstanciaPrimme(EquipamentoID As Integer) As HenryPrimmeAcesso
        If objPRIMME Is Nothing Then
            Return Nothing
        End If

        For i As Integer = 0 To objPRIMME.Count - 1
            If objPRIMME.Item(i).DadosEquipamentoOnline.ID = EquipamentoID Then
                Return objPRIMME.Item(i)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same first-match linear search as RetornarInstanciaPrimme, applied to the ZK InBio list.
    ''' </summary>
    Private Function RetornarInstanciaZkInbio(EquipamentoID As Integer) As ZkInBio
        If objZK_InBio Is Nothing Then
            Return Nothing
        End If

        For i As Integer = 0 To objZK_InBio.Count - 1
            If objZK_InBio.Item(i).DadosEquipamentoOnline.ID = EquipamentoID Then
                Return objZK_InBio.Item(i)
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Matches on EquipamentoId itself rather than on DadosEquipamentoOnline.ID, but otherwise
    ''' follows the same first-match search as the other lookups.
    ''' </summary>
    Private Function RetornarInstanciaBioliteNet(EquipamentoID As Integer) As BioLiteNet
        If objBIOLITE Is Nothing Then
            Return Nothing
        End If

        For i As Integer = 0 To objBIOLITE.Count - 1
            If objBIOLITE.Item(i).EquipamentoId = EquipamentoID Then
                Return objBIOLITE.Item(i)
            End If
        Next

        Return Nothing
    End Function

    Private Function RetornarInstanciaInterlaken(EquipamentoID As Integer) As Interlaken
        ' Unlike the list searches, this is a keyed lookup in a dictionary. A missing dictionary,
        ' an empty dictionary or an absent key all give Nothing.
        If objEQUIP_ONLINE Is Nothing OrElse objEQUIP_ONLINE.Count = 0 OrElse Not objEQUIP_ONLINE.ContainsKey(EquipamentoID) Then
            Return Nothing
        End If

        ' DirectCast raises InvalidCastException if the entry stored under this ID is not an
        ' Interlaken.
        Return DirectCast(objEQUIP_ONLINE(EquipamentoID), Interlaken)
    End Function

#End Region

#Region "Construtor"
    ''' <summary>
    ''' SessaoAtual must be set before anything else, because the logger, the configuration reads
    ''' and the print settings below all use it.
    ''' </summary>
    Sub New(ByRef SessaoAtual As Sessao, Optional ExibirAcessos As Boolean = False)

        Me.minhaSESSAO = SessaoAtual
        Me.mExibirAcessos = ExibirAcessos

        ' log_comu is reached through the class name, so it is shared: each new instance replaces
        ' the logger that every instance uses.
        ComunicacaoOnline.log_comu = New LogComunicacao(Me.minhaSESSAO)

        ' The comparison ignores case through ToUpper, so "true" and "True" both enable the flag,
        ' and any other value leaves it at its current value.
        If Me.minhaSESSAO.LerConfig("ExibirNFolhaDisplay").ToUpper().Equals("TRUE") Then
            Me.xUSA_NFOLHA_MENSAGEM = True
        End If

        If Me.minhaSESSAO.LerConfig("OnlineExibirFelizAniver").ToUpper().Equals("TRUE") Then
            Me._exibirAniversarios = True
        End If

        ' Loads the print-sheet settings once at construction, overwriting the default structure
        ' in stCONFIGIMPRESSAO.
        Dim ficha_impressao As New ConfigImpressaoFicha(Me.minhaSESSAO)
        Me.stCONFIGIMPRESSAO = ficha_impressao.CarregaConfigs()

    End Sub

#End Region

End Class
