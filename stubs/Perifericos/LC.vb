' Stands in for the Topdata LC desk fingerprint scanner. No scanner is attached here: the samples
' captured earlier are joined into one template (the best-quality sample), and with no sample the
' answer is a failure.

Public Class LC

    Private ReadOnly _sessao As Sessao

    Public Sub New(ByVal sessao As Sessao)
        _sessao = sessao
    End Sub

    Public Sub FinalizarComunicacaoScanner()
    End Sub

    Public Function ObterTemplateParaSalvar(ByVal amostras As IEnumerable(Of ScannersDigitais.TemplateScanner)) As ScannersDigitais.TemplateScanner
        Dim melhor = amostras.Where(Function(a) a.Template IsNot Nothing AndAlso a.Template.Length > 0).OrderByDescending(Function(a) a.Qualidade).FirstOrDefault()
        If melhor.Template Is Nothing Then
            Return New ScannersDigitais.TemplateScanner With {.Falha = True, .MensagemFalha = _sessao.TraduzPalavra("Leitor biométrico não conectado", False, False)}
        End If
        Return New ScannersDigitais.TemplateScanner With {.Template = melhor.Template, .BytesImagem = melhor.Template, .Qualidade = melhor.Qualidade}
    End Function

End Class
