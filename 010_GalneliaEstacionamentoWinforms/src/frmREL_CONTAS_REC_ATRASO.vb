' Collects filters for an overdue accounts-receivable report, checks them, fetches the matching
' rows and shows them in a Stimulsoft report. On load, Ajusta_Tela translates and lays out the
' form, then Enche_combos binds each combo to a table that carries a zero-valued "all" row.
' btnOK_Click runs ConsisteCampos and calls MontaRelatorio only if the check passes. The chosen
' person's id lives in txtNOME.Tag, set by the search button and cleared by the remove button.
' MontaRelatorio reads that Tag and the combos' SelectedValue into the filter structure, and
' builds the report subtitle from the same values.
Imports Stimulsoft.Report
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports System.Text

Public Class frmREL_CONTAS_REC_ATRASO

    ''' <summary>
    ''' Stops at the first bad field, warns with a translated message and moves focus there, so each
    ''' click reports one problem. A combo's text is valid only when it exactly matches a list item,
    ''' so typed partial text makes FindStringExact return -1 and is rejected. The product and
    ''' product-type combos are not checked here.
    ''' </summary>
    Private Function ConsisteCampos() As Boolean
        If cboCLASSIF.FindStringExact(cboCLASSIF.Text) = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Informe a classificação corretamente", False, False),
                   MsgBoxStyle.Exclamation)
            cboCLASSIF.Focus()

            Return False
        End If

        If cboSERVICO.FindStringExact(cboSERVICO.Text) = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Informe o serviço corretamente", False, False),
                   MsgBoxStyle.Exclamation)
            cboSERVICO.Focus()

            Return False
        End If

        If cboTIPO_SERVICO.FindStringExact(cboTIPO_SERVICO.Text) = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Informe o tipo de serviço corretamente", False, False),
                   MsgBoxStyle.Exclamation)
            cboTIPO_SERVICO.Focus()

            Return False
        End If

        If chkSOMENTE_ATRASO.Checked Then
            ' The days box is checked only when the checkbox is ticked. IsNumeric runs first, so
            ' text such as "abc" never reaches CInt, and values such as "0" or "-3" are refused.
            If Not IsNumeric(txtDIAS_ATRASO.Text) OrElse CInt(txtDIAS_ATRASO.Text.Trim) <= 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Informe corretamente os dias em atraso", False, False),
                   MsgBoxStyle.Exclamation)
                txtDIAS_ATRASO.Focus()

                Return False
            End If
        End If

        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not ConsisteCampos() Then
            Exit Sub
        End If

        MontaRelatorio()
    End Sub

    ''' <summary>
    ''' The OK button stays disabled and the wait cursor stays on until the report has been shown
    ''' and the registration check has run at the end.
    ''' </summary>
    Private Sub MontaRelatorio()
        btnOK.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        Dim rel As New Estacionamento.Relatorios(DLLSessao)
        Dim filtro As New Estacionamento.Relatorios.stuFILTRO_CONTA_RECEBER_ATRASO

        Dim dt As DataTable

        filtro.Classificacao = cboCLASSIF.SelectedValue
        filtro.Decrescente = chkDECRESCENTE.Checked

        ' The Tag holds an id only after a successful search, so with no person chosen
        ' filtro.Pessoa keeps its default.
        If txtNOME.Tag IsNot Nothing Then
            filtro.Pessoa = txtNOME.Tag
        End If

        filtro.Servico = cboSERVICO.SelectedValue
        filtro.ProdutoID = cboPRODUTO.SelectedValue
        filtro.Ordenar = cboORDEM.SelectedValue
        filtro.TipoOperador = cboOPERADOR.SelectedValue
        filtro.PessoasDesligadas = chkPessoasDesligadas.Checked
        filtro.TipoServicoID = cboTIPO_SERVICO.SelectedValue
        filtro.TipoProdutoID = cboTIPO_PRODUTO.SelectedValue

        ' Unticking the checkbox empties this box, so DiasAtraso is set only when the days filter
        ' is active and has passed validation.
        If txtDIAS_ATRASO.Text.Trim <> "" Then
            filtro.DiasAtraso = CInt(txtDIAS_ATRASO.Text.Trim)
        End If

        dt = rel.DtContasReceberEmAtraso(filtro)

        ' Each part gets a " - " prefix only when an earlier part was added, and this is tested by
        ' repeating the earlier conditions. For example, with no person, classification "X" and 10
        ' days with the "greater" operator, the untranslated text is "Classificação: X - Atraso
        ' maior que 10 dias".
        Dim subtitulo As New StringBuilder
        With subtitulo
            If txtNOME.Text <> "" Then
                .Append(DLLSessao.TraduzPalavra("Pessoa", False, False))
                .Append(": ")
                .Append(txtNOME.Text)
            End If

            ' Zero is the id of the "all" row added in Enche_combos, so a nonzero value means a
            ' real item was picked.
            If CInt(cboCLASSIF.SelectedValue) <> 0 Then
                If txtNOME.Text <> "" Then
                    .Append(" - ")
                End If
                .Append(DLLSessao.TraduzPalavra("Classificação", False, False))
                .Append(": ")
                .Append(cboCLASSIF.Text)
            End If

            If CInt(cboSERVICO.SelectedValue) <> 0 Then
                If txtNOME.Text <> "" Or CInt(cboCLASSIF.SelectedValue) <> 0 Then
                    .Append(" - ")
                End If
                .Append(DLLSessao.TraduzPalavra("Serviço", False, False))
                .Append(": ")
                .Append(cboSERVICO.Text)
            End If

            If CInt(cboTIPO_SERVICO.SelectedValue) <> 0 Then
                If txtNOME.Text <> "" Or CInt(cboCLASSIF.SelectedValue) <> 0 Or CInt(cboSERVICO.SelectedValue) <> 0 Then
                    .Append(" - ")
                End If
                .Append(DLLSessao.TraduzPalavra("Tipo de Serviço", False, False))
                .Append(": ")
                .Append(cboTIPO_SERVICO.Text)
            End If

            If txtDIAS_ATRASO.Text.Trim <> "" Then
                If txtNOME.Text <> "" Or CInt(cboCLASSIF.SelectedValue) <> 0 Or
                 CInt(cboSERVICO.SelectedValue) <> 0 Or
                 CInt(cboTIPO_SERVICO.SelectedValue) <> 0 Then

                    .Append(" - ")
                End If
                .Append(DLLSessao.TraduzPalavra("Atraso", False, False))

                ' The operator combo's integer id is cast to TOperadorContasReceber, and only the
                ' three listed members add words between "Atraso" and the number.
                Select Case CType(cboOPERADOR.SelectedValue, Estacionamento.Relatorios.TOperadorContasReceber)
                    Case Estacionamento.Relatorios.TOperadorContasReceber.Igual
                        .Append(" ")
                        .Append(DLLSessao.TraduzPalavra("igual a", False, False).ToLower)
                        .Append(" ")
                    Case Estacionamento.Relatorios.TOperadorContasReceber.Maior
                        .Append(" ")
                        .Append(DLLSessao.TraduzPalavra("maior que", False, False).ToLower)
                        .Append(" ")
                    Case Estacionamento.Relatorios.TOperadorContasReceber.Menor
                        .Append(" ")
                        .Append(DLLSessao.TraduzPalavra("menor que", False, False).ToLower)
                        .Append(" ")
                End Select

                .Append(txtDIAS_ATRASO.Text)
                .Append(" ")
                .Append(DLLSessao.TraduzPalavra("dias", False, False))
            End If
        End With

        Dim report As New StiReport
        With report
            ' The template comes from an embedded resource and the table is registered as
            ' "datatable". Synchronize builds data sources from the registered data, and the first
            ' source's name and alias are then set to that same name.
            .Load(My.Resources.rel_contas_receber_atraso)
            .RegData("datatable", dt)
            .Dictionary.Synchronize()
            .Dictionary.DataSources(0).Name = "datatable"
            .Dictionary.DataSources(0).Alias = "datatable"

            ' The title column label comes from a configurable field name, falls back to the given
            ' default text, and is upper-cased.
            .Dictionary.Variables("ntitulo").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha",
                                                                         "Nº Provisório").ToUpper
            .Dictionary.Variables("subtitulo").Value = subtitulo.ToString
            ' The arguments are logo 1 from the company data, the application path, the program
            ' name, and a flag that is True when the system is not registered.
            ConfiguraRelatorio(report, New Estacionamento.Empresas(DLLSessao, False, False).RetornaLogo(1), DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            TraduzRelatorio(report, DLLSessao)
            .Show()
        End With

        ' Runs after the report window opens and before the button and cursor are restored.
        MsgTestaSistemaRegistrado()

        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Places the form at 10,10 and translates its texts and tooltips.
    ''' </summary>
    Private Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, ToolTipContas, False, False)

        ' In this mode the product rows are hidden, and every control below them moves up by the
        ' same 61 pixels that the form loses in height, so no gap is left. Any control added below
        ' those rows needs the same shift.
        If UsaMiniAcesso Then
            lblPRODUTO.Visible = False
            cboPRODUTO.Visible = False
            lblTIPO_PRODUTO.Visible = False
            cboTIPO_PRODUTO.Visible = False

            chkSOMENTE_ATRASO.Location = New System.Drawing.Point(chkSOMENTE_ATRASO.Location.X, chkSOMENTE_ATRASO.Location.Y - 61)
            cboOPERADOR.Location = New System.Drawing.Point(cboOPERADOR.Location.X, cboOPERADOR.Location.Y - 61)
            txtDIAS_ATRASO.Location = New System.Drawing.Point(txtDIAS_ATRASO.Location.X, txtDIAS_ATRASO.Location.Y - 61)
            lblDIAS.Location = New System.Drawing.Point(lblDIAS.Location.X, lblDIAS.Location.Y - 61)
            lblORDENADO_POR.Location = New System.Drawing.Point(lblORDENADO_POR.Location.X, lblORDENADO_POR.Location.Y - 61)
            cboORDEM.Location = New System.Drawing.Point(cboORDEM.Location.X, cboORDEM.Location.Y - 61)
            chkDECRESCENTE.Location = New System.Drawing.Point(chkDECRESCENTE.Location.X, chkDECRESCENTE.Location.Y - 61)
            chkPessoasDesligadas.Location = New System.Drawing.Point(chkPessoasDesligadas.Location.X, chkPessoasDesligadas.Location.Y - 61)

            Me.Height -= 61
        End If
    End Sub

    ''' <summary>
    ''' Each of the five lookup combos is refilled the same way. The current text is kept, then ID,
    ''' DESCRICAO and a copy column c are loaded, and a row with id 0, a translated "all" label and
    ''' an empty c is added. The view is sorted by c so the empty value puts that row first. The
    ''' list is bound, then the earlier choice is restored by text, or index 0 is picked.
    ''' </summary>
    Private Sub Enche_combos()
        Dim cons As New Consultas(DLLSessao)
        Dim txt As String

        Dim dt As New DataTable

        Dim objUsuario As New Usuarios(DLLSessao)
        Dim restricao As String = objUsuario.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        ' The returned list is appended as an "in" clause, and an empty string leaves every
        ' classification available to the user.
        If restricao <> "" Then
            restricao = " where id in " & restricao
        End If

        txt = cboCLASSIF.Text
        dt = cons.RetornaTabela("SELECT ID, DESCRICAO, descricao as c FROM classificacoes" & restricao & " ORDER BY DESCRICAO", 0, False)
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Todas", False, False), "")
        dt.DefaultView.Sort = "c"
        cboCLASSIF.DataSource = dt
        cboCLASSIF.DisplayMember = "DESCRICAO"
        cboCLASSIF.ValueMember = "ID"
        ' On first load the text is empty, so index 0, the "all" row, is selected.
        If txt.Trim <> "" Then
            cboCLASSIF.SelectedIndex = cboCLASSIF.FindStringExact(txt)
        Else
            cboCLASSIF.SelectedIndex = 0
        End If

        txt = cboSERVICO.Text
        dt = cons.RetornaTabela("SELECT ID, DESCRICAO, descricao as c FROM servicos ORDER BY DESCRICAO", 0, False)
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Todos", False, False), "")
        dt.DefaultView.Sort = "c"
        cboSERVICO.DataSource = dt
        cboSERVICO.DisplayMember = "DESCRICAO"
        cboSERVICO.ValueMember = "ID"
        If txt.Trim <> "" Then
            cboSERVICO.SelectedIndex = cboSERVICO.FindStringExact(txt)
        Else
            cboSERVICO.SelectedIndex = 0
        End If

        txt = cboTIPO_SERVICO.Text
        dt = cons.RetornaTabela("SELECT ID, DESCRICAO, descricao as c FROM tipos_servicos ORDER BY DESCRICAO", 0, False)
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Todos", False, False), "")
        dt.DefaultView.Sort = "c"
        cboTIPO_SERVICO.DataSource = dt
        cboTIPO_SERVICO.DisplayMember = "DESCRICAO"
        cboTIPO_SERVICO.ValueMember = "ID"
        If txt.Trim <> "" Then
            cboTIPO_SERVICO.SelectedIndex = cboTIPO_SERVICO.FindStringExact(txt)
        Else
            cboTIPO_SERVICO.SelectedIndex = 0
        End If

        txt = cboPRODUTO.Text
        dt = cons.RetornaTabela("SELECT ID, DESCRICAO, descricao as c FROM produtos ORDER BY DESCRICAO", 0, False)
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Todos", False, False), "")
        dt.DefaultView.Sort = "c"
        cboPRODUTO.DataSource = dt
        cboPRODUTO.DisplayMember = "DESCRICAO"
        cboPRODUTO.ValueMember = "ID"
        If txt.Trim <> "" Then
            cboPRODUTO.SelectedIndex = cboPRODUTO.FindStringExact(txt)
        Else
            cboPRODUTO.SelectedIndex = 0
        End If

        txt = cboTIPO_PRODUTO.Text
        dt = cons.RetornaTabela("SELECT ID, DESCRICAO, descricao as c FROM produtos_tipos ORDER BY DESCRICAO", 0, False)
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Todos", False, False), "")
        dt.DefaultView.Sort = "c"
        cboTIPO_PRODUTO.DataSource = dt
        cboTIPO_PRODUTO.DisplayMember = "DESCRICAO"
        cboTIPO_PRODUTO.ValueMember = "ID"
        If txt.Trim <> "" Then
            cboTIPO_PRODUTO.SelectedIndex = cboTIPO_PRODUTO.FindStringExact(txt)
        Else
            cboTIPO_PRODUTO.SelectedIndex = 0
        End If

        ' The ids 0, 1 and 2 are sent as filtro.Ordenar. The label for id 1 uses the same
        ' configurable field name as the report title.
        dt = New DataTable
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("descricao", GetType(String))
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Nome", False, False))
        dt.Rows.Add(1, DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"))
        dt.Rows.Add(2, DLLSessao.TraduzPalavra("Valor em Atraso", False, False))
        cboORDEM.DataSource = dt
        cboORDEM.DisplayMember = "descricao"
        cboORDEM.ValueMember = "id"
        cboORDEM.SelectedIndex = 0

        ' These ids become the report operator through the enum cast in MontaRelatorio, and index
        ' 0 is the default that chkSOMENTE_ATRASO_CheckedChanged also restores.
        dt = New DataTable
        dt.Columns.Add("id", GetType(Integer))
        dt.Columns.Add("descricao", GetType(String))
        dt.Rows.Add(0, DLLSessao.TraduzPalavra("Maior que", False, False))
        dt.Rows.Add(1, DLLSessao.TraduzPalavra("Menor que", False, False))
        dt.Rows.Add(2, DLLSessao.TraduzPalavra("Igual a", False, False))
        cboOPERADOR.DataSource = dt
        cboOPERADOR.DisplayMember = "descricao"
        cboOPERADOR.ValueMember = "id"
        cboOPERADOR.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Layout and translation run before the combos are filled, and the fill reads each combo's
    ''' current text to keep the selection.
    ''' </summary>
    Private Sub frmACESSOEQUIP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        Ajusta_Tela()
        Enche_combos()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The search returns 0 when nothing is chosen. Tag and Text are set together, and only when
    ''' the id is found in pessoas, so the filter id and the displayed name stay in step.
    ''' </summary>
    Private Sub btnPROCURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim id As Integer
        Dim cons As New Consultas(DLLSessao)
        Dim dt As New DataTable

        id = AbrePessoasProcura(0, False)

        If id <> 0 Then

            dt = cons.RetornaTabela("SELECT nome FROM pessoas WHERE id = " & id, 0, False)
            If dt.Rows.Count > 0 Then
                Me.txtNOME.Tag = id
                Me.txtNOME.Text = dt.Rows(0).Item("nome").ToString
            End If

            dt.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Both are cleared because MontaRelatorio uses the Tag for the filter and the Text for the
    ''' subtitle.
    ''' </summary>
    Private Sub btnREMOVER_PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER_PESSOA.Click
        txtNOME.Text = ""
        txtNOME.Tag = Nothing
    End Sub

    ''' <summary>
    ''' The operator and days fields can be edited only while the box is ticked. Unticking resets
    ''' them, so the report neither filters by days nor mentions them in the subtitle.
    ''' </summary>
    Private Sub chkSOMENTE_ATRASO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSOMENTE_ATRASO.CheckedChanged
        cboOPERADOR.Enabled = chkSOMENTE_ATRASO.Checked
        txtDIAS_ATRASO.Enabled = chkSOMENTE_ATRASO.Checked

        If chkSOMENTE_ATRASO.Checked = False Then
            txtDIAS_ATRASO.Text = ""
            cboOPERADOR.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page for this report through the session object.
    ''' </summary>
    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("contasareceberematraso.html")
    End Sub

End Class
