Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report of the extra numbers of each person (Relatorios.DtRelVariosNumeros).
''' </summary>
Public Class frmREL_VARIOS_NUMEROS

    ''' <summary>
    ''' Load pins the form to the top-left corner and translates its captions and tooltips before
    ''' the identifier label is set.
    ''' </summary>
    Private Sub frmREL_VARIOS_NUMEROS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' The label takes the configured name of the identifier field, and falls back to "Nº
        ' Provisório" when RetornaNomeCampo finds no setting.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
    End Sub

    Private Function ConsistirDados() As Boolean
        ' The texts go into the business method's SQL, so anything that could change it is refused.
        Dim consultas As New Comum.Consultas(DLLSessao)
        ' The fields are checked in this order, and the first one flagged gets the focus, so a
        ' click shows at most one message.
        For Each campo In {txtN_IDENTIFICADOR, txtNOME, txtNUMERO}
            If consultas.TestaAntiSQLInjection(campo.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("O campo contém caracteres inválidos"), MsgBoxStyle.Exclamation)
                campo.Focus()
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub GerarRelatorio()
        Dim dadosRelatorio As New Estacionamento.Relatorios.DadosRelatorioVariosNumeros
        With dadosRelatorio
            ' The texts go to the business method as typed, without trimming.
            .NumeroIdentificador = txtN_IDENTIFICADOR.Text
            .Nome = txtNOME.Text
            .VariosNumeros = txtNUMERO.Text
            .ExibirPessoasSemVariosNumero = chkSEM_NUMEROS.Checked
        End With

        ' The business method logs a failure and returns Nothing.
        Dim dados = New Estacionamento.Relatorios(DLLSessao).DtRelVariosNumeros(dadosRelatorio)
        ' Only the DataTable of the returned structure is checked, so the logo and subtitle are
        ' never used after a failure.
        If dados.DataTable Is Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível gerar o relatório"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Show(True) opens the viewer as a dialog, so the Using block disposes the report only
        ' after the viewer is closed.
        Using report As New StiReport
            report.Load(My.Resources.rel_varios_numeros)
            report.RegData("datatable", dados.DataTable)
            ' Synchronize builds the dictionary's data source from the table just registered under
            ' "datatable", which must be the name the template binds to.
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ' The last argument is True when the system is not registered.
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    ''' <summary>
    ''' Validation runs before the wait cursor appears. The button stays disabled while the report
    ''' is built and viewed, and it is enabled again even when GerarRelatorio exits early.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
