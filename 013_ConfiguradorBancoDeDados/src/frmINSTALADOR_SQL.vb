Imports Galnelia.Comum

''' <summary>
''' Runs the SQL Server Express setup the user points to and, when the default instance answers
''' afterwards, writes conexao_db.ini for it (Windows authentication, default database name).
''' frmCONFIG reloads the file when this window closes.
''' </summary>
Public Class frmINSTALADOR_SQL
    Inherits Form

    Private ReadOnly txtINSTALADOR As New TextBox With {.Location = New Point(12, 52), .Width = 330}
    Private WithEvents btnPROCURAR As New Button With {.Text = "...", .Location = New Point(348, 50), .Width = 30}
    Private WithEvents btnINSTALAR As New Button With {.Text = "Instalar", .Location = New Point(222, 86)}
    Private ReadOnly btnFECHAR As New Button With {.Text = "Fechar", .Location = New Point(303, 86), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Controls.AddRange(New Control() {
            New Label With {.Text = "Instalador do Microsoft SQL Server Express (instância " & InstalacaoSQL.InstanciaPadrao & ")", .Location = New Point(12, 12), .AutoSize = True},
            txtINSTALADOR, btnPROCURAR, btnINSTALAR, btnFECHAR})
        CancelButton = btnFECHAR
        Text = "Instalar o SQL Server"
        ClientSize = New Size(390, 120)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        Using dlg As New OpenFileDialog With {.Filter = "Instalador|*.exe"}
            If dlg.ShowDialog() = DialogResult.OK Then txtINSTALADOR.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnINSTALAR_Click(sender As Object, e As EventArgs) Handles btnINSTALAR.Click

        ' An empty or wrong path stops here, before Process.Start would throw.
        If Not IO.File.Exists(txtINSTALADOR.Text) Then
            MsgBox("Arquivo não encontrado", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        ' The UI thread waits for the setup to exit, with no timeout.
        Using processo As Process = Process.Start(txtINSTALADOR.Text)
            processo.WaitForExit()
        End Using
        Cursor = Cursors.Default

        ' A five-second connection attempt to .\SQLEXPRESS decides success. If it fails,
        ' conexao_db.ini is left as it was.
        If Not New InstalacaoSQL().TestarConexaoPadrao() Then
            MsgBox("O SQL Server não respondeu após a instalação", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Fields not set here keep their default values. The file holds SQL Server, the local
        ' instance, Windows authentication and the product's default name, e.g.
        ' GalneliaEstacionamentoNet when EstacionamentoNet.exe lies beside the program.
        Dim dados As New ConexaoBancoDeDados.stuCONFIG_BANCO
        dados.TipoBancoDados = TiposBancoDeDados.SqlServer
        dados.NomeServidor = ".\" & InstalacaoSQL.InstanciaPadrao
        dados.SQLServerAutenticacaoWindows = True
        dados.NomeBanco = NomeBancoPadrao()
        Dim conexao As New ConexaoBancoDeDados(New Sessao)
        ' Overwrites any earlier conexao_db.ini in the program folder.
        conexao.SalvaArquivo(dados, CaminhoApp & "conexao_db.ini")

        MsgBox("Processo concluído com êxito", MsgBoxStyle.Information)
        Close()

    End Sub

End Class
