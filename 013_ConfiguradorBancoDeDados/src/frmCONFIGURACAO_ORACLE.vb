Imports Galnelia.Comum

''' <summary>
''' Oracle options ("Oracle Client" provider): the Oracle Data Access version kept in
''' conexao_db.ini. OK saves it with the fields of frmCONFIG.
''' </summary>
Public Class frmCONFIGURACAO_ORACLE
    Inherits Form

    Private ReadOnly txtVERSAO_DATA_ACCESS As New TextBox With {.Location = New Point(12, 32), .Width = 300}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(156, 66)}
    Private ReadOnly btnCANCELAR As New Button With {.Text = "Cancelar", .Location = New Point(237, 66), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Controls.AddRange(New Control() {New Label With {.Text = "Versão do Oracle Data Access", .Location = New Point(12, 12), .AutoSize = True},
                                         txtVERSAO_DATA_ACCESS, btnOK, btnCANCELAR})
        CancelButton = btnCANCELAR
        Text = "Opções do Oracle"
        ClientSize = New Size(324, 100)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Only the Oracle Data Access version is read from conexao_db.ini, and with no file the box
    ''' stays empty. CaminhoApp must already end with its separator, because the path is built by
    ''' concatenation.
    ''' </summary>
    Private Sub frmCONFIGURACAO_ORACLE_Load(sender As Object, e As EventArgs) Handles Me.Load
        If IO.File.Exists(CaminhoApp & "conexao_db.ini") Then
            txtVERSAO_DATA_ACCESS.Text = New ConexaoBancoDeDados(New Sessao).CarregaArquivo(CaminhoApp & "conexao_db.ini").VersaoDataAccess
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The version goes to frmCONFIG.SalvarDados, which writes it together with that form's
        ' other connection fields. This window never writes the file itself, and Cancel leaves the
        ' file untouched.
        frmCONFIG.SalvarDados(txtVERSAO_DATA_ACCESS.Text)
        Close()
    End Sub

End Class
