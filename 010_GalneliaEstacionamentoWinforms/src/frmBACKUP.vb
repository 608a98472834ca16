Imports Galnelia.Comum

Public Class frmBACKUP

    ''' <summary>
    ''' This is declared WithEvents so that Progresso, raised while the backup runs, reaches
    ''' m_backup_Progresso and updates the label.
    ''' </summary>
    Private WithEvents m_backup As BackupAutomatico

    Private Sub frmBACKUP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Top = 10
        Me.Left = 10
        DLLSessao.TraduzTela(Me)
        ' This shows the last destination folder. The folder is saved back only after a copy
        ' succeeds.
        txtDESTINO.Text = DLLSessao.LerConfig("BackupPastaCopia")
    End Sub

    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Using dlg As New FolderBrowserDialog
            dlg.SelectedPath = txtDESTINO.Text
            If dlg.ShowDialog = DialogResult.OK Then txtDESTINO.Text = dlg.SelectedPath
        End Using
    End Sub

    ''' <summary>
    ''' The same copy of the database as the automatic backup (program folder "Backup"), then a
    ''' copy of that file into the chosen folder.
    ''' </summary>
    Private Sub btnINICIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINICIAR.Click

        ' An empty destination is allowed; the backup then stays only in the local file. A typed
        ' folder that does not exist stops everything before any backup starts.
        If txtDESTINO.Text.Trim <> "" AndAlso Not IO.Directory.Exists(txtDESTINO.Text.Trim) Then
            MsgBox(DLLSessao.TraduzPalavra("Pasta não encontrada"), MsgBoxStyle.Exclamation)
            txtDESTINO.Focus()
            Exit Sub
        End If

        ' The backup runs on the UI thread, so the button is disabled and the wait cursor shown
        ' until the method finishes.
        Cursor.Current = Cursors.WaitCursor
        btnINICIAR.Enabled = False

        m_backup = New BackupAutomatico(DLLSessao)
        Dim erro As String = m_backup.ExecutarBackupAutomatico()
        Dim arquivo As String = m_backup.RetornarCaminhoBackupLocal()

        ' The copy happens only when the backup returned no error, a local file path came back and
        ' a destination is set. Overwriting True replaces a file of the same name there.
        If erro = "" AndAlso arquivo <> "" AndAlso txtDESTINO.Text.Trim <> "" Then
            Try
                Dim copia As String = IO.Path.Combine(txtDESTINO.Text.Trim, IO.Path.GetFileName(arquivo))
                IO.File.Copy(arquivo, copia, True)
                ' After a successful copy, the success message shows the copied file's path
                ' instead of the local one.
                arquivo = copia
                DLLSessao.SalvarConfig("BackupPastaCopia", txtDESTINO.Text.Trim)
            Catch ex As Exception
                ' If the copy fails, an error is reported even though the local backup file was
                ' already made.
                erro = DLLSessao.TraduzPalavra("Erro ao copiar o arquivo") & ": " & ex.Message
            End Try
        End If

        btnINICIAR.Enabled = True
        Cursor.Current = Cursors.Default

        If erro = "" Then
            lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Backup concluído") & ": " & arquivo
            MsgBox(lblMENSAGEM.Text, MsgBoxStyle.Information)
        Else
            lblMENSAGEM.Text = erro
            MsgBox(erro, MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub m_backup_Progresso(ByVal mensagem As String) Handles m_backup.Progresso
        lblMENSAGEM.Text = mensagem
        ' Refresh repaints the label at once, because the message loop is busy running the backup
        ' and would not repaint it until the end.
        lblMENSAGEM.Refresh()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
