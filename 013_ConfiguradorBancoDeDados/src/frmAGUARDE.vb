''' <summary>
''' Small window shown while the silent update ("-s") runs.
''' </summary>
Public Class frmAGUARDE
    Inherits Form

    Public Sub New()
        Dim lblAGUARDE As New Label With {.Text = "Aguarde, atualizando o banco de dados...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        ' The marquee style animates without any progress value being set.
        Dim prbAGUARDE As New ProgressBar With {.Style = ProgressBarStyle.Marquee, .MarqueeAnimationSpeed = 50, .Dock = DockStyle.Bottom}
        Controls.Add(lblAGUARDE)
        Controls.Add(prbAGUARDE)
        Text = "Configurador do Banco de Dados"
        ClientSize = New Size(320, 80)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ' With ControlBox off there is no close button, so the user cannot dismiss the window
        ' while the update runs.
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
    End Sub

End Class
