Imports Galnelia.DBA

''' <summary>
''' Liberações extras de uma pessoa: período (datas e horas), sentido, número de acessos e
''' equipamentos (ids separados por vírgula), opcionalmente dentro de um grupo
''' (LiberacoesExtrasGrupo). A comunicação on-line as consulta ao decidir um acesso.
''' </summary>
Public Class LiberacoesExtras

    ''' <summary>
    ''' Log codes passed to GeraLog: LOG_INCLUSAO after an insert and LOG_EXCLUSAO after a delete,
    ''' in each case only when the statement affected at least one row.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 624
    Private Const LOG_EXCLUSAO As Integer = 625

    ''' <summary>
    ''' Session given to the constructor. Each method reads the logged-in user from it and opens its
    ''' connection through Cria_Database with it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Inativo: vale nos dois sentidos (sentido 0 nas consultas do on-line).</summary>
    Public Enum SentidoLibExtras As Byte
        ''' <summary>
        ''' IncluirLiberacaoExtra stores the value as an integer in column sentido, so renumbering
        ''' these members would change what rows already saved mean.
        ''' </summary>
        Inativo = 0
        SomenteEntrada = 1
        SomenteSaida = 2
    End Enum

    ''' <summary>
    ''' IncluirLiberacaoExtra checks in this order: person, period, characters, user, then the
    ''' insert. RegistroNaoEncontrado here only means the insert affected no rows.
    ''' </summary>
    Public Enum ResultadoGravacaoLibExtra
        OK = 0
        PessoaNaoInformada = 1
        PeriodoInvalido = 2
        CaracteresInvalidos = 3
        UsuarioNaoEncontrado = 4
        RegistroNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoLibExtra
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    Public Structure stuLIBEXTRA
        Public ID As Integer
        Public PessoaID As Integer
        ''' <summary>
        ''' 0 or a negative value is stored as NULL, meaning the liberação belongs to no group.
        ''' </summary>
        Public GrupoExtraID As Integer
        Public DataInicio As Date
        Public DataFim As Date
        ''' <summary>"HH:mm"</summary>
        Public HoraInicio As String
        ''' <summary>
        ''' Both hours accept any text that IsDate parses. They are normalized to HH:mm before
        ''' saving, so "7:30" is stored as "07:30".
        ''' </summary>
        Public HoraFim As String
        Public Sentido As SentidoLibExtras
        ''' <summary>Número de acessos permitidos no período; vazio ou 0 é sem limite.</summary>
        Public NumeroAcessos As String
        ''' <summary>
        ''' Rejected when AntiSQLIn flags it. Otherwise it is stored through TextoOuNulo, like Obs.
        ''' </summary>
        Public Equipamentos As String
        Public Obs As String
    End Structure

    ''' <summary>
    ''' Validates first and writes only when every check passes. A valid call inserts one row
    ''' stamped with the session user and Now, then logs the new id. Validation order decides which
    ''' error a caller sees: for example, PessoaID 0 with an unset date returns PessoaNaoInformada,
    ''' not PeriodoInvalido.
    ''' </summary>
    Public Function IncluirLiberacaoExtra(ByVal Dados As stuLIBEXTRA) As ResultadoGravacaoLibExtra
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        If Dados.PessoaID = 0 Then Return ResultadoGravacaoLibExtra.PessoaNaoInformada
        ' An unset Date equals Nothing (its default value), so a missing start or end date fails.
        ' DataFim equal to DataInicio passes, which gives a single-day period. The two hours are
        ' only checked to be parseable; their order is not compared.
        If Dados.DataInicio = Nothing OrElse Dados.DataFim = Nothing OrElse Dados.DataFim < Dados.DataInicio _
           OrElse Not IsDate(Dados.HoraInicio) OrElse Not IsDate(Dados.HoraFim) Then Return ResultadoGravacaoLibExtra.PeriodoInvalido
        If DB.AntiSQLIn(Dados.Obs) OrElse DB.AntiSQLIn(Dados.Equipamentos) Then Return ResultadoGravacaoLibExtra.CaracteresInvalidos
        ' The user check comes after the input checks, so input errors are reported even when no
        ' user is logged in.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoLibExtra.UsuarioNaoEncontrado

        DB.Inicia_Insert("liberacoes_extras")
        DB.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        ' CObj gives both branches of If the type Object, so the Integer and DBNull.Value can
        ' share one expression.
        DB.Insere_Campo("grupo_extra_id", If(Dados.GrupoExtraID > 0, CObj(Dados.GrupoExtraID), DBNull.Value), TiposCampos.Inteiro)
        ' .Date drops the time part, so only the day is stored. The hours go in their own columns.
        DB.Insere_Campo("data_inicio", Dados.DataInicio.Date, TiposCampos.DataHora)
        DB.Insere_Campo("data_fim", Dados.DataFim.Date, TiposCampos.DataHora)
        DB.Insere_Campo("hora_inicio", CDate(Dados.HoraInicio).ToString("HH:mm"), TiposCampos.Texto)
        DB.Insere_Campo("hora_fim", CDate(Dados.HoraFim).ToString("HH:mm"), TiposCampos.Texto)
        DB.Insere_Campo("sentido", CInt(Dados.Sentido), TiposCampos.Inteiro)
        ' Numeric text is stored as an integer, and anything else, including "", becomes NULL. So
        ' "5" stores 5 and "" stores NULL. Text that passes IsNumeric but lies outside the Integer
        ' range makes CInt throw.
        DB.Insere_Campo("n_acessos", If(IsNumeric(Dados.NumeroAcessos), CObj(CInt(Dados.NumeroAcessos)), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("equipamentos", TextoOuNulo(Dados.Equipamentos), TiposCampos.Texto)
        DB.Insere_Campo("obs", TextoOuNulo(Dados.Obs), TiposCampos.Texto)
        DB.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        DB.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)

        ' Atualiza returns the number of affected rows. Only a positive count writes the log and
        ' reports OK.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & DB.RetornaUltimoID("liberacoes_extras").ToString)
            Return ResultadoGravacaoLibExtra.OK
        End If
        Return ResultadoGravacaoLibExtra.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' The user check runs before any database work. Then the row with this id is deleted. An id
    ''' that matches no row, such as 0, returns RegistroNaoEncontrado and writes no log.
    ''' </summary>
    Public Function ExcluirLiberacaoExtra(ByVal LiberacaoID As Integer) As ResultadoExclusaoLibExtra
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoLibExtra.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("liberacoes_extras")
        DB.Insere_Where("id", LiberacaoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & LiberacaoID.ToString)
            Return ResultadoExclusaoLibExtra.OK
        End If
        Return ResultadoExclusaoLibExtra.RegistroNaoEncontrado
    End Function

End Class
