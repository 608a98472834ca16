Imports Galnelia.Comum

''' <summary>
''' Janela do serviço online (argumento "1"): mostra em que porta ele atende; Parar ou fechar a
''' janela o para, e ela se fecha sozinha quando outro processo pede a parada (-parar).
''' </summary>
Public Class frmPRINCIPAL
    Inherits Form

    Private ReadOnly m_trava As String
    Private WithEvents lblSITUACAO As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    Private WithEvents btnPARAR As New Button With {.Location = New Point(12, 45), .Size = New Size(100, 28)}
    Private WithEvents tmrTRAVA As New Timer With {.Interval = 1000, .Enabled = True}

    Public Sub New(ByVal Sessao As Sessao, ByVal Trava As String)
        m_trava = Trava
        Dim ip As String = "", porta As String = ""
        modPUBLICO.RetornaIPePortaServidorOnline(ip, porta, Sessao)
        Text = Sessao.TraduzPalavra("Serviço Online")
        ClientSize = New Size(340, 85)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        lblSITUACAO.Text = Sessao.TraduzPalavra("Em execução") & " - " & Sessao.TraduzPalavra("Porta") & " " & porta
        btnPARAR.Text = Sessao.TraduzPalavra("Parar")
        Controls.AddRange(New Control() {lblSITUACAO, btnPARAR})
    End Sub

    Private Sub btnPARAR_Click(sender As Object, e As EventArgs) Handles btnPARAR.Click
        Close()
    End Sub

    Private Sub tmrTRAVA_Tick(sender As Object, e As EventArgs) Handles tmrTRAVA.Tick
        If Not EstaRodando(m_trava) Then Close()
    End Sub

End Class
