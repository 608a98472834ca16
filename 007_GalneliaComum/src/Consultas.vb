Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Galnelia.DBA

''' <summary>
''' Consultas ao banco da sessão (sobre Galnelia.DBA) e execução de scripts SQL.
''' </summary>
Public Class Consultas

    ''' <summary>
    ''' Idiomas com os nomes usados junto de Consultas (mesmos valores de Galnelia.Comum.Idiomas).
    ''' </summary>
    Public Enum Idioma
        Portugues = Idiomas.Portugues
        Ingles = Idiomas.Ingles
        Espanhol = Idiomas.Espanhol
    End Enum

    ''' <summary>
    ''' Uma mensagem por lote do script: o comando, a descrição (resultado ou erro) e se é erro.
    ''' Uma falha de conexão traz "Falha ao conectar" na descrição.
    ''' </summary>
    Public Event Mensagem(ByVal Comando As String, ByVal Descricao As String, ByVal Erro As Boolean)
    ''' <summary>Linhas devolvidas por um lote do script.</summary>
    Public Event RecebeTabela(ByVal Tabela As DataTable)

    Private m_sessao As Sessao
    Private m_gravarErros As Boolean
    Private m_selectPreparado As IDBConnection
    Private m_cancelar As Boolean

    ''' <summary>Tempo limite dos comandos, em segundos (0 = padrão do provedor).</summary>
    Public Property TimeOutResposta As Integer

    ''' <param name="GravarErros">False: erros dos scripts só vão pelo evento Mensagem, sem
    ''' Log-Erros.txt.</param>
    Public Sub New(ByVal Sessao As Sessao, Optional ByVal GravarErros As Boolean = True)
        m_sessao = Sessao
        m_gravarErros = GravarErros
    End Sub

    Private Function Banco() As IDBConnection
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.TimeOutResposta = TimeOutResposta
        Return db
    End Function

