' Shows a warning message for one piece of equipment and, if that equipment has a DVR camera
' number, offers a link to open that camera. ExibirAviso must run first, because it stores the
' camera number that the link click reads.
Imports galnelia.comum

Public Class frmPLANTA_BAIXA_AVISO

    Dim N_Camera As Int32

    Sub ExibirAviso(IDEquipamento As Int32, Mensagem As String)

        txtAVISO.Text = Mensagem

        Dim objConsultas As New Consultas(DLLSessao)
        Dim Consulta As DataTable = objConsultas.RetornaTabela("select descricao, DVR_n_camera from equipamentos where id = " & IDEquipamento.ToString, 0, False)

        ' A row count of zero converts to False, which leaves the label and the camera number
        ' unchanged.
        If Consulta.Rows.Count Then

            If Not IsDBNull(Consulta.Rows(0)("DVR_n_camera")) Then
                N_Camera = Consulta.Rows(0)("DVR_n_camera")
            End If

            lblORIGEM.Text = "Equipamento: " & Consulta.Rows(0)("descricao").ToString

        End If

        ' The integer converts to Boolean, so camera 0 hides the link and any other number, such
        ' as 3, shows it. A null column keeps the earlier value.
        lnkVER_CAMERA.Visible = N_Camera

        Consulta.Dispose()

    End Sub

    Private Sub cmdFECHAR_Click(sender As Object, e As EventArgs) Handles cmdFECHAR.Click

        Me.Close()

    End Sub

    Private Sub lnkVER_CAMERA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkVER_CAMERA.LinkClicked
        Dim frm As New frmDVR_CAPTURAR
        frm.Show()
        frm.AbrirCamera(N_Camera, False, True, False)

    End Sub

    Private Sub frmPLANTA_BAIXA_AVISO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me, ToolTip1, False, False)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("plantasbaixas.html")

    End Sub
End Class
