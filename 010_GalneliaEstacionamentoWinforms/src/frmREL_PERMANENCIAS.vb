' Collects filters for a permanence report (a date range, a company, a classification, an optional
' person and an optional time value), validates them, and shows the result as a Stimulsoft report.
' Loading the form translates the screen and fills both combos, each with a leading "Todas" row of
' id 0. OK runs ConsistirDados first and only on success calls GerarRelatorioPermanencias, which
' reads the same controls again. One month calendar serves both date buttons, and its Tag records
' which date field gets the picked day. The chosen person id lives in txtPESSOA.Tag.
Imports Galnelia.Estacionamento
Imports Stimulsoft.Report
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports System.Text

Public Class frmREL_PERMANENCIAS

#Region "Métodos Privados"
    Private Sub AjustarTela()
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTipPermanencias, False, False)
    End Sub

    ''' <summary>
    ''' Checks fields top to bottom and stops at the first failure, focusing the field and showing a
    ''' translated warning. GerarRelatorioPermanencias converts the same texts with CDate and CInt,
    ''' so this check must run first.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        If Not IsDate(mskDATA_INI.Text) Then
            mskDATA_INI.Focus()
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        If Not IsDate(mskDATA_FIM.Text) Then
            mskDATA_FIM.Focus()
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data final corretamente", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        ' Equal dates pass, so a one-day range such as 05/03 to 05/03 is accepted.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            mskDATA_INI.Focus()
            MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        ' The time field is checked only while its checkbox is ticked. Zero passes and negatives
        ' fail.
        If chkTEMPO_PERMANENCIA.Checked AndAlso (Not IsNumeric(txtTEMPO.Text) OrElse CInt(txtTEMPO.Text) < 0) Then
            txtTEMPO.Focus()
            MsgBox(DLLSessao.TraduzPalavra("Preencha o tempo de permanência corretamente", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Both combos use the same pattern: build a SELECT, narrow it to the ids the user may see,
    ''' prepend a "Todas" row with id 0, then bind and select that row.
    ''' </summary>
    Private Sub EncherCombos()
        Dim Consultas As New Comum.Consultas(DLLSessao)
        Dim Usuarios As New Comum.Usuarios(DLLSessao)
        Dim Filtros As New StringBuilder
        Dim ClassifLiberadas As String


        'Classificações
        Dim dtClassificacao As DataTable
        Dim drClassificacao As DataRow

        With Me.cboCLASSIFICACAO

            Filtros.Append("SELECT id, descricao FROM classificacoes ")

            ' The returned text is appended straight after "WHERE id IN ". An empty string means
            ' no restriction, so every classification is listed.
            ClassifLiberadas = Usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)

            If ClassifLiberadas.Length <> 0 Then
                Filtros.Append(" WHERE id IN ")
                Filtros.Append(ClassifLiberadas)
            End If

            Filtros.Append(" ORDER BY descricao")


            dtClassificacao = Consultas.RetornaTabela(Filtros.ToString, 0, False)

            ' The "Todas" row is inserted at index 0 after sorting, so it stays first whatever the
            ' sort order.
            drClassificacao = dtClassificacao.NewRow
            drClassificacao.Item("id") = 0
            drClassificacao.Item("descricao") = DLLSessao.TraduzPalavra("Todas", False, False)

            dtClassificacao.Rows.InsertAt(drClassificacao, 0)

            .DataSource = dtClassificacao
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With


        'Empresas
        Dim dtEmpresa As DataTable
        Dim drEmpresa As DataRow

        With Me.cboEMPRESA
            ' The builder is reused, so it is cleared before building the company query.
            Filtros.Clear()
            Filtros.Append("SELECT id, nome FROM empresas ")

            ClassifLiberadas = Usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)

            If ClassifLiberadas.Length <> 0 Then
                Filtros.Append(" WHERE id IN ")
                Filtros.Append(ClassifLiberadas)
            End If

            Filtros.Append(" ORDER BY nome")

            dtEmpresa = Consultas.RetornaTabela(Filtros.ToString, 0, False)

            drEmpresa = dtEmpresa.NewRow
            drEmpresa.Item("id") = 0
            drEmpresa.Item("nome") = DLLSessao.TraduzPalavra("Todas", False, False)

            dtEmpresa.Rows.InsertAt(drEmpresa, 0)

            .DataSource = dtEmpresa
            .DisplayMember = "nome"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub GerarRelatorioPermanencias()
        Dim Filtro As New Relatorios.stuPERMANENCIAS
        Filtro.empresaId = CInt(cboEMPRESA.SelectedValue)
        Filtro.classificacaoId = CInt(cboCLASSIFICACAO.SelectedValue)

        ' The Tag is Nothing until a person is picked, and "remove" sets it to 0. Either way the
        ' filter gets 0.
        If Me.txtPESSOA.Tag IsNot Nothing Then
            Filtro.pessoaId = CInt(Me.txtPESSOA.Tag)
        Else
            Filtro.pessoaId = 0
        End If

        ' When the checkbox is clear, -1 is passed instead of a time value, which keeps it apart
        ' from a valid 0 entered by the user.
        If chkTEMPO_PERMANENCIA.Checked Then
            Filtro.tempoPermanencia = CInt(txtTEMPO.Text)
        Else
            Filtro.tempoPermanencia = -1
        End If

        Filtro.dataInicial = CDate(mskDATA_INI.Text)
        Filtro.dataFinal = CDate(mskDATA_FIM.Text)
        Dim dados As Relatorios.stuRELATORIO = New Relatorios(DLLSessao).DtRelPermanencias(Filtro)
        Dim Report As New StiReport
        With Report
            ' The layout comes from embedded resources. The fetched table is registered as
            ' "datatable", and the first dictionary source is renamed to match before Synchronize,
            ' so the layout binds to the new data.
            .Load(My.Resources.Resources.rel_permanencias)
            .RegData("datatable", dados.DataTable)
            .Dictionary.DataSources(0).Name = "datatable"
            .Dictionary.DataSources(0).Alias = "datatable"
            .Dictionary.Synchronize()
            ' The subtitle is built with the data, not on this form.
            .Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ConfiguraRelatorio(Report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, False)
            TraduzRelatorio(Report, DLLSessao)
            .Show(True)
            ' Show(True) waits until the preview window is closed, so the report is disposed only
            ' after the user is done with it.
            .Dispose()
        End With
    End Sub
