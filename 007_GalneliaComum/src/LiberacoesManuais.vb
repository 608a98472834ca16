Imports Galnelia.DBA

''' <summary>
''' Registro das liberações manuais de catracas e cancelas feitas pelo operador (liberacoes_manuais:
''' data, hora em segundos desde a meia-noite, tipo, equipamento, usuário e pessoa).
''' </summary>
Public Class LiberacoesManuais

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Os três nomes de cada valor são os que as telas e os relatórios usam.</summary>
    Public Enum TipoLiberacao As Byte
        Unica = 0
        Acesso = 0
        LiberadoUm = 0
        Continua = 1
        LiberacaoContinua = 1
        Continuo = 1
        Cancelamento = 2
        CancelarLiberacaoContinua = 2
        CanceladoContinuo = 2
    End Enum

    Public Enum SentidoLiberacao As Byte
        AmbosOsLados = 0
        Entrada = 1
        Saída = 2
    End Enum

    Public Class DadosLiberacoesManuais
        Public Property Data As Date
        ''' <summary>Só a hora do dia conta.</summary>
        Public Property Hora As Date
        Public Property TipoLiberacao As TipoLiberacao
        Public Property Sentido As SentidoLiberacao
        Public Property EquipamentoId As Integer
        Public Property UsuarioId As Integer
        ''' <summary>0: liberação sem pessoa indicada.</summary>
        Public Property PessoaId As Integer
    End Class

    ''' <summary>Grava a liberação; False quando falta o equipamento ou nada foi gravado.</summary>
    Public Function IncluirLiberacaoManual(ByVal Dados As DadosLiberacoesManuais) As Boolean
        If Dados Is Nothing OrElse Dados.EquipamentoId = 0 Then Return False

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("liberacoes_manuais")
        DB.Insere_Campo("data", Dados.Data.Date, TiposCampos.Data)
        DB.Insere_Campo("hora", CInt(Dados.Hora.TimeOfDay.TotalSeconds), TiposCampos.Inteiro)
        DB.Insere_Campo("tipo_liberacao", CInt(Dados.TipoLiberacao), TiposCampos.Inteiro)
        DB.Insere_Campo("equipamento_id", Dados.EquipamentoId, TiposCampos.Inteiro)
        DB.Insere_Campo("usuario_id", Dados.UsuarioId, TiposCampos.Inteiro)
        DB.Insere_Campo("pessoa_id", If(Dados.PessoaId > 0, CObj(Dados.PessoaId), DBNull.Value), TiposCampos.Inteiro)
        Return DB.Atualiza() > 0
    End Function

    ''' <summary>
    ''' Mensagem que impede liberar para a pessoa indicada, ou vazio quando pode: sem pessoa (0) não
    ''' há o que conferir; uma pessoa que não está cadastrada é recusada.
    ''' </summary>
    Public Function ConsultarLiberacaoPessoa(ByVal PessoaID As Integer) As String
        If PessoaID <= 0 Then Return ""
        If Not ExisteComParametros(Cria_Database(minhaSESSAO), "select id from pessoas where id = @p0", PessoaID) Then
            Return minhaSESSAO.TraduzPalavra("Pessoa não encontrada", False, False)
        End If
        Return ""
    End Function

End Class

''' <summary>
''' Valores gravados nas liberações e bloqueios extras e comparados pela comunicação on-line:
''' sentido 0 (Manual) vale para os dois lados.
''' </summary>
Public Class ConfigurarLiberacao

    Public Enum TipoBloqueios As Byte
        Manual = 0
    End Enum

    Public Enum SentidoLiberacaoExtra As Byte
        Entrada = 1
        Saida = 2
    End Enum

    ''' <summary>Tipo do bloqueio extra: Horario é o bloqueio por período de datas e horas; Data vale a partir da data e hora de início.</summary>
    Public Enum TipoImportacoes As Byte
        Horario = 0
        Data = 1
    End Enum

End Class