#Region "Consultas"

    ''' <summary>
    ''' Linhas do select; ObjetoID &gt; 0 devolve só as primeiras (os chamadores passam 1 para a
    ''' primeira linha). bWEB é False em todos os chamadores: a consulta vai sempre ao banco da sessão.
    ''' </summary>
    Public Function RetornaTabela(ByVal SQL As String, Optional ByVal ObjetoID As Integer = 0, Optional ByVal bWEB As Boolean = False) As DataTable
        Return Banco().RetornaTabela(SQL, ObjetoID)
    End Function

    Public Function TemRegistros(ByVal SQL As String, Optional ByVal Limite As Integer = 0) As Boolean
        Return Banco().TemRegistros(SQL, Limite)
    End Function

    Public Sub PreparaSelectComando(ByVal SQL As String, Optional ByVal Limite As Integer = 0)
        m_selectPreparado = Banco()
        m_selectPreparado.PreparaSelectComando(SQL, Limite)
    End Sub

    Public Sub Insere_Parametro(ByVal Nome As String, ByVal Valor As Object)
        m_selectPreparado.Insere_Parametro(Nome, Valor)
    End Sub

    Public Sub Insere_Parametro(ByVal Nome As String, ByVal Valor As Object, ByVal Tipo As TiposCampos)
        m_selectPreparado.Insere_Parametro(Nome, Valor, Tipo)
    End Sub

    Public Function RetornaSelectComando() As DataTable
        Return m_selectPreparado.RetornaSelectComando()
    End Function

    Public Function DataSQL(ByVal Data As Date) As String
        Return Banco().DataSQL(Data)
    End Function

    Public Function BooleanSQL(ByVal Valor As Boolean) As String
        Return Banco().BooleanSQL(Valor)
    End Function

    Public Function ValorSQL(ByVal Valor As String) As String
        Return Banco().ValorSQL(Valor)
    End Function

    ''' <summary>
    ''' True quando o texto traz o que não pode ir num comando montado com ele: as palavras FROM,
    ''' SELECT, INSERT, DELETE, DROP, ou ponto-e-vírgula, aspas simples, asterisco, "--".
    ''' </summary>
    Public Function TestaAntiSQLInjection(ByVal Texto As String) As Boolean
        If String.IsNullOrEmpty(Texto) Then Return False
        If Texto.Contains(";") OrElse Texto.Contains("'") OrElse Texto.Contains("*") OrElse Texto.Contains("--") Then Return True
        Return Regex.IsMatch(Texto, "\b(from|select|insert|delete|drop)\b", RegexOptions.IgnoreCase)
    End Function

    Public Sub LimparPoolDeConexoes()
        Banco().LimparPoolDeConexoes()
    End Sub

#End Region

#Region "Scripts"

    ''' <summary>
    ''' Executa um script: lotes separados por linhas só com GO, cada lote como um comando. Com
    ''' PostgreSQL e Database informado, cria o banco quando não existe e executa os lotes nele.
    ''' Cada lote dá um evento Mensagem (e RecebeTabela quando devolve linhas); um lote com erro não
    ''' impede os seguintes. CancelaExecucaoScript para antes do próximo lote.
    ''' </summary>
    Public Sub ExecutaScripts(ByVal Script As String, ByVal Database As String)

        m_cancelar = False

        Dim sessaoScript As Sessao = m_sessao
        Try
            If m_sessao.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL AndAlso Not String.IsNullOrWhiteSpace(Database) Then
                sessaoScript = PreparaBancoPostgreSQL(Database.Trim)
            End If
            Dim teste As IDBConnection = Cria_Database(sessaoScript)
            teste.TimeOutResposta = TimeOutResposta
            teste.RetornaTabela("select 1")
        Catch ex As Exception
            If m_gravarErros Then GravaErro(m_sessao, ex)
            RaiseEvent Mensagem("", m_sessao.TraduzPalavra("Falha ao conectar com o banco de dados") & ": " & ex.Message, True)
            Exit Sub
        End Try

        For Each lote As String In SeparaLotes(Script)

            If m_cancelar Then
                RaiseEvent Mensagem(lote, m_sessao.TraduzPalavra("Execução cancelada pelo usuário"), True)
                Exit For
            End If

            Try
                Dim db As IDBConnection = Cria_Database(sessaoScript)
                db.TimeOutResposta = TimeOutResposta
                Dim dt As DataTable = db.RetornaTabela(lote)
                If dt.Columns.Count > 0 Then RaiseEvent RecebeTabela(dt)
                RaiseEvent Mensagem(lote, m_sessao.TraduzPalavra("Comando executado com sucesso"), False)
            Catch ex As Exception
                If m_gravarErros Then GravaErro(m_sessao, ex)
                RaiseEvent Mensagem(lote, m_sessao.TraduzPalavra("Erro ao executar comando") & ": " & ex.Message, True)
            End Try

        Next

    End Sub

    Public Sub CancelaExecucaoScript()
        m_cancelar = True
    End Sub

    ''' <summary>
    ''' Lotes do script: o texto entre linhas que só têm GO (sem diferença de maiúsculas); lotes
    ''' vazios são ignorados.
    ''' </summary>
    Public Shared Function SeparaLotes(ByVal Script As String) As List(Of String)
        Dim lotes As New List(Of String)
        For Each lote As String In Regex.Split(If(Script, ""), "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If lote.Trim.Length > 0 Then lotes.Add(lote.Trim)
        Next
        Return lotes
    End Function

    ''' <summary>
    ''' Com a conexão da sessão sem banco (ou em outro banco), cria o banco PostgreSQL quando não
    ''' existe e devolve uma sessão conectada a ele.
    ''' </summary>
    Private Function PreparaBancoPostgreSQL(ByVal Database As String) As Sessao

        Dim nome As String = Database.ToLowerInvariant
        ' O nome vai no comando sem parâmetro (CREATE DATABASE não aceita): só identificador simples.
        If Not Regex.IsMatch(nome, "^[a-z_][a-z0-9_]{0,62}$") Then
            Throw New ArgumentException(m_sessao.TraduzPalavra("Nome de banco de dados inválido") & ": " & Database)
        End If

        Dim conexao As New DbConnectionStringBuilder With {.ConnectionString = m_sessao.ConexaoBancoDeDados}
        Dim atual As String = If(conexao.ContainsKey("Database"), CStr(conexao("Database")), "")
        If atual.Equals(nome, StringComparison.OrdinalIgnoreCase) Then Return m_sessao

        ' Sem banco na conexão, o PostgreSQL usaria um banco com o nome do usuário: vai ao banco
        ' postgres, que sempre existe.
        conexao("Database") = If(atual.Length > 0, atual, "postgres")
        Dim servidor As New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, .ConexaoBancoDeDados = conexao.ConnectionString, .CaminhoApp = m_sessao.CaminhoApp}
        Dim db As IDBConnection = Cria_Database(servidor)
        db.PreparaSelectComando("select 1 from pg_database where datname = @nome", 1)
        db.Insere_Parametro("@nome", nome, TiposCampos.Texto)
        If db.RetornaSelectComando().Rows.Count = 0 Then
            Cria_Database(servidor).RetornaTabela("create database " & nome)
            RaiseEvent Mensagem("create database " & nome, m_sessao.TraduzPalavra("Banco de dados criado"), False)
        End If

        conexao("Database") = nome
        Return New Sessao With {.TipoBancoDeDados = TiposBancoDeDados.PostgreSQL, .ConexaoBancoDeDados = conexao.ConnectionString, .CaminhoApp = m_sessao.CaminhoApp}

    End Function

#End Region

End Class
