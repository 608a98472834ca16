Imports Galnelia.DBA

''' <summary>
''' Registros de eventos (tabela eventos_registros) gravados pela comunicação online: acessos
''' negados, números não encontrados, mensagens de equipamentos. SemLog = True não grava o log
''' de operações a cada registro.
''' </summary>
Public Class EventosRegistros

    ''' <summary>
    ''' Operation code handed to GeraLog for each inclusion.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 107

    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' When True, IncluirRegistro skips GeraLog. This lets a caller write many rows without adding
    ''' a log entry for each one.
    ''' </summary>
    Private m_semLog As Boolean

    Public Sub New(ByVal DLLSessao As Sessao, Optional ByVal SemLog As Boolean = False)
        minhaSESSAO = DLLSessao
        m_semLog = SemLog
    End Sub

    ''' <summary>Tipo do evento (eventos_registros.tipo), nos números de TiposRegistros.</summary>
    Public Enum TipoEventoRegistro As Byte
        Interno = 0
        NegadoPorPessoa = 1
        Entrada = 2
        Saida = 3
    End Enum

    Public Enum ResultadoGravacaoRegistro
        OK = 0
        DescricaoCaracteresInvalidos = 1
        RegistroNaoEncontrado = 2
    End Enum

    Public Structure stuREGISTRO
        Public Data As Date
        ''' <summary>Segundos desde a meia-noite.</summary>
        Public Hora As Integer
        Public Descricao As String
        Public Tipo As TipoEventoRegistro
        Public PessoaID As Integer
        Public EquipamentoID As Integer
        Public NIdentificador As String
    End Structure

    ''' <summary>
    ''' The only input handling here is defaulting the date and turning empty values into NULL. The
    ''' only failure reported is Atualiza returning zero.
    ''' </summary>
    Public Function IncluirRegistro(ByVal Dados As stuREGISTRO) As ResultadoGravacaoRegistro
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' A Date left at its default becomes today. Only the date part is stored, because the time
        ' of day lives in Hora.
        If Dados.Data = Nothing Then Dados.Data = Today

        DB.Inicia_Insert("eventos_registros")
        DB.Insere_Campo("data", Dados.Data.Date, TiposCampos.Data)
        DB.Insere_Campo("hora", Dados.Hora, TiposCampos.Inteiro)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("tipo", CInt(Dados.Tipo), TiposCampos.Inteiro)
        ' The negado flag is derived from Tipo, so it is True only on NegadoPorPessoa rows.
        DB.Insere_Campo("negado", Dados.Tipo = TipoEventoRegistro.NegadoPorPessoa, TiposCampos.Logico)
        ' IDs of zero or less become NULL, so a row may have no person or no equipment.
        DB.Insere_Campo("pessoa_id", If(Dados.PessoaID > 0, CObj(Dados.PessoaID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("equipamento_id", If(Dados.EquipamentoID > 0, CObj(Dados.EquipamentoID), DBNull.Value), TiposCampos.Inteiro)
        ' An empty or Nothing identifier is passed as Nothing rather than as an empty string.
        DB.Insere_Campo("n_identificador", If(String.IsNullOrEmpty(Dados.NIdentificador), Nothing, Dados.NIdentificador), TiposCampos.Texto)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoRegistro.RegistroNaoEncontrado

        ' RetornaUltimoID is asked on the same DB object right after the insert, to put the new ID
        ' in the log text.
        If Not m_semLog Then GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & DB.RetornaUltimoID("eventos_registros").ToString)
        Return ResultadoGravacaoRegistro.OK
    End Function

    ''' <summary>Registro interno de um número lido num equipamento (sem pessoa).</summary>
    Public Function IncluirRegistro(ByVal Matricula As String, ByVal Descricao As String, ByVal Data As Date, ByVal EquipamentoID As Integer) As ResultadoGravacaoRegistro
        ' Hora is the whole seconds of the time of day, so 14:30:15 gives 52215. CInt rounds, so
        ' 23:59:59.6 would give 86400, which Mod 86400 folds back to 0. PessoaID stays 0 and is
        ' stored as NULL.
        Return IncluirRegistro(New stuREGISTRO With {.Data = Data.Date,
                                                     .Hora = CInt(Data.TimeOfDay.TotalSeconds) Mod 86400,
                                                     .Descricao = Descricao,
                                                     .Tipo = TipoEventoRegistro.Interno,
                                                     .EquipamentoID = EquipamentoID,
                                                     .NIdentificador = Matricula})
    End Function

End Class
