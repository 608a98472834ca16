Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

' ControliD's HTTP layer: the JSON/binary sender, the login that opens a device session and the
' session check, as ControliD's operations call them (login.fcgi, session_is_valid.fcgi).
Partial Public Class ControliD

    Private Const TEMPO_LIMITE_REQUISICAO_MS As Integer = 15000

    ''' <summary>
    ''' POSTs to url: a Byte() goes as application/octet-stream, anything else as JSON. An HTTP error
    ''' status is returned, not thrown; an unreachable device throws ControliDException.
    ''' </summary>
    Private Function EnviarRequisicao(url As String, Optional conteudo As Object = Nothing) As RespostaRequisicao
        Dim requisicao = CType(WebRequest.Create(url), HttpWebRequest)
        requisicao.Method = "POST"
        requisicao.Timeout = TEMPO_LIMITE_REQUISICAO_MS

        Dim corpo As Byte()
        If TypeOf conteudo Is Byte() Then
            requisicao.ContentType = "application/octet-stream"
            corpo = CType(conteudo, Byte())
        Else
            requisicao.ContentType = "application/json"
            corpo = If(conteudo Is Nothing, New Byte() {}, Text.Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(conteudo)))
        End If

        Try
            Using fluxo = requisicao.GetRequestStream()
                fluxo.Write(corpo, 0, corpo.Length)
            End Using
            Using resposta = CType(requisicao.GetResponse(), HttpWebResponse)
                Return New RespostaRequisicao(resposta.StatusCode, LerCorpo(resposta))
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            Using resposta = CType(ex.Response, HttpWebResponse)
                Return New RespostaRequisicao(resposta.StatusCode, LerCorpo(resposta))
            End Using
        Catch ex As WebException
            Throw New ControliDException(m_sessao.TraduzPalavra("Falha ao conectar com o equipamento", False, False))
        End Try
    End Function

    Private Shared Function LerCorpo(resposta As HttpWebResponse) As String
        Using leitor As New StreamReader(resposta.GetResponseStream())
            Return leitor.ReadToEnd()
        End Using
    End Function

    ''' <summary>Opens a device session with the configured user and password.</summary>
    Private Sub Login()
        Dim url = $"http://{m_configuracao.IpEquipamento}:{m_configuracao.PortaWeb}/login.fcgi"
        Dim resposta = EnviarRequisicao(url, New With {.login = m_configuracao.Usuario, .password = m_configuracao.Senha})
        If resposta.CodigoHttp <> HttpStatusCode.OK Then
            Throw New ControliDException(m_sessao.TraduzPalavra("Usuário ou senha do equipamento inválidos", False, False))
        End If
        m_sessaoEquipamento = JObject.Parse(resposta.Conteudo).Value(Of String)("session")
    End Sub

    ''' <summary>True when the current device session is still open.</summary>
    Private Function ValidarSessao() As Boolean
        If String.IsNullOrEmpty(m_sessaoEquipamento) Then Return False
        Dim resposta = EnviarRequisicao(CriarUrlRequisicao("session_is_valid.fcgi"), New Object)
        If resposta.CodigoHttp <> HttpStatusCode.OK Then Return False
        Return JObject.Parse(resposta.Conteudo).Value(Of Boolean)("session_is_valid")
    End Function

    Private Shared Function GetBytes(imagem As Image) As Byte()
        Using fluxo As New MemoryStream()
            imagem.Save(fluxo, Imaging.ImageFormat.Png)
            Return fluxo.ToArray()
        End Using
    End Function

    Private Shared Function CalcularSHA1Hash(texto As String) As String
        Using sha = SHA1.Create()
            Return BitConverter.ToString(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(texto))).Replace("-", "").ToLower()
        End Using
    End Function

End Class
