' Stands in for a ControliD access device (iDAccess family): the HTTP+JSON API that
' Galnelia.Comum.ControliD calls at http://<ip>:<port>/<endpoint>.fcgi?session=... It keeps in
' memory what it is sent (users, cards, templates, rules, time zones, images, configuration, and
' access_logs, which a test adds with create_objects like any other object) and answers from that.
' Usage: ControliDDevice [port]   (port 0 or none: a free port; the address is printed)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq

Public Module Program

    Public Sub Main(args As String())
        Dim porta = If(args.Length > 0, CInt(args(0)), 0)
        Dim dispositivo As New Dispositivo()
        Dim endereco = dispositivo.Iniciar(porta)
        Console.WriteLine(endereco)
        Console.Out.Flush()
        ' Runs until the process is ended or its input is closed.
        Console.In.ReadToEnd()
        dispositivo.Parar()
    End Sub

End Module

''' <summary>The device: an HttpListener on 127.0.0.1 answering the .fcgi endpoints.</summary>
Public Class Dispositivo

    ''' <summary>
    ''' Login accepts only these fixed credentials. The device checks against its own configured web
    ''' login instead, which can be changed from its defaults.
    ''' </summary>
    Public Const USUARIO As String = "admin"
    Public Const SENHA As String = "admin"

    ''' <summary>Objects that are links between two others and have no id of their own.</summary>
    Private Shared ReadOnly ObjetosSemId As String() = {"user_access_rules", "portal_access_rules", "access_rule_time_zones", "group_access_rules", "user_groups"}

    Private ReadOnly m_objetos As New Dictionary(Of String, List(Of JObject))
    Private ReadOnly m_configuracao As New JObject()
    Private ReadOnly m_rede As New JObject(New JProperty("ip", "127.0.0.1"), New JProperty("netmask", "255.255.255.0"), New JProperty("gateway", "127.0.0.1"))
    Private ReadOnly m_imagens As New Dictionary(Of Long, String)
    Private ReadOnly m_sessoes As New HashSet(Of String)
    Private ReadOnly m_trava As New Object
    Private m_servidor As HttpListener
    Private m_senhaMaster As String = ""

    Public Function Iniciar(porta As Integer) As String
        If porta = 0 Then
            Dim livre As New TcpListener(IPAddress.Loopback, 0)
            livre.Start()
            porta = CType(livre.LocalEndpoint, IPEndPoint).Port
            livre.Stop()
        End If
        Dim endereco = $"http://127.0.0.1:{porta}/"
        m_servidor = New HttpListener()
        m_servidor.Prefixes.Add(endereco)
        m_servidor.Start()
        Dim atendimento As New Threading.Thread(AddressOf Atender) With {.IsBackground = True}
        atendimento.Start()
        Return endereco
    End Function

    Public Sub Parar()
        m_servidor.Stop()
    End Sub

    Private Sub Atender()
        While m_servidor.IsListening
            Dim contexto As HttpListenerContext
            Try
                contexto = m_servidor.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Try
                Responder(contexto)
            Catch ex As Exception
                Escrever(contexto, 500, New JObject(New JProperty("error", ex.Message)))
            End Try
        End While
    End Sub

    Private Sub Responder(contexto As HttpListenerContext)
        Dim endpoint = contexto.Request.Url.AbsolutePath.Trim("/"c)
        Dim corpo As String
        Using leitor As New StreamReader(contexto.Request.InputStream, Encoding.UTF8)
            corpo = leitor.ReadToEnd()
        End Using

        Dim pedido As JObject = Nothing
        If contexto.Request.ContentType IsNot Nothing AndAlso contexto.Request.ContentType.Contains("json") AndAlso corpo.Trim() <> "" Then pedido = JObject.Parse(corpo)
        If pedido Is Nothing Then pedido = New JObject()

        SyncLock m_trava
            If endpoint = "login.fcgi" Then
                If pedido.Value(Of String)("login") = USUARIO AndAlso pedido.Value(Of String)("password") = SENHA Then
                    Dim sessao = Guid.NewGuid().ToString("N")
                    m_sessoes.Add(sessao)
                    Escrever(contexto, 200, New JObject(New JProperty("session", sessao)))
                Else
                    Escrever(contexto, 401, New JObject(New JProperty("error", "Invalid login or password")))
                End If
                Return
            End If

            Dim sessaoValida = m_sessoes.Contains(If(contexto.Request.QueryString("session"), ""))
            If endpoint = "session_is_valid.fcgi" Then
                Escrever(contexto, 200, New JObject(New JProperty("session_is_valid", sessaoValida)))
                Return
            End If
            If Not sessaoValida Then
                Escrever(contexto, 401, New JObject(New JProperty("error", "Not logged in")))
                Return
            End If

            Dim resposta = Executar(endpoint, pedido)
            If resposta Is Nothing Then
                Escrever(contexto, 404, New JObject(New JProperty("error", "Unknown endpoint " & endpoint)))
            Else
                Escrever(contexto, 200, resposta)
            End If
        End SyncLock
    End Sub

    Private Function Executar(endpoint As String, pedido As JObject) As JObject
        Select Case endpoint
            Case "load_objects.fcgi"
                Return CarregarObjetos(pedido)
            Case "create_objects.fcgi"
                Return CriarObjetos(pedido)
            Case "modify_objects.fcgi"
                Return AlterarObjetos(pedido)
            Case "destroy_objects.fcgi"
                Return ExcluirObjetos(pedido)
            Case "set_configuration.fcgi"
                For Each secao As JProperty In pedido.Properties()
                    If m_configuracao(secao.Name) Is Nothing Then m_configuracao(secao.Name) = New JObject()
                    For Each item As JProperty In CType(secao.Value, JObject).Properties()
                        CType(m_configuracao(secao.Name), JObject)(item.Name) = item.Value.ToString()
                    Next
                Next
                Return New JObject()
            Case "get_configuration.fcgi"
                Dim resposta As New JObject()
                For Each secao As JProperty In pedido.Properties()
                    Dim valores As New JObject()
                    Dim guardada = TryCast(m_configuracao(secao.Name), JObject)
                    For Each chave In secao.Value.Values(Of String)()
                        If guardada IsNot Nothing AndAlso guardada(chave) IsNot Nothing Then valores(chave) = guardada(chave)
                    Next
                    resposta(secao.Name) = valores
                Next
                Return resposta
            Case "set_system_network.fcgi"
                For Each item In pedido.Properties()
                    m_rede(item.Name) = item.Value
                Next
                Return New JObject()
            Case "system_information.fcgi"
                Return New JObject(New JProperty("network", m_rede))
            Case "set_system_time.fcgi"
                ' The requested time is ignored and nothing changes. The device sets its clock
                ' from the values it receives.
                Return New JObject()
            Case "master_password.fcgi"
                m_senhaMaster = pedido.Value(Of String)("password")
                Return New JObject()
            Case "user_hash_password.fcgi"
                Dim sal = Guid.NewGuid().ToString("N")
                Return New JObject(New JProperty("password", Hash(sal & pedido.Value(Of String)("password"))), New JProperty("salt", sal))
            Case "user_set_image_list.fcgi"
                For Each imagem As JObject In pedido("user_images")
                    m_imagens(imagem.Value(Of Long)("user_id")) = imagem.Value(Of String)("image")
                Next
                Return New JObject()
            Case "user_destroy_image.fcgi"
                For Each id In pedido("user_ids").Values(Of Long)()
                    m_imagens.Remove(id)
                Next
                Return New JObject()
            Case "execute_actions.fcgi"
                ' Any actions sent are accepted and ignored, whereas the device carries them out,
                ' for example opening a door.
                Return New JObject()
            Case Else
                Return Nothing
        End Select
    End Function

    Private Function Lista(nome As String) As List(Of JObject)
        If Not m_objetos.ContainsKey(nome) Then m_objetos(nome) = New List(Of JObject)
        Return m_objetos(nome)
    End Function

    Private Function CarregarObjetos(pedido As JObject) As JObject
        Dim nome = pedido.Value(Of String)("object")
        Dim encontrados = Lista(nome).Where(Function(o) Atende(o, nome, pedido("where")))

        Dim ordem = TryCast(pedido("order"), JArray)
        If ordem IsNot Nothing AndAlso ordem.Count > 0 Then
            Dim descendente = ordem.Values(Of String)().Contains("descending")
            Dim campo = ordem.Values(Of String)().Last(Function(x) x <> "descending" AndAlso x <> "ascending")
            encontrados = If(descendente, encontrados.OrderByDescending(Function(o) o.Value(Of Double?)(campo)), encontrados.OrderBy(Function(o) o.Value(Of Double?)(campo)))
        End If
        If pedido("limit") IsNot Nothing Then encontrados = encontrados.Take(pedido.Value(Of Integer)("limit"))

        Dim campos = If(TryCast(pedido("fields"), JArray)?.Values(Of String)().ToList(), New List(Of String))
        Dim resultado As New JArray()
        For Each objeto In encontrados
            If campos.Count = 0 Then
                resultado.Add(objeto.DeepClone())
            Else
                resultado.Add(New JObject(objeto.Properties().Where(Function(p) campos.Contains(p.Name)).Select(Function(p) New JProperty(p.Name, p.Value))))
            End If
        Next
        Return New JObject(New JProperty(nome, resultado))
    End Function

    Private Function CriarObjetos(pedido As JObject) As JObject
        Dim nome = pedido.Value(Of String)("object")
        Dim objetos = Lista(nome)
        Dim ids As New JArray()
        For Each valor As JObject In pedido("values")
            Dim novo = CType(valor.DeepClone(), JObject)
            If Not ObjetosSemId.Contains(nome) Then
                If novo("id") Is Nothing OrElse novo.Value(Of Long)("id") = 0 Then
                    novo("id") = If(objetos.Count = 0, 1L, objetos.Max(Function(o) o.Value(Of Long)("id")) + 1)
                ElseIf objetos.Any(Function(o) o.Value(Of Long)("id") = novo.Value(Of Long)("id")) Then
                    Throw New InvalidOperationException($"{nome}: id {novo("id")} already exists")
                End If
                ids.Add(novo("id"))
            End If
            objetos.Add(novo)
        Next
        Return New JObject(New JProperty("ids", ids))
    End Function

    Private Function AlterarObjetos(pedido As JObject) As JObject
        Dim nome = pedido.Value(Of String)("object")
        Dim valores = CType(pedido("values"), JObject)
        Dim alterados = 0
        For Each objeto In Lista(nome).Where(Function(o) Atende(o, nome, pedido("where")))
            For Each valor In valores.Properties()
                objeto(valor.Name) = valor.Value.DeepClone()
            Next
            alterados += 1
        Next
        Return New JObject(New JProperty("changes", alterados))
    End Function

    Private Function ExcluirObjetos(pedido As JObject) As JObject
        Dim nome = pedido.Value(Of String)("object")
        Dim excluidos = Lista(nome).RemoveAll(Function(o) Atende(o, nome, pedido("where")))
        Return New JObject(New JProperty("changes", excluidos))
    End Function

    ''' <summary>
    ''' where = {object: {field: value | [values] | {"IN"|"&gt;"|"&lt;"|"&gt;="|"&lt;="|"="|"!=": value}}};
    ''' no condition for the object matches everything.
    ''' </summary>
    Private Shared Function Atende(objeto As JObject, nome As String, onde As JToken) As Boolean
        Dim condicoes = TryCast(TryCast(onde, JObject)?(nome), JObject)
        If condicoes Is Nothing Then Return True
        For Each condicao In condicoes.Properties()
            Dim valor = objeto(condicao.Name)
            Select Case condicao.Value.Type
                Case JTokenType.Array
                    If Not condicao.Value.Any(Function(x) Igual(valor, x)) Then Return False
                Case JTokenType.Object
                    For Each operador As JProperty In CType(condicao.Value, JObject).Properties()
                        If Not Compara(valor, operador.Name, operador.Value) Then Return False
                    Next
                Case Else
                    If Not Igual(valor, condicao.Value) Then Return False
            End Select
        Next
        Return True
    End Function

    Private Shared Function Compara(valor As JToken, operador As String, referencia As JToken) As Boolean
        Select Case operador.ToUpper()
            Case "IN"
                Return referencia.Any(Function(x) Igual(valor, x))
            Case "NOT IN"
                Return Not referencia.Any(Function(x) Igual(valor, x))
            Case "=", "=="
                Return Igual(valor, referencia)
            Case "!=", "<>"
                Return Not Igual(valor, referencia)
        End Select
        If valor Is Nothing Then Return False
        Dim a = CDbl(valor), b = CDbl(referencia)
        Select Case operador
            Case ">" : Return a > b
            Case "<" : Return a < b
            Case ">=" : Return a >= b
            Case "<=" : Return a <= b
        End Select
        Throw New InvalidOperationException("Unknown operator " & operador)
    End Function

    Private Shared Function Igual(valor As JToken, referencia As JToken) As Boolean
        If valor Is Nothing Then Return False
        Return String.Equals(valor.ToString(), referencia.ToString(), StringComparison.Ordinal)
    End Function

    Private Shared Function Hash(texto As String) As String
        Using sha = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(texto))).Replace("-", "").ToLower()
        End Using
    End Function

    Private Shared Sub Escrever(contexto As HttpListenerContext, codigo As Integer, conteudo As JObject)
        Dim bytes = Encoding.UTF8.GetBytes(conteudo.ToString(Newtonsoft.Json.Formatting.None))
        contexto.Response.StatusCode = codigo
        contexto.Response.ContentType = "application/json"
        contexto.Response.ContentLength64 = bytes.Length
        contexto.Response.OutputStream.Write(bytes, 0, bytes.Length)
        contexto.Response.OutputStream.Close()
    End Sub

End Class
