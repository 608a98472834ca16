Imports System.Data.Common
Imports System.Globalization

''' <summary>
''' Base comum das conexões: cada classe de banco dá a fábrica ADO.NET do seu provedor e a
''' sintaxe dos literais. Cada operação abre a conexão, executa e fecha (o pool do provedor
''' reaproveita as conexões físicas).
''' </summary>
Public MustInherit Class clsBANCO
    Implements IDBConnection

    ''' <summary>
    ''' Names the statement the pending state describes. It is Nenhum until an Inicia_* call, which
    ''' is why Atualiza throws before any Inicia.
    ''' </summary>
    Private Enum TipoComando
        Nenhum
        Insert
        Update
        Delete
        StoredProcedure
        SelectComando
    End Enum

    ''' <summary>
    ''' One field, condition or parameter collected before execution. Tipo is Nothing when no
    ''' TiposCampos was given, so InserePar lets the value decide the type. Only where items use
    ''' Operador.
    ''' </summary>
    Private Class ItemComando
        Public Nome As String
        Public Dado As Object
        Public Tipo As TiposCampos?
        Public Operador As String
    End Class

    ''' <summary>
    ''' Applied to a new provider connection for every operation; no connection is kept open between
    ''' calls.
    ''' </summary>
    Protected ReadOnly m_stringConexao As String

    ''' <summary>
    ''' Holds one pending command per instance. Each Inicia_* call, and PreparaSelectComando,
    ''' discards what was collected before.
    ''' </summary>
    Private m_comando As TipoComando = TipoComando.Nenhum
    ''' <summary>
    ''' Holds the table name for insert, update and delete, the procedure name for a stored
    ''' procedure, or the whole SQL text of a prepared select.
    ''' </summary>
    Private m_tabela As String
    ''' <summary>
    ''' Row limit of the prepared select; 0 or less returns all rows.
    ''' </summary>
    Private m_selectLimite As Integer
    Private ReadOnly m_campos As New List(Of ItemComando)
    Private ReadOnly m_where As New List(Of ItemComando)
    ''' <summary>
    ''' Filled only by Insere_Parametro. Stored procedures and prepared selects use it; insert,
    ''' update and delete ignore it.
    ''' </summary>
    Private ReadOnly m_parametros As New List(Of ItemComando)

    Protected Sub New(ByVal stringConexao As String)
        m_stringConexao = stringConexao
    End Sub

    ''' <summary>
    ''' The default 0 leaves the provider's own command timeout in place (see NovoComando).
    ''' </summary>
    Public Property TimeOutResposta As Integer Implements IDBConnection.TimeOutResposta

#Region "Provedor e sintaxe"
    ''' <summary>Fábrica ADO.NET do provedor; falha quando o provedor não está instalado.</summary>
    Protected MustOverride Function Fabrica() As DbProviderFactory

    ''' <summary>Marcador de um parâmetro no texto do comando.</summary>
    Protected Overridable Function MarcadorParametro(ByVal nome As String) As String
        ' For example p0 becomes @p0. A provider with another placeholder syntax overrides this,
        ' while the bare names p0, p1, w0 used for binding stay the same.
        Return "@" & nome
    End Function

    ''' <summary>Prepara a chamada do procedimento nome; os parâmetros (sem @) já estão no comando.</summary>
    Protected Overridable Sub PreparaProcedimento(ByVal cmd As DbCommand, ByVal nome As String, ByVal nomesParametros As List(Of String))
        ' The base ignores nomesParametros because the command type lets the provider bind by
        ' name. Subclasses that must build a call text get the names here.
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = nome
    End Sub

    ''' <summary>Ajusta um parâmetro de tipo texto (o SQL Server converte texto comparado com número).</summary>
    Protected Overridable Sub ParametroTexto(ByVal par As DbParameter)
    End Sub

    ''' <summary>Tipo do parâmetro de data e hora (TiposCampos.DataHora).</summary>
    Protected Overridable Function TipoDataHora() As DbType
        ' Used only for TiposCampos.DataHora. Overridden where the provider needs another DbType
        ' for date and time.
        Return DbType.DateTime
    End Function

    Public Overridable Function DataSQL(ByVal data As Date) As String Implements IDBConnection.DataSQL
        ' The invariant culture keeps the quoted literal the same on any machine locale.
        Return "'" & data.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    Public Overridable Function BooleanSQL(ByVal valor As Boolean) As String Implements IDBConnection.BooleanSQL
        Return If(valor, "1", "0")
    End Function

    Public Overridable Function ValorSQL(ByVal valor As String) As String Implements IDBConnection.ValorSQL
        ' Blank input gives 0, and a decimal comma becomes a point, so " 12,5 " gives 12.5. The
        ' result is meant to go into SQL unquoted.
        If String.IsNullOrWhiteSpace(valor) Then Return "0"
        Return valor.Trim.Replace(",", ".")
    End Function

    Public Function CorrigeAspasSQL(ByVal texto As String) As String Implements IDBConnection.CorrigeAspasSQL
        If texto Is Nothing Then Return Nothing
        ' Doubling each quote lets the text sit inside a quoted literal: copo d'água becomes copo
        ' d''água.
        Return texto.Replace("'", "''")
    End Function

    Public Function AntiSQLIn(ByVal texto As String) As Boolean Implements IDBConnection.AntiSQLIn
        If String.IsNullOrEmpty(texto) Then Return False
        Return texto.Contains("'") OrElse texto.Contains(";") OrElse texto.Contains("--") OrElse texto.Contains("/*")
    End Function

    ''' <summary>
    ''' Empty in the base; a provider with a pool to clear overrides it.
    ''' </summary>
    Public Overridable Sub LimparPoolDeConexoes() Implements IDBConnection.LimparPoolDeConexoes
    End Sub
