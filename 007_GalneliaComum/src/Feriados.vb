Imports Galnelia.DBA

''' <summary>
''' Feriados: um por data. IncluirFeriadosPadroes cadastra os feriados nacionais do ano (fixos e
''' os que dependem da Páscoa), deixando de lado as datas que já têm feriado.
''' </summary>
Public Class Feriados

    ''' <summary>
    ''' Operation codes passed to GeraLog for insert, change and delete.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 615
    Private Const LOG_ALTERACAO As Integer = 616
    Private Const LOG_EXCLUSAO As Integer = 617

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuFERIADO
        Public ID As Integer
        Public Data As Date
        Public Descricao As String
    End Structure

    Public Enum ResultadoGravacaoFeriado
        OK = 0
        DataInvalida = 1
        DataExistente = 2
        DescricaoInvalida = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoFeriado
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' ChecaDados validates and normalizes Dados first; only then is the row inserted and the new
    ''' ID logged.
    ''' </summary>
    Public Function IncluirFeriado(ByVal Dados As stuFERIADO) As ResultadoGravacaoFeriado
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' FeriadoID 0 makes the duplicate-date check compare against every existing holiday.
        Dim resultado As ResultadoGravacaoFeriado = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoFeriado.OK Then Return resultado

        DB.Inicia_Insert("feriados")
        DB.Insere_Campo("data", Dados.Data.Date, TiposCampos.Data)
        ' By this point ChecaDados, through ByRef, has left the description trimmed and at most 50
        ' characters long.
        DB.Insere_Campo("descricao", TextoOuNulo(Dados.Descricao), TiposCampos.Texto)
        If DB.Atualiza() > 0 Then
            ' The new ID is looked up by date, which ChecaDados keeps unique.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Data).ToString)
            Return ResultadoGravacaoFeriado.OK
        End If
        ' Reached when Atualiza reports zero, and nothing is logged in that case.
        Return ResultadoGravacaoFeriado.RegistroNaoEncontrado
    End Function

    Public Function AlterarFeriado(ByVal FeriadoID As Integer, ByVal Dados As stuFERIADO) As ResultadoGravacaoFeriado
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Passing FeriadoID lets the row keep its own date without being reported as
        ' DataExistente.
        Dim resultado As ResultadoGravacaoFeriado = ChecaDados(Dados, DB, FeriadoID)
        If resultado <> ResultadoGravacaoFeriado.OK Then Return resultado

        DB.Inicia_Update("feriados")
        DB.Insere_Campo("data", Dados.Data.Date, TiposCampos.Data)
        DB.Insere_Campo("descricao", TextoOuNulo(Dados.Descricao), TiposCampos.Texto)
        ' If no row has this ID, Atualiza returns zero and the result is RegistroNaoEncontrado.
        DB.Insere_Where("id", FeriadoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & FeriadoID.ToString)
            Return ResultadoGravacaoFeriado.OK
        End If
        Return ResultadoGravacaoFeriado.RegistroNaoEncontrado
    End Function

    Public Function ExcluirFeriado(ByVal FeriadoID As Integer) As ResultadoExclusaoFeriado
        ' Only the user check runs before the delete. Nothing checks whether other data refers to
        ' the holiday.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoFeriado.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("feriados")
        DB.Insere_Where("id", FeriadoID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & FeriadoID.ToString)
            Return ResultadoExclusaoFeriado.OK
        End If
        Return ResultadoExclusaoFeriado.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Fills the caller's Dados through ByRef. When the ID has no row it returns False and leaves
    ''' Dados untouched.
    ''' </summary>
    Public Function LocalizarFeriado(ByVal FeriadoID As Integer, ByRef Dados As stuFERIADO) As Boolean
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from feriados where id = @p0", FeriadoID)
            If dt.Rows.Count = 0 Then Return False
            Dados.ID = CInt(dt.Rows(0)("id"))
            Dados.Data = CDate(dt.Rows(0)("data"))
            Dados.Descricao = TextoDe(dt.Rows(0)("descricao"))
        End Using
        Return True
    End Function

    Public Function RetornaID(ByVal Data As Date) As Integer
        ' Only the date part is compared, so any time of day in Data is ignored.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from feriados where data = @p0", Data.Date)
    End Function

    ''' <summary>
    ''' Inclui os feriados nacionais do ano: os de data fixa e Carnaval, Sexta-feira Santa, Páscoa
    ''' e Corpus Christi, contados a partir do domingo de Páscoa.
    ''' </summary>
    Public Sub IncluirFeriadosPadroes(ByVal Ano As Integer)
        ' Every movable holiday is an offset from Easter Sunday. For 2024, Easter is March 31,
        ' Carnaval (-47) is February 13, Good Friday (-2) is March 29 and Corpus Christi (+60) is
        ' May 30.
        Dim pascoa As Date = DomingoDePascoa(Ano)
        Dim padroes As New List(Of KeyValuePair(Of Date, String)) From {
            New KeyValuePair(Of Date, String)(New Date(Ano, 1, 1), "Confraternização Universal"),
            New KeyValuePair(Of Date, String)(pascoa.AddDays(-47), "Carnaval"),
            New KeyValuePair(Of Date, String)(pascoa.AddDays(-2), "Sexta-feira Santa"),
            New KeyValuePair(Of Date, String)(pascoa, "Páscoa"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 4, 21), "Tiradentes"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 5, 1), "Dia do Trabalho"),
            New KeyValuePair(Of Date, String)(pascoa.AddDays(60), "Corpus Christi"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 9, 7), "Independência do Brasil"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 10, 12), "Nossa Senhora Aparecida"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 11, 2), "Finados"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 11, 15), "Proclamação da República"),
            New KeyValuePair(Of Date, String)(New Date(Ano, 12, 25), "Natal")
        }

        ' The results are ignored. Dates that already have a holiday come back as DataExistente
        ' and are skipped, and with no logged-in user nothing is written at all. Each description
        ' passes through TraduzPalavra before it is stored.
        For Each feriado In padroes
            IncluirFeriado(New stuFERIADO With {.Data = feriado.Key, .Descricao = minhaSESSAO.TraduzPalavra(feriado.Value, False, False)})
        Next
    End Sub

