' Runs the receivables form's edit panel and grid actions: it opens an account for editing, saves
' it with its payments and cheques, deletes selected accounts, and handles a few filter and
' installment controls. Double-clicking a row or using the change link fills pnlCONTA from the
' stored account and its payments, sets pnlCONTA.Tag to the account ID and clears the change
' flags. The OK button then reads alterou_produto, alterou_conta and alterou_pagtos to decide what
' to write. pnlCONTA.Tag is the shared state: Nothing means a new account, otherwise it holds the
' ID being edited. Saving and deleting product accounts also post Estoque entries.
Imports Galnelia.ControlsNet
Imports Galnelia.Comum
Imports Galnelia.Comum.Consultas
Imports Galnelia.Estacionamento
Imports Galnelia.Estacionamento.modINTEGRACAO_COM_BD
Imports System.Data.OleDb


Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves in stages driven by the change flags: it prepares a stock entry for a replaced
    ''' product, saves the account, rebuilds payments and cheques, offers to settle, then reloads
    ''' the grid. A failed validation or rejected save exits early with the panel still open, so the
    ''' later stages and the reload are skipped.
    ''' </summary>
    Private Sub btnREG_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREG_OK.Click

        Dim objCONTAS_RECEBER As New Comum.ContasReceber(DLLSessao)
        Dim stuREGISTRO As New Comum.ContasReceber.stuCONTA_RECEBER
        Dim ResultadoGravacao As Comum.ContasReceber.ResultadoGravacaoContaReceber

        ' Used here only to read back the ID of a newly inserted account.
        Dim objCONSULTAS As New Comum.Consultas(DLLSessao)

        ' Holds the stored quantity minus the typed quantity; it is posted as an office adjustment
        ' only when it is nonzero.
        Dim dblQUANTIDADE_AJUSTE As Double = 0
        Dim bolALTEROU_QUANTIDADE As Boolean = False
        ' Stays empty (ProdutoID 0) unless a stored product is being replaced; later steps test
        ' ProdutoID > 0 to know whether to post it.
        Dim stuESTOQUE As New Estacionamento.Estoque.stuESTOQUE

        If alterou_produto Then
            Dim isProduto = cboTIPO_CONTA.SelectedIndex = 1
            Dim contaId = CInt(pnlCONTA.Tag)
            Dim ProdutoIDBanco = 0
            Dim ProdutoIDStela = 0

            Dim dadosConta = New ContasReceber.stuCONTA_RECEBER
            If objCONTAS_RECEBER.LocalizarContaReceber(contaId, dadosConta) Then

                If dadosConta.ProdutoID > 0 Then ProdutoIDBanco = dadosConta.ProdutoID

                If isProduto Then ProdutoIDStela = CInt(cboPRODUTO.SelectedValue)

                ' ProdutoIDStela stays 0 when the type is service, so switching a product account
                ' to a service also counts as a change. Example: stored product 12 with service
                ' chosen gives 0 ≠ 12, so an entry is built. The entry carries the stored product,
                ' quantity and unit value under origin CONTAS_RECEBER, the same shape deletion
                ' posts, and it is only written after the account saves.
                If ProdutoIDBanco > 0 AndAlso Not ProdutoIDStela = ProdutoIDBanco Then

                    ' Alterou produto e não é serviço/juros no contas receber 
                    stuESTOQUE = New Estacionamento.Estoque.stuESTOQUE With {
                        .Data = Now.Date,
                        .Hora = Now.ToString("HH:mm:ss"),
                        .ProdutoID = dadosConta.ProdutoID,
                        .Quantidade = dadosConta.Quantidade,
                        .TipoOrigem = Estoque.TiposDeOrigemEstoque.CONTAS_RECEBER,
                        .ValorUnitario = dadosConta.ValorUnitario,
                        .PessoaID = dadosConta.PessoaID
                    }


                End If

            End If

        End If

        If alterou_conta Or alterou_pagtos Then

            ' Se alterou conta
            If alterou_conta Then

                ' Validation runs only when the account fields changed; a failure exits before
                ' anything is written, including payments.
                If ConsisteDados() = False Then Exit Sub

                ' Carrega os registros dos dados do container
                If pnlCONTA.Tag IsNot Nothing Then
                    ' Starting from the stored record lets fields not on the panel carry their
                    ' stored values into the update.
                    objCONTAS_RECEBER.LocalizarContaReceber(pnlCONTA.Tag, stuREGISTRO)
                End If

                ' Carrega dados do painel para uma estrutura
                stuREGISTRO.PessoaID = cboNOME.SelectedValue
                ' With the product replaced, the stored quantity counts as zero, so the adjustment
                ' below posts the whole new quantity. Example: old product with quantity 5
                ' replaced and new quantity 3 gives 0 − 3 = −3 posted for the new product, while
                ' stuESTOQUE carries the old 5.
                If stuESTOQUE.ProdutoID > 0 Then stuREGISTRO.Quantidade = 0
                ' Index 0 is service and 1 is product, matching how the edit handler sets the
                ' combo.
                If cboTIPO_CONTA.SelectedIndex = 0 Then
                    stuREGISTRO.ServicoID = cboSERVICO.SelectedValue
                    stuREGISTRO.ProdutoID = 0 ' Caso o tipo tenha sido modificado, reinicia dados do produto
                Else
                    stuREGISTRO.ProdutoID = cboPRODUTO.SelectedValue
                    stuREGISTRO.ServicoID = 0 ' Caso o tipo tenha sido modificado, reinicia dados do serviço
                End If
                ' The Boolean result is ignored; on failure TryParse sets Vencimento to
                ' Date.MinValue and the value still goes to the save, whose
                ' CampoVencimentoInvalido result is handled below.
                Date.TryParse(mskDATA.Text, stuREGISTRO.Vencimento)
                stuREGISTRO.Valor = AcertaSeparador(txtVALOR.Text)
                stuREGISTRO.Observacao = txtOBS.Text

                ' Text converts implicitly to the numeric fields; an empty box leaves the loaded
                ' value unchanged.
                If txtPRODUTO_VALOR_UNITARIO.Text <> String.Empty Then stuREGISTRO.ValorUnitario = txtPRODUTO_VALOR_UNITARIO.Text
                ' Example: stored 5 and typed 3 gives an adjustment of 2 and sets the flag; typed
                ' 5 gives 0 and no adjustment.
                If txtPRODUTO_QUANTIDADE.Text <> String.Empty Then
                    'VERIFICAR SE HOUVE ALTERAÇÃO NA QUANTIDADE
                    dblQUANTIDADE_AJUSTE = stuREGISTRO.Quantidade - txtPRODUTO_QUANTIDADE.Text
                    If dblQUANTIDADE_AJUSTE <> 0 Then bolALTEROU_QUANTIDADE = True

                    stuREGISTRO.Quantidade = txtPRODUTO_QUANTIDADE.Text
                End If

                ' Se os dados do container estiverem vazios, grava um novo registro. Caso contrário, altera.
                If IsNothing(pnlCONTA.Tag) Then
                    ' Tag Nothing means a new account; otherwise Tag is the ID to update.
                    ResultadoGravacao = objCONTAS_RECEBER.IncluirContaReceber(stuREGISTRO, True)
                Else
                    ResultadoGravacao = objCONTAS_RECEBER.AlterarContaReceber(pnlCONTA.Tag, stuREGISTRO)
                End If

                ' Each failing result shows a translated message, focuses the offending control
                ' where there is one, and exits, leaving the panel open and the payments unsaved.
                Select Case ResultadoGravacao

                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.CampoPessoaIDInvalido
                        MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente"), MsgBoxStyle.Exclamation)
                        cboNOME.Focus()
                        Exit Sub

                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.CampoVencimentoInvalido
                        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Data") & "' " &
                               LCase(DLLSessao.TraduzPalavra("corretamente")), MsgBoxStyle.Exclamation)
                        mskDATA.Focus()
                        Exit Sub

                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.CampoValorInvalido
                        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Valor") & "' " &
                               LCase(DLLSessao.TraduzPalavra("deve ser positivo")), MsgBoxStyle.Exclamation)
                        txtVALOR.Focus()
                        Exit Sub

                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.CampoObservacaoInvalido
                        MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Observações") & "' " &
                               LCase(DLLSessao.TraduzPalavra("possui caracteres inválidos")) & vbNewLine & MsgCaracteresInvalidos(),
                               MsgBoxStyle.Exclamation)
                        txtOBS.Focus()
                        Exit Sub

                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.UsuarioNaoLocalizado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                        Exit Sub

                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.RegistroNaoLocalizado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                        Exit Sub


                    Case Comum.ContasReceber.ResultadoGravacaoContaReceber.Gravado

                        ' Quando a conta é gravada e não tem ID (novo registro).
                        If pnlCONTA.Tag Is Nothing Then
                            ' The new receivable's ID is taken as the highest id among this
                            ' user's rows in contas_receber, so this query must run straight
                            ' after the insert.
                            objCONSULTAS.PreparaSelectComando("select id from contas_receber where alteracao_usu_id = @usuario order by id desc", 1)
                            objCONSULTAS.Insere_Parametro("@usuario", DLLSessao.DadosUsuario.ID, DBA.TiposCampos.Inteiro)
                            Using dtsID = objCONSULTAS.RetornaSelectComando()
                                pnlCONTA.Tag = CInt(dtsID.Rows(0).Item("id"))
                            End Using
                        End If

                        ' The replaced product's entry and the quantity adjustment are written
                        ' only after a successful save, and both can be written in the same save.
                        If stuESTOQUE.ProdutoID > 0 Then
                            Dim objESTOQUE_ORIGEM As New Estacionamento.Estoque(DLLSessao)
                            objESTOQUE_ORIGEM.IncluirEstoque(stuESTOQUE)
                        End If

                        ' The adjustment uses the new ProdutoID and the typed unit value under
                        ' origin AJUSTE_ESCRITORIO.
                        If bolALTEROU_QUANTIDADE Then
                            Dim objESTOQUE As New Estacionamento.Estoque(DLLSessao)
                            Dim stuAJUSTEESTOQUE As New Estacionamento.Estoque.stuESTOQUE
                            With stuAJUSTEESTOQUE
                                .Data = Now.Date
                                .Hora = Now.ToString("HH:mm:ss")
                                .ProdutoID = stuREGISTRO.ProdutoID
                                .Quantidade = dblQUANTIDADE_AJUSTE
                                .TipoOrigem = Estoque.TiposDeOrigemEstoque.AJUSTE_ESCRITORIO
                                .ValorUnitario = txtPRODUTO_VALOR_UNITARIO.Text
                                .PessoaID = stuREGISTRO.PessoaID
                            End With
                            objESTOQUE.IncluirEstoque(stuAJUSTEESTOQUE)
                        End If

                End Select

            End If

            ' Se alterou pagamentos, exclui todos os antigos e associa novamente
            If alterou_pagtos Then

                ' Quando a conta é gravada e não tem ID (novo registro).
                If pnlCONTA.Tag Is Nothing Then
                    ' When the account itself was not saved in this click, the ID falls back to
                    ' the highest id in the whole table, with no user filter, unlike the query
                    ' above.
                    Using dtsID = objCONSULTAS.RetornaTabela("select id from contas_receber order by id desc", 1)
                        pnlCONTA.Tag = CInt(dtsID.Rows(0).Item("id"))
                    End Using
                End If

                Dim objPAGAMENTOS As New Comum.ContasReceberPagamento(DLLSessao)
                Dim stuPAGAMENTO As New Comum.ContasReceberPagamento.stuCONTA_RECEBER_PAGAMENTO

                Dim objCONTA_RECEBERS As New ContasReceber(DLLSessao)
                ' The cheque IDs are read before the old payments are deleted; the list then
                ' tracks which of them the grid no longer uses.
                Dim listaIdsCheques As List(Of Integer) = objCONTA_RECEBERS.RetornaIDsDosChequesDaConta(pnlCONTA.Tag)
                Dim objCheques As New Cheques(DLLSessao)

                ' Exclui pagamentos associados à conta
                objPAGAMENTOS.ExcluiPagamentosPorContaReceber(pnlCONTA.Tag)

                ' Inclui pagamentos ao ID da conta
                stuPAGAMENTO.ContaReceberID = pnlCONTA.Tag

                ' Payments are rebuilt wholesale: every row of dtPAGAMENTOS becomes a new payment
                ' record for this account, reusing one structure whose fields are overwritten on
                ' each row.
                For Each dtrLINHA As DataRow In dtPAGAMENTOS.Rows

                    stuPAGAMENTO.PagtoData = dtrLINHA.Item("data")
                    stuPAGAMENTO.PagtoValor = dtrLINHA.Item("valor")
                    stuPAGAMENTO.PagtoTipo = dtrLINHA.Item("tipo")
                    stuPAGAMENTO.ContaCorrenteID = dtrLINHA.Item("conta_corrente_id")

                    ' Verifica se há cheque no item e o grava antes de relacionar com o pagamento
                    stuPAGAMENTO.ChequeID = 0
                    ' A default stuCHEQUE means the row has no cheque, which is how the edit
                    ' handler fills rows whose cheque_id is null. The row's cheque is copied into
                    ' the form field stuChequePnlPagamento.
                    If dtrLINHA.Item("cheque") IsNot Nothing AndAlso Not dtrLINHA.Item("cheque").Equals(New Comum.Cheques.stuCHEQUE) Then
                        stuChequePnlPagamento = dtrLINHA.Item("cheque")

                        ' A known cheque is updated and removed from the list. A new cheque is
                        ' inserted, then its ID is looked up by number, bank, agency and account.
                        If listaIdsCheques.Contains(stuChequePnlPagamento.id) Then
                            objCheques.AlterarCheque(stuChequePnlPagamento.id, stuChequePnlPagamento)
                            listaIdsCheques.Remove(stuChequePnlPagamento.id)
                            stuPAGAMENTO.ChequeID = stuChequePnlPagamento.id
                        Else
                            objCheques.IncluirCheque(stuChequePnlPagamento)
                            stuPAGAMENTO.ChequeID = objCheques.RetornaID(stuChequePnlPagamento.n_cheque, stuChequePnlPagamento.banco_id, stuChequePnlPagamento.agencia, stuChequePnlPagamento.n_conta_corrente)
                        End If

                    End If

                    objPAGAMENTOS.IncluirContaReceberPagamento(stuPAGAMENTO)

                Next

                ' Cheques still in the list are no longer referenced by any payment and are
                ' deleted. Example: stored cheques 7 and 9, with a grid that keeps 7 and adds one,
                ' leads to 7 updated, the new one inserted and 9 deleted.
                For i As Int32 = 0 To listaIdsCheques.Count - 1
                    objCheques.ExcluirCheque(listaIdsCheques(i))
                Next

            End If

            ' Verifica se a conta foi toda paga e se é necessário quitá-la
            If objCONTAS_RECEBER.VerificaEstadoConta(pnlCONTA.Tag) And Not stuREGISTRO.Quitado Then
                ' And evaluates both sides, so VerificaEstadoConta always runs. When only payments
                ' changed, stuREGISTRO was never loaded, so Quitado is the structure's default
                ' here. Yes settles the account; No leaves it open.
                If MsgBox(DLLSessao.TraduzPalavra("O valor total da conta foi pago. Deseja quitá-la?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    objCONTAS_RECEBER.QuitarConta(pnlCONTA.Tag)
                End If
            End If

            ' Atualiza grade
            CarregaDados(False)

            ' Reached only after every stage above has run and the grid was reloaded with
            ' CarregaDados(False).
            pnlCONTA.Visible = False

        Else
            ' Nenhuma alteração detectada. Somente esconde painel.
            pnlCONTA.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Hides the panel without writing; its values and flags are replaced the next time a row is
    ''' opened for editing.
    ''' </summary>
    Private Sub btnREG_CANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREG_CANCELAR.Click
        pnlCONTA.Visible = False
    End Sub

    ''' <summary>
    ''' Passes Nothing as event args; the handler reads only dgvGRADE.CurrentRow, so the link edits
    ''' the current row.
    ''' </summary>
    Private Sub lnkALTERAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALTERAR.LinkClicked
        dgvGRADE_CellDoubleClick(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Checks edit permission, loads the account, fills the product or service fields, boleto,
    ''' status and audit text, then rebuilds the payment grid and shows the panel.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ' Verifica se o usuário conectado pode alterar
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.ContasReceberEdicao) Then Exit Sub

        Dim objCONTAS_RECEBER As New Comum.ContasReceber(DLLSessao)
        Dim stuREGISTRO As New Comum.ContasReceber.stuCONTA_RECEBER
        Dim objUSUARIOS As New Comum.Usuarios(DLLSessao)
        Dim objCONSULTAS As New Comum.Consultas(DLLSessao)

        'Carrega dados para um estrutura.
        pnlCONTA.Tag = CInt(dgvGRADE.CurrentRow.Cells("id").Value)

        'Carrega dados no painel.
        alterou_produto = False
        ' Both combos start hidden; only the one matching the account type is shown below.
        cboPRODUTO.Visible = False
        cboSERVICO.Visible = False

        objCONTAS_RECEBER.LocalizarContaReceber(pnlCONTA.Tag, stuREGISTRO)
        ' The loaded record is kept in the form field m_dadosConta; this method does not read it
        ' back.
        m_dadosConta = stuREGISTRO

        ' ProdutoID > 0 decides the type; anything else, including 0, is shown as a service.
        If stuREGISTRO.ProdutoID > 0 Then

            ' Tem produto
            cboTIPO_CONTA.SelectedIndex = 1
            cboPRODUTO.Visible = True
            cboSERVICO.Enabled = True
            Procura_Item_Combo(cboPRODUTO, stuREGISTRO.ProdutoID.ToString)

            If stuREGISTRO.ValorUnitario > 0 Then txtPRODUTO_VALOR_UNITARIO.Text = AcertaSeparador(stuREGISTRO.ValorUnitario)
            If stuREGISTRO.Quantidade > 0 Then txtPRODUTO_QUANTIDADE.Text = AcertaSeparador(stuREGISTRO.Quantidade)

        Else

            ' Tem serviço
            cboTIPO_CONTA.SelectedIndex = 0
            cboSERVICO.Visible = True
            cboSERVICO.Enabled = True
            Procura_Item_Combo(cboSERVICO, stuREGISTRO.ServicoID.ToString)

        End If

        ' These assignments overwrite the conditional ones above, so quantity and unit value
        ' always show, even when they are 0.
        mskDATA.Text = stuREGISTRO.Vencimento.ToString("dd/MM/yyyy")
        txtVALOR.Text = AcertaSeparador(stuREGISTRO.Valor)
        txtMULTA_JUROS.Text = AcertaSeparador(stuREGISTRO.MultaJuros)
        txtOBS.Text = stuREGISTRO.Observacao
        txtPRODUTO_QUANTIDADE.Text = AcertaSeparador(stuREGISTRO.Quantidade)
        txtPRODUTO_VALOR_UNITARIO.Text = AcertaSeparador(stuREGISTRO.ValorUnitario)

        ' Cleared first so an account without a boleto does not keep the previous account's text.
        txtBOLETO.Text = ""
        If stuREGISTRO.BoletoID > 0 Then

            Dim objBoletos = New Galnelia.Comum.Boletos(DLLSessao)

            Dim stuDADOS = New Galnelia.Comum.Boletos.DadosBoleto

            ' Shows date, value with two decimals and export status, separated by " - "; a boleto
            ' that is not found leaves the box blank.
            If objBoletos.LocalizarBoleto(stuREGISTRO.BoletoID, stuDADOS) Then

                txtBOLETO.Text = stuDADOS.Data.ToString("dd/MM/yyyy")
                txtBOLETO.Text += " - "
                txtBOLETO.Text += stuDADOS.Valor.ToString("0.00")
                txtBOLETO.Text += " - "
                If stuDADOS.Status = Comum.Boletos.TipoStatus.Exportado Then
                    txtBOLETO.Text += DLLSessao.TraduzPalavra("Exportado")
                Else
                    txtBOLETO.Text += DLLSessao.TraduzPalavra("A Exportar")
                End If

            End If

        End If

        lnkDESQUITAR.Visible = False
        ' Settled accounts show zero fine/interest and lock editing, and only administrators get
        ' the un-settle link.
        If stuREGISTRO.Quitado Then
            txtQUITADO.Text = DLLSessao.TraduzPalavra("Quitado")
            txtMULTA_JUROS.Text = AcertaSeparador(0)
            If DLLSessao.DadosUsuario.Administrador Then
                lnkDESQUITAR.Visible = True
            End If
            HabilitaCampos(False)
        Else
            ' An account due today still counts as "A Vencer", since the comparison is >= against
            ' today's date.
            If stuREGISTRO.Vencimento >= Now.Date Then
                txtQUITADO.Text = DLLSessao.TraduzPalavra("A Vencer")
            Else
                txtQUITADO.Text = DLLSessao.TraduzPalavra("Em Atraso")
            End If
            HabilitaCampos(True)
        End If

        txtALTERACAO.Text = objUSUARIOS.RetornaNome(stuREGISTRO.ControleReg.AlteracaoIDUsuario) & " - " &
            stuREGISTRO.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")

        ' ==================================================================================================================
        ' Dados dos Pagamentos
        ' ==================================================================================================================
        dtPAGAMENTOS.Rows.Clear()

        ' Reinicia variavéis
        alterou_conta = False
        ' Both flags are cleared after all fields are filled, so the panel opens with no pending
        ' change whatever the filling triggered.
        alterou_pagtos = False

        Dim objCheques As New Cheques(DLLSessao)

        ' Carrega grade de pagamentos
        Using dtsSELECT = objCONSULTAS.RetornaTabela("select pagto_data, pagto_valor, pagto_tipo, conta_corrente_id, " &
                                                     "alteracao_usu_id, alteracao_data, cheque_id from contas_receber_pagtos " &
                                                     "where conta_receber_id = " & pnlCONTA.Tag.ToString, 0)

            ' Each stored payment becomes a grid row numbered from 1, with values in dtPAGAMENTOS'
            ' column order; a null cheque_id gives an empty stuCHEQUE.
            For Each j As DataRow In dtsSELECT.Rows

                Dim stuchequeObtido = If(Not IsDBNull(j.Item("cheque_id")), objCheques.RetornaCheque(j.Item("cheque_id")), New Comum.Cheques.stuCHEQUE)

                dtPAGAMENTOS.Rows.Add(dtPAGAMENTOS.Rows.Count + 1, CDate(j.Item("pagto_data")), CDbl(j.Item("pagto_valor")),
                                      CByte(j.Item("pagto_tipo")), CInt(j.Item("conta_corrente_id")),
                                      CInt(j.Item("alteracao_usu_id")), CDate(j.Item("alteracao_data")),
                                      stuchequeObtido)
            Next
        End Using

        ' Atualiza totais
        CalculaTotaisPagamentos()

        ' Formata grade de pagamentos
        FormataColunasGridPagamentos()

        ' Exibe Painel
        btnREG_CANCELAR.Enabled = True

        ' Brought to front before being shown so it is drawn over the grid.
        pnlCONTA.BringToFront()
        pnlCONTA.Visible = True

        cboSERVICO.Focus()

    End Sub

    ''' <summary>
    ''' Handles each selected row in turn: it prepares a stock entry for a found account, optionally
    ''' asks for a justification, deletes, and on success posts the entry and stores the
    ''' justification.
    ''' </summary>
    Private Sub lnkEXCLUIR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEXCLUIR.LinkClicked

        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ' Verifica se o usuário conectado possui permissão
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.ContasReceberExclusao) Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Tem certeza que deseja excluir os registros selecionados?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Cursor.Current = Cursors.WaitCursor

            Dim objCONTAS_RECEBER As New Comum.ContasReceber(DLLSessao)
            Dim stuREGISTRO As New Comum.ContasReceber.stuCONTA_RECEBER
            Dim objESTOQUE As New Estacionamento.Estoque(DLLSessao)
            ' One structure serves every row and is overwritten only when that row's account is
            ' found.
            Dim stuORIGEM As New Estacionamento.Estoque.stuESTOQUE

            ' Each selected row is handled on its own: optional justification, deletion, then
            ' stock entry.
            For Each dgrLINHA As DataGridViewRow In dgvGRADE.SelectedRows

                ' Combina com o estoque
                ' Serviços = 0
                ' Mensalidade = quantidade
                Dim bolLOCALIZADO As Boolean = objCONTAS_RECEBER.LocalizarContaReceber(dgrLINHA.Cells("id").Value, stuREGISTRO)
                ' Service accounts have ProdutoID 0; the entry copies whatever product and
                ' quantity the stored account holds.
                If bolLOCALIZADO Then

                    With stuORIGEM
                        .Data = Now.Date
                        .Hora = Now.ToString("HH:mm:ss")
                        .ProdutoID = stuREGISTRO.ProdutoID
                        .Quantidade = stuREGISTRO.Quantidade
                        .TipoOrigem = Estoque.TiposDeOrigemEstoque.CONTAS_RECEBER
                        .ValorUnitario = stuREGISTRO.ValorUnitario
                        .PessoaID = stuREGISTRO.PessoaID
                    End With

                End If

                Dim frmMOTIVOS = New frmJUSTIFICATIVA_EXCLUSAO(stuREGISTRO)
                Dim objJUSTIFICATIVAS = New Comum.ContasReceberExclusao(DLLSessao)
                ' Read for each row; only the exact string "True" turns the requirement on, since
                ' Equals compares case-sensitively.
                Dim justificativaConfig = DLLSessao.LerConfig("ExigirJustificativaExcluirContasReceber")
                Dim bolRetorno As Boolean = justificativaConfig.Equals("True")
                Dim stuMOTIVOS = New Comum.ContasReceberExclusao.ContasReceberExclusaoDados

                If (bolRetorno) Then
                    ' Cancelling exits the whole handler: rows already deleted stay deleted, and
                    ' the grid reload and cursor reset at the end are skipped.
                    If (frmMOTIVOS.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then
                        Exit Sub
                    Else
                        stuMOTIVOS.DataExclusao = Now.Date
                        stuMOTIVOS.UsuarioExclusao = DLLSessao.DadosUsuario.ID
                        stuMOTIVOS.MotivoExclusao = frmMOTIVOS.JustificativaDaExclusao
                    End If
                End If


                Select Case objCONTAS_RECEBER.ExcluirContaReceber(dgrLINHA.Cells("id").Value)
                    Case Comum.ContasReceber.ResultadoExclusaoContaReceber.Excluido
                        ' The stock entry and justification are written only on Excluido; the
                        ' other results show a message and the loop moves to the next row.
                        If bolLOCALIZADO Then objESTOQUE.IncluirEstoque(stuORIGEM)
                        If (bolRetorno) Then
                            objJUSTIFICATIVAS.IncluirJustificativa(stuREGISTRO, stuMOTIVOS)
                        End If

                    Case Comum.ContasReceber.ResultadoExclusaoContaReceber.RegistroNaoLocalizado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)

                    Case Comum.ContasReceber.ResultadoExclusaoContaReceber.UsuarioNaoLocalizado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)

                    Case Comum.ContasReceber.ResultadoExclusaoContaReceber.NaoExcluido
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir essa conta, pois existem pagamentos associados à contas correntes que o usuário não possui permissão."), MsgBoxStyle.Exclamation)

                End Select

            Next

            CarregaDados(False)

            Cursor.Current = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Clears the identifier box on every change; a non-Nothing Tag or an empty selection stops
    ''' here, before the photo and data load.
    ''' </summary>
    Private Sub cboNOME_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNOME.SelectedIndexChanged
        txtN_IDENTIFICADOR.Clear()

        If cboNOME.Tag IsNot Nothing Then Exit Sub
        If cboNOME.SelectedIndex = -1 Then Exit Sub

        Carrega_foto()

        CarregaDados(True)
    End Sub

    Private Sub mskDATA_INI_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDATA_INI.TextChanged
        ' An invalid date turns data off; a valid one changes nothing here.
        If Not IsDate(mskDATA_INI.Text) Then AtivarDados(False)
    End Sub

    Private Sub mskDATA_FIM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskDATA_FIM.TextChanged
        If Not IsDate(mskDATA_FIM.Text) Then AtivarDados(False)
    End Sub

    Private Sub lnkINC_PARCELA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINC_PARCELA.LinkClicked
        ' Clears the Tag and enables the type combo before AbreParcelamento opens the panel.
        pnlPARCELAMENTO.Tag = Nothing
        cboTIPO_PARCELAMENTO.Enabled = True
        AbreParcelamento()
    End Sub

    Private Sub btnPARCELA_CANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPARCELA_CANCELAR.Click
        ' Re-enables the grid when the installment panel is closed without saving.
        pnlPARCELAMENTO.Visible = False
        dgvGRADE.Enabled = True
    End Sub

End Class
