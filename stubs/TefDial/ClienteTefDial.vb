' Stands in for the TEF card-payment client (TEF-dial file exchange) that PagamentoCartao (002)
' talks to through a folder (C:\Tef_dial on Windows): it reads each request the program writes to
' Req\IntPos.001, acknowledges it with Resp\IntPos.sts and answers a sale (CRT) with
' Resp\IntPos.001. There is no card network here, so every sale is declined, unless the code that
' started it set Aprovar (only a test does; the program below never does).
' Usage: TefDial [folder]   (default: Tef_dial in the program folder, where PagamentoCartao looks
' when there are no drive letters). It runs until its input is closed.
Imports System.IO
Imports System.Threading

Public Module Programa

    Public Sub Main(args As String())
        Dim pasta = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tef_dial"))
        Dim cliente As New ClienteTefDial(pasta)
        cliente.Iniciar()
        Console.WriteLine(pasta)
        Console.In.ReadToEnd()
        cliente.Parar()
    End Sub

End Module

''' <summary>
''' Watches Req (every 100 ms) and answers each request in Resp: the acknowledgement first, then,
''' for a sale, the response with the request's identification and value. Lines are
''' "NNN-NNN = value", as PagamentoCartao writes and reads them.
''' </summary>
Public Class ClienteTefDial

    Private ReadOnly m_req As String
    Private ReadOnly m_resp As String
    Private m_thread As Thread
    Private m_parar As Boolean
    Private m_nsu As Integer

    ''' <summary>False (the default): every sale is declined (009-000 nonzero).</summary>
    Public Property Aprovar As Boolean

    Public Sub New(ByVal pasta As String)
        m_req = Path.Combine(pasta, "Req")
        m_resp = Path.Combine(pasta, "Resp")
    End Sub

    Public Sub Iniciar()
        Directory.CreateDirectory(m_req)
        Directory.CreateDirectory(m_resp)
        m_parar = False
        m_thread = New Thread(AddressOf Atender) With {.IsBackground = True}
        m_thread.Start()
    End Sub

    Public Sub Parar()
        m_parar = True
        m_thread.Join()
    End Sub

    Private Sub Atender()
        Dim requisicao = Path.Combine(m_req, "IntPos.001")
        While Not m_parar
            ' The program renames a complete file to IntPos.001, so it is read whole. It is removed
            ' at once, as the program's next request takes the same name.
            If File.Exists(requisicao) Then
                Dim campos = LerCampos(requisicao)
                File.Delete(requisicao)
                Responder(campos)
            End If
            Thread.Sleep(100)
        End While
    End Sub

    Private Shared Function LerCampos(ByVal arquivo As String) As Dictionary(Of String, String)
        Dim campos As New Dictionary(Of String, String)
        For Each linha In File.ReadAllLines(arquivo)
            Dim pos = linha.IndexOf(" = ")
            If pos > 0 Then campos(linha.Substring(0, pos)) = linha.Substring(pos + 3)
        Next
        Return campos
    End Function

    ''' <summary>
    ''' CNF and CNC (confirmation, cancellation) are only acknowledged. A sale is answered with its
    ''' own identification and value; approved, it carries a network, a sequence number (NSU), a
    ''' finalization code and the receipt lines (029-...).
    ''' </summary>
    Private Sub Responder(ByVal campos As Dictionary(Of String, String))
        Dim operacao = campos("000-000")
        Dim identificacao = campos("001-000")
        Escrever("IntPos.sts", {"000-000 = " & operacao, "001-000 = " & identificacao, "999-999 = 0"})
        If operacao <> "CRT" Then Exit Sub

        Dim valor = campos("003-000")
        Dim resposta As New List(Of String) From {"000-000 = CRT", "001-000 = " & identificacao, "003-000 = " & valor}
        If Aprovar Then
            m_nsu += 1
            ' The value travels in cents, without separators.
            Dim valorTexto = (CDec(Val(valor)) / 100).ToString("0.00")
            resposta.Add("009-000 = 0")
            resposta.Add("010-000 = SIMULADA")
            resposta.Add("012-000 = " & m_nsu.ToString)
            resposta.Add("027-000 = " & Now.ToString("yyyyMMddHHmmss") & m_nsu.ToString)
            resposta.Add("029-001 = ""COMPROVANTE DE PAGAMENTO""")
            resposta.Add("029-002 = ""IDENTIFICACAO: " & identificacao & """")
            resposta.Add("029-003 = ""VALOR: " & valorTexto & """")
            resposta.Add("029-004 = ""NSU: " & m_nsu.ToString & """")
            resposta.Add("030-000 = TRANSACAO APROVADA")
        Else
            resposta.Add("009-000 = 1")
            resposta.Add("030-000 = TRANSACAO NEGADA")
        End If
        resposta.Add("999-999 = 0")
        Escrever("IntPos.001", resposta)
    End Sub

    ''' <summary>
    ''' Written under a temporary name and then moved, so the program never reads half a file.
    ''' </summary>
    Private Sub Escrever(ByVal nome As String, ByVal linhas As IEnumerable(Of String))
        Dim destino = Path.Combine(m_resp, nome)
        Dim temporario = destino & ".tmp"
        File.WriteAllLines(temporario, linhas)
        If File.Exists(destino) Then File.Delete(destino)
        File.Move(temporario, destino)
    End Sub

End Class
