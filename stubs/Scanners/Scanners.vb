' Stands in for the USB fingerprint scanner SDKs (iDBio of ControliD, Futronic FS80) wrapped by the
' classes Idbio and Futronic. No scanner is attached here: a capture reports failure, as the SDK does
' when no device answers.

''' <summary>Stand-in of the iDBio scanner wrapper.</summary>
Public Class Idbio

    Public Structure ResultadoCaptura
        Public retorno As Integer
        Public imageBuf As Byte()
        Public largura As UInteger
        Public altura As UInteger
    End Structure

    ''' <summary>Código de retorno do SDK quando nenhum leitor está conectado.</summary>
    Public Const ERRO_SEM_LEITOR As Integer = -1

    Public Sub New(sessao As Object)
    End Sub

    Public Function CapturarImagemETemplate(ByRef template As String, ByRef imagem As Byte(), ByRef tamanhoReal As UInteger, ByRef tamanhoMaximo As UInteger, ByRef qualidade As Integer) As ResultadoCaptura
        Return New ResultadoCaptura With {.retorno = ERRO_SEM_LEITOR}
    End Function

    ''' <summary>Monta uma imagem em tons de cinza a partir do buffer de 8 bits do leitor.</summary>
    Public Function ImageBufferToBitmap(buffer As Byte(), largura As UInteger, altura As UInteger) As Bitmap
        Dim imagem As New Bitmap(CInt(largura), CInt(altura))
        For y = 0 To CInt(altura) - 1
            For x = 0 To CInt(largura) - 1
                Dim v = buffer(y * CInt(largura) + x)
                imagem.SetPixel(x, y, Color.FromArgb(v, v, v))
            Next
        Next
        Return imagem
    End Function

    ''' <summary>Sem leitor o SDK não funde templates.</summary>
    Public Function MergeTemplates(templates As IEnumerable, ByRef resultado As Byte()) As Boolean
        resultado = Nothing
        Return False
    End Function

End Class

''' <summary>Stand-in of the Futronic scanner wrapper.</summary>
Public Class Futronic

    Public Class ImagemDigital
        Public Property Imagem As Bitmap
    End Class

    Public Function CapturarDigital(imagemDigital As ImagemDigital) As Boolean
        Return False
    End Function

End Class
