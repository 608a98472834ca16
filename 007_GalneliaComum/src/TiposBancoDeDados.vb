''' <summary>
''' Banco de dados configurado (conexao_db.ini, Sessao.TipoBancoDeDados). Os chamadores escrevem o
''' mesmo banco de vários jeitos: os nomes que são o mesmo banco têm o mesmo valor. Os nomes com
''' versão (SQLServer2005, OracleSGBD11g, FireBird3, ...) são bancos distintos. Só o PostgreSQL
''' roda nesta instalação.
''' </summary>
Public Enum TiposBancoDeDados
    ' SQL Server
    SqlServer = 0
    MSSQL = 0
    ' Oracle pelo cliente da Oracle ("Oracle Client")
    ORACLE = 1
    Oracle9I = 1
    OracleClient = 1
    ' Oracle pelo provedor da Microsoft ("Microsoft")
    OracleADO = 2
    OracleMS = 2
    Oracle_Microsoft = 2
    MORACLE = 2
    ' Firebird
    FireBIRD = 3
    ' SQL Server Compact Edition (arquivo .sdf)
    SQLServerCE = 4
    SQLCE = 4
    SQLServerCompact = 4
    ' Access (arquivo .mdb)
    MDB = 5
    PostgreSQL = 6
    MySQL = 7
    DB2 = 8
    Interbase = 9
    SQLite = 10
    SQLANYWHERE = 11
    ServidorWeb = 12
    ADONET = 13
    OracleOleDb = 14
    OracleManaged = 15
    OracleSGBD11g = 16
    OracleSGBD2 = 17
    FireBird3 = 18
    SQLServer2000 = 19
    SQLServer2005 = 20
    SQLServer2008 = 21
    SQLServer2014 = 22
End Enum
