Imports Galnelia.BioWeb

''' <summary>
''' Faces das pessoas no servidor de reconhecimento facial (BioWeb), pelo FaceGalneliaComunicacao.
''' Cada face fica no servidor com um id externo, que é o template_codigo da biometria em
''' pessoas_digitais. Endereço (termina em "/"), usuário e senha do servidor são as configurações
''' BioWebUrlServidor, BioWebUsuario e BioWebSenha. Uma falha volta em ErroComunicacao, com a
''' mensagem do servidor.
''' </summary>
Public Class BiometriaWeb

    ''' <summary>Uma biometria a excluir: o id em pessoas_digitais e o id externo no servidor.</summary>
    Public Class BiometriasBioWeb
        Public Property BiometriaID As Integer
        Public Property IdExterno As String
    End Class

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Cadastra a face (imagem em base64) com esse id externo; o servidor troca a que já houver com ele.</summary>
    Public Function CadastrarFace(ByVal IdExterno As String, ByVal FaceBase64 As String) As stuRESPOSTA_OFFLINE
        Return Executar(Sub(servidor) servidor.CadastrarFace(IdExterno, FaceBase64))
    End Function

    ''' <summary>
    ''' Cadastro da face feito pelo cadastro da pessoa. O servidor guarda a face só pelo id externo:
    ''' o código do cliente, a pessoa e a troca não vão a ele.
    ''' </summary>
    Public Function CadastrarFacial(ByVal CodigoCliente As String, ByVal FaceBase64 As String, ByVal IdExterno As String, ByVal PessoaID As Integer, ByVal Substituir As Boolean) As stuRESPOSTA_OFFLINE
        Return CadastrarFace(IdExterno, FaceBase64)
    End Function

    ''' <summary>
    ''' Exclui cada face do servidor e, excluída lá, a biometria de pessoas_digitais. A que o servidor
    ''' recusa fica e o erro volta na resposta; as demais seguem.
    ''' </summary>
    Public Function ExcluirBiometrias(ByVal Biometrias As List(Of BiometriasBioWeb)) As stuRESPOSTA_OFFLINE
        Dim resposta As New stuRESPOSTA_OFFLINE With {.MensagemErro = ""}
        Dim digitais As New PessoasDigitais(minhaSESSAO)

        ' Os excluídos saem da lista: o chamador pode repassar a mesma lista, acrescida, a cada exclusão.
        For Each biometria In Biometrias.ToList
            Dim item As stuRESPOSTA_OFFLINE = Executar(Sub(servidor) servidor.ExcluirFace(biometria.IdExterno))
            If item.ErroComunicacao Then
                resposta.ErroComunicacao = True
                resposta.MensagemErro = item.MensagemErro
            Else
                digitais.ExcluirDigital(biometria.BiometriaID)
                Biometrias.Remove(biometria)
                resposta.RegistrosProcessados += 1
            End If
        Next
        Return resposta
    End Function

    Private Function Executar(ByVal Operacao As Action(Of FaceGalneliaComunicacao)) As stuRESPOSTA_OFFLINE
        Dim resposta As New stuRESPOSTA_OFFLINE With {.MensagemErro = ""}
        Dim url As String = minhaSESSAO.LerConfig("BioWebUrlServidor")

        ' Sem endereço o WebClient tomaria o caminho por um arquivo local.
        If url = "" Then
            resposta.ErroComunicacao = True
            resposta.MensagemErro = minhaSESSAO.TraduzPalavra("Servidor BioWeb não configurado", False, False)
            Return resposta
        End If

        Try
            Operacao(New FaceGalneliaComunicacao(New FaceGalneliaComunicacao.FaceGalneliaOptions With {
                                                     .UrlServidor = url,
                                                     .Usuario = minhaSESSAO.LerConfig("BioWebUsuario"),
                                                     .Senha = minhaSESSAO.LerConfig("BioWebSenha")}))
            resposta.RegistrosProcessados = 1
        Catch ex As FaceGalneliaComunicacao.FaceException
            resposta.ErroComunicacao = True
            resposta.MensagemErro = ex.MensagemErro
        Catch ex As Exception
            ' As telas chamam em outra thread: nada pode escapar daqui.
            resposta.ErroComunicacao = True
            resposta.MensagemErro = ex.Message
        End Try
        Return resposta
    End Function

End Class
