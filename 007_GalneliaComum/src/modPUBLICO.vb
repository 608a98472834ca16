Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports Galnelia.DBA

''' <summary>
''' Funções e valores comuns a toda a suíte: acesso ao banco da sessão, registro de erros e de log,
''' conversões de hora e de texto, nomes de configurações e as opções especiais (ESPECIAL_*).
''' </summary>
Partial Public Module modPUBLICO

#Region "Configurações (nomes na tabela configs)"
    Public Const CONFIG_Multa_Ticket_Vencido As String = "Multa_Ticket_Vencido"
    Public Const CONFIG_Revalidar_Ticket_Vencido As String = "Revalidar_Ticket_Vencido"
    Public Const CONFIG_Permitir_Alterar_Valor_Multa As String = "Permitir_Alterar_Valor_Multa"
    Public Const CONFIG_Moeda_Simbolo As String = "Moeda_Simbolo"
    Public Const CONFIG_Moeda_Nome_Singular As String = "Moeda_Nome_Singular"
    Public Const CONFIG_Moeda_Nome_Plural As String = "Moeda_Nome_Plural"
    Public Const CONFIG_PortaServidorOnlineControliD As String = "PortaServidorOnlineControliD"
    Public Const CONFIG_QualidadeBiometriaOnlineControlId As String = "QualidadeBiometriaOnlineControlId"
    Public Const CONFIG_RotacaoBiometriaOnlineControlId As String = "RotacaoBiometriaOnlineControlId"
    Public Const CONFIG_VelocidadeReconhecimentoBiometriaOnlineControlId As String = "VelocidadeReconhecimentoBiometriaOnlineControlId"
#End Region

