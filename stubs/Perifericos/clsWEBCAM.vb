' Stands in for the webcam capture driver of the photo screen (frmFOTO). No camera is attached
' here: the camera opens on the caller's preview window and a copied frame is a blank image of
' the configured size; closing it ends the frames.

Public Class clsWEBCAM

    Public Property CameraLargura As Integer = 640
    Public Property CameraAltura As Integer = 480
    Public Property CameraID As Short

    Private _janela As Integer

    ''' <summary>Abre a câmera mostrando a imagem na janela indicada (handle).</summary>
    Public Sub initCam(ByVal janela As Integer)
        _janela = janela
    End Sub

    ''' <summary>False quando a resolução pedida não é válida.</summary>
    Public Function RedimencionarWebCam() As Boolean
        Return _janela <> 0 AndAlso CameraLargura > 0 AndAlso CameraAltura > 0
    End Function

    ''' <summary>O quadro atual; Nothing com a câmera fechada.</summary>
    Public Function copyFrame() As Bitmap
        If _janela = 0 OrElse CameraLargura <= 0 OrElse CameraAltura <= 0 Then Return Nothing
        Return New Bitmap(CameraLargura, CameraAltura)
    End Function

    Public Sub closeCam()
        _janela = 0
    End Sub

    ''' <summary>Sem driver de câmera, não há janela de configuração a abrir.</summary>
    Public Sub AbrirConfiguracoes()
    End Sub

End Class
