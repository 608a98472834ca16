' Collects the filters for a boleto report (optional person, due-date range, status and current
' account), checks the dates and shows the report through Stimulsoft. On load, the form is
' positioned and translated, and the two combo boxes are filled. The search and remove buttons set
' or clear m_pessoaId. A single shared calendar fills whichever date field its Tag names. OK runs
' ConsistirDados before Imprimir, so Imprimir can convert the date texts without checking them
' again.
Imports System.Windows.Forms
Imports System.Drawing
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.ControlsNet
Imports System.Collections.Generic

Public Class frmREL_BOLETOS
    ''' <summary>
    ''' Id of the chosen person. It stays 0 until the search picks someone and goes back to 0 on
    ''' removal. Imprimir passes it unchanged as PessoaId.
    ''' </summary>
    Private m_pessoaId As Integer

#Region "FUNÇÕES"
    Private Sub AjustarTela()
        Me.Location = New Point(30, 30)

        DLLSessao.TraduzTela(Me, ToolTip, False, False)

        ' Runs after TraduzTela, so the label is placed using the first label's width as it is
        ' after translation, plus an 8-pixel gap.
        lblBOLETOS.Left = lblRELATORIO.Left + lblRELATORIO.Width + 8
    End Sub

    ''' <summary>
    ''' Stops at the first failing check, shows a translated message and focuses the field at fault.
    ''' Equal dates pass, because only a start later than the end is rejected; for example, 10/05 to
    ''' 09/05 fails.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        If Not IsDate(mskDATA_INICIAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INICIAL.Focus()
            Return False
        End If

        If Not IsDate(mskDATA_FINAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data final corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDATA_FINAL.Focus()
            Return False
        End If

        If CDate(mskDATA_INICIAL.Text) > CDate(mskDATA_FINAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final", False, False), MsgBoxStyle.Exclamation)
            mskDATA_INICIAL.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub CarregarDados()
        Dim Consultas As New Consultas(DLLSessao)
        Dim tabela As DataTable

        tabela = Consultas.RetornaTabela("select id, descricao from contas_correntes order by descricao", 0, False)
        AdicionarInformacoesCombo(tabela, cboCONTA_CORRENTE)

        ' The status list is built in memory rather than queried: one row per TipoStatus value,
        ' with the enum value as id and its translated description as text.
        tabela = New DataTable
        tabela.Columns.Add("id", GetType(Integer))
        tabela.Columns.Add("descricao", GetType(String))

        For Each tipo As Boletos.TipoStatus In [Enum].GetValues(GetType(Boletos.TipoStatus))
            tabela.Rows.Add(tipo, DLLSessao.TraduzPalavra(RetornaDescricaoValorEnum(CType(tipo, [Enum])), False, False))
        Next

        AdicionarInformacoesCombo(tabela, cboSITUACAO)
    End Sub

    ''' <summary>
    ''' Inserts a translated "Todas" row with id -1 at the top of the table and selects it. Each
    ''' combo therefore starts on that row, and its value is -1 until the user picks something else.
    ''' </summary>
    Private Sub AdicionarInformacoesCombo(ByRef tabela As DataTable, ByVal combo As secCOMBOBOX)
        Dim linha As DataRow

        linha = tabela.NewRow()
        linha("id") = -1
        linha("descricao") = DLLSessao.TraduzPalavra("Todas", False, False)
        tabela.Rows.InsertAt(linha, 0)

        combo.DataSource = tabela
        combo.DisplayMember = "descricao"
        combo.ValueMember = "id"
        combo.SelectedIndex = 0
    End Sub

    Private Sub Imprimir()
        Dim parametros As New Relatorios.DadosRelatorioBoletos
        Dim Relatorios As New Relatorios(DLLSessao)
        Dim ds As Relatorios.stuRELATORIO

        Me.Cursor = Cursors.WaitCursor

        parametros.PessoaId = m_pessoaId
        parametros.VencimentoInicio = Convert.ToDateTime(mskDATA_INICIAL.Text)
        parametros.VencimentoFim = Convert.ToDateTime(mskDATA_FINAL.Text)
        ' When "Todas" is selected, these conversions yield -1, and that value is passed on as it
        ' is.
        parametros.SituacaoBoleto = Convert.ToInt32(cboSITUACAO.SelectedValue)
        parametros.ContaCorrenteId = Convert.ToInt32(cboCONTA_CORRENTE.SelectedValue)

        ds = Relatorios.DtRelBoletos(parametros)

        Using report As New Stimulsoft.Report.StiReport
            report.Load(My.Resources.rel_boletos)
            report.RegData("datatable", ds.DataTable)
            ' Synchronize runs after RegData so the dictionary includes the registered table. The
            ' first data source is then named "datatable" to match the registration.
            report.Dictionary.Synchronize()

            report.Dictionary.DataSources(0).Name = "datatable"
            report.Dictionary.DataSources(0).Alias = "datatable"

            ' Uses the configured field name, falling back to "Nº Provisório" when none is set, in
            ' upper case.
            report.Dictionary.Variables("NomeNFolha").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório").ToUpper
            report.Dictionary.Variables("Subtitulo").Value = ds.Subtitulo

            ConfiguraRelatorio(report, ds.Logo, DLLSessao.CaminhoApp, NomePrograma, False)
            TraduzRelatorio(report, DLLSessao)

            report.Show(True)
        End Using

        Cursor = Cursors.Default
    End Sub
#End Region

    Private Sub frmREL_BOLETOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        CarregarDados()
    End Sub

    'Selecionar uma pessoa
    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        Dim ID As Integer = AbrePessoasProcura(0, False)

        ' Only a positive id replaces the selection; any other result keeps the current person and
        ' id.
        If ID > 0 Then
            Dim Pessoas As New Pessoas(DLLSessao)

            ' Dados da pessoa selecionada
            txtNOME.Text = Pessoas.RetornaNome(ID)

            m_pessoaId = ID
        End If
    End Sub

    'Tirar a pessoa selecionada
    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        txtNOME.Text = ""
        m_pessoaId = 0
    End Sub

    ' Botão que abre o calendário do Inicio
    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        ' The calendar's position depends on which button opened it. The Tag value "ini" or "fim"
        ' tells DateSelected which date field to fill.
        mclDATA.Left = 164
        mclDATA.Top = 21
        mclDATA.Tag = "ini"
        mclDATA.BringToFront()
        mclDATA.Visible = True
    End Sub

    ' Botão que abre o calendário do FIm
    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        mclDATA.Left = 41
        mclDATA.Top = 21
        mclDATA.Tag = "fim"
        mclDATA.BringToFront()
        mclDATA.Visible = True
    End Sub

    ' Quando seleciona uma data
    Private Sub mclDATA_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mclDATA.DateSelected
        ' Writes the first selected day as dd/MM/yyyy into the field named by Tag. The calendar is
        ' hidden afterwards in either case.
        Select Case mclDATA.Tag.ToString
            Case "ini"
                mskDATA_INICIAL.Text = mclDATA.SelectionStart.ToString("dd/MM/yyyy")

            Case "fim"
                mskDATA_FINAL.Text = mclDATA.SelectionStart.ToString("dd/MM/yyyy")

        End Select

        mclDATA.Visible = False
    End Sub

    ' Botão fechar
    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ' Botão OK
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The report is built only when all three date checks pass.
        If ConsistirDados() Then
            Imprimir()
        End If
    End Sub
End Class