#End Region

#Region "Conexão e comandos"
    Private Function AbreConexao() As DbConnection
        ' Each call makes a new connection from the factory. If setting the string or opening
        ' fails, the object is disposed before the exception goes on.
        Dim conexao As DbConnection = Fabrica().CreateConnection()
        Try
            conexao.ConnectionString = m_stringConexao
            conexao.Open()
        Catch
            conexao.Dispose()
            Throw
        End Try
        Return conexao
    End Function

    Private Function NovoComando(ByVal conexao As DbConnection, ByVal sql As String) As DbCommand
        Dim cmd As DbCommand = conexao.CreateCommand()
        cmd.CommandText = sql
        ' Only a positive TimeOutResposta replaces the provider's default command timeout.
        If TimeOutResposta > 0 Then cmd.CommandTimeout = TimeOutResposta
        Return cmd
    End Function

    ''' <summary>
    ''' nome is the bare parameter name; the placeholder in the command text comes from
    ''' MarcadorParametro.
    ''' </summary>
    Private Sub InserePar(ByVal cmd As DbCommand, ByVal nome As String, ByVal v As ItemComando)
        Dim par As DbParameter = cmd.CreateParameter()
        par.ParameterName = nome
        Dim dado As Object = v.Dado
        ' With a declared type, the DbType comes from TipoDb (TipoDataHora for DataHora) and
        ' ConverteValor converts the value. Without one, null becomes DBNull, an enum becomes its
        ' Int32 value, and the provider infers the type from the value.
        If v.Tipo.HasValue Then
            par.DbType = If(v.Tipo.Value = TiposCampos.DataHora, TipoDataHora(), TipoDb(v.Tipo.Value))
            ' Runs for every type that maps to String, which includes any TiposCampos not named in
            ' TipoDb.
            If par.DbType = DbType.String Then ParametroTexto(par)
            dado = ConverteValor(dado, v.Tipo.Value)
        ElseIf dado Is Nothing Then
            dado = DBNull.Value
        ElseIf TypeOf dado Is [Enum] Then
            dado = Convert.ToInt32(dado)
        End If
        ' Every Date is sent with Kind Unspecified, whatever Kind the caller's value had.
        If TypeOf dado Is Date Then dado = Date.SpecifyKind(CDate(dado), DateTimeKind.Unspecified)
        par.Value = dado
        cmd.Parameters.Add(par)
    End Sub

    ''' <summary>
    ''' With maxRecords 0, DbDataAdapter.Fill returns every row, so a limit of 0 or less means no
    ''' limit. A limit of 10 keeps the first 10 rows read.
    ''' </summary>
    Private Function Preenche(ByVal cmd As DbCommand, ByVal limite As Integer) As DataTable
        Dim tabela As New DataTable
        Using adaptador As DbDataAdapter = Fabrica().CreateDataAdapter()
            adaptador.SelectCommand = cmd
            adaptador.Fill(0, Math.Max(limite, 0), tabela)
        End Using
        Return tabela
    End Function

    Public Function RetornaTabela(ByVal sql As String, Optional ByVal limit As Integer = 0) As DataTable Implements IDBConnection.RetornaTabela
        ' Connection and command are disposed after the adapter fills the table, so the returned
        ' DataTable stays usable.
        Using conexao = AbreConexao(), cmd = NovoComando(conexao, sql)
            Return Preenche(cmd, limit)
        End Using
    End Function

    Public Function TemRegistros(ByVal sql As String, Optional ByVal limit As Integer = 0) As Boolean Implements IDBConnection.TemRegistros
        ' limit is ignored here. The result is True as soon as the first Read finds a row.
        Using conexao = AbreConexao(), cmd = NovoComando(conexao, sql), leitor = cmd.ExecuteReader()
            Return leitor.Read()
        End Using
    End Function

    ''' <summary>
    ''' Clears all three lists, so every Inicia_* starts from an empty command and any items added
    ''' before it are lost.
    ''' </summary>
    Private Sub Inicia(ByVal comando As TipoComando, ByVal tabela As String)
        m_comando = comando
        m_tabela = tabela
        m_campos.Clear()
        m_where.Clear()
        m_parametros.Clear()
    End Sub

    Public Sub Inicia_Insert(ByVal tabela As String) Implements IDBConnection.Inicia_Insert
        Inicia(TipoComando.Insert, tabela)
    End Sub

    Public Sub Inicia_Update(ByVal tabela As String) Implements IDBConnection.Inicia_Update
        Inicia(TipoComando.Update, tabela)
    End Sub

    Public Sub Inicia_Delete(ByVal tabela As String) Implements IDBConnection.Inicia_Delete
        Inicia(TipoComando.Delete, tabela)
    End Sub

    Public Sub Inicia_StoredProcedure(ByVal nome As String) Implements IDBConnection.Inicia_StoredProcedure
        Inicia(TipoComando.StoredProcedure, nome)
    End Sub

    Public Sub Insere_Campo(ByVal campo As String, ByVal valor As Object) Implements IDBConnection.Insere_Campo
        m_campos.Add(New ItemComando With {.Nome = campo, .Dado = valor})
    End Sub

    Public Sub Insere_Campo(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos) Implements IDBConnection.Insere_Campo
        m_campos.Add(New ItemComando With {.Nome = campo, .Dado = valor, .Tipo = tipo})
    End Sub

    Public Sub Insere_Where(ByVal campo As String, ByVal valor As Object) Implements IDBConnection.Insere_Where
        ' Without a type the condition always uses =; other operators need the typed overload.
        m_where.Add(New ItemComando With {.Nome = campo, .Dado = valor, .Operador = "="})
    End Sub

    Public Sub Insere_Where(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos, Optional ByVal operador As String = "=") Implements IDBConnection.Insere_Where
        m_where.Add(New ItemComando With {.Nome = campo, .Dado = valor, .Tipo = tipo, .Operador = operador})
    End Sub

    Public Sub Insere_Parametro(ByVal nome As String, ByVal valor As Object) Implements IDBConnection.Insere_Parametro
        m_parametros.Add(New ItemComando With {.Nome = nome, .Dado = valor})
    End Sub

    Public Sub Insere_Parametro(ByVal nome As String, ByVal valor As Object, ByVal tipo As TiposCampos) Implements IDBConnection.Insere_Parametro
        m_parametros.Add(New ItemComando With {.Nome = nome, .Dado = valor, .Tipo = tipo})
    End Sub

    ''' <summary>
    ''' Builds the SQL from the pending state, binds each item as a parameter and runs it. The state
    ''' is not cleared afterwards, so a second Atualiza repeats the same command.
    ''' </summary>
    Public Function Atualiza() As Integer Implements IDBConnection.Atualiza
        Using conexao = AbreConexao(), cmd = NovoComando(conexao, "")
            Dim sql As New Text.StringBuilder
            Select Case m_comando
                Case TipoComando.Insert
                    ' Fields become p0, p1 and so on in the order they were added.
                    ' Insere_Campo("nome", x) then Insere_Campo("idade", y) on table t gives
                    ' INSERT INTO t (nome, idade) VALUES (@p0, @p1).
                    Dim nomes As New List(Of String), marcadores As New List(Of String)
                    For i = 0 To m_campos.Count - 1
                        nomes.Add(m_campos(i).Nome)
                        marcadores.Add(MarcadorParametro("p" & i))
                        InserePar(cmd, "p" & i, m_campos(i))
                    Next
                    sql.Append("INSERT INTO ").Append(m_tabela).Append(" (").Append(String.Join(", ", nomes))
                    sql.Append(") VALUES (").Append(String.Join(", ", marcadores)).Append(")")
                Case TipoComando.Update
                    Dim sets As New List(Of String)
                    ' SET items use the p prefix and MontaWhere uses w, so the names never clash
                    ' in one command.
                    For i = 0 To m_campos.Count - 1
                        sets.Add(m_campos(i).Nome & " = " & MarcadorParametro("p" & i))
                        InserePar(cmd, "p" & i, m_campos(i))
                    Next
                    sql.Append("UPDATE ").Append(m_tabela).Append(" SET ").Append(String.Join(", ", sets))
                    ' With no Insere_Where the update has no WHERE and reaches every row of the
                    ' table.
                    sql.Append(MontaWhere(cmd))
                Case TipoComando.Delete
                    ' The same holds for delete: no condition means every row is removed.
                    sql.Append("DELETE FROM ").Append(m_tabela).Append(MontaWhere(cmd))
                Case TipoComando.StoredProcedure
                    Dim nomes As New List(Of String)
                    For Each p In m_parametros
                        ' A leading @, : or ? is stripped, so "@codigo" and ":codigo" both bind as
                        ' codigo.
                        Dim nome As String = p.Nome.TrimStart("@"c, ":"c, "?"c)
                        nomes.Add(nome)
                        InserePar(cmd, nome, p)
                    Next
                    ' This branch leaves the StringBuilder empty and PreparaProcedimento sets the
                    ' text, which is why the line below skips procedures.
                    PreparaProcedimento(cmd, m_tabela, nomes)
                Case Else
                    ' Reached with Nenhum and also after PreparaSelectComando, since a prepared
                    ' select runs only through RetornaSelectComando.
                    Throw New InvalidOperationException("Atualiza sem Inicia_Insert, Inicia_Update, Inicia_Delete ou Inicia_StoredProcedure.")
            End Select
            If m_comando <> TipoComando.StoredProcedure Then cmd.CommandText = sql.ToString
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Private Function MontaWhere(ByVal cmd As DbCommand) As String
        If m_where.Count = 0 Then Return ""
        Dim condicoes As New List(Of String)
        For i = 0 To m_where.Count - 1
            ' Insere_Where("id", 5) then Insere_Where("data", d, TiposCampos.Data, ">=") gives
            ' WHERE id = @w0 AND data >= @w1. Field names and operators go into the text
            ' unchanged; only values become parameters.
            condicoes.Add(m_where(i).Nome & " " & m_where(i).Operador & " " & MarcadorParametro("w" & i))
            InserePar(cmd, "w" & i, m_where(i))
        Next
        Return " WHERE " & String.Join(" AND ", condicoes)
    End Function

    Public Sub PreparaSelectComando(ByVal sql As String, Optional ByVal limit As Integer = 0) Implements IDBConnection.PreparaSelectComando
        ' Inicia keeps the SQL text in m_tabela and discards earlier parameters, so
        ' Insere_Parametro calls must come after this.
        Inicia(TipoComando.SelectComando, sql)
        m_selectLimite = limit
    End Sub

    Public Function RetornaSelectComando() As DataTable Implements IDBConnection.RetornaSelectComando
        Using conexao = AbreConexao(), cmd = NovoComando(conexao, m_tabela)
            For Each p In m_parametros
                ' Names are bound as given, without the stripping done for procedures, so they
                ' must match the markers written in the SQL text.
                InserePar(cmd, p.Nome, p)
            Next
            Return Preenche(cmd, m_selectLimite)
        End Using
    End Function

    ''' <summary>
    ''' MAX on an empty table returns one row holding NULL, which gives 0. The value is read in a
    ''' separate query, so a row inserted by another connection in between can be the one returned.
    ''' </summary>
    Public Function RetornaUltimoID(ByVal tabela As String, Optional ByVal campo As String = "id") As Integer Implements IDBConnection.RetornaUltimoID
        If String.IsNullOrEmpty(campo) Then campo = "id"
        Using dt = RetornaTabela("SELECT MAX(" & campo & ") FROM " & tabela)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
            Return Convert.ToInt32(dt.Rows(0)(0))
        End Using
    End Function
