Imports Galnelia.DBA

''' <summary>
''' Cria o banco galnelia_dba_test (tabela com id identity e um procedimento no formato dos
''' spo_ticket_*) pelas próprias classes do DBA, e o apaga no fim.
''' </summary>
Public Class BancoTesteFixture
    Implements IDisposable

    ''' <summary>
    ''' Database name used by every connection of these tests and dropped again in Dispose.
    ''' </summary>
    Public Const NomeBanco As String = "galnelia_dba_test"

    ''' <summary>
    ''' Reads the server, user and password from PGHOST, PGUSER and PGPASSWORD, falling back to the
    ''' local defaults shown when a variable is unset. The database is the one named in banco.
    ''' </summary>
    Public Shared Function StringConexao(ByVal banco As String) As String
        Dim host = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1")
        Dim usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia")
        Dim senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia")
        Return $"Host={host};Username={usuario};Password={senha};Database={banco}"
    End Function

    Public Sub New()
        ' Works from the postgres database, since the test database cannot be created or dropped
        ' from a connection to itself.
        Dim admin As IDBConnection = New clsPOSTGRESQL(StringConexao("postgres"))
        ' Dropping first clears a database left by an interrupted run, so CREATE DATABASE does not
        ' fail. FORCE ends any sessions still connected.
        admin.RetornaTabela("DROP DATABASE IF EXISTS " & NomeBanco & " WITH (FORCE)")
        admin.RetornaTabela("CREATE DATABASE " & NomeBanco)

        Dim db = NovaConexao()
        ' The unquoted name Tickets_Teste folds to lowercase in PostgreSQL, which is why the tests
        ' refer to tickets_teste.
        db.RetornaTabela("CREATE TABLE Tickets_Teste (id serial PRIMARY KEY, n_identificador varchar(50), " &
                         "estado integer, entrada_data_hora timestamp, data date, valor numeric(12,2), " &
                         "confirmado boolean, obs text)")
        ' The procedure's parameter names are the ones the tests pass by name, there written with
        ' @ and different case.
        db.RetornaTabela("CREATE PROCEDURE spo_ticket_teste(vid integer, vestado integer, vn_identificador text, " &
                         "vconfirmado boolean, vvalor numeric, ventrada_data_hora timestamp) LANGUAGE plpgsql AS $$ " &
                         "BEGIN UPDATE tickets_teste SET estado = vestado, n_identificador = vn_identificador, " &
                         "confirmado = vconfirmado, valor = vvalor, entrada_data_hora = ventrada_data_hora WHERE id = vid; END $$")
    End Sub

    Public Function NovaConexao() As IDBConnection
        Return New clsPOSTGRESQL(StringConexao(NomeBanco))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim admin As IDBConnection = New clsPOSTGRESQL(StringConexao("postgres"))
        ' Pooled connections are cleared before the drop.
        admin.LimparPoolDeConexoes()
        admin.RetornaTabela("DROP DATABASE IF EXISTS " & NomeBanco & " WITH (FORCE)")
    End Sub
End Class