#End Region

#Region "Eventos"
    Private Sub btnPROC_PESSOA_Click(sender As Object, e As EventArgs) Handles btnPROC_PESSOA.Click
        Dim id As Integer = AbrePessoasProcura(0, False)
        ' A result of 0 means the search was cancelled, and the current person stays as it was.
        If id <> 0 Then
            Me.txtPESSOA.Text = (New Pessoas(DLLSessao)).RetornaNome(id)
            Me.txtPESSOA.Tag = id
        End If
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        Me.txtPESSOA.Tag = 0
        Me.txtPESSOA.Text = String.Empty
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        ' Both date buttons open the same calendar at the same spot. It starts on the field's
        ' current date only if that text is a valid date.
        Me.mclData.Location = New Point(185, 35)
        If IsDate(Me.mskDATA_INI.Text) Then
            Me.mclData.SetDate(CDate(Me.mskDATA_INI.Text))
        End If
        Me.mclData.BringToFront()
        ' DateSelected reads this marker to know which field to fill.
        Me.mclData.Tag = "ini"
        Me.mclData.Visible = True
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        Me.mclData.Location = New Point(185, 35)
        If IsDate(Me.mskDATA_FIM.Text) Then
            Me.mclData.SetDate(CDate(Me.mskDATA_FIM.Text))
        End If
        Me.mclData.BringToFront()
        Me.mclData.Tag = "fim"
        Me.mclData.Visible = True
    End Sub

    Private Sub chkTEMPO_PERMANENCIA_CheckedChanged(sender As Object, e As EventArgs) Handles chkTEMPO_PERMANENCIA.CheckedChanged
        If chkTEMPO_PERMANENCIA.Checked Then
            txtTEMPO.Enabled = True
            txtTEMPO.Focus()
        Else
            ' Unticking clears the text as well as disabling the box, so no stale value stays
            ' behind the checkbox.
            txtTEMPO.Text = String.Empty
            txtTEMPO.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The wait cursor covers validation and the blocking report preview, and it goes back to
        ' the default once both end.
        Cursor.Current = Cursors.WaitCursor
        If ConsistirDados() Then GerarRelatorioPermanencias()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmREL_PERMANENCIAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        EncherCombos()
    End Sub

    Private Sub mclData_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mclData.DateSelected
        ' The picked day is written as dd/MM/yyyy into the field named by the calendar's Tag.
        ' After that the calendar is hidden until a date button opens it again.
        Select Case Me.mclData.Tag.ToString
            Case "ini"
                Me.mskDATA_INI.Text = mclData.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                Me.mskDATA_FIM.Text = mclData.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        Me.mclData.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("permanencias.html")
    End Sub
#End Region

End Class