#End Region

#Region "Tipos"
    Private Shared Function TipoDb(ByVal tipo As TiposCampos) As DbType
        Select Case tipo
            ' Every integer-like name maps to Int32, so ConverteValor's Convert.ToInt32 throws for
            ' values beyond its range.
            Case TiposCampos.Inteiro, TiposCampos.Int, TiposCampos.ctInteiro, TiposCampos.Int32, TiposCampos.Int32Type,
                 TiposCampos.Numero, TiposCampos.CampoNumerico, TiposCampos.tpCampoNumerico, TiposCampos.Numerico, TiposCampos.int1
                Return DbType.Int32
            Case TiposCampos.Decimal, TiposCampos.decimal2casas, TiposCampos.Monetario, TiposCampos.Curr,
                 TiposCampos.Real, TiposCampos.Romaneio
                Return DbType.Decimal
            Case TiposCampos.Logico, TiposCampos.Booleano, TiposCampos.Boolean, TiposCampos.Bool, TiposCampos.SimNao
                Return DbType.Boolean
            ' Data and CampoData map to Date, and ConverteValor drops the time part; only DataHora
            ' keeps it.
            Case TiposCampos.Data, TiposCampos.CampoData
                Return DbType.Date
            Case TiposCampos.DataHora
                Return DbType.DateTime
            Case TiposCampos.Blob, TiposCampos.imagem, TiposCampos.Bytes
                Return DbType.Binary
            ' Everything not listed, including every text name, maps to String.
            Case Else
                Return DbType.String
        End Select
    End Function

    ''' <summary>Leva o valor ao tipo .NET do campo; Nothing, DBNull e texto vazio em campo não texto dão NULL, e Date.MinValue (data vazia) em campo de data também.</summary>
    Private Shared Function ConverteValor(ByVal valor As Object, ByVal tipo As TiposCampos) As Object
        ' The null check comes first, so NULL survives even for text fields.
        If valor Is Nothing OrElse IsDBNull(valor) Then Return DBNull.Value
        Dim destino As DbType = TipoDb(tipo)
        ' Text fields take the value as a string, so an empty string stays empty rather than
        ' becoming NULL.
        If destino = DbType.String Then Return Convert.ToString(valor)
        ' For fields that are not text, a blank string means no value: "" for an Int32 field is
        ' stored as NULL instead of failing to convert.
        If TypeOf valor Is String AndAlso String.IsNullOrWhiteSpace(CStr(valor)) Then Return DBNull.Value
        ' Date.MinValue counts as an empty date only for Date and DateTime targets and is stored
        ' as NULL.
        If TypeOf valor Is Date AndAlso CDate(valor) = Date.MinValue AndAlso (destino = DbType.Date OrElse destino = DbType.DateTime) Then Return DBNull.Value
        Select Case destino
            Case DbType.Int32
                Return Convert.ToInt32(valor)
            Case DbType.Decimal
                ' Strings are parsed with the invariant culture after commas become points, so "
                ' 1234,56 " gives 1234.56.
                If TypeOf valor Is String Then Return Decimal.Parse(CStr(valor).Trim.Replace(",", "."), NumberStyles.Number, CultureInfo.InvariantCulture)
                Return Convert.ToDecimal(valor)
            Case DbType.Boolean
                If TypeOf valor Is String Then
                    Select Case CStr(valor).Trim.ToUpperInvariant
                        ' -1 is True as VB writes it in an integer. Any other text, "N" and "0"
                        ' included, gives False without an error.
                        Case "S", "SIM", "T", "TRUE", "Y", "YES", "1", "-1" : Return True
                        Case Else : Return False
                    End Select
                End If
                ' Values that are not strings go through Convert.ToBoolean, where any nonzero
                ' number is True.
                Return Convert.ToBoolean(valor)
            Case DbType.Date
                ' .Date drops the time, so a DateTime sent for a Data field is stored at midnight.
                Return Convert.ToDateTime(valor).Date
            Case DbType.DateTime
                Return Convert.ToDateTime(valor)
            Case Else
                ' Binary values pass through unchanged.
                Return valor
        End Select
    End Function
#End Region

End Class
