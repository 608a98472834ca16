''' <summary>
''' Acesso ao banco de dados usado pelas classes de negócio (Cria_Database devolve uma
''' implementação conforme o banco configurado: clsPOSTGRESQL, clsSQLSERVER, ...).
''' Insert / update / delete: Inicia_* , Insere_Campo / Insere_Where e Atualiza; o comando é
''' montado com os nomes dos campos e os valores vão como parâmetros.
''' </summary>
Public Interface IDBConnection

    ''' <summary>Tempo limite dos comandos, em segundos (0 = padrão do provedor).</summary>
    Property TimeOutResposta As Integer

    ''' <summary>Executa o select e devolve as linhas; limit &gt; 0 devolve só as primeiras.</summary>
    Function RetornaTabela(ByVal sql As String, Optional ByVal limit As Integer = 0) As DataTable
    ''' <summary>True quando o select devolve ao menos uma linha.</summary>
    Function TemRegistros(ByVal sql As String, Optional ByVal limit As Integer = 0) As Boolean

    Sub Inicia_Insert(ByVal tabela As String)
    Sub Inicia_Update(ByVal tabela As String)
    Sub Inicia_Delete(ByVal tabela As String)
    ''' <summary>Chamada de procedimento: parâmetros com Insere_Parametro, execução com Atualiza.</summary>
    Sub Inicia_StoredProcedure(ByVal nome As String)

    ''' <summary>Campo do insert/update; Nothing ou DBNull.Value grava NULL. Sem tipo, o tipo vem do valor.</summary>
    Sub Insere_Campo(ByVal campo As String, ByVal valor As Object)
    Sub Insere_Campo(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos)
    ''' <summary>Condição do update/delete (ligadas por AND): campo operador valor.</summary>
    Sub Insere_Where(ByVal campo As String, ByVal valor As Object)
    Sub Insere_Where(ByVal campo As String, ByVal valor As Object, ByVal tipo As TiposCampos, Optional ByVal operador As String = "=")
    ''' <summary>Parâmetro (@nome) do select preparado ou do procedimento.</summary>
    Sub Insere_Parametro(ByVal nome As String, ByVal valor As Object)
    Sub Insere_Parametro(ByVal nome As String, ByVal valor As Object, ByVal tipo As TiposCampos)

    ''' <summary>Executa o insert/update/delete ou o procedimento pendente; devolve as linhas afetadas.</summary>
    Function Atualiza() As Integer

    ''' <summary>Prepara um select com parâmetros @nome; limit &gt; 0 devolve só as primeiras linhas.</summary>
    Sub PreparaSelectComando(ByVal sql As String, Optional ByVal limit As Integer = 0)
    Function RetornaSelectComando() As DataTable

    ''' <summary>Maior valor de campo (padrão "id") da tabela: o id do último registro incluído.</summary>
    Function RetornaUltimoID(ByVal tabela As String, Optional ByVal campo As String = "id") As Integer

    ''' <summary>Literais na sintaxe do banco em uso (já com as aspas).</summary>
    Function DataSQL(ByVal data As Date) As String
    Function BooleanSQL(ByVal valor As Boolean) As String
    Function ValorSQL(ByVal valor As String) As String
    Function CorrigeAspasSQL(ByVal texto As String) As String

    ''' <summary>True quando o texto traz caracteres que quebrariam um comando montado com ele.</summary>
    Function AntiSQLIn(ByVal texto As String) As Boolean

    Sub LimparPoolDeConexoes()

End Interface
