' Shows the history of boleto file generations in a grid and lets the user save the stored content
' of a chosen entry to a new text file. Loading positions the form and binds the history rows.
' Regeneration reads the hidden id of the selected row and writes what the library returns for it
' to the path picked in a save dialog.
Imports System.IO

Public Class frmBOLETOS_HISTORICO

#Region "CONFIGURAÇÕES DO FORM"
    Private Sub frmBOLETOS_HISTORICO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmBOLETOS_HISTORICO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        AjustaTela()
        CarregaDados()
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10
    End Sub

    ''' <summary>
    ''' Each column is looked up by name, so the data returned by RetornarHistorico must contain all
    ''' six of these columns.
    ''' </summary>
    Private Sub CarregaDados()
        Dim boletos = New Galnelia.Comum.Boletos(DLLSessao)
        With dgvGRADE
            .DataSource = boletos.RetornarHistorico()
            ' The id column is hidden but kept, because btnREGERAR_Click reads it to find the
            ' backup for the selected row.
            .Columns("id").Visible = False
            .Columns("data_hora").HeaderText = "Data e Hora"
            .Columns("data_hora").Width = 120
            .Columns("usuario").HeaderText = "Usuário"
            .Columns("usuario").Width = 150
            .Columns("valor_total").HeaderText = "Valor Total"
            .Columns("valor_total").DefaultCellStyle.Format = "0.00"
            .Columns("valor_total").Width = 100
            .Columns("quantidade").HeaderText = "Qtd Boletos"
            .Columns("quantidade").Width = 100
            .Columns("local_arquivo").HeaderText = "Local do Arquivo"
            .Columns("local_arquivo").Width = 200
        End With

        DLLSessao.TraduzGrid(dgvGRADE, False)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
#End Region

#Region "REGERAR BOLETOS"

    Private Sub btnREGERAR_Click(sender As Object, e As EventArgs) Handles btnREGERAR.Click

        ' With no selected row there is nothing to regenerate, and SelectedRows(0) below would
        ' fail.
        If dgvGRADE.SelectedRows.Count = 0 Then Exit Sub

        Dim boletos = New Galnelia.Comum.Boletos(DLLSessao)

        Try
            Using dialog = New SaveFileDialog()
                dialog.Filter = "Arquivos Texto (*.txt)|*.txt|Todos os arquivos (*.*)|*.*"
                If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Using writer = New StreamWriter(dialog.FileName)
                        ' CInt throws if the id cell holds no convertible value, and that error is
                        ' handled by the Catch below.
                        writer.Write(boletos.RetornarBackupArquivo(CInt(dgvGRADE.SelectedRows(0).Cells("id").Value)))
                        writer.Close()
                    End Using
                    MsgBox(DLLSessao.TraduzPalavra("Arquivo gerado com êxito", False, False), MsgBoxStyle.Information)
                End If
            End Using
        Catch ex As Exception
            ' Any failure in the dialog, the lookup or the file write is logged and then reported
            ' to the user.
            GravaErro(ex)
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao gerar o arquivo", False, False), MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region

End Class
