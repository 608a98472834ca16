Imports System.IO
Imports Galnelia.Comum.Equipamentos

' ControliD members of IEquipamentoComunicacaoUsb that the USB screen (010 frmENVIAR_RECEBER) and
' ComunicacaoOffline.BuscarInstanciaComunicacaoUsb call: the pendrive folder, the people file and
' the access-log file.
Partial Public Class ControliD

    Private Const ARQUIVO_SINCRONIZACAO_USB As String = "sync.txt"
    Private Const ARQUIVO_BATIDAS_USB As String = "access_logs.csv"

    ''' <summary>The pendrive file carries people and rules, not the biometric templates.</summary>
    Public ReadOnly Property PermiteManutencaoBiometriasUsb As Boolean Implements IEquipamentoComunicacaoUsb.PermiteManutencaoBiometriasUsb
        Get
            Return False
        End Get
    End Property

    Public Function EhComunicacaoUsb(equipamentoId As Integer) As Boolean Implements IEquipamentoComunicacaoUsb.EhComunicacaoUsb
        Dim dados As New stuEQUIPAMENTO
        If Not New Equipamentos(m_sessao).LocalizarEquipamento(equipamentoId, dados) Then Return False
        Return dados.TipoComunicacao = TipoComunicacao.USB AndAlso EhTipoControliD(dados.Tipo)
    End Function

    ''' <summary>idDispositivo is the root of the pendrive chosen on the screen.</summary>
    Public Function ObterPastaPendrive(dadosEquipamento As stuEQUIPAMENTO, idDispositivo As String) As String Implements IEquipamentoComunicacaoUsb.ObterPastaPendrive
        Return idDispositivo
    End Function

    Public Function ObterCaminhoArquivoBatidasPendrive(dadosEquipamento As stuEQUIPAMENTO, idDispositivo As String) As String Implements IEquipamentoComunicacaoUsb.ObterCaminhoArquivoBatidasPendrive
        Return Path.Combine(idDispositivo, ARQUIVO_BATIDAS_USB)
    End Function

    ''' <summary>Writes the equipment's sync file (the one kept in config_ext) to the pendrive folder.</summary>
    Public Function EnviarListaPessoasUsb(dadosEquipamento As stuEQUIPAMENTO, opcoes As IEquipamentoComunicacaoUsb.OpcoesEnviarListaPessoasUsb) As stuRESPOSTA_OFFLINE Implements IEquipamentoComunicacaoUsb.EnviarListaPessoasUsb
        Dim arquivo = RetornarArquivoSincronizacaoUsb(dadosEquipamento)
        If String.IsNullOrEmpty(arquivo) Then
            Return New stuRESPOSTA_OFFLINE With {.ErroComunicacao = True, .MensagemErro = m_sessao.TraduzPalavra("Arquivo de sincronização não encontrado", False, False)}
        End If
        File.WriteAllText(Path.Combine(opcoes.Pasta, ARQUIVO_SINCRONIZACAO_USB), arquivo)
        Return New stuRESPOSTA_OFFLINE With {.ErroComunicacao = False, .MensagemErro = ""}
    End Function

    ''' <summary>
    ''' Reads the access log the terminal writes to the pendrive: a header line, then
    ''' "id,time,event,device_id,identifier_id,user_id,portal_id" rows (time in Unix seconds).
    ''' </summary>
    Public Function ConverterArquivoUsbParaBatidas(dadosEquipamento As stuEQUIPAMENTO, caminhoArquivo As String) As List(Of stuDADOSOFFLINE) Implements IEquipamentoComunicacaoUsb.ConverterArquivoUsbParaBatidas
        CarregarConfiguracoes(dadosEquipamento)
        Dim batidas As New List(Of stuDADOSOFFLINE)
        For Each linha In File.ReadAllLines(caminhoArquivo).Skip(1)
            Dim campos = linha.Split(","c)
            If campos.Length < 7 OrElse String.IsNullOrWhiteSpace(campos(5)) Then Continue For
            Dim dataHora = DateTimeOffset.FromUnixTimeSeconds(CLng(campos(1))).UtcDateTime
            batidas.Add(New stuDADOSOFFLINE With {
                .Matricula = If(m_usarMascaraWiegand, BuscarMatricula(CLng(campos(5))), campos(5)),
                .Data = dataHora.Date,
                .Hora = dataHora.ToString("HH:mm:ss"),
                .EquipamentoID = dadosEquipamento.ID,
                .EquipamentoCodigo = dadosEquipamento.Codigo,
                .TipoRegistro = TiposRegistroAcesso.Entrada,
                .Funcao = "0"
            })
        Next
        Return batidas
    End Function

    Private Shared Function EhTipoControliD(tipo As Integer) As Boolean
        Return {TipoEquipamento.ControliDElitec, TipoEquipamento.ControliDiDAccess, TipoEquipamento.ControliDiDFlex,
                TipoEquipamento.ControliDiDBlock, TipoEquipamento.ControliDiDBox, TipoEquipamento.iDAccessNano,
                TipoEquipamento.iDAccessX, TipoEquipamento.iDUHF}.Contains(CType(tipo, TipoEquipamento))
    End Function

End Class
