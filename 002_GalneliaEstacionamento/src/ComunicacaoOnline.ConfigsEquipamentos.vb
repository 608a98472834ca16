Imports Galnelia.Comum

Partial Public Class ComunicacaoOnline

    ''' <summary>
    ''' Estado da comunicação de cada equipamento online, na mesma posição de lstEQUIPAMENTOS
    ''' (H7xIndice é o índice do equipamento no kernel Henry 7x; -99 quando não é um 7x).
    ''' </summary>
    Private Structure stuCONFIG_EQUIPAMENTO
        Public H7xIndice As Integer
        Public H7xConfig As Henry7x.Config7xEquipamento
        Public Conectado As Boolean
        Public TentouConectar As Boolean
        Public Processando As Boolean
        Public ColetarRegsOffline As Boolean
        Public NumTesteReconexao As Integer
        Public UltimoAcesso As Date
        Public NaoControlarGiro As Boolean
        Public DataHoraControlarGiro As Date
        Public EstruturaEventosRegistros As EventosRegistrosEstacionamento.stuREGISTRO
    End Structure

    ''' <summary>
    ''' Indexed by the position of an equipment's ID in lstEQUIPAMENTOS; the connection handlers
    ''' check that position against Length before setting Conectado.
    ''' </summary>
    Private arrCONFIGS() As stuCONFIG_EQUIPAMENTO

#Region "TecniBra Catraca"

    ''' <summary>
    ''' The decision is made once, then sent to every objTEC instance whose EquipamentoID matches;
    ''' with no match, nothing is answered and no release line is logged.
    ''' </summary>
    Private Sub objTEC_RegistroOn(NIdentificador As String, Periferico As TiposPerifericos, Saida As Boolean, EquipamentoID As Integer)
        ' Pads the identifier to 20 digits and the ID to 5, e.g. ID 7 becomes "00007".
        log_comu.SalvarLinha(TipoPacoteRegistro.ENTRADA, NIdentificador.PadLeft(20, "0"c) & " - " & EquipamentoID.ToString.PadLeft(5, "0"c) & " - " & Saida.ToString)
        Dim resp As stuRESPOSTA_ONLINE = ProcessaAcessoOnline(NIdentificador, EquipamentoID, Saida, 255, False, Nothing, Periferico, False, "", 0, False)
        For i = 0 To objTEC.Count - 1
            If objTEC(i).EquipamentoID = EquipamentoID Then
                ' Logged inside the loop, so each matching instance adds its own release line.
                log_comu.SalvarLinha(TipoPacoteRegistro.LIBERACAO, resp.Mensagem & " - " & CInt(resp.Liberacao).ToString)
                objTEC(i).LiberarAcesso(resp)
            End If
        Next
    End Sub

#End Region

End Class
