Imports Galnelia.Comum

''' <summary>
''' Restores a SQL Server backup (.bak) over the database named in conexao_db.ini, which frmCONFIG
''' saves just before opening this window.
''' </summary>
Public Class frmIMPORTAR_BACKUP_SQL_SERVER
    Inherits Form

    Private ReadOnly txtARQUIVO As New TextBox With {.Location = New Point(12, 32), .Width = 330}
    Private WithEvents btnPROCURAR As New Button With {.Text = "...", .Location = New Point(348, 30), .Width = 30}
    Private WithEvents btnIMPORTAR As New Button With {.Text = "Importar", .Location = New Point(222, 66)}
    Private ReadOnly btnFECHAR As New Button With {.Text = "Fechar", .Location = New Point(303, 66), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Controls.AddRange(New Control() {New Label With {.Text = "Arquivo de backup", .Location = New Point(12, 12), .AutoSize = True},
                                         txtARQUIVO, btnPROCURAR, btnIMPORTAR, btnFECHAR})
        CancelButton = btnFECHAR
        Text = "Importar backup do SQL Server"
        ClientSize = New Size(390, 100)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        Using dlg As New OpenFileDialog With {.Filter = "Arquivos de Backup (*.bak)|*.bak|Todos os Arquivos|*.*"}
            If dlg.ShowDialog() = DialogResult.OK Then txtARQUIVO.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnIMPORTAR_Click(sender As Object, e As EventArgs) Handles btnIMPORTAR.Click

        Dim sessao As New Sessao With {.CaminhoApp = CaminhoApp}
        Dim conexao As New ConexaoBancoDeDados(sessao)
        ' The database name is read from the file on disk, so the restore targets what frmCONFIG
        ' last saved.
        Dim dados As ConexaoBancoDeDados.stuCONFIG_BANCO = conexao.CarregaArquivo(CaminhoApp & "conexao_db.ini")

        If MsgBox(String.Format("Os dados do banco {0} serão substituídos pelos do backup. Continuar?", dados.NomeBanco), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        Cursor = Cursors.WaitCursor
        Try
            Using cn As New SqlClient.SqlConnection(conexao.RetornaStringConexao(dados, True))
                cn.Open()
                ' The database name and the backup path are sent as parameters, not concatenated
                ' into the SQL text. The SQL Server service opens the path, so the file must be
                ' reachable from the server machine.
                Using cmd As New SqlClient.SqlCommand("RESTORE DATABASE @banco FROM DISK = @arquivo WITH REPLACE", cn)
                    ' A timeout of 0 means no limit, so a long restore is not cut off by the
                    ' provider's default.
                    cmd.CommandTimeout = 0
                    cmd.Parameters.AddWithValue("@banco", dados.NomeBanco)
                    cmd.Parameters.AddWithValue("@arquivo", txtARQUIVO.Text)
                    ' WITH REPLACE overwrites the existing database even when its name or files
                    ' differ from the backup's.
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            MsgBox("Processo concluído com êxito", MsgBoxStyle.Information)
        Catch ex As Exception
            ' The error is logged with the session that carries CaminhoApp and is then shown. The
            ' cursor is restored after either path.
            GravaErro(sessao, ex)
            MsgBox("Falha ao importar dados" & ": " & ex.Message, MsgBoxStyle.Critical)
        End Try
        Cursor = Cursors.Default

    End Sub

End Class
