''' <summary>
''' Leitura e gravação do número da pessoa em cartões Mifare pela leitora USB HMiFare (objeto
''' COM "HMiFare.HMiFareImp", criado por CreateObject).
''' </summary>
Public Class CartoesMifare

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum TipoAcaoHMifare
        Ler = 0
        Gravar = 1
    End Enum

    ''' <summary>Erro 0 = a ação deu certo; senão Mensagem diz por quê.</summary>
    Public Structure stuRETORNO
        Public Erro As Integer
        Public Mensagem As String
    End Structure

    ''' <summary>
    ''' Ler: põe em Numero o que está gravado no cartão. Gravar: grava Numero no cartão.
    ''' </summary>
    Public Function HMifareLerGravar(ByVal Acao As TipoAcaoHMifare, ByRef Numero As String) As stuRETORNO
        Dim retorno As New stuRETORNO
        Dim leitora As HMiFare.HMiFareImp

        Try
            leitora = CType(CreateObject("HMiFare.HMiFareImp"), HMiFare.HMiFareImp)
        Catch ex As Exception
            retorno.Erro = -1
            retorno.Mensagem = minhaSESSAO.TraduzPalavra("Leitora de cartões Mifare não instalada") & ": " & ex.Message
            Return retorno
        End Try

        If Not leitora.detectRWD() Then
            retorno.Erro = -2
            retorno.Mensagem = minhaSESSAO.TraduzPalavra("Leitora de cartões Mifare não encontrada")
            Return retorno
        End If

        If Acao = TipoAcaoHMifare.Ler Then
            Dim lido As String = leitora.read()
            retorno.Erro = leitora.getLastError()
            If retorno.Erro = 0 Then Numero = If(lido, "").Trim(ChrW(0), " "c)
        Else
            If String.IsNullOrEmpty(Numero) Then
                retorno.Erro = -3
                retorno.Mensagem = minhaSESSAO.TraduzPalavra("Preencha o número antes de gravar o cartão")
                Return retorno
            End If
            leitora.write(Numero)
            retorno.Erro = leitora.getLastError()
        End If

        If retorno.Erro <> 0 Then retorno.Mensagem = leitora.getErrorDescription(CByte(retorno.Erro))
        leitora.halt()
        Return retorno
    End Function

End Class
