' Exports people to a text file chosen by the user, running the export on a background thread so
' the form keeps responding. The UI thread starts the worker, then loops on DoEvents until it
' ends. Progress events and button changes come from the worker and are passed to the UI thread
' through Invoke. The cancel button asks the current export instance to stop, and closing the form
' is refused while the worker runs.
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Public Class frmPESSOAS_EXPORTACAO

    ''' <summary>
    ''' Because this field is WithEvents, assigning a new instance moves the Progresso handler to
    ''' it, so progress and Cancelar always act on the latest instance.
    ''' </summary>
    Private WithEvents _exportacao As PessoasExportacaoEstacionamento
    Private _caminho As String
    Private _tarefa As Thread

    Private Sub btnCONFIGURAR_Click(sender As Object, e As EventArgs) Handles btnCONFIGURAR.Click
        Abre_Form(frmPESSOAS_EXPORTACAO_LAYOUT)
    End Sub

    Private Sub cmdGERAR_Click(sender As Object, e As EventArgs) Handles cmdGERAR.Click
        GerarArquivoExportacao()
    End Sub

    Private Sub frmPESSOAS_EXPORTACAO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Created at load so the field is never Nothing if cancel is clicked before any export;
        ' each run replaces it in GerarArquivo.
        _exportacao = New PessoasExportacaoEstacionamento(DLLSessao)

        AjustarTela()
    End Sub

    Private Sub btnCANCELAR_PROCESSO_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_PROCESSO.Click
        _exportacao.Cancelar()

        Me.Invoke(
            Sub()
                Me.prbPROC.Maximum = 0
                Me.prbPROC.Value = 0
                Me.lblCONTADOR.Text = ""
                Me.btnCANCELAR_PROCESSO.Enabled = False
            End Sub)
    End Sub

    Private Sub cmdFECHAR_Click(sender As Object, e As EventArgs) Handles cmdFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmPESSOAS_EXPORTACAO_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The worker calls Me.Invoke, so the form must stay alive until the export ends.
        If _tarefa IsNot Nothing AndAlso _tarefa.IsAlive Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Raised on the worker thread, so controls are touched only inside Invoke. Maximum is set
    ''' before Value because a Value above the old Maximum throws, e.g. passo 5 with a previous
    ''' Maximum of 0.
    ''' </summary>
    Private Sub _exportacao_Progresso(passo As Integer, total As Integer) Handles _exportacao.Progresso
        Me.Invoke(
            Sub()
                Me.prbPROC.Maximum = total
                Me.prbPROC.Value = passo

                ' For passo 3 and total 10 this shows "3 de 10", with "de" translated.
                Me.lblCONTADOR.Text = passo.ToString() & " " & DLLSessao.TraduzPalavra("de") & " " & total.ToString()
            End Sub)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("exportacao_pessoas.html")
    End Sub

    Private Sub AjustarTela()
        Me.Location = New Drawing.Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipLayoutExportacaoPessoas)

        Me.lblCONTADOR.Text = ""
    End Sub
    Private Sub GerarArquivoExportacao()
        ' Allows only one export at a time; a second click while the worker runs does nothing.
        If _tarefa IsNot Nothing AndAlso _tarefa.IsAlive Then
            Exit Sub
        End If

        Using caixaCaminho = New SaveFileDialog()
            caixaCaminho.CheckPathExists = True
            caixaCaminho.CheckFileExists = False
            caixaCaminho.Filter = DLLSessao.TraduzPalavra("Arquivos textos") & " (*.txt)|*.txt"

            Dim resultado = caixaCaminho.ShowDialog()
            If resultado = Windows.Forms.DialogResult.OK Then
                _caminho = caixaCaminho.FileName
            Else
                Exit Sub
            End If
        End Using

        ' The worker reads _caminho, so the path must be stored before Start.
        Dim tarefa = New Thread(AddressOf GerarArquivo)
        _tarefa = tarefa
        tarefa.Start()

        ' The UI thread waits this way rather than with Join because Invoke from the worker needs
        ' the UI thread to process messages. Blocking here would deadlock the first Invoke.
        While tarefa.IsAlive
            Thread.Sleep(50)
            Application.DoEvents()
        End While

    End Sub
    Private Sub GerarArquivo()
        Try

            _exportacao = New Estacionamento.PessoasExportacaoEstacionamento(DLLSessao)
            Me.Invoke(
                Sub()
                    Me.btnCANCELAR_PROCESSO.Enabled = True
                End Sub)
            _exportacao.GerarArquivoExportacao(_caminho)

            MsgBox(DLLSessao.TraduzPalavra("Processo concluído"), MsgBoxStyle.Information)

            Me.Invoke(
            Sub()
                Me.prbPROC.Value = 0
                Me.lblCONTADOR.Text = ""
                Me.btnCANCELAR_PROCESSO.Enabled = False
            End Sub)

        Catch ex As PessoasExportacaoException
            ' Only export exceptions are caught; the message is shown with the icon the exception
            ' carries.
            MsgBox(ex.Message, ex.Icone)
        End Try
    End Sub
End Class
