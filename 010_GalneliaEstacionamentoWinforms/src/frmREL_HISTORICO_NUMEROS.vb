''' <summary>
''' Collects report filters, fetches the matching data and shows the history of used numbers as a
''' Stimulsoft report. A single month calendar serves both date fields: each date button stores
''' "ini" or "fim" in the calendar's Tag, and the DateSelected handler reads that Tag to decide
''' which field to fill. The chosen person's id lives in txtPESSOA.Tag, not in its text. AjustarTela
''' runs on Load and fills both combos, so their SelectedIndex values are ready when btnOK builds
''' the filter.
''' </summary>
Public Class frmREL_HISTORICO_NUMEROS

    Private Sub frmREL_HISTORICO_NUMEROS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub btnPESSOA_LIMPAR_Click(sender As Object, e As EventArgs) Handles btnPESSOA_LIMPAR.Click
        txtPESSOA.Text = ""
        txtPESSOA.Tag = Nothing
    End Sub

    Private Sub btnPROCURA_Click(sender As Object, e As EventArgs) Handles btnPROCURA.Click
        Dim IdPessoa As Integer = AbrePessoasProcura(0, False)
        ' For an Integer, Nothing equals 0, so a returned 0 is treated as no selection and the
        ' current person is kept.
        If IdPessoa <> Nothing Then
            Dim Pessoas As New Galnelia.Estacionamento.Pessoas(DLLSessao)
            txtPESSOA.Text = Pessoas.RetornaNome(IdPessoa)
            ' btnOK reads the id from the Tag; the text box shows only the name.
            txtPESSOA.Tag = IdPessoa
        End If

    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        mc.Location = New Point(167, 105)
        If IsDate(mskDATA_INI.Text) Then mc.SetDate(CDate(mskDATA_INI.Text))
        mc.BringToFront()
        ' The DateSelected handler reads this Tag to send the picked date to the start field.
        mc.Tag = "ini"
        mc.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        mc.Location = New Point(167, 105)
        If IsDate(mskDATA_FIM.Text) Then mc.SetDate(CDate(mskDATA_FIM.Text))
        mc.BringToFront()
        mc.Tag = "fim"
        mc.Visible = True
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        Select Case mc.Tag.ToString
            Case "ini"
                ' The first selected day is written in day/month/year order, the same text that
                ' ConsistirDados later checks with IsDate.
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Both dates must be valid and in order before the Date.Parse calls below, which would
        ' throw on bad text.
        If ConsistirDados() = False Then Exit Sub

        ' The button stays disabled until Show returns and the report is disposed, which blocks a
        ' second click meanwhile.
        btnOK.Enabled = False

        Dim report As New Stimulsoft.Report.StiReport
        Dim rel As New Estacionamento.Relatorios(DLLSessao)

        Dim filtro = New Galnelia.Estacionamento.Relatorios.FiltrosRelatorioNumerosUsados
        With filtro
            ' The filter gets the combo positions, not the texts: index 0 is the first item added
            ' in AjustarTela and index 1 is the second.
            .TipoData = cboTIPO_DATA.SelectedIndex
            .TipoNumero = cboTIPO_NUMERO.SelectedIndex
            .DataInicio = Date.Parse(mskDATA_INI.Text)
            .DataFim = Date.Parse(mskDATA_FIM.Text)
            ' 0 is sent when no person was picked or after Limpar cleared the Tag.
            .PessoaId = If(txtPESSOA.Tag Is Nothing, 0, CInt(txtPESSOA.Tag))
            .PessoaNome = txtPESSOA.Text
            .Numero = txtNUMERO.Text
            .IncluirDesligados = chkINCLUIR_DESLIGADOS.Checked
        End With

        Dim dadosRelatorio = rel.DtRelNumerosUtilizados(filtro)

        report.Load(My.Resources.rel_historico_numeros)

        ' The template's data source is named "datatable". Synchronize updates the dictionary from
        ' the registered data before the Subtitulo variable is set.
        report.RegData("datatable", dadosRelatorio.DataTable)
        report.Dictionary.Synchronize()

        report.Dictionary.Variables("Subtitulo").Value = dadosRelatorio.Subtitulo

        Galnelia.Comum.modPUBLICO.ConfiguraRelatorio(report, dadosRelatorio.Logo, DLLSessao.CaminhoApp, NomePrograma, False)
        Galnelia.Comum.modPUBLICO.TraduzRelatorio(report, DLLSessao)

        report.Show(True)
        report.Dispose()
        btnOK.Enabled = True

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click

        DLLSessao.AbrirAjudaEspecifica("rel_historico_de_numeros_usados.html")

    End Sub

    Private Sub AjustarTela()

        Me.Location = New Point(30, 30)
        DLLSessao.TraduzTela(Me, ToolTip, False, False)

        ' Tipo de número
        cboTIPO_NUMERO.DataSource = {DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Identificador"),
                                     DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")}

        cboTIPO_NUMERO.SelectedIndex = 0

        ' Only the exact text "True" masks the number; any other value leaves it visible.
        If DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            Me.txtNUMERO.UseSystemPasswordChar = True
        End If

        ' Tipo de data
        Me.cboTIPO_DATA.Items.Add(DLLSessao.TraduzPalavra("Inicial", False, False))
        ' The order of these two items fixes the TipoData values: Inicial is 0 and Final is 1.
        Me.cboTIPO_DATA.Items.Add(DLLSessao.TraduzPalavra("Final", False, False))
        Me.cboTIPO_DATA.SelectedIndex = 0

    End Sub


    Private Function ConsistirDados() As Boolean
        If IsDate(Me.mskDATA_INI.Text) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data inicial corretamente", False, False), vbExclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        If IsDate(Me.mskDATA_FIM.Text) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data final corretamente", False, False), vbExclamation)
            mskDATA_FIM.Focus()
            Return False
        End If

        ' Equal dates pass because only a strictly later start date is rejected. For example, a
        ' start of 10/05/2024 with an end of 09/05/2024 fails.
        If Date.Parse(mskDATA_INI.Text) > Date.Parse(mskDATA_FIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor do que a data final", False, False), vbExclamation)
            mskDATA_INI.Focus()
            Return False
        End If

        Return True
    End Function

End Class