#Region "Opções especiais (Sessao.IniciaEspeciais) e do registro"
    Public ESPECIAL_MODO_BILHETERIA As Boolean
    Public ESPECIAL_APOIO_SPLENDOR As Boolean
    Public ESPECIAL_SYSCOM_ZK As Boolean
    Public ESPECIAL_TRESP As Boolean
    Public ESPECIAL_CALVIDOR_ZK As Boolean
    Public ESPECIAL_SPEED_INTELBRAS As Boolean
    Public ESPECIAL_PROC_SP As Boolean
    Public ESPECIAL_RALVIRO As Boolean
    Public ESPECIAL_SYTAVIO As Boolean

    ''' <summary>Versão "mini" do sistema (configuração do registro).</summary>
    Public UsaMiniAcesso As Boolean
#End Region

#Region "Códigos de log"
    Public Const LOG_LOGIN As Integer = 1
    Public Const LOG_LOGOUT As Integer = 2
    Public Const LOG_CHAVE_RECUSADA As Integer = 3
    Public Const LOG_REMOCAO_REGISTROS As Integer = 4
    Public Const LOG_INCLUSAO_USUARIO As Integer = 5
    Public Const LOG_ALTERACAO_USUARIO As Integer = 6
    Public Const LOG_EXCLUSAO_USUARIO As Integer = 7
#End Region

    Public ReadOnly Property ENCODING_WINDOWS_1252 As Encoding
        Get
            Return Encoding.GetEncoding(1252)
        End Get
    End Property

#Region "Banco de dados, erros e log"

    ''' <summary>
    ''' Acesso ao banco configurado na sessão (TipoBancoDeDados e ConexaoBancoDeDados).
    ''' </summary>
    Public Function Cria_Database(ByVal Sessao As Sessao) As IDBConnection
        Dim conexao As String = Sessao.ConexaoBancoDeDados
        Select Case Sessao.TipoBancoDeDados
            Case TiposBancoDeDados.PostgreSQL
                Return New clsPOSTGRESQL(conexao)
            Case TiposBancoDeDados.SqlServer, TiposBancoDeDados.SQLServer2000, TiposBancoDeDados.SQLServer2005,
                 TiposBancoDeDados.SQLServer2008, TiposBancoDeDados.SQLServer2014
                Return New clsSQLSERVER(conexao)
            Case TiposBancoDeDados.ORACLE, TiposBancoDeDados.OracleSGBD11g, TiposBancoDeDados.OracleSGBD2,
                 TiposBancoDeDados.OracleManaged, TiposBancoDeDados.OracleOleDb
                Return New clsORACLE(conexao)
            Case TiposBancoDeDados.OracleADO
                Return New clsMS_ORACLE(conexao)
            Case TiposBancoDeDados.FireBIRD, TiposBancoDeDados.FireBird3, TiposBancoDeDados.Interbase
                Return New clsFIREBIRD(conexao)
            Case TiposBancoDeDados.SQLCE
                Return New clsSQLCE(conexao)
            Case TiposBancoDeDados.MDB
                Return New clsACCESS(conexao)
            Case Else
                Throw New NotSupportedException("Tipo de banco de dados não suportado: " & Sessao.TipoBancoDeDados.ToString)
        End Select
    End Function

    ''' <summary>
    ''' Acrescenta o erro ao arquivo Log-Erros.txt da pasta do programa (10 tentativas com o
    ''' arquivo ocupado).
    ''' </summary>
    Public Sub GravaErro(ByVal Sessao As Sessao, ByVal e As Exception)
        Dim msg As New StringBuilder
        msg.AppendLine(StrDup(30, "-"c))
        msg.AppendLine(Now.ToString())
        If Sessao IsNot Nothing AndAlso Sessao.NomeSistema <> "" Then msg.AppendLine(Sessao.NomeSistema)
        msg.AppendLine(e.Message)
        If e.InnerException IsNot Nothing Then msg.AppendLine(e.InnerException.ToString)
        msg.AppendLine(e.Source)
        msg.AppendLine(e.StackTrace)

        Dim pasta As String = If(Sessao IsNot Nothing AndAlso Sessao.CaminhoApp <> "", Sessao.CaminhoApp, AppDomain.CurrentDomain.BaseDirectory)
        Dim arquivo As String = Path.Combine(pasta.Replace("\", Path.DirectorySeparatorChar), "Log-Erros.txt")
        For i As Integer = 1 To 10
            Try
                File.AppendAllText(arquivo, msg.ToString)
                Exit For
            Catch ex As Exception
                Thread.Sleep(500)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Grava uma linha na tabela log: data e hora, usuário logado, código da operação,
    ''' complemento e o computador.
    ''' </summary>
    Public Sub GeraLog(ByVal Sessao As Sessao, ByVal Codigo As Integer, Optional ByVal Complemento As String = "")
        Try
            Dim db As IDBConnection = Cria_Database(Sessao)
            db.Inicia_Insert("log")
            db.Insere_Campo("data_hora", Now, TiposCampos.DataHora)
            db.Insere_Campo("usuario_id", If(Sessao.DadosUsuario.ID = 0, DBNull.Value, CObj(Sessao.DadosUsuario.ID)), TiposCampos.Inteiro)
            db.Insere_Campo("codigo", Codigo, TiposCampos.Inteiro)
            db.Insere_Campo("complemento", Complemento, TiposCampos.Texto)
            db.Insere_Campo("estacao", Environment.MachineName, TiposCampos.Texto)
            db.Atualiza()
        Catch ex As Exception
            GravaErro(Sessao, ex)
        End Try
    End Sub

#End Region

#Region "Horas"

    ''' <summary>Segundos desde a meia-noite em "HH:mm:ss" (ex.: 3725 → "01:02:05").</summary>
    Public Function HoraSegundos(ByVal Segundos As Object) As String
        Dim total As Integer = CInt(Val(Segundos.ToString))
        Return (total \ 3600).ToString("00") & ":" & ((total Mod 3600) \ 60).ToString("00") & ":" & (total Mod 60).ToString("00")
    End Function

    ''' <summary>"HH:mm" ou "HH:mm:ss" em segundos (ex.: "01:02:05" → 3725). Vazio dá 0.</summary>
    Public Function Segundos(ByVal Hora As Object) As Integer
        Dim partes() As String = Convert.ToString(Hora).Trim.Split(":"c)
        Dim total As Integer = 0
        Dim pesos() As Integer = {3600, 60, 1}
        For i As Integer = 0 To Math.Min(partes.Length, 3) - 1
            total += CInt(Val(partes(i))) * pesos(i)
        Next
        Return total
    End Function

    ''' <summary>"HH:mm" em minutos (ex.: "01:30" → 90); segundos são desprezados.</summary>
    Public Function Minutos(ByVal Hora As Object) As Integer
        Return Segundos(Hora) \ 60
    End Function

    ''' <summary>Minutos em "HH:mm" (ex.: 90 → "01:30").</summary>
    Public Function HoraMinutos(ByVal Minutos As Integer) As String
        Return (Minutos \ 60).ToString("00") & ":" & (Minutos Mod 60).ToString("00")
    End Function

    ''' <summary>Datas aceitas por um campo smalldatetime (01/01/1900 a 06/06/2079).</summary>
    Public Function TestaPeriodoSmallDate(ByVal Data As Object) As Boolean
        If Not IsDate(Data) Then Return False
        Dim d As Date = CDate(Data)
        Return d >= New Date(1900, 1, 1) AndAlso d <= New Date(2079, 6, 6)
    End Function

    Public Function RetornaMesExtenso(ByVal Sessao As Sessao, ByVal Mes As Integer) As String
        Dim meses() As String = {"janeiro", "fevereiro", "março", "abril", "maio", "junho", "julho", "agosto", "setembro", "outubro", "novembro", "dezembro"}
        Return Sessao.TraduzPalavra(meses(Mes - 1))
    End Function

#End Region

#Region "Textos e números"

    ''' <summary>Tira acentos e cedilhas (ex.: "Ação" → "Acao").</summary>
    Public Function Tira_Acentos(ByVal Texto As String) As String
        If String.IsNullOrEmpty(Texto) Then Return Texto
        Dim sb As New StringBuilder
        For Each c As Char In Texto.Normalize(NormalizationForm.FormD)
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then sb.Append(c)
        Next
        Return sb.ToString.Normalize(NormalizationForm.FormC)
    End Function

    ''' <summary>Só os dígitos do texto; sem dígitos, "0".</summary>
    Public Function Somente_Numeros(ByVal Texto As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In If(Texto, "")
            If Char.IsDigit(c) Then sb.Append(c)
        Next
        Return If(sb.Length = 0, "0", sb.ToString)
    End Function

    ''' <summary>Tira os zeros à esquerda; só zeros dá "0", vazio fica vazio.</summary>
    Public Function TiraZerosEsquerda(ByVal Texto As String) As String
        Dim resultado As String = If(Texto, "").TrimStart("0"c)
        Return If(resultado.Length = 0 AndAlso Not String.IsNullOrEmpty(Texto), "0", resultado)
    End Function

    ''' <summary>Texto centralizado numa linha de Tamanho caracteres (cortado se maior).</summary>
    Public Function CentralizaTexto(ByVal Texto As String, ByVal Tamanho As Integer) As String
        Texto = If(Texto, "").Trim
        If Texto.Length >= Tamanho Then Return Texto.Substring(0, Tamanho)
        Dim esquerda As Integer = (Tamanho - Texto.Length) \ 2
        Return (New String(" "c, esquerda) & Texto).PadRight(Tamanho)
    End Function

    Public Function PrimeiraLetraMaiuscula(ByVal Texto As String) As String
        If String.IsNullOrEmpty(Texto) Then Return Texto
        Return Char.ToUpper(Texto(0)) & Texto.Substring(1)
    End Function

    Public Function Between(ByVal Valor As Integer, ByVal Minimo As Integer, ByVal Maximo As Integer) As Boolean
        Return Valor >= Minimo AndAlso Valor <= Maximo
    End Function

    ''' <summary>
    ''' Lê um valor com "." ou "," como separador decimal e o devolve no formato da cultura atual,
    ''' com duas casas decimais e sem separador de milhar (ex.: "12.5" → "12,50" em pt-BR).
    ''' </summary>
    Public Function AcertaSeparador(ByVal Valor As Object) As String
        Return LeDecimal(Valor).ToString("0.00", CultureInfo.CurrentCulture)
    End Function

    ''' <summary>O mesmo que AcertaSeparador, com o nome que parte dos chamadores usa.</summary>
    Public Function AcertarSeparador(ByVal Valor As Object) As String
        Return AcertaSeparador(Valor)
    End Function

    Private Function LeDecimal(ByVal Valor As Object) As Decimal
        If Valor Is Nothing OrElse IsDBNull(Valor) Then Return 0D
        If TypeOf Valor Is String Then
            Dim texto As String = CStr(Valor).Trim
            If texto.Length = 0 Then Return 0D
            ' O último separador é o decimal; os outros são de milhar.
            Dim pos As Integer = Math.Max(texto.LastIndexOf("."c), texto.LastIndexOf(","c))
            If pos >= 0 Then texto = texto.Substring(0, pos).Replace(".", "").Replace(",", "") & "." & texto.Substring(pos + 1)
            Return Decimal.Parse(texto, NumberStyles.Any, CultureInfo.InvariantCulture)
        End If
        Return Convert.ToDecimal(Valor)
    End Function

    ''' <summary>
    ''' Descrição de um valor de enum: o atributo Description quando existe, senão o nome com "_"
    ''' trocado por espaço.
    ''' </summary>
    Public Function RetornaDescricaoValorEnum(ByVal Valor As [Enum]) As String
        Dim campo = Valor.GetType.GetField(Valor.ToString)
        If campo IsNot Nothing Then
            Dim atributos = campo.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False)
            If atributos.Length > 0 Then Return CType(atributos(0), System.ComponentModel.DescriptionAttribute).Description
        End If
        Return Valor.ToString.Replace("_", " ")
    End Function

    ''' <summary>Escapa os caracteres especiais de um texto usado em DataView.RowFilter.</summary>
    Public Function CorrigeCharsRowFilter(ByVal Texto As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In If(Texto, "")
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    ''' <summary>Esconde a coluna da tabela (ColumnMapping Hidden), quando existe.</summary>
    Public Sub OcultaColuna(ByVal Tabela As DataTable, ByVal Coluna As String)
        If Tabela.Columns.Contains(Coluna) Then Tabela.Columns(Coluna).ColumnMapping = MappingType.Hidden
    End Sub

#End Region

#Region "Registro do sistema"

    ''' <summary>
    ''' Testa se há internet (conexão a um servidor público na porta 80, em até 3 segundos).
    ''' </summary>
    Public Function TestarConexaoInternet() As Task(Of Boolean)
        Return Task.Run(Function()
                            Try
                                Using cliente As New System.Net.Sockets.TcpClient
                                    Return cliente.ConnectAsync("www.google.com", 80).Wait(3000) AndAlso cliente.Connected
                                End Using
                            Catch ex As Exception
                                Return False
                            End Try
                        End Function)
    End Function

    ''' <summary>
    ''' Número de série do disco do programa, usado na configuração do registro. Fora do Windows,
    ''' vem da identificação da máquina (/etc/machine-id); sem ela, 0.
    ''' </summary>
    Public Function Serial_HD(ByVal CaminhoApp As String) As Long
        Const ARQUIVO_ID As String = "/etc/machine-id"
        If Not File.Exists(ARQUIVO_ID) Then Return 0
        Dim id As String = File.ReadAllText(ARQUIVO_ID).Trim
        If id.Length < 8 Then Return 0
        Return Convert.ToInt64(id.Substring(0, 8), 16)
    End Function

    ''' <summary>
    ''' True enquanto a liberação única de mais 40 acessos ainda não foi usada.
    ''' </summary>
    Public Function MostrarLink40Acessos(ByVal Sessao As Sessao) As Boolean
        Return Not New RegistroSistema(Sessao).JaLiberouMais40Acessos()
    End Function

    ''' <summary>
    ''' Com SQL Server CE, True quando há mais pessoas que as do registro (quantidade em
    ''' QuantidadePessoas). Outros bancos não têm esse limite.
    ''' </summary>
    Public Function UltrapassaLimitePessoasSQLCE(ByVal Sessao As Sessao, ByRef QuantidadePessoas As Integer) As Boolean
        If Sessao.TipoBancoDeDados <> TiposBancoDeDados.SQLCE Then Return False
        Dim db As IDBConnection = Cria_Database(Sessao)
        Using dt = db.RetornaTabela("select quantidade_pessoas from registro_sistema_config", 1)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return False
            QuantidadePessoas = CInt(dt.Rows(0)(0))
        End Using
        If QuantidadePessoas <= 0 Then Return False
        Using dt = db.RetornaTabela("select count(id) from pessoas")
            Return CInt(dt.Rows(0)(0)) > QuantidadePessoas
        End Using
    End Function

#End Region

End Module
