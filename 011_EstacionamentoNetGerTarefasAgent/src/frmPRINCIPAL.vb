''' <summary>
''' Janela do agente (010 "Abrir o agente do Gerenciador de Tarefas"): mostra se o serviço roda e
''' o inicia ou para. Sub Main: com -parar só para o serviço e sai; -silenciar não mostra
''' mensagens.
''' </summary>
Public Class frmPRINCIPAL
    Inherits Form

    ''' <summary>
    ''' Fixed positions with no layout: the label sits above a row of three 100 px buttons spaced 8
    ''' px apart, which fills the 340 px client width set in the constructor.
    ''' </summary>
    Private WithEvents lblSITUACAO As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    Private WithEvents btnINICIAR As New Button With {.Location = New Point(12, 45), .Size = New Size(100, 28)}
    Private WithEvents btnPARAR As New Button With {.Location = New Point(120, 45), .Size = New Size(100, 28)}
    Private WithEvents btnFECHAR As New Button With {.Location = New Point(228, 45), .Size = New Size(100, 28)}

    ''' <summary>
    ''' Inicia_APP runs before somente_parar is tested, so the flag must be set by then. The -parar
    ''' path returns before Application.Run, so it needs no display and skips Finaliza_APP, which
    ''' runs only after the window closes.
    ''' </summary>
    Public Shared Sub Main()
        Inicia_APP()
        If somente_parar Then
            ' Sem janela (também sem tela gráfica): só para o serviço.
            If Not ServicoGerTarefas.Parar() Then Mensagem(Traducao.TraduzPalavra("Não foi possível parar o serviço"))
            Exit Sub
        End If
        Application.EnableVisualStyles()
        Application.Run(New frmPRINCIPAL)
        Finaliza_APP()
    End Sub

    ''' <summary>
    ''' With silenciar set a failure shows nothing, so in the -parar path Main ends the same way
    ''' whether Parar worked or not.
    ''' </summary>
    Private Shared Sub Mensagem(ByVal Texto As String)
        If Not silenciar Then MsgBox(Texto, MsgBoxStyle.Exclamation)
    End Sub

    Public Sub New()
        Text = Traducao.TraduzPalavra("Gerenciador de Tarefas")
        ClientSize = New Size(340, 85)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        btnINICIAR.Text = Traducao.TraduzPalavra("Iniciar")
        btnPARAR.Text = Traducao.TraduzPalavra("Parar")
        btnFECHAR.Text = Traducao.TraduzPalavra("Fechar")
        Controls.AddRange(New Control() {lblSITUACAO, btnINICIAR, btnPARAR, btnFECHAR})
        ' Reads the pid once while the window is built, so the buttons start in the right state.
        AtualizarSituacao()
    End Sub

    ''' <summary>
    ''' Enables exactly one of Iniciar and Parar from the pid check. The click handlers call it
    ''' again, so the label follows the service even when Iniciar or Parar timed out.
    ''' </summary>
    Private Sub AtualizarSituacao()
        Dim rodando As Boolean = ServicoGerTarefas.EstaRodando()
        lblSITUACAO.Text = Traducao.TraduzPalavra("Serviço") & " " & ServicoGerTarefas.NOME_SERVICO & ": " &
                           Traducao.TraduzPalavra(If(rodando, "Em execução", "Parado"))
        btnINICIAR.Enabled = Not rodando
        btnPARAR.Enabled = rodando
    End Sub

    Private Sub btnINICIAR_Click(sender As Object, e As EventArgs) Handles btnINICIAR.Click
        ' Iniciar blocks the UI thread for up to about 10 s of polling, so only the wait cursor
        ' shows while it runs.
        Cursor = Cursors.WaitCursor
        If Not ServicoGerTarefas.Iniciar() Then Mensagem(Traducao.TraduzPalavra("Não foi possível iniciar o serviço"))
        Cursor = Cursors.Default
        AtualizarSituacao()
    End Sub

    Private Sub btnPARAR_Click(sender As Object, e As EventArgs) Handles btnPARAR.Click
        Cursor = Cursors.WaitCursor
        If Not ServicoGerTarefas.Parar() Then Mensagem(Traducao.TraduzPalavra("Não foi possível parar o serviço"))
        Cursor = Cursors.Default
        AtualizarSituacao()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Close()
    End Sub

End Class
