Imports Galnelia.Comum

''' <summary>
''' Configurações DKSeg: edits cameras.configs of one camera, one field per value, separated by ";".
''' </summary>
Public Class frmCONFIG_DKSEG

    Private xID_CAMERA As Integer

    Public Sub InformarCamera(ByVal CameraID As Integer)
        xID_CAMERA = CameraID
        Dim valores() As String = New Cameras(DLLSessao).RetornaConfigs(CameraID).Split(";"c)
        txtIP.Text = Valor(valores, 0)
        nudPORTA.Value = Math.Min(nudPORTA.Maximum, Math.Max(nudPORTA.Minimum, CDec(Val(Valor(valores, 1)))))
        txtUSUARIO.Text = Valor(valores, 2)
        txtSENHA.Text = Valor(valores, 3)
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cameras As New Cameras(DLLSessao)
        cameras.SalvaConfigs(xID_CAMERA, String.Join(";", txtIP.Text.Trim.Replace(";", ""), CInt(nudPORTA.Value).ToString, txtUSUARIO.Text.Trim.Replace(";", ""), txtSENHA.Text.Trim.Replace(";", "")))
        Me.Close()
    End Sub

    Private Sub frmCONFIG_DKSEG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
