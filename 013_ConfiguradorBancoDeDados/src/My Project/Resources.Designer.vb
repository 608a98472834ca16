Namespace My.Resources

    ''' <summary>
    ''' Images of the forms, read from ConfiguradorBancoDeDados.Resources; an image not in
    ''' Resources.resx gives Nothing.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ConfiguradorBancoDeDados.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function Imagem(ByVal nome As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(nome), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property abrir_banco() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("abrir_banco")
            End Get
        End Property

        Friend ReadOnly Property btABRIR1() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("btABRIR1")
            End Get
        End Property

        Friend ReadOnly Property btPROCURAR() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("btPROCURAR")
            End Get
        End Property

        Friend ReadOnly Property btSALVAR1() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("btSALVAR1")
            End Get
        End Property

        Friend ReadOnly Property carregando() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("carregando")
            End Get
        End Property

        Friend ReadOnly Property configuracoes() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("configuracoes")
            End Get
        End Property

        Friend ReadOnly Property erro() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("erro")
            End Get
        End Property

        Friend ReadOnly Property iINFO() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("iINFO")
            End Get
        End Property

        Friend ReadOnly Property iJUST() As Global.System.Drawing.Bitmap
            Get
                Return Imagem("iJUST")
            End Get
        End Property

    End Module

End Namespace
