''' <summary>
''' Notice shown after a failed automatic backup. Load translates its fixed texts through DLLSessao,
''' and Fechar closes it.
''' </summary>
Public Class frmAVISO_ERRO_BACKUP

    ' Opened by frmPRINCIPAL.TestaErroBackup when BackupAutomatico left BackupErro "True".
    Private Sub frmAVISO_ERRO_BACKUP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
