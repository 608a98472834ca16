Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Person.exe run as the installer runs it (-s), from its own folder, on a database made by the
''' configurator's create script, with a person.ini and two desktop shortcuts of the test's own.
''' </summary>
Public Class PersonTests
    Implements IDisposable

    ''' <summary>
    ''' The database is dropped and recreated for every test instance, so a run never sees leftovers
    ''' from a previous one.
    ''' </summary>
    Private Const NomeBanco As String = "galnelia_csharp_test"
    Private ReadOnly pasta As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' The "N" format gives 32 hex digits with no hyphens. Each instance gets its own fake desktop
    ''' folder.
    ''' </summary>
    Private ReadOnly desktop As String = Path.Combine(Path.GetTempPath(), "person_desktop_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly conf As ConexaoBancoDeDados.stuCONFIG_BANCO
    Private ReadOnly sessao As New Sessao

    Public Sub New()
        conf = New ConexaoBancoDeDados.stuCONFIG_BANCO With {
            .TipoBancoDados = TiposBancoDeDados.PostgreSQL, .NomeBanco = NomeBanco,
            .NomeServidor = If(Environment.GetEnvironmentVariable("PGHOST"), "127.0.0.1"),
            .Usuario = If(Environment.GetEnvironmentVariable("PGUSER"), "galnelia"),
            .Senha = If(Environment.GetEnvironmentVariable("PGPASSWORD"), "galnelia")}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        sessao.TipoBancoDeDados = conf.TipoBancoDados
        ' The script runs on the connection string built with True. The session switches to the
        ' string built with False before the ini is saved.
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(conf, True)
        ' Appending Database=postgres connects to the maintenance database. PostgreSQL will not
        ' drop the database a session is connected to, and WITH (FORCE) ends other sessions on it.
        Dim admin As IDBConnection = New clsPOSTGRESQL(sessao.ConexaoBancoDeDados & ";Database=postgres")
        admin.RetornaTabela("DROP DATABASE IF EXISTS " & NomeBanco & " WITH (FORCE)")
        ' The path climbs five folders from the test output folder. Moving the test project or its
        ' output depth breaks it.
        Dim script As String = Path.Combine(pasta, "..", "..", "..", "..", "..", "013_ConfiguradorBancoDeDados", "src", "scripts", "Oracle", "1 - criacao ORACLE.sql")
        Call New Consultas(sessao).ExecutaScripts(File.ReadAllText(script, Text.Encoding.Default), NomeBanco)
        sessao.ConexaoBancoDeDados = conexao.RetornaStringConexao(conf, False)
        ' The ini goes beside Person.exe, because Person.exe is started from this same folder.
        conexao.SalvaArquivo(conf, Path.Combine(pasta, "conexao_db.ini"))
        Directory.CreateDirectory(desktop)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Path.Combine(pasta, "conexao_db.ini"))
        File.Delete(Path.Combine(pasta, "person.ini"))
        Directory.Delete(desktop, True)
        ' Pooled connections from this process are cleared before the drop, so they are not left
        ' pointing at a missing database.
        Dim admin As IDBConnection = New clsPOSTGRESQL(New ConexaoBancoDeDados(sessao).RetornaStringConexao(conf, True) & ";Database=postgres")
        admin.LimparPoolDeConexoes()
        admin.RetornaTabela("DROP DATABASE IF EXISTS " & NomeBanco & " WITH (FORCE)")
    End Sub

    ''' <summary>An empty shell link: the 76-byte header of the Shell Link format and no data.</summary>
    Private Sub CriaAtalho(nome As String)
        ' An upper bound of 75 gives indices 0 to 75, which is 76 bytes. Only byte 0 and the 16
        ' GUID bytes starting at offset 4 are set; all other bytes stay zero.
        Dim cabecalho(75) As Byte
        cabecalho(0) = &H4C
        Guid.Parse("00021401-0000-0000-C000-000000000046").ToByteArray.CopyTo(cabecalho, 4)
        File.WriteAllBytes(Path.Combine(desktop, nome & ".lnk"), cabecalho)
    End Sub

    Private Sub ExecutaPerson()
        ' The exe path is quoted so a folder with spaces survives. UseShellExecute must be False
        ' for EnvironmentVariables to be applied.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(pasta, "Person.exe") & """ -s") With {.UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        ' The shortcuts are looked for in the temporary desktop folder, which keeps the real
        ' desktop untouched.
        info.EnvironmentVariables("XDG_DESKTOP_DIR") = desktop
        Using p = Process.Start(info)
            ' 60000 ms is one minute. A hang fails the test instead of blocking the run.
            Assert.True(p.WaitForExit(60000), "Person.exe não terminou")
        End Using
    End Sub

    <Fact>
    Public Sub PersonalizaAtalhosEConfiguracoes()
        File.WriteAllLines(Path.Combine(pasta, "person.ini"), {"[person]", "Acesso Portaria", "suporte@portaria.test", "", "Rua das Flores, 10", "Suporte Portaria", "", "MODULO_B"}, Text.Encoding.UTF8)
        CriaAtalho("Sistema de Acesso")
        CriaAtalho("Módulo Recepção")
        ' MODULO_A is stored first, so the expected "MODULO_A;MODULO_B" shows the ini value is
        ' appended, not overwritten.
        sessao.SalvarConfig("Config_Especial", "MODULO_A")

        ExecutaPerson()

        ' An ordinal sort gives a stable order. Both original shortcut names must be gone, each
        ' renamed after the tipo from person.ini.
        Assert.Equal({"Acesso Portaria - Recepção.lnk", "Acesso Portaria.lnk"}, Directory.GetFiles(desktop).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        ' The link file is decoded as UTF-16, and the new name is expected inside it.
        Assert.Contains("Acesso Portaria", Text.Encoding.Unicode.GetString(File.ReadAllBytes(Path.Combine(desktop, "Acesso Portaria.lnk"))))
        Assert.Equal("Acesso Portaria", sessao.LerConfig("tipo"))
        Assert.Equal("suporte@portaria.test", sessao.LerConfig("SuporteEmail"))
        Assert.Equal("Rua das Flores, 10", sessao.LerConfig("SuporteEndereco"))
        Assert.Equal("Suporte Portaria", sessao.LerConfig("SuporteNome"))
        Assert.Equal("MODULO_A;MODULO_B", sessao.LerConfig("Config_Especial"))
    End Sub
End Class
