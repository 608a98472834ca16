' Runs a four-step wizard that applies one bulk change (currently only a service price
' readjustment) to records narrowed by filters. The Load handler fills every combo and list, and
' m_tela tracks the step: btnPROXIMO and btnANTERIOR move it and MudarPasso shows the matching
' panel. On the last step the screen controls are gathered into an AlteracoesMassa.Filtros object.
' The chosen action then runs on a worker thread while the form polls until it finishes.
' Classification and service filters can come from either a single-choice combo or a checked list,
' and the two are kept mutually exclusive.
Imports Galnelia.Comum

Public Class frmALTERACOES_MASSA

    ''' <summary>
    ''' Step order matters: btnPROXIMO and btnANTERIOR add or subtract 1 from m_tela, so the values
    ''' must stay contiguous from Acao (0) to Finalizar (3).
    ''' </summary>
    Private Enum TTela As Integer
        Acao
        Filtros
        Alteracoes
        Finalizar
    End Enum

    ''' <summary>
    ''' Starts at Acao (0), the default enum value; MudarPasso keeps it in range by disabling
    ''' btnANTERIOR on Acao and btnPROXIMO on Finalizar.
    ''' </summary>
    Private m_tela As TTela

    ''' <summary>
    ''' All four step panels share one location so they stack, and MudarPasso shows only one by
    ''' toggling visibility; the lists start disabled until their activation check boxes are ticked.
    ''' </summary>
    Private Sub AjustarTela()
        Me.Size = New Size(700, 480)
        Dim pnl_posicao As New Point(12, 55)
        pnlPASSO_1.Location = pnl_posicao
        pnlPASSO_2.Location = pnl_posicao
        pnlPASSO_3.Location = pnl_posicao
        pnlPASSO_4.Location = pnl_posicao
        CentralizaObjeto(pnlCLASSIFICACAO, Me)
        CentralizaObjeto(pnlSERVICO, Me)
        CentralizaObjeto(pnlPROCESSANDO, Me)
        lstCLASSIFICACOES.Enabled = False
        lstSERVICOS.Enabled = False
    End Sub

    Private Sub AjustarTraducao()
        DLLSessao.TraduzTela(Me)
        lblFILTROS_SELECIONADOS.Text = DLLSessao.TraduzPalavra("Filtros selecionados") & ": "
        lblALTERACOES.Text = DLLSessao.TraduzPalavra("Alterações") & ": "
    End Sub

    ''' <summary>
    ''' ValueMember is set before DataSource, so the SelectedIndexChanged that fires on binding
    ''' already sees an enum in SelectedValue, which CarregarTextoExplicativoAcao casts directly.
    ''' </summary>
    Private Sub CarregarTiposAcoes()
        Dim table As New DataTable
        table.Columns.Add("id", GetType(AlteracoesMassa.TAcoes))
        table.Columns.Add("descricao", GetType(String))
        table.Rows.Add(AlteracoesMassa.TAcoes.ReajusteValoresServicos, DLLSessao.TraduzPalavra("Reajustar valores de serviços", False, False))

        cboACAO.ValueMember = "id"
        cboACAO.DisplayMember = "descricao"
        cboACAO.DataSource = table
    End Sub

    ''' <summary>
    ''' Fills both the checked list (multiple classifications) and the combo (one classification or
    ''' "Todas"), limited to what the current user is allowed to see.
    ''' </summary>
    Private Sub CarregarClassificacoes()
        Dim consultas As New Galnelia.Comum.Consultas(DLLSessao)
        Dim usuarios As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim restricoesClassificacao = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)

        ' An empty restriction string leaves {0} blank and returns every classification; otherwise
        ' the string must be something that can follow IN in the WHERE clause.
        If restricoesClassificacao <> "" Then
            restricoesClassificacao = "WHERE id IN " & restricoesClassificacao
        End If

        Dim sql As String
        sql = String.Format("SELECT id, descricao " &
                            "FROM classificacoes " &
                            "{0} " &
                            "ORDER BY descricao", restricoesClassificacao)
        Dim table = consultas.RetornaTabela(sql)

        lstCLASSIFICACOES.DataSource = table
        lstCLASSIFICACOES.DisplayMember = "descricao"
        lstCLASSIFICACOES.ValueMember = "id"

        ' The combo gets its own copy so the id 0 "Todas" row appears only in the combo, not in
        ' the checked list, and the two controls get separate bindings.
        Dim table_classif = table.Copy
        Dim row_classif = table_classif.NewRow
        row_classif("id") = 0
        row_classif("descricao") = DLLSessao.TraduzPalavra("Todas")
        table_classif.Rows.InsertAt(row_classif, 0)

        cboCLASSIFICACO.DisplayMember = "descricao"
        cboCLASSIFICACO.ValueMember = "id"
        cboCLASSIFICACO.DataSource = table_classif
    End Sub

    Private Sub CarregarServicos()
        Dim consultas As New Galnelia.Comum.Consultas(DLLSessao)

        Dim sql As String = "SELECT id, descricao " &
                            "FROM servicos " &
                            "ORDER BY descricao"

        Dim table = consultas.RetornaTabela(sql)

        lstSERVICOS.DataSource = table
        lstSERVICOS.DisplayMember = "descricao"
        lstSERVICOS.ValueMember = "id"

        Dim table_servicos = table.Copy
        Dim row_servicos = table_servicos.NewRow
        row_servicos("id") = 0
        row_servicos("descricao") = DLLSessao.TraduzPalavra("Todos")
        table_servicos.Rows.InsertAt(row_servicos, 0)

        cboSERVICO.DisplayMember = "descricao"
        cboSERVICO.ValueMember = "id"
        cboSERVICO.DataSource = table_servicos
    End Sub

    Private Sub CarregarTiposServicos()
        Dim consultas As New Galnelia.Comum.Consultas(DLLSessao)

        Dim sql As String = "SELECT id, descricao " &
                            "FROM tipos_servicos " &
                            "ORDER BY descricao"

        Dim table = consultas.RetornaTabela(sql)

        Dim row = table.NewRow
        row("id") = 0
        row("descricao") = DLLSessao.TraduzPalavra("Todos")
        table.Rows.InsertAt(row, 0)

        cboTIPO_SERVICO.DisplayMember = "descricao"
        cboTIPO_SERVICO.ValueMember = "id"
        cboTIPO_SERVICO.DataSource = table
    End Sub

    Private Sub CarregarTextoExplicativoAcao()
        ' Alterar texto explicativo de acordo com o item selecionado

        Dim acao As AlteracoesMassa.TAcoes = DirectCast(cboACAO.SelectedValue, AlteracoesMassa.TAcoes)

        Select Case acao
            Case AlteracoesMassa.TAcoes.ReajusteValoresServicos
                lblTEXTO_EXPLICATIVO_ACAO.Text = DLLSessao.TraduzPalavra("Ajusta o preço dos serviços, inclusive aqueles com ""valor especial"", por modo percentual ou valor.", False, False)
        End Select
    End Sub

    ''' <summary>
    ''' The examples use a comma decimal separator, matching the format AcertarSeparador is applied
    ''' for in Valor mode.
    ''' </summary>
    Private Sub CarregarTextoExplicativoAlteracoes()
        Dim text_builder As New System.Text.StringBuilder
        text_builder.AppendLine(DLLSessao.TraduzPalavra("Para efetuar um ajuste, informe um valor positivo ou negativo.", False, False))
        text_builder.Append(DLLSessao.TraduzPalavra("Exemplo", False, False)).Append(": 10,00 ").Append(DLLSessao.TraduzPalavra("ou", False, False)).Append(" -10,00")

        lblTEXTO_EXPLICATIVO_ALTERACOES.Text = text_builder.ToString
    End Sub

    Private Sub CarregarResumoAlteracao()
        Dim builder_filtros As New System.Text.StringBuilder
        Dim builder_alteracoes As New System.Text.StringBuilder

        ' FILTROS

        ' Nome

        If Not String.IsNullOrEmpty(txtNOME.Text) Then
            builder_filtros.Append(DLLSessao.TraduzPalavra("Nome", False, False)).Append(": ")
            builder_filtros.AppendLine(txtNOME.Text)
        End If

        ' Classificação

        If cboCLASSIFICACO.SelectedIndex <> 0 Then
            builder_filtros.Append(DLLSessao.TraduzPalavra("Classificação", False, False)).Append(": ")
            If cboCLASSIFICACO.SelectedIndex > 0 Then
                builder_filtros.AppendLine(cboCLASSIFICACO.Text)
            Else
                builder_filtros.AppendLine(DLLSessao.TraduzPalavra("Diversas", False, False))
            End If
        End If

        ' Serviço

        If cboSERVICO.SelectedIndex <> 0 Then
            builder_filtros.Append(DLLSessao.TraduzPalavra("Serviço", False, False)).Append(": ")
            If cboSERVICO.SelectedIndex > 0 Then
                builder_filtros.AppendLine(cboSERVICO.Text)
            Else
                builder_filtros.AppendLine(DLLSessao.TraduzPalavra("Diversos", False, False))
            End If
        End If

        ' Tipo de Serviço

        If cboTIPO_SERVICO.SelectedIndex > 0 Then
            builder_filtros.Append(DLLSessao.TraduzPalavra("Tipo de Serviço", False, False)).Append(": ")
            builder_filtros.AppendLine(cboTIPO_SERVICO.Text)
        End If

        ' ALTERAÇÕES

        builder_alteracoes.Append(DLLSessao.TraduzPalavra("Modo", False, False)).Append(": ")
        ' Mode and value are always listed, since the Alteracoes step cannot be passed without a
        ' value.
        builder_alteracoes.AppendLine(cboMODO.Text)
        builder_alteracoes.Append(DLLSessao.TraduzPalavra("Valor", False, False)).Append(": ")
        builder_alteracoes.Append(txtVALOR.Text)

        lblRESUMO_FILTROS.Text = builder_filtros.ToString
        lblRESUMO_ALTERACOES.Text = builder_alteracoes.ToString
        lblOPCAO_SELECIONADA.Text = DLLSessao.TraduzPalavra("Opção selecionada", False, False) & ": " & cboACAO.Text
    End Sub

    Private Sub CarregarModos()
        Dim table As New DataTable
        table.Columns.Add("id", GetType(AlteracoesMassa.TModos))
        table.Columns.Add("descricao", GetType(String))
        table.Rows.Add(AlteracoesMassa.TModos.Percentual, DLLSessao.TraduzPalavra("Percentual", False, False))
        table.Rows.Add(AlteracoesMassa.TModos.Valor, DLLSessao.TraduzPalavra("Alterar valor", False, False))

        cboMODO.DisplayMember = "descricao"
        cboMODO.ValueMember = "id"
        cboMODO.DataSource = table
    End Sub

    ''' <summary>
    ''' Each branch hides only the panels next to it, which is enough because steps change one at a
    ''' time; Finalizar first normalizes the value text so the summary shows what will be sent.
    ''' </summary>
    Private Sub MudarPasso()
        If m_tela = TTela.Acao Then
            pnlPASSO_1.Visible = True
            pnlPASSO_2.Visible = False
            btnANTERIOR.Enabled = False
        ElseIf m_tela = TTela.Filtros Then
            pnlPASSO_2.Visible = True
            btnANTERIOR.Enabled = True
            pnlPASSO_1.Visible = False
            pnlPASSO_3.Visible = False
        ElseIf m_tela = TTela.Alteracoes Then
            pnlPASSO_3.Visible = True
            btnPROXIMO.Enabled = True
            pnlPASSO_2.Visible = False
            pnlPASSO_4.Visible = False
            txtVALOR.Focus()
        ElseIf m_tela = TTela.Finalizar Then
            pnlPASSO_4.Visible = True
            pnlPASSO_3.Visible = False
            btnPROXIMO.Enabled = False
            AjustarSeparadorCampoValor()
            CarregarResumoAlteracao()
        End If
    End Sub

    ''' <summary>
    ''' Rejects the value when nothing is left of it after Somente_Numeros and TiraZerosEsquerda;
    ''' btnPROXIMO calls this only when leaving the Alteracoes step.
    ''' </summary>
    Private Function ConsistirValores() As Boolean
        If String.IsNullOrEmpty(TiraZerosEsquerda(Somente_Numeros(txtVALOR.Text))) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo corretamente", False, False), MsgBoxStyle.Exclamation)
            txtVALOR.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Used by the mark/unmark buttons to set every item of the given list to the same checked
    ''' state.
    ''' </summary>
    Private Sub MarcarDesmarcarFiltro(checked As Boolean, controle As CheckedListBox)
        If controle.Items.Count > 0 Then controle.SetItemChecked(0, True)
        For i = 0 To controle.Items.Count - 1
            controle.SetItemChecked(i, checked)
        Next
    End Sub

    ''' <summary>
    ''' Turns the screen state into the filter object passed to the worker thread. It reads
    ''' controls, so it is called on the UI thread before that thread starts.
    ''' </summary>
    Private Function CarregarFiltros() As AlteracoesMassa.Filtros
        Dim filtros As New AlteracoesMassa.Filtros

        ' Tag holds the person id set by btnPROCURAR; btnREMOVER_PESSOA clears it to Nothing,
        ' which leaves PessoaId unset.
        If txtNOME.Tag IsNot Nothing Then
            filtros.PessoaId = txtNOME.Tag
        End If

        ' Checked items are the DataRowView rows of the bound table, so the id is read from the
        ' row; unchecked activation ignores whatever was ticked earlier.
        If chkATIVAR_CLASSIFICACAO.Checked Then
            For i = 0 To lstCLASSIFICACOES.CheckedItems.Count - 1
                filtros.ListaClassificacaoId.Add(CType(lstCLASSIFICACOES.CheckedItems(i), DataRowView)("id"))
            Next
        End If

        ' When list mode is on the combo index is -1, so this adds nothing; index 0 is the "Todas"
        ' row and means no classification filter.
        If cboCLASSIFICACO.SelectedIndex > 0 Then
            filtros.ListaClassificacaoId.Add(cboCLASSIFICACO.SelectedValue)
        End If

        If chkATIVAR_SERVICO.Checked Then
            For i = 0 To lstSERVICOS.CheckedItems.Count - 1
                filtros.ListaServicoId.Add(CType(lstSERVICOS.CheckedItems(i), DataRowView)("id"))
            Next
        End If

        If cboSERVICO.SelectedIndex > 0 Then
            filtros.ListaServicoId.Add(cboSERVICO.SelectedValue)
        End If

        If cboTIPO_SERVICO.SelectedIndex > 0 Then
            filtros.TipoServicoId = cboTIPO_SERVICO.SelectedValue
        End If

        ' Valor is passed as the text already normalized by AjustarSeparadorCampoValor on lost
        ' focus and on entering Finalizar.
        filtros.Modo = DirectCast(cboMODO.SelectedValue, AlteracoesMassa.TModos)
        filtros.Valor = txtVALOR.Text

        Return filtros
    End Function

    ''' <summary>
    ''' Runs on the worker thread started by btnINICIAR_Click, so it works only with the passed
    ''' arguments and touches no controls.
    ''' </summary>
    Private Sub Iniciar(filtros As AlteracoesMassa.Filtros, acao As AlteracoesMassa.TAcoes)
        Dim alteracoes As New AlteracoesMassa(DLLSessao)
        Select Case acao
            Case AlteracoesMassa.TAcoes.ReajusteValoresServicos
                alteracoes.ReajustarValoresServicos(filtros)
        End Select
    End Sub

    ''' <summary>
    ''' Example: in Percentual mode "5" stays "5" through Double.ToString; text that does not parse
    ''' under the current culture leaves valor at 0, so it becomes "0".
    ''' </summary>
    Private Sub AjustarSeparadorCampoValor()
        ' ajustar o separador conforme o modo de entrada do valor
        Dim valor As Double
        Double.TryParse(txtVALOR.Text, valor)
        Select Case DirectCast(cboMODO.SelectedValue, AlteracoesMassa.TModos)
            Case AlteracoesMassa.TModos.Percentual
                txtVALOR.Text = valor.ToString
            Case AlteracoesMassa.TModos.Valor
                txtVALOR.Text = AcertarSeparador(valor)
        End Select
    End Sub

    ''' <summary>
    ''' Loading order matters for the combos: binding the action and mode combos fires their
    ''' SelectedIndexChanged handlers, which fill the explanatory text and the mode label.
    ''' </summary>
    Private Sub frmALTERACOES_MASSA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        AjustarTraducao()
        CarregarTiposAcoes()
        CarregarClassificacoes()
        CarregarServicos()
        CarregarTiposServicos()
        CarregarModos()
        CarregarTextoExplicativoAlteracoes()
    End Sub

    Private Sub cboACAO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboACAO.SelectedIndexChanged
        CarregarTextoExplicativoAcao()
    End Sub

    Private Sub lnkCLASSIFICACAO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCLASSIFICACAO.LinkClicked
        pnlCLASSIFICACAO.Visible = True
        pnlCLASSIFICACAO.BringToFront()
    End Sub

    Private Sub btnMARCAR_CLASSIFICACAO_Click(sender As Object, e As EventArgs) Handles btnMARCAR_CLASSIFICACAO.Click
        MarcarDesmarcarFiltro(True, lstCLASSIFICACOES)
    End Sub

    Private Sub btnDESMARCAR_CLASSIFICACAO_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_CLASSIFICACAO.Click
        MarcarDesmarcarFiltro(False, lstCLASSIFICACOES)
    End Sub

    Private Sub btnMARCAR_SERVICO_Click(sender As Object, e As EventArgs) Handles btnMARCAR_SERVICO.Click
        MarcarDesmarcarFiltro(True, lstSERVICOS)
    End Sub

    Private Sub btnFECHAR_CLASSIFICACAO_Click(sender As Object, e As EventArgs) Handles btnFECHAR_CLASSIFICACAO.Click
        pnlCLASSIFICACAO.Visible = False
    End Sub

    Private Sub btnFECHAR_SERVICO_Click(sender As Object, e As EventArgs) Handles btnFECHAR_SERVICO.Click
        pnlSERVICO.Visible = False
    End Sub

    ''' <summary>
    ''' Validation runs only when leaving the Alteracoes step; the other steps have no required
    ''' fields.
    ''' </summary>
    Private Sub btnPROXIMO_Click(sender As Object, e As EventArgs) Handles btnPROXIMO.Click
        If m_tela = TTela.Alteracoes Then
            If Not ConsistirValores() Then
                Return
            End If
        End If

        ' Enum arithmetic relies on the contiguous TTela values; the disabled button on Finalizar
        ' stops it going past 3.
        m_tela += 1
        MudarPasso()
    End Sub

    ''' <summary>
    ''' Reachable only when btnANTERIOR is enabled, which MudarPasso turns off on Acao so the step
    ''' never goes below 0.
    ''' </summary>
    Private Sub btnANTERIOR_Click(sender As Object, e As EventArgs) Handles btnANTERIOR.Click
        m_tela -= 1
        MudarPasso()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a positive id from the search changes the person; any other return keeps the previous
    ''' name and Tag.
    ''' </summary>
    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        Dim pessoas As New Estacionamento.Pessoas(DLLSessao)
        Dim id_pessoa As Integer = AbrePessoasProcura(0, False)

        If id_pessoa > 0 Then
            txtNOME.Text = pessoas.RetornaNome(id_pessoa)
            txtNOME.Tag = id_pessoa
        End If
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        txtNOME.Text = ""
        txtNOME.Tag = Nothing
    End Sub

    Private Sub lnkSERVICO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSERVICO.LinkClicked
        pnlSERVICO.Visible = True
        pnlSERVICO.BringToFront()
    End Sub

    ''' <summary>
    ''' Switching to list mode sets the combo to -1 so CarregarFiltros and the summary ignore it;
    ''' switching back resets it to "Todas" (index 0). The combo is disabled while the list is
    ''' active, so only one source feeds the filter.
    ''' </summary>
    Private Sub chkATIVAR_CLASSIFICACAO_CheckedChanged(sender As Object, e As EventArgs) Handles chkATIVAR_CLASSIFICACAO.CheckedChanged
        lstCLASSIFICACOES.Enabled = chkATIVAR_CLASSIFICACAO.Checked
        btnMARCAR_CLASSIFICACAO.Enabled = chkATIVAR_CLASSIFICACAO.Checked
        btnDESMARCAR_CLASSIFICACAO.Enabled = chkATIVAR_CLASSIFICACAO.Checked
        If chkATIVAR_CLASSIFICACAO.Checked Then
            ' Se filtro for ativado, permitir múltipla seleção
            cboCLASSIFICACO.SelectedIndex = -1
        Else
            ' Se filtro for desativado, definir como "nenhum filtro"
            cboCLASSIFICACO.SelectedIndex = 0
        End If
        cboCLASSIFICACO.Enabled = Not chkATIVAR_CLASSIFICACAO.Checked
    End Sub

    Private Sub btnDESMARCAR_SERVICO_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR_SERVICO.Click
        MarcarDesmarcarFiltro(False, lstSERVICOS)
    End Sub

    Private Sub chkATIVAR_SERVICO_CheckedChanged(sender As Object, e As EventArgs) Handles chkATIVAR_SERVICO.CheckedChanged
        lstSERVICOS.Enabled = chkATIVAR_SERVICO.Checked
        btnMARCAR_SERVICO.Enabled = chkATIVAR_SERVICO.Checked
        btnDESMARCAR_SERVICO.Enabled = chkATIVAR_SERVICO.Checked
        If chkATIVAR_SERVICO.Checked Then
            ' Se filtro for ativado, permitir múltipla seleção
            cboSERVICO.SelectedIndex = -1
        Else
            ' Se filtro for desativado, definir como "nenhum filtro"
            cboSERVICO.SelectedIndex = 0
        End If
        cboSERVICO.Enabled = Not chkATIVAR_SERVICO.Checked
    End Sub

    ''' <summary>
    ''' Normalizes the typed value each time the field loses focus, using whatever mode is selected
    ''' at that moment.
    ''' </summary>
    Private Sub txtVALOR_LostFocus(sender As Object, e As EventArgs) Handles txtVALOR.LostFocus
        AjustarSeparadorCampoValor()
    End Sub

    ''' <summary>
    ''' Relabels the value field to match the mode; the cast works because ValueMember is set before
    ''' DataSource in CarregarModos.
    ''' </summary>
    Private Sub cboMODO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMODO.SelectedIndexChanged
        Select Case DirectCast(cboMODO.SelectedValue, AlteracoesMassa.TModos)
            Case AlteracoesMassa.TModos.Percentual
                lblMODO.Text = DLLSessao.TraduzPalavra("Percentual", False, False)
            Case AlteracoesMassa.TModos.Valor
                lblMODO.Text = DLLSessao.TraduzPalavra("Valor", False, False)
        End Select
    End Sub

    ''' <summary>
    ''' Filters and action are read before the thread starts because the worker must not touch the
    ''' controls. Start, cancel and the buttons are disabled to block reentry while the processing
    ''' panel is shown.
    ''' </summary>
    Private Sub btnINICIAR_Click(sender As Object, e As EventArgs) Handles btnINICIAR.Click
        Dim filtros = CarregarFiltros()
        Dim acao = DirectCast(cboACAO.SelectedValue, AlteracoesMassa.TAcoes)
        pnlPROCESSANDO.Visible = True
        btnINICIAR.Enabled = False
        btnCANCELAR.Enabled = False
        ' The lambda captures the local filtros and acao, so the worker uses the values taken at
        ' click time.
        Dim thread_iniciar = New Threading.Thread(Sub() Iniciar(filtros, acao))
        thread_iniciar.Start()

        ' Keeps the form responsive while waiting: every 50 ms DoEvents processes pending messages
        ' so the processing panel stays painted, and the handler resumes only after the thread
        ' ends.
        While thread_iniciar.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        ' Controls are restored and the completion message is shown once the worker thread is no
        ' longer alive.
        pnlPROCESSANDO.Visible = False
        btnINICIAR.Enabled = True
        btnCANCELAR.Enabled = True
        MsgBox(DLLSessao.TraduzPalavra("Processo concluído com êxito", False, False), MsgBoxStyle.Information)
    End Sub

End Class
