Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Galnelia.DBA

Partial Public Module modPUBLICO

    ''' <summary>Porta do serviço online quando a configuração PortaServidorOnline está vazia.</summary>
    Public Const PORTA_SERVIDOR_ONLINE_PADRAO As String = "9090"

    ''' <summary>Resultado de uma validação (Sucesso = 0, como o OK dos resultados das classes).</summary>
    Public Enum TipoResultado
        Sucesso = 0
        Falha = 1
    End Enum

    ''' <summary>Códigos de log (GeraLog) do cadastro de tipos de produtos.</summary>
    Public Enum eTIPO_LOG
        InclusaoTipoProduto = 231
        AlteracaoTipoProduto = 232
        ExclusaoTipoProduto = 233
    End Enum

#Region "Sistema"

    Public Function EhAcessoNet(ByVal Sessao As Sessao) As Boolean
        Return Sessao.TipoSistema = TiposSistema.AcessoNet
    End Function

    ''' <summary>
    ''' True enquanto o serviço online está no ar (ComunicacaoOnline grava ServidorOnline_Ativo
    ''' ao iniciar e ao parar).
    ''' </summary>
    Public Function ServicoRodando(ByVal Sessao As Sessao) As Boolean
        Return Sessao.LerConfig("ServidorOnline_Ativo").Equals("True", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Endereço e porta do serviço online: configurações IPServidorOnline (padrão: esta máquina)
    ''' e PortaServidorOnline (padrão PORTA_SERVIDOR_ONLINE_PADRAO).
    ''' </summary>
    Public Sub RetornaIPePortaServidorOnline(ByRef IP As String, ByRef Porta As String, ByVal Sessao As Sessao)
        IP = Sessao.LerConfig("IPServidorOnline").Trim
        If IP.Length = 0 Then IP = "127.0.0.1"
        Porta = Sessao.LerConfig("PortaServidorOnline").Trim
        If Porta.Length = 0 Then Porta = PORTA_SERVIDOR_ONLINE_PADRAO
    End Sub

    ''' <summary>
    ''' Pasta de instalação do Firebird (terminada em "\"), lida do registro do Windows; "" quando
    ''' não está instalado.
    ''' </summary>
    Public Function RetornaCaminhoFB() As String
        Try
            Using chave = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Firebird Project\Firebird Server\Instances")
                Dim pasta As String = If(chave Is Nothing, "", Convert.ToString(chave.GetValue("DefaultInstance")))
                If pasta.Length > 0 AndAlso Not pasta.EndsWith("\") Then pasta &= "\"
                Return pasta
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Libera a porta TCP de entrada no firewall do Windows (netsh). Devolve o código de saída do
    ''' netsh: 0 é sucesso; -1 quando não foi possível executá-lo.
    ''' </summary>
    Public Function AbrirPortaFirewall(ByVal Porta As String) As Integer
        Dim numero As Integer
        If Not Integer.TryParse(If(Porta, "").Trim, numero) OrElse numero <= 0 OrElse numero > 65535 Then Return -1
        Try
            Dim info As New ProcessStartInfo("netsh", "advfirewall firewall add rule name=""Galnelia porta " & numero.ToString & """ dir=in action=allow protocol=TCP localport=" & numero.ToString) With {
                .UseShellExecute = False, .CreateNoWindow = True}
            Using processo As Process = Process.Start(info)
                processo.WaitForExit()
                Return processo.ExitCode
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Unidades removíveis prontas (pendrives): colunas caminho (raiz da unidade) e descricao
    ''' (raiz e nome do volume).
    ''' </summary>
    Public Function ObterDispositivosRemoviveis(ByVal Sessao As Sessao) As DataTable
        Dim dt As New DataTable("dispositivos")
        dt.Columns.Add("caminho", GetType(String))
        dt.Columns.Add("descricao", GetType(String))
        For Each unidade As DriveInfo In DriveInfo.GetDrives()
            Try
                If unidade.DriveType <> DriveType.Removable OrElse Not unidade.IsReady Then Continue For
                Dim nome As String = unidade.VolumeLabel
                dt.Rows.Add(unidade.RootDirectory.FullName, unidade.Name & If(String.IsNullOrEmpty(nome), "", " (" & nome & ")"))
            Catch ex As Exception
                GravaErro(Sessao, ex)
            End Try
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Acrescenta uma linha datada ao arquivo Log.txt da pasta do programa (registro de
    ''' diagnóstico da comunicação, fora do banco).
    ''' </summary>
    Public Sub Gravalog(ByVal Sessao As Sessao, ByVal Texto As String)
        Dim pasta As String = If(Sessao IsNot Nothing AndAlso Sessao.CaminhoApp <> "", Sessao.CaminhoApp, AppDomain.CurrentDomain.BaseDirectory)
        Try
            File.AppendAllText(Path.Combine(ConexaoBancoDeDados.CaminhoLocal(pasta), "Log.txt"), Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & Texto & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Gravalog(ByVal Texto As String)
        Gravalog(Nothing, Texto)
    End Sub

#End Region

#Region "Datas, moeda e números"

    ''' <summary>
    ''' Coluna do dia da semana da data nas tabelas de horários e de preços (dom, seg, ter, qua,
    ''' qui, sex, sab); "fer" quando a data é feriado cadastrado.
    ''' </summary>
    Public Function Horario_semana(ByVal Data As Date, ByVal Sessao As Sessao) As String
        Dim db As IDBConnection = Cria_Database(Sessao)
        db.PreparaSelectComando("select id from feriados where data >= @inicio and data < @fim", 1)
        db.Insere_Parametro("@inicio", Data.Date, TiposCampos.DataHora)
        db.Insere_Parametro("@fim", Data.Date.AddDays(1), TiposCampos.DataHora)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count > 0 Then Return "fer"
        End Using
        Return {"dom", "seg", "ter", "qua", "qui", "sex", "sab"}(Data.DayOfWeek)
    End Function

    ''' <summary>Idade em anos completos na data de hoje; data inválida dá 0.</summary>
    Public Function RetornaIdade(ByVal Nascimento As Object) As Integer
        If Not IsDate(Nascimento) Then Return 0
        Dim data As Date = CDate(Nascimento).Date
        Dim idade As Integer = Today.Year - data.Year
        If data.AddYears(idade) > Today Then idade -= 1
        Return Math.Max(idade, 0)
    End Function

    ''' <summary>País desta máquina (nome no idioma do Windows), ex.: "Brasil".</summary>
    Public Function RetornaPais() As String
        Try
            Return RegionInfo.CurrentRegion.NativeName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Moeda desta máquina: {nome no singular, nome no plural, símbolo}, ex.: {"real", "reais", "R$"}.
    ''' </summary>
    Public Function RetornaMoedaLocal() As String()
        Dim regiao As RegionInfo
        Try
            regiao = RegionInfo.CurrentRegion
        Catch ex As Exception
            regiao = New RegionInfo("BR")
        End Try
        Select Case regiao.ISOCurrencySymbol
            Case "BRL" : Return {"real", "reais", "R$"}
            Case "EUR" : Return {"euro", "euros", "€"}
            Case "USD" : Return {"dólar", "dólares", "US$"}
        End Select
        Dim nome As String = regiao.CurrencyNativeName.ToLower
        Return {nome, nome & "s", regiao.CurrencySymbol}
    End Function

    ''' <summary>
    ''' Moeda configurada (Moeda_Nome_Singular, Moeda_Nome_Plural, Moeda_Simbolo), com a moeda
    ''' local onde não há configuração: {singular, plural, símbolo}.
    ''' </summary>
    Public Function RetornarMoedaConfigurada(ByVal Sessao As Sessao) As String()
        Dim moeda() As String = RetornaMoedaLocal()
        Dim nomes() As String = {CONFIG_Moeda_Nome_Singular, CONFIG_Moeda_Nome_Plural, CONFIG_Moeda_Simbolo}
        For i As Integer = 0 To 2
            Dim valor As String = Sessao.LerConfig(nomes(i))
            If valor.Trim.Length > 0 Then moeda(i) = valor
        Next
        Return moeda
    End Function

    ''' <summary>
    ''' Valor para campos numéricos de tamanho fixo: só a parte inteira (SomenteInteiro) ou o valor
    ''' com os centavos sem separador (ex.: 12,34 → 1234).
    ''' </summary>
    Public Function RetornaInteiroDecimal(ByVal Valor As Double, ByVal SomenteInteiro As Boolean) As Long
        If SomenteInteiro Then Return CLng(Math.Truncate(Valor))
        Return CLng(Math.Round(Valor * 100, MidpointRounding.AwayFromZero))
    End Function

    ''' <summary>
    ''' Número de cartão digitado como "código da instalação,número" (ex.: "12,345"), montado no
    ''' formato do cartão: código com 3 dígitos e número com 5 (ex.: "012,00345").
    ''' </summary>
    Public Function MontarNumeroCartaoComVirgula(ByVal Numero As String) As String
        Dim partes() As String = If(Numero, "").Split(","c)
        If partes.Length <> 2 Then Return Numero
        Dim codigo As String = TiraZerosEsquerda(Somente_Numeros(partes(0)))
        Dim cartao As String = TiraZerosEsquerda(Somente_Numeros(partes(1)))
        Return codigo.PadLeft(3, "0"c) & "," & cartao.PadLeft(5, "0"c)
    End Function

    ''' <summary>
    ''' Quebra o texto em linhas de até Largura caracteres (nas palavras; palavra maior que a
    ''' linha é cortada), separadas por quebra de linha.
    ''' </summary>
    Public Function QuebraLinhas(ByVal Texto As String, ByVal Largura As Integer) As String
        If String.IsNullOrEmpty(Texto) OrElse Largura <= 0 Then Return Texto
        Dim linhas As New List(Of String)
        For Each paragrafo As String In Texto.Replace(vbCrLf, vbLf).Split(ChrW(10))
            Dim linha As New StringBuilder
            For Each palavra As String In paragrafo.Split(" "c)
                Dim resto As String = palavra
                Do
                    Dim espaco As Integer = If(linha.Length = 0, 0, 1)
                    If linha.Length + espaco + resto.Length <= Largura Then
                        If espaco = 1 Then linha.Append(" ")
                        linha.Append(resto)
                        Exit Do
                    End If
                    If linha.Length > 0 Then
                        linhas.Add(linha.ToString)
                        linha.Clear()
                    Else
                        linhas.Add(resto.Substring(0, Largura))
                        resto = resto.Substring(Largura)
                    End If
                Loop
            Next
            linhas.Add(linha.ToString)
        Next
        Return String.Join(vbCrLf, linhas)
    End Function

#End Region

End Module
