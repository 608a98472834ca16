''' <summary>
''' Kind of a line in the communication log of a device (LogComunicacao.SalvarLinha): what the
''' packet sent to or received from the device was. Named by the device drivers' log events.
''' </summary>
Public Enum TipoPacoteRegistro As Integer
    GERAL = 0
    Conexao = 1
    Requisicao = 2
    Comum = 3
    Informacao = 4
    Informação = 5
    TextoLivre2PC = 6
    OUT_Geral = 7
    IN_Geral = 8
    OUT_Resp_Leitora = 9
    GIRO = 10
    LIBERACAO = 11
    LogdeGiro0 = 12
    RespostaComum2PC = 13
    Mensagem = 14
    Dados = 15
    Evento = 16
    ProcessamentoComum = 17
    Status = 18
    ENTRADA = 19
    Rede = 20
    Acionamento = 21
End Enum