#Region "PRIVADO"
    ''' <summary>Domingo de Páscoa do calendário gregoriano (algoritmo de Meeus/Jones/Butcher).</summary>
    Private Shared Function DomingoDePascoa(ByVal Ano As Integer) As Date
        ' Integer arithmetic only, where \ is integer division. For 2024: a=10, b=20, c=24, d=5,
        ' e=0, f=1, g=6, h=4, i=6, k=0, l=5 and m=0. That gives mes=123\31=3 and dia=(123 Mod
        ' 31)+1=31, which is March 31.
        Dim a = Ano Mod 19, b = Ano \ 100, c = Ano Mod 100
        Dim d = b \ 4, e = b Mod 4, f = (b + 8) \ 25, g = (b - f + 1) \ 3
        Dim h = (19 * a + b - d - g + 15) Mod 30
        Dim i = c \ 4, k = c Mod 4
        Dim l = (32 + 2 * e + 2 * i - h - k) Mod 7
        Dim m = (a + 11 * h + 22 * l) \ 451
        Dim mes = (h + l - 7 * m + 114) \ 31
        Dim dia = ((h + l - 7 * m + 114) Mod 31) + 1
        Return New Date(Ano, mes, dia)
    End Function

    ''' <summary>
    ''' Dados is ByRef so the trimming and truncation reach the caller's copy. The checks run in
    ''' order and the first failure is returned.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuFERIADO, ByVal DB As IDBConnection, ByVal FeriadoID As Integer) As ResultadoGravacaoFeriado
        ' A Nothing description becomes an empty string, so Trim and Length below cannot fail on
        ' it.
        Dados.Descricao = If(Dados.Descricao, "").Trim

        If Dados.Data = Nothing Then Return ResultadoGravacaoFeriado.DataInvalida
        ' The injection check runs on the full trimmed text, before any truncation.
        If DB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoFeriado.DescricaoInvalida
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoFeriado.UsuarioNaoEncontrado
        ' Longer text is cut, not rejected: a 60-character description keeps its first 50.
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)

        ' Any other row with the same date blocks the save. The id <> @p1 clause skips the row
        ' being changed, and on insert @p1 is 0.
        If ExisteComParametros(DB, "select id from feriados where data = @p0 and id <> @p1", Dados.Data.Date, FeriadoID) Then
            Return ResultadoGravacaoFeriado.DataExistente
        End If

        Return ResultadoGravacaoFeriado.OK
    End Function
#End Region

End Class
