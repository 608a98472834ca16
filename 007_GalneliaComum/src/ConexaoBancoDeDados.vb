Imports System.IO
Imports System.Text

''' <summary>
''' Arquivo conexao_db.ini (dados da conexão com o banco) e a string de conexão montada com ele.
''' O arquivo tem uma seção [conexao] e uma linha "campo=valor" para cada campo de
''' stuCONFIG_BANCO; TipoBancoDados é gravado como número.
''' </summary>
Public Class ConexaoBancoDeDados

    Public Structure stuCONFIG_BANCO
        Public TipoBancoDados As TiposBancoDeDados
        ''' <summary>Servidor; para SQL Server CE, o caminho do arquivo .sdf.</summary>
        Public NomeServidor As String
        Public SQLServerAutenticacaoWindows As Boolean
        ''' <summary>Nome do banco; para Firebird e SQL Server CE, o caminho do arquivo.</summary>
        Public NomeBanco As String
        Public Usuario As String
        Public Senha As String
        ''' <summary>Versão do provedor Oracle.</summary>
        Public VersaoDataAccess As String
        ''' <summary>Caminho do nbackup.exe (Firebird).</summary>
        Public CaminhoNBackup As String
    End Structure

    Private Const SECAO As String = "[conexao]"

    Private m_sessao As Sessao

    Public Sub New(ByVal Sessao As Sessao)
        m_sessao = Sessao
    End Sub

    ''' <summary>
    ''' Lê o arquivo; campos que faltam ficam vazios.
    ''' </summary>
    Public Function CarregaArquivo(ByVal Arquivo As String) As stuCONFIG_BANCO
        Dim dados As New stuCONFIG_BANCO With {.NomeServidor = "", .NomeBanco = "", .Usuario = "", .Senha = "", .VersaoDataAccess = "", .CaminhoNBackup = ""}
        If Not File.Exists(CaminhoLocal(Arquivo)) Then Return dados
        For Each linha As String In File.ReadAllLines(CaminhoLocal(Arquivo), Encoding.UTF8)
            Dim pos As Integer = linha.IndexOf("="c)
            If pos <= 0 Then Continue For
            Dim valor As String = linha.Substring(pos + 1)
            Select Case linha.Substring(0, pos).Trim.ToLowerInvariant
                Case "tipobancodados" : dados.TipoBancoDados = CType(CInt(valor), TiposBancoDeDados)
                Case "nomeservidor" : dados.NomeServidor = valor
                Case "sqlserverautenticacaowindows" : dados.SQLServerAutenticacaoWindows = Boolean.Parse(valor)
                Case "nomebanco" : dados.NomeBanco = valor
                Case "usuario" : dados.Usuario = valor
                Case "senha" : dados.Senha = valor
                Case "versaodataaccess" : dados.VersaoDataAccess = valor
                Case "caminhonbackup" : dados.CaminhoNBackup = valor
            End Select
        Next
        Return dados
    End Function

    Public Sub SalvaArquivo(ByVal Dados As stuCONFIG_BANCO, ByVal Arquivo As String)
        Dim sb As New StringBuilder
        sb.AppendLine(SECAO)
        sb.AppendLine("TipoBancoDados=" & CInt(Dados.TipoBancoDados).ToString)
        sb.AppendLine("NomeServidor=" & Dados.NomeServidor)
        sb.AppendLine("SQLServerAutenticacaoWindows=" & Dados.SQLServerAutenticacaoWindows.ToString)
        sb.AppendLine("NomeBanco=" & Dados.NomeBanco)
        sb.AppendLine("Usuario=" & Dados.Usuario)
        sb.AppendLine("Senha=" & Dados.Senha)
        sb.AppendLine("VersaoDataAccess=" & Dados.VersaoDataAccess)
        sb.AppendLine("CaminhoNBackup=" & Dados.CaminhoNBackup)
        File.WriteAllText(CaminhoLocal(Arquivo), sb.ToString, New UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' String de conexão do banco. SemBancoDefinido = True dá a conexão só com o servidor, sem
    ''' o banco (usada para criar o banco).
    ''' </summary>
    Public Function RetornaStringConexao(ByVal Dados As stuCONFIG_BANCO, ByVal SemBancoDefinido As Boolean) As String
        Dim sb As New StringBuilder
        Select Case Dados.TipoBancoDados
            Case TiposBancoDeDados.PostgreSQL
                sb.Append("Host=").Append(Dados.NomeServidor).Append(";")
                ' O banco é criado sem aspas (Consultas.ExecutaScripts), portanto em minúsculas.
                If Not SemBancoDefinido AndAlso Not String.IsNullOrEmpty(Dados.NomeBanco) Then sb.Append("Database=").Append(Dados.NomeBanco.ToLowerInvariant).Append(";")
                sb.Append("Username=").Append(Dados.Usuario).Append(";Password=").Append(Dados.Senha)
            Case TiposBancoDeDados.SqlServer, TiposBancoDeDados.SQLServer2000, TiposBancoDeDados.SQLServer2005,
                 TiposBancoDeDados.SQLServer2008, TiposBancoDeDados.SQLServer2014
                sb.Append("Data Source=").Append(Dados.NomeServidor).Append(";")
                If Not SemBancoDefinido AndAlso Not String.IsNullOrEmpty(Dados.NomeBanco) Then sb.Append("Initial Catalog=").Append(Dados.NomeBanco).Append(";")
                If Dados.SQLServerAutenticacaoWindows Then
                    sb.Append("Integrated Security=True")
                Else
                    sb.Append("User ID=").Append(Dados.Usuario).Append(";Password=").Append(Dados.Senha)
                End If
            Case TiposBancoDeDados.SQLCE
                Dim arquivo As String = Dados.NomeServidor
                If Not String.IsNullOrEmpty(arquivo) AndAlso Not Path.IsPathRooted(arquivo) AndAlso Not arquivo.StartsWith("\") Then arquivo = m_sessao.CaminhoApp & arquivo
                sb.Append("Data Source=").Append(arquivo)
            Case TiposBancoDeDados.FireBIRD, TiposBancoDeDados.FireBird3, TiposBancoDeDados.Interbase
                sb.Append("DataSource=").Append(If(String.IsNullOrEmpty(Dados.NomeServidor), "localhost", Dados.NomeServidor)).Append(";")
                sb.Append("Database=").Append(Dados.NomeBanco).Append(";")
                sb.Append("User=").Append(Dados.Usuario).Append(";Password=").Append(Dados.Senha)
            Case TiposBancoDeDados.MDB
                sb.Append("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=").Append(Dados.NomeBanco)
            Case Else
                ' Oracle: o servidor é o nome do serviço e o usuário é o esquema.
                sb.Append("Data Source=").Append(Dados.NomeServidor).Append(";User Id=").Append(Dados.Usuario).Append(";Password=").Append(Dados.Senha)
        End Select
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Versão do provedor Oracle instalado; vazio para os outros bancos ou sem provedor.
    ''' </summary>
    Public Function RetornarVersaoDataAccessOracle(ByVal Dados As stuCONFIG_BANCO) As String
        If Dados.TipoBancoDados <> TiposBancoDeDados.ORACLE AndAlso Dados.TipoBancoDados <> TiposBancoDeDados.OracleADO Then Return ""
        For Each assembly In AppDomain.CurrentDomain.GetAssemblies
            If assembly.GetName.Name.StartsWith("Oracle.DataAccess", StringComparison.OrdinalIgnoreCase) OrElse
               assembly.GetName.Name.StartsWith("Oracle.ManagedDataAccess", StringComparison.OrdinalIgnoreCase) Then
                Return assembly.GetName.Version.ToString
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Importa um backup do SQL Server CE: copia o arquivo (.bak ou .sdf) para o banco padrão
    ''' (NomeBanco.sdf na pasta do programa), substituindo o atual.
    ''' </summary>
    Public Sub ImportarBancoDeDadosSQLCE(ByVal ArquivoBackup As String, ByVal CaminhoApp As String, ByVal NomeBanco As String)
        Dim destino As String = CaminhoLocal(CaminhoApp & NomeBanco & If(NomeBanco.EndsWith(".sdf", StringComparison.OrdinalIgnoreCase), "", ".sdf"))
        File.Copy(CaminhoLocal(ArquivoBackup), destino, True)
    End Sub

    ''' <summary>Caminho com "\" (escrito para Windows) no separador do sistema.</summary>
    Public Shared Function CaminhoLocal(ByVal caminho As String) As String
        If Path.DirectorySeparatorChar = "\"c OrElse caminho Is Nothing Then Return caminho
        Return caminho.Replace("\", Path.DirectorySeparatorChar)
    End Function

End Class
