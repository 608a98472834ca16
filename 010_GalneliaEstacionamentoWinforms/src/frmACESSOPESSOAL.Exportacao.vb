' Runs the export panel of frmACESSOPESSOAL. btnEXPORTAR opens pnlARQUIVO with the saved path and
' a layout example, and btnABRIR and btnCONFIG change the path and the layout. btnGERAR checks the
' inputs, appends the exported access data to the chosen file and saves the path under
' "ArquivoAcessoPessoal" for next time.
Imports Galnelia.Comum
Imports System.IO

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    Private Sub btnREG_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnREG_OK.Click
        ProcessarInclusaoRegistro()
    End Sub

    Private Sub btnREG_CANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnREG_CANCELAR.Click
        pnlREGISTRO.Visible = False
    End Sub

    Private Sub btnAJUDA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAJUDA.Click
        DLLSessao.AbrirAjudaEspecifica("acessopessoal.html")
    End Sub

    Private Sub btnEXPORTAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEXPORTAR.Click
        AtualizaExemploLayout()

        txtARQUIVO.Text = DLLSessao.LerConfig("ArquivoAcessoPessoal")
        pnlARQUIVO.Visible = True

        MsgTestaSistemaRegistrado()
        ' Generation is allowed only on a registered system, and this is checked again each time
        ' the panel opens.
        btnGERAR.Enabled = DLLSessao.EhSistemaRegistrado()
    End Sub

    Private Sub AtualizaExemploLayout()
        Dim LayoutAP As New Comum.LayoutAcessoPessoal(DLLSessao)

        txtEXEMPLO_LAYOUT.Text = LayoutAP.ExemploLayout
    End Sub

    Private Sub btnCONFIG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCONFIG.Click
        frmCONFIG_LAYOUT.ShowDialog()

        ' ShowDialog blocks until the layout dialog closes, so the example is refreshed after any
        ' layout change.
        AtualizaExemploLayout()
    End Sub

    Private Sub btnABRIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnABRIR.Click
        Dim dgSalvar As New SaveFileDialog

        dgSalvar.FileName = txtARQUIVO.Text
        dgSalvar.Filter = DLLSessao.TraduzPalavra("Arquivos Texto") & " (*.txt)|*.txt|" & DLLSessao.TraduzPalavra("Todos os arquivos") & " (*.*)|*.*"

        If dgSalvar.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtARQUIVO.Text = dgSalvar.FileName
        End If

        dgSalvar.Dispose()
    End Sub

    Private Sub btnGERAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGERAR.Click
        Dim txtDiretorio As String = ""
        If txtARQUIVO.Text.Length Then
            ' The directory is everything before the last backslash: "C:\dados\acesso.txt" has it
            ' at index 8, giving "C:\dados". A backslash at index 0, or none at all, leaves the
            ' directory empty, and that path is rejected below.
            If txtARQUIVO.Text.LastIndexOf("\") > 0 Then
                txtDiretorio = txtARQUIVO.Text.Substring(0, txtARQUIVO.Text.LastIndexOf("\"))
            End If
        End If

        If txtARQUIVO.Left = 0 OrElse txtDiretorio.Length = 0 OrElse Directory.Exists(txtDiretorio) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o caminho e nome do arquivo corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If chkARQ_PESSOA.Checked AndAlso cboNOME.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        btnGERAR.Enabled = False

        ' The path is saved before the file is opened, so it is kept even if creation fails.
        DLLSessao.SalvarConfig("ArquivoAcessoPessoal", txtARQUIVO.Text)

        Dim ctrlExportar As New Galnelia.Estacionamento.ExportacaoAcessos(DLLSessao)
        Dim saiArquivo As StreamWriter
        Try
            ' The file is opened in append mode, so an existing file keeps its contents and the
            ' new export goes at its end.
            saiArquivo = New IO.StreamWriter(txtARQUIVO.Text, True)
        Catch ex As Exception
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao criar o arquivo no caminho indicado") & vbNewLine & txtARQUIVO.Text, MsgBoxStyle.Critical)
            Cursor.Current = Cursors.Default
            btnGERAR.Enabled = True
            ' The cursor and button are restored here because the Finally below is not reached on
            ' this path.
            Exit Sub
        End Try

        Dim filtros As Galnelia.Estacionamento.ExportacaoAcessos.FiltrosExportacao = RetornaFiltrosRelatorio()

        ' The person filter is laid over the report filters only for a per-person export, and
        ' SelectedIndex was checked above.
        If chkARQ_PESSOA.Checked Then
            filtros.PessoaId = CInt(cboNOME.SelectedValue)
        End If

        filtros.ExportarAcessosNegados = chkNEGADOS.Checked

        Try
            ' If the export throws, Finally still closes the file and restores the UI, but the
            ' success message is skipped.
            saiArquivo.WriteLine(ctrlExportar.RetornarDadosAcessos(filtros))
        Finally
            saiArquivo.Close()
            saiArquivo.Dispose()

            Cursor.Current = Cursors.Default
            btnGERAR.Enabled = True
        End Try

        MsgBox(DLLSessao.TraduzPalavra("Arquivo gerado com êxito"), MsgBoxStyle.Information)
    End Sub

    Private Sub btnARQ_CANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnARQ_CANCELAR.Click
        pnlARQUIVO.Visible = False
    End Sub

End Class
