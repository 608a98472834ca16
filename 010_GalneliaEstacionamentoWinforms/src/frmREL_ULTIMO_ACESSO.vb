Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report of each person's latest access (Relatorios.RelatorioUltimoAcesso), optionally limited to
''' accesses older or newer than a given time.
''' </summary>
Public Class frmREL_ULTIMO_ACESSO

    Private Sub frmREL_ULTIMO_ACESSO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' usuarios supplies the current user's restriction lists, which narrow the company and
        ' classification combos through Restricao.
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        ' Example: a restriction "(4)" lists only company 4 besides "Todas"; an empty or Nothing
        ' list lists every company.
        EncherCombo(cboEMPRESA, "select id, nome from empresas" & Restricao(usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)) & " order by nome", "Todas")
        EncherCombo(cboCLASSIFICACAO, "select id, descricao from classificacoes" & Restricao(usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)) & " order by descricao", "Todas")

        ' A filter without a configured name stays hidden and is sent as 0.
        Dim rotulos = {lblFILTRO1, lblFILTRO2, lblFILTRO3, lblFILTRO4, lblFILTRO5}
        Dim combos = {cboFILTRO1, cboFILTRO2, cboFILTRO3, cboFILTRO4, cboFILTRO5}
        For i = 0 To 4
            ' The configured names Nome_Filtro1 to Nome_Filtro5 decide both visibility and whether
            ' table filtro1 to filtro5 is read.
            rotulos(i).Text = DLLSessao.LerConfig("Nome_Filtro" & (i + 1))
            rotulos(i).Visible = rotulos(i).Text <> ""
            combos(i).Visible = rotulos(i).Text <> ""
            ' A combo without a name is never filled, so FiltroId must check the label before
            ' reading SelectedValue.
            If rotulos(i).Text <> "" Then EncherCombo(combos(i), "select id, descricao from filtro" & (i + 1) & " order by descricao", "Todos")
        Next

        ' The positions are the values RelatorioUltimoAcesso reads: operator 0 greater, 1 less;
        ' unit 0 days, 1 hours, 2 minutes.
        cboOPERADOR.DataSource = {DLLSessao.TraduzPalavra("Maior que"), DLLSessao.TraduzPalavra("Menor que")}
        cboUNIDADE.DataSource = {DLLSessao.TraduzPalavra("Dias"), DLLSessao.TraduzPalavra("Horas"), DLLSessao.TraduzPalavra("Minutos")}
        ' Called directly, with arguments the handler never reads, so the three time inputs match
        ' the check box before the user touches it.
        chkULTIMO_ACESSO_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The user's restriction list goes straight after IN, so it is already a parenthesised list.
    ''' </summary>
    Private Function Restricao(lista As String) As String
        ' Example: Nothing or "" gives "", and "(1,2)" gives " where id in (1,2)".
        Return If(String.IsNullOrEmpty(lista), "", " where id in " & lista)
    End Function

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' The select must return id then text, because the added row and the members go by column
        ' position.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        combo.SelectedIndex = 0
    End Sub

    Private Function FiltroId(rotulo As Label, combo As ComboBox) As Integer
        Return If(rotulo.Text = "", 0, CInt(combo.SelectedValue))
    End Function

    Private Sub chkULTIMO_ACESSO_CheckedChanged(sender As Object, e As EventArgs) Handles chkULTIMO_ACESSO.CheckedChanged
        ' The three inputs are read only when the box is checked, so they are disabled otherwise.
        cboOPERADOR.Enabled = chkULTIMO_ACESSO.Checked
        txtQUANTIDADE.Enabled = chkULTIMO_ACESSO.Checked
        cboUNIDADE.Enabled = chkULTIMO_ACESSO.Checked
    End Sub

    Private Function ConsistirDados() As Boolean
        ' OrElse runs CInt only on numeric text; negative amounts are refused and 0 is accepted,
        ' e.g. "-3" fails and "0" passes.
        If chkULTIMO_ACESSO.Checked AndAlso (Not IsNumeric(txtQUANTIDADE.Text) OrElse CInt(txtQUANTIDADE.Text) < 0) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o tempo do último acesso corretamente"), MsgBoxStyle.Exclamation)
            txtQUANTIDADE.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub GerarRelatorio()
        Dim filtros As New Estacionamento.Relatorios.FiltrosRelatorioUltimoAcesso
        With filtros
            ' Company and classification each go as a single id, 0 on the first row meaning all.
            .EmpresaId = CInt(cboEMPRESA.SelectedValue)
            .ClassificacaoId = CInt(cboCLASSIFICACAO.SelectedValue)
            .Filtro1Id = FiltroId(lblFILTRO1, cboFILTRO1)
            .Filtro2Id = FiltroId(lblFILTRO2, cboFILTRO2)
            .Filtro3Id = FiltroId(lblFILTRO3, cboFILTRO3)
            .Filtro4Id = FiltroId(lblFILTRO4, cboFILTRO4)
            .Filtro5Id = FiltroId(lblFILTRO5, cboFILTRO5)
            .ListarSemAcesso = chkSEM_ACESSO.Checked
            ' Nothing means no elapsed-time filter.
            If chkULTIMO_ACESSO.Checked Then
                ' Example: box checked, 30, "Maior que" and "Dias" send 30, operator 0 and unit 0.
                .QuantidadeUltimoAcesso = CInt(txtQUANTIDADE.Text)
                .OperadorUltimoAcesso = cboOPERADOR.SelectedIndex
                .UnidadeUltimoAcesso = cboUNIDADE.SelectedIndex
            End If
        End With

        ' dados supplies the data table, the subtitle and the logo used below.
        Dim dados = New Estacionamento.Relatorios(DLLSessao).RelatorioUltimoAcesso(filtros)

        Using report As New StiReport
            report.Load(My.Resources.rel_ultimo_acesso)
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ' The identifier field name is read from config again here, upper-cased, with "Nº
            ' Provisório" as the fallback.
            report.Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Validation runs first, so a bad amount stops the report before the cursor or button
        ' changes.
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' The button stays disabled while the report is built, so a second click cannot start
        ' another one.
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
