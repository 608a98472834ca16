Imports Galnelia.Comum
Imports System.Text

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

    Private Sub AjustaTela()
        With DLLSessao
            ' The receipt step is applied only when the config value is non-empty; a non-numeric
            ' value makes CInt throw, and a number outside the control's Minimum..Maximum range
            ' makes the assignment throw.
            If .LerConfig("SALTORECIBO") <> "" Then
                nudSALTORECIBO.Value = CInt(.LerConfig("SALTORECIBO"))
            End If

            ArrumaPropagandaContasReceber()

            ' The labels assigned further down (identifier, filter names, fine/interest) are set
            ' after this pass over the screen.
            .TraduzTela(Me)

            'Posiciona o Form
            Me.Location = New Point(0, 0)
            ' Sized from the main window with fixed margins; a main window of 1024x768 gives
            ' 994x638.
            Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

            lblN_IDENTIFICADOR.Text = .RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

            ' Runs after the resize above, so the panels are positioned against the form's final
            ' size; the first panel is centred inside pnlPARCELAMENTO, the rest inside the form.
            CentralizaObjeto(pnlPARCELAMENTO_INCLUIR, pnlPARCELAMENTO)
            CentralizaObjeto(pnlIMPRIMIR, Me)
            CentralizaObjeto(pnlCONTA_GERACAO, Me)
            CentralizaObjeto(pnlIMPRIMIR_PARCELAMENTO, Me)

            'Personaliza as colunas do DataGrid de Parceladas
            dtPESSOAS.Columns.Add("id", GetType(System.Int32))
            ' cboNOME is bound to dtPESSOAS through the "id"/"nome" names in PreparaComboPessoas.
            ' DataTable.Columns.Add throws on a duplicate name, so AjustaTela can run only once
            ' per form instance.
            dtPESSOAS.Columns.Add("nome", GetType(System.String))
            ' These names must match the lookups on dgvPARCELAS just below.
            dtPARCELAS.Columns.Add("id", GetType(System.Int32))
            dtPARCELAS.Columns.Add("data", GetType(System.DateTime))
            dtPARCELAS.Columns.Add("valor", GetType(System.Double))

            With dgvPARCELAS
                ' Binding generates the grid columns from the table, so Columns.Item("id") and the
                ' others exist only after this assignment.
                .DataSource = dtPARCELAS
                .Columns.Item("id").Visible = False
                .Columns.Item("data").HeaderText = DLLSessao.TraduzPalavra("Data")
                .Columns.Item("data").Width = 90
                .Columns.Item("valor").HeaderText = DLLSessao.TraduzPalavra("Valor")
                .Columns.Item("valor").Width = 110
                ' Two fixed decimals with no group separator: 1234.5 shows as 1234.50.
                .Columns.Item("valor").DefaultCellStyle.Format = "0.00"
            End With

            'Personaliza as colunas do DataGrid de Pagamentos
            dtPAGAMENTOS.Columns.Add("id", GetType(System.Int32))
            dtPAGAMENTOS.Columns.Add("data", GetType(System.DateTime))
            dtPAGAMENTOS.Columns.Add("valor", GetType(System.Double))
            ' Byte, matching the Byte ids 0..5 that EncheCombos gives cboTIPO_PAGTO, so a value
            ' read from the combo fits this column directly.
            dtPAGAMENTOS.Columns.Add("tipo", GetType(System.Byte))
            dtPAGAMENTOS.Columns.Add("conta_corrente_id", GetType(System.Int32))
            dtPAGAMENTOS.Columns.Add("alteracao_usu_id", GetType(System.Int32))
            dtPAGAMENTOS.Columns.Add("alteracao_data", GetType(System.DateTime))
            ' Each payment row can carry its cheque structure; the grid hides this column.
            dtPAGAMENTOS.Columns.Add("cheque", GetType(Galnelia.Comum.Cheques.stuCHEQUE))

            With dgvPAGAMENTOS
                ' FormataColunasGridPagamentos looks columns up by name, so it has to come after
                ' the DataSource is set.
                .DataSource = dtPAGAMENTOS

                'Formata as colunas
                FormataColunasGridPagamentos()
            End With

            'Filtros
            lblFILTRO1.Text = .LerConfig("Nome_Filtro1")
            ' An empty name hides only the combo; the label stays with empty text. EncheCombos
            ' keys off the label text, while btnLIMPAR and btnOK key off the combo's visibility.
            If String.IsNullOrEmpty(lblFILTRO1.Text) Then
                cboFILTRO1.Visible = False
            End If

            lblFILTRO2.Text = .LerConfig("Nome_Filtro2")
            If String.IsNullOrEmpty(lblFILTRO2.Text) Then
                cboFILTRO2.Visible = False
            End If

            lblFILTRO3.Text = .LerConfig("Nome_Filtro3")
            If String.IsNullOrEmpty(lblFILTRO3.Text) Then
                cboFILTRO3.Visible = False
            End If

            lblFILTRO4.Text = .LerConfig("Nome_Filtro4")
            If String.IsNullOrEmpty(lblFILTRO4.Text) Then
                cboFILTRO4.Visible = False
            End If

            lblFILTRO5.Text = .LerConfig("Nome_Filtro5")
            If String.IsNullOrEmpty(lblFILTRO5.Text) Then
                cboFILTRO5.Visible = False
            End If

            ' The panel height follows the highest configured filter, stepping per pair: filter 5
            ' set gives 429 whatever else is set; 3 or 4 gives 374; only 1 or 2 gives 328; none
            ' gives 282.
            If lblFILTRO5.Text <> "" Then
                pnlFILTROS.Height = 429
            ElseIf lblFILTRO4.Text <> "" Or lblFILTRO3.Text <> "" Then
                pnlFILTROS.Height = 374
            ElseIf lblFILTRO2.Text <> "" Or lblFILTRO1.Text <> "" Then
                pnlFILTROS.Height = 328
            Else
                pnlFILTROS.Height = 282
            End If

            'Carrega a ultima seleção da combo VIAS
            Dim UltimaImpressao As String = .LerConfig(ULTIMA_IMPRESSAO_VIAS)
            ' SelectedIndex is passed ByRef, so VB copies the parsed result back into the property
            ' even when parsing fails (TryParse then writes 0); a number beyond the item count
            ' throws.
            Integer.TryParse(UltimaImpressao, cboVIAS.SelectedIndex)

            'Regras de Acesso
            If Not .DadosUsuario.Administrador Then
                If Not .DadosUsuario.PermiteIncluirContas Then
                    lnkINCLUIR.Visible = False
                    lnkINC_PARCELA.Visible = False
                End If

                If Not .DadosUsuario.PermiteExcluirContas Then
                    lnkEXCLUIR.Visible = False
                End If

                If Not .DadosUsuario.PermiteIncluirPagtos Then
                    btnINCLUIR.Visible = False
                End If

                If Not .DadosUsuario.PermiteExcluirPagtos Then
                    btnREMOVER.Visible = False
                End If
            End If

            Dim Usuarios As New Usuarios(DLLSessao)

            ' OrElse skips the second lookup when the first menu is already restricted; either one
            ' hides the registry link.
            If Usuarios.VerificaMenuRestrito(.DadosUsuario.ID, "mnu2PESSOA") OrElse Usuarios.VerificaMenuRestrito(.DadosUsuario.ID, "mnu1CADASTRO") Then
                lnkCONSULTA_CADASTRO.Visible = False
            End If

            ' Both combos are placed at the same spot on the screen.
            cboPRODUTO.Location = cboSERVICO.Location

            Try
                Dim s As String = My.Settings.UltimoPeriodoContasReceber
                ' The setting holds start and end joined by ";". Start is written before end, so a
                ' value without ";" sets only the start field before the index error, and a null
                ' setting fails on Split; the empty Catch swallows both and leaves the rest as is.
                Dim datas As String() = s.Split({";"c})

                mskDATA_INI.Text = datas(0)
                mskDATA_FIM.Text = datas(1)
            Catch ex As Exception
            End Try

            'Deixo uma label "personaliza" para o campo multa_juros, pois seguindo a regra do sistema, todas as palavras
            'Precisam estar traduzidas antes de passarem pela função traduz, onde são substituidas pela versão traduzida. 
            lblMULTA_JUROS.Text = .TraduzPalavra("Multa") & "/" & .TraduzPalavra("Juros")

        End With
    End Sub

    ''' <summary>
    ''' Only date and amount stay visible; every name lookup throws if the grid is bound to a table
    ''' without that column.
    ''' </summary>
    Private Sub FormataColunasGridPagamentos()
        With dgvPAGAMENTOS
            .Columns.Item("data").HeaderText = DLLSessao.TraduzPalavra("Data")
            .Columns.Item("data").Width = 90
            .Columns.Item("valor").HeaderText = DLLSessao.TraduzPalavra("Valor")
            .Columns.Item("valor").Width = 110
            .Columns.Item("valor").DefaultCellStyle.Format = "0.00"

            .Columns.Item("tipo").Visible = False
            .Columns.Item("conta_corrente_id").Visible = False
            .Columns.Item("alteracao_usu_id").Visible = False
            .Columns.Item("alteracao_data").Visible = False
            .Columns.Item("id").Visible = False
            .Columns.Item("cheque").Visible = False

        End With
    End Sub

    Private Sub FormataColunasGrade()
        With dgvGRADE
            ' An unbound grid has no generated columns, so the id columns are hidden only once
            ' data is bound.
            If .DataSource IsNot Nothing Then
                .Columns("produto_id").Visible = False
                .Columns("servico_id").Visible = False
            End If
        End With
    End Sub

    Private Sub EncheCombos()
        Dim Consultas As New Consultas(DLLSessao)
        Dim dTabela As DataTable
        Dim dLinha As DataRow
        Dim strSQL As String
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        Dim strWHERE As String
        Dim Sql As New StringBuilder

        'popula o combo empresa.
        strWHERE = usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If strWHERE <> "" Then
            ' The restriction string is appended right after "in", so it must already be a
            ' parenthesised id list; an empty string means the user sees all companies.
            strWHERE = " where id in " & strWHERE
        End If

        dTabela = Consultas.RetornaTabela("select id, nome from empresas" & strWHERE & " order by nome")

        ' The id 0 row at index 0 is what btnLIMPAR and btnOK fall back to, so it stands for "all
        ' companies".
        dLinha = dTabela.NewRow
        dLinha("id") = 0
        dLinha("nome") = DLLSessao.TraduzPalavra("Todos")

        dTabela.Rows.InsertAt(dLinha, 0)

        With cboEMPRESA
            .DataSource = dTabela
            .DisplayMember = "nome"
            .ValueMember = "id"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
        'Combo FILTROS CLASSIF
        strWHERE = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If strWHERE <> "" Then
            strWHERE = " where id in " & strWHERE
        End If

        dTabela = Consultas.RetornaTabela("select id, descricao from classificacoes" & strWHERE & " order by descricao")

        dLinha = dTabela.NewRow
        dLinha("id") = 0
        dLinha("descricao") = DLLSessao.TraduzPalavra("Todos")

        dTabela.Rows.InsertAt(dLinha, 0)

        With cboCLASSIF
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With

        dTabela = Consultas.RetornaTabela("select id, descricao from tipos_servicos order by descricao")

        With lstSERVICOS
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        dTabela = Consultas.RetornaTabela("select id, descricao from produtos_tipos order by descricao")

        With lstPRODUTOS
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        With cboSTATUS_CONTA
            .DataSource = New String() {DLLSessao.TraduzPalavra("Todos"),
                                        DLLSessao.TraduzPalavra("A Vencer"),
                                        DLLSessao.TraduzPalavra("Em Atraso"),
                                        DLLSessao.TraduzPalavra("Quitado")}
            .SelectedIndex = 0
        End With

        ' An unnamed filter leaves its combo hidden and unbound, which is why btnLIMPAR and btnOK
        ' touch a filter combo only when it is visible.
        If Not String.IsNullOrEmpty(lblFILTRO1.Text) Then
            strSQL = "select id, descricao from filtro1"
            dTabela = Consultas.RetornaTabela(strSQL & " order by descricao")
            dLinha = dTabela.NewRow
            dLinha("id") = 0
            dLinha("descricao") = DLLSessao.TraduzPalavra("Todos")
            dTabela.Rows.InsertAt(dLinha, 0)
            With cboFILTRO1
                .DataSource = dTabela
                .DisplayMember = "descricao"
                .ValueMember = "id"
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
        End If

        If Not String.IsNullOrEmpty(lblFILTRO2.Text) Then
            strSQL = "select id, descricao from filtro2"
            dTabela = Consultas.RetornaTabela(strSQL & " order by descricao")
            dLinha = dTabela.NewRow
            dLinha("id") = 0
            dLinha("descricao") = DLLSessao.TraduzPalavra("Todos")
            dTabela.Rows.InsertAt(dLinha, 0)
            With cboFILTRO2
                .DataSource = dTabela
                .DisplayMember = "descricao"
                .ValueMember = "id"
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
        End If

        If Not String.IsNullOrEmpty(lblFILTRO3.Text) Then
            strSQL = "select id, descricao from filtro3"
            dTabela = Consultas.RetornaTabela(strSQL & " order by descricao")
            dLinha = dTabela.NewRow
            dLinha("id") = 0
            dLinha("descricao") = DLLSessao.TraduzPalavra("Todos")
            dTabela.Rows.InsertAt(dLinha, 0)
            With cboFILTRO3
                .DataSource = dTabela
                .DisplayMember = "descricao"
                .ValueMember = "id"
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
        End If

        If Not String.IsNullOrEmpty(lblFILTRO4.Text) Then
            strSQL = "select id, descricao from filtro4"
            dTabela = Consultas.RetornaTabela(strSQL & " order by descricao")
            dLinha = dTabela.NewRow
            dLinha("id") = 0
            dLinha("descricao") = DLLSessao.TraduzPalavra("Todos")
            dTabela.Rows.InsertAt(dLinha, 0)
            With cboFILTRO4
                .DataSource = dTabela
                .DisplayMember = "descricao"
                .ValueMember = "id"
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
        End If

        If Not String.IsNullOrEmpty(lblFILTRO5.Text) Then
            strSQL = "select id, descricao from filtro5"
            dTabela = Consultas.RetornaTabela(strSQL & " order by descricao")
            dLinha = dTabela.NewRow
            dLinha("id") = 0
            dLinha("descricao") = DLLSessao.TraduzPalavra("Todos")
            dTabela.Rows.InsertAt(dLinha, 0)
            With cboFILTRO5
                .DataSource = dTabela
                .DisplayMember = "descricao"
                .ValueMember = "id"
                If .Items.Count > 0 Then .SelectedIndex = 0
            End With
        End If

        'combo servicos.

        dTabela = Consultas.RetornaTabela("select id, descricao, valor from servicos order by descricao")

        ' The query also returns the service price, which stays on the bound row even though only
        ' descricao is shown.
        With cboSERVICO
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        With cboPARCELA_SERVICO_PRODUTO
            ' Two combos bound to the same DataTable in one BindingContext share a CurrencyManager
            ' and move together; the copy keeps their selections independent.
            .DataSource = dTabela.Copy
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        'combo produtos.
        dTabela = Consultas.RetornaTabela("select id, descricao, valor_venda from produtos order by descricao")
        With cboPRODUTO
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        'combo contas-corrente.
        Sql.Append("select cc.id, cc.descricao from contas_correntes cc ")
        Sql.Append(" order by cc.descricao")
        dTabela = Consultas.RetornaTabela(Sql.ToString)
        With cboCONTA_CORRENTE
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
            ' A user tied to a current account cannot change the combo; nothing here selects that
            ' account.
            If DLLSessao.DadosUsuario.ContaCorrente <> 0 Then .Enabled = False
        End With

        'Combo conta-corrente de geração
        With cboCONTA_GERACAO
            ' A copy again, so choosing the generating account does not move cboCONTA_CORRENTE.
            .DataSource = dTabela.Copy
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        dTabela = New DataTable
        ' Payment types as Byte ids 0..5, so SelectedValue is a Byte like dtPAGAMENTOS.tipo.
        dTabela.Columns.Add("id", GetType(System.Byte))
        dTabela.Columns.Add("descricao", GetType(System.String))
        dTabela.Rows.Add(New Object() {CByte(0), DLLSessao.TraduzPalavra("Dinheiro")})
        dTabela.Rows.Add(New Object() {CByte(1), DLLSessao.TraduzPalavra("Cheque")})
        dTabela.Rows.Add(New Object() {CByte(2), DLLSessao.TraduzPalavra("Cartão de Crédito")})
        dTabela.Rows.Add(New Object() {CByte(3), DLLSessao.TraduzPalavra("Cartão de Débito")})
        dTabela.Rows.Add(New Object() {CByte(4), DLLSessao.TraduzPalavra("Tranferência Bancária")})
        dTabela.Rows.Add(New Object() {CByte(5), DLLSessao.TraduzPalavra("Outro")})

        With cboTIPO_PAGTO
            .DataSource = dTabela
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        ' Binds cboNOME to dtPESSOAS, which needs the columns AjustaTela added.
        PreparaComboPessoas()

        'Ajusta os itens dos combos de Tipo de impressão
        With cboTIPO_IMPRESSAO
            ' Clearing first keeps a repeat call from doubling the items; index 0 is Matricial, 1
            ' is Convencional.
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Matricial"))
            .Items.Add(DLLSessao.TraduzPalavra("Convencional"))
            cboTIPO_IMPRESSAO.SelectedIndex = 0
        End With

        'Ajusta os itens do tipo de impressão do parcelamento 
        With cboTIPO_IMPRESSAO_PARCELAMENTO
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Matricial"))
            .Items.Add(DLLSessao.TraduzPalavra("Convencional"))
            cboTIPO_IMPRESSAO_PARCELAMENTO.SelectedIndex = 0
        End With

        With cboJUROS_TIPO
            .Items.Clear()
            ' Index 0 is compound interest, 1 is simple.
            .Items.Add(DLLSessao.TraduzPalavra("Composto"))
            .Items.Add(DLLSessao.TraduzPalavra("Simples"))
            .SelectedIndex = 0
        End With

        With cboTIPO_CONTA
            .Items.Clear()
            ' Index 0 is a service account, 1 a product account; the installment combo below uses
            ' the same order.
            .Items.Add(DLLSessao.TraduzPalavra("Serviço"))
            .Items.Add(DLLSessao.TraduzPalavra("Produto"))
            .SelectedIndex = 0
        End With
        With cboTIPO_PARCELAMENTO
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Serviço"))
            .Items.Add(DLLSessao.TraduzPalavra("Produto"))
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Binds by column name only, so the combo shows whatever rows are in dtPESSOAS when it is
    ''' drawn.
    ''' </summary>
    Private Sub PreparaComboPessoas()
        With cboNOME
            .DataSource = dtPESSOAS
            .DisplayMember = "nome"
            .ValueMember = "id"
        End With
    End Sub

    Private Sub btnFILTRAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFILTRAR.Click
        ' Brought to front before showing so the panel is drawn over the controls beneath it.
        pnlFILTROS.BringToFront()
        pnlFILTROS.Visible = True
        cboEMPRESA.Focus()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        pnlFILTROS.Visible = False
    End Sub

    Private Sub btnMARCAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMARCAR.Click
        Dim wCONT As Integer

        ' Acts on the services list only; product types are left as they are.
        For wCONT = 0 To lstSERVICOS.Items.Count - 1
            lstSERVICOS.SetItemChecked(wCONT, True)
        Next
    End Sub

    Private Sub btnDESMARCAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDESMARCAR.Click
        Dim wCONT As Integer

        For wCONT = 0 To lstSERVICOS.Items.Count - 1
            lstSERVICOS.SetItemChecked(wCONT, False)
        Next
    End Sub

    Private Sub btnLIMPAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLIMPAR.Click
        cboEMPRESA.SelectedIndex = 0
        cboCLASSIF.SelectedIndex = 0

        btnDESMARCAR_Click(sender, e)

        cboSTATUS_CONTA.SelectedIndex = 0

        If cboFILTRO1.Visible Then cboFILTRO1.SelectedIndex = 0
        If cboFILTRO2.Visible Then cboFILTRO2.SelectedIndex = 0
        If cboFILTRO3.Visible Then cboFILTRO3.SelectedIndex = 0
        If cboFILTRO4.Visible Then cboFILTRO4.SelectedIndex = 0
        If cboFILTRO5.Visible Then cboFILTRO5.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Indice As Integer

        With cboEMPRESA
            Indice = .FindStringExact(.Text)
            If Indice = -1 Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = Indice
            End If
        End With

        With cboCLASSIF
            Indice = .FindStringExact(.Text)
            If Indice = -1 Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = Indice
            End If
        End With

        With cboFILTRO1
            If .Visible Then
                Indice = .FindStringExact(.Text)
                If Indice = -1 Then
                    .SelectedIndex = 0
                Else
                    .SelectedIndex = Indice
                End If
            End If
        End With

        With cboFILTRO2
            If .Visible Then
                Indice = .FindStringExact(.Text)
                If Indice = -1 Then
                    .SelectedIndex = 0
                Else
                    .SelectedIndex = Indice
                End If
            End If
        End With

        With cboFILTRO3
            If .Visible Then
                Indice = .FindStringExact(.Text)
                If Indice = -1 Then
                    .SelectedIndex = 0
                Else
                    .SelectedIndex = Indice
                End If
            End If
        End With

        With cboFILTRO4
            If .Visible Then
                Indice = .FindStringExact(.Text)
                If Indice = -1 Then
                    .SelectedIndex = 0
                Else
                    .SelectedIndex = Indice
                End If
            End If
        End With

        With cboFILTRO5
            If .Visible Then
                Indice = .FindStringExact(.Text)
                If Indice = -1 Then
                    .SelectedIndex = 0
                Else
                    .SelectedIndex = Indice
                End If
            End If
        End With

        ' People are listed before the data is reloaded with the confirmed selections; the panel
        ' closes only after both finish.
        ListaPessoas()
        CarregaDados(True)
        pnlFILTROS.Visible = False
    End Sub

End Class
