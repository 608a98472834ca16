Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Envio de e-mail pelo servidor SMTP das configurações (Email_Servidor_SMTP, Email_Porta_SMTP,
''' Email_Usar_SSL, Email_Endereco_Origem, Email_Credencial_Usuario, Email_Credencial_Senha, como
''' a tela de configurações especiais as grava). Uma falha de envio sobe como exceção.
''' </summary>
Public Class Emails

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Envia o texto a um destinatário, com os arquivos de Anexos (caminhos) quando há.</summary>
    Public Sub Enviar(ByVal Destinatario As String, ByVal Assunto As String, ByVal Texto As String, ByVal Anexos As IEnumerable(Of String))
        Dim servidor As String = minhaSESSAO.LerConfig("Email_Servidor_SMTP").Trim
        If servidor = "" Then Throw New InvalidOperationException(minhaSESSAO.TraduzPalavra("Servidor SMTP não configurado"))

        Dim porta As Integer
        If Not Integer.TryParse(minhaSESSAO.LerConfig("Email_Porta_SMTP"), porta) Then porta = 25

        Using mensagem As New MailMessage(minhaSESSAO.LerConfig("Email_Endereco_Origem"), Destinatario, Assunto, Texto)
            If Anexos IsNot Nothing Then
                For Each arquivo In Anexos
                    mensagem.Attachments.Add(New Attachment(arquivo))
                Next
            End If

            Using cliente As New SmtpClient(servidor, porta)
                cliente.EnableSsl = minhaSESSAO.LerConfig("Email_Usar_SSL").Equals("True", StringComparison.OrdinalIgnoreCase)
                Dim usuario As String = minhaSESSAO.LerConfig("Email_Credencial_Usuario")
                If usuario <> "" Then cliente.Credentials = New NetworkCredential(usuario, minhaSESSAO.LerConfig("Email_Credencial_Senha"))
                cliente.Send(mensagem)
            End Using
        End Using
    End Sub

End Class
