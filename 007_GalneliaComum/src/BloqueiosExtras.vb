Imports Galnelia.DBA

''' <summary>
''' Bloqueios extras de uma pessoa: a partir de uma data e hora (o fim pode ficar em aberto), num
''' sentido e em equipamentos (ids separados por vírgula), com a mensagem do display; opcionalmente
''' dentro de um grupo (BloqueiosExtrasGrupo).
''' </summary>
Public Class BloqueiosExtras

    ''' <summary>
    ''' Event codes passed to GeraLog when a block is inserted or deleted.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 629
    Private Const LOG_EXCLUSAO As Integer = 630

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Inativo: vale nos dois sentidos.</summary>
    Public Enum SentidoBloqExtras As Byte
        Inativo = 0
        SomenteEntrada = 1
        SomenteSaida = 2
    End Enum

    Public Enum ResultadoGravacaoBloqExtra
        OK = 0
        PessoaNaoInformada = 1
        PeriodoInvalido = 2
        CaracteresInvalidos = 3
        UsuarioNaoEncontrado = 4
        RegistroNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoBloqExtra
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' Tipo and Sentido are saved as integers. ID is not read by IncluirBloqueioExtra.
    ''' </summary>
    Public Structure stuBLOQEXTRAS
        Public ID As Integer
        Public PessoaID As Integer
        Public GrupoBloqueioID As Integer
        Public Tipo As Byte
        Public Sentido As SentidoBloqExtras
        Public DataInicio As Date
        ''' <summary>"HH:mm"</summary>
        Public HoraInicio As String
        ''' <summary>Nothing: sem data final.</summary>
        Public DataFim As Date
        Public HoraFim As String
        Public Obs As String
        Public MsgDisplay As String
        Public Equipamentos As String
    End Structure

    Public Function IncluirBloqueioExtra(ByVal Dados As stuBLOQEXTRAS) As ResultadoGravacaoBloqExtra
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' The checks run in this order. A record with no person reports PessoaNaoInformada even if
        ' its period is also wrong.
        If Dados.PessoaID = 0 Then Return ResultadoGravacaoBloqExtra.PessoaNaoInformada
        ' The start date is required, and the end date, when set, may not come before it; both are
        ' compared as full Date values. HoraInicio must parse as a time. HoraFim may be empty, but
        ' when filled it must parse too.
        If Dados.DataInicio = Nothing OrElse (Dados.DataFim <> Nothing AndAlso Dados.DataFim < Dados.DataInicio) _
           OrElse Not IsDate(Dados.HoraInicio) OrElse (Not String.IsNullOrEmpty(Dados.HoraFim) AndAlso Not IsDate(Dados.HoraFim)) Then
            Return ResultadoGravacaoBloqExtra.PeriodoInvalido
        End If
        If DB.AntiSQLIn(Dados.Obs) OrElse DB.AntiSQLIn(Dados.MsgDisplay) OrElse DB.AntiSQLIn(Dados.Equipamentos) Then Return ResultadoGravacaoBloqExtra.CaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoBloqExtra.UsuarioNaoEncontrado

        DB.Inicia_Insert("bloqueios_extras")
        DB.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        ' A group id of 0 or less is saved as NULL, leaving the block outside any group.
        DB.Insere_Campo("grupo_bloqueio_id", If(Dados.GrupoBloqueioID > 0, CObj(Dados.GrupoBloqueioID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("tipo", CInt(Dados.Tipo), TiposCampos.Inteiro)
        DB.Insere_Campo("sentido", CInt(Dados.Sentido), TiposCampos.Inteiro)
        ' Only the date part is stored here. The time goes to hora_inicio, normalised through
        ' CDate to HH:mm, so an input of "8:30" is saved as "08:30".
        DB.Insere_Campo("data_inicio", Dados.DataInicio.Date, TiposCampos.DataHora)
        DB.Insere_Campo("hora_inicio", CDate(Dados.HoraInicio).ToString("HH:mm"), TiposCampos.Texto)
        ' An unset DataFim becomes NULL, as does an empty HoraFim in the next field. This leaves
        ' the block without an end.
        DB.Insere_Campo("data_fim", If(Dados.DataFim = Nothing, DBNull.Value, CObj(Dados.DataFim.Date)), TiposCampos.DataHora)
        DB.Insere_Campo("hora_fim", If(String.IsNullOrEmpty(Dados.HoraFim), DBNull.Value, CObj(CDate(Dados.HoraFim).ToString("HH:mm"))), TiposCampos.Texto)
        DB.Insere_Campo("obs", TextoOuNulo(Dados.Obs), TiposCampos.Texto)
        DB.Insere_Campo("msg_display", TextoOuNulo(Dados.MsgDisplay), TiposCampos.Texto)
        DB.Insere_Campo("equipamentos", TextoOuNulo(Dados.Equipamentos), TiposCampos.Texto)

        ' On success the log records the id read back through RetornaUltimoID. An insert that
        ' changes no row returns RegistroNaoEncontrado.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & DB.RetornaUltimoID("bloqueios_extras").ToString)
            Return ResultadoGravacaoBloqExtra.OK
        End If
        Return ResultadoGravacaoBloqExtra.RegistroNaoEncontrado
    End Function

    Public Function ExcluirBloqueioExtra(ByVal BloqueioID As Integer) As ResultadoExclusaoBloqExtra
        ' Deletion needs a logged-in user. The block is removed by id and logged only when a row
        ' was actually deleted.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoBloqExtra.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("bloqueios_extras")
        DB.Insere_Where("id", BloqueioID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & BloqueioID.ToString)
            Return ResultadoExclusaoBloqExtra.OK
        End If
        Return ResultadoExclusaoBloqExtra.RegistroNaoEncontrado
    End Function

End Class
