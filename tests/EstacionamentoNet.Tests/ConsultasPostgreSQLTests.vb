Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>
''' Screens whose SQL stopped on the created PostgreSQL database (a text parameter
''' against an integer column, a column two joined tables had, columns the table lacked).
''' </summary>
<Collection("BancoEstacionamento")>
Public Class ConsultasPostgreSQLTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts by checking that the shared
    ''' fixture created the database, then points modPRINCIPAL.DLLSessao at a fresh session from the
    ''' fixture's connection data.
    ''' </summary>
    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        modPRINCIPAL.DLLSessao = BancoEstacionamentoFixture.Sessao(BancoEstacionamentoFixture.DadosConexao(), False)
    End Sub

    ''' <summary>Runs the SQL and gives the first column of its first row (the id of an insert ... returning id).</summary>
    Private Shared Function Valor(ByVal sql As String) As Integer
        ' Used both for inserts ending in "returning id" and for single-value selects. It throws
        ' when the query yields no rows, and CInt fails if that first cell is not numeric.
        Return CInt(Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela(sql).Rows(0)(0))
    End Function

    ''' <summary>Choosing a person in Contas a Receber lists the person's accounts (Pessoas.RetornaNome for the subtitle).</summary>
    <Fact>
    Public Sub ContasReceber_EscolherPessoaListaAsContas()
        Dim pessoa = Valor("insert into pessoas (nome, estado, empresa_id) values ('Pessoa CR20', 0, 1) returning id")
        ' The due date falls inside the 01/05 to 31/05 range typed below, so this is the only
        ' account the screen should list.
        Valor("insert into contas_receber (pessoa_id, vencimento, valor, quitado) values (" & pessoa & ", '2024-05-10', 80, false) returning id")
        Using frm As New frmCONTAS_RECEBER
            frm.Show()
            frm.mskDATA_INI.Text = "01/05/2024"
            frm.mskDATA_FIM.Text = "31/05/2024"
            ' The dates are typed first because choosing the person is what fills the grid, and
            ' the listing reads those date fields.
            Responde(Sub() frm.cboNOME.SelectedValue = pessoa)
            Assert.Equal(1, frm.dgvGRADE.Rows.Count)
            Assert.Equal(80D, CDec(frm.dgvGRADE.Rows(0).Cells("valor").Value))
        End Using
    End Sub

    ''' <summary>Changing the product of a stored account gives the first product back to stock and takes the new one out.</summary>
    <Fact>
    Public Sub ContasReceber_TrocarProdutoDevolveOAnteriorAoEstoque()
        EntraComoAdmin()
        Dim pessoa = Valor("insert into pessoas (nome, estado, empresa_id) values ('Pessoa CR21', 0, 1) returning id")
        ' Each product starts with 8 units available, and the two ids are kept in insertion order.
        Dim produtos = {"A", "B"}.Select(Function(p) Valor("insert into produtos (descricao, qt_disponivel, qt_minimo, tipo_produto_id, valor_venda) values ('Produto CR21 " &
                                                          p & "', 8, 0, 1, 10) returning id")).ToArray
        ' The account is stored by direct SQL, so product A's stock is not lowered here and stays
        ' 8.
        Valor("insert into contas_receber (pessoa_id, produto_id, quantidade, valor_unitario, vencimento, valor, quitado) values (" &
              pessoa & ", " & produtos(0) & ", 2, 10, '2024-05-10', 20, false) returning id")
        Using frm As New frmCONTAS_RECEBER
            frm.Show()
            frm.mskDATA_INI.Text = "01/05/2024"
            frm.mskDATA_FIM.Text = "31/05/2024"
            Responde(Sub() frm.cboNOME.SelectedValue = pessoa)
            ' The link handler is non-public, so it is reached through reflection with Nothing for
            ' both sender and event arguments. It should open the pnlCONTA editing panel for the
            ' listed account.
            Responde(Sub() GetType(frmCONTAS_RECEBER).GetMethod("lnkALTERAR_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {Nothing, Nothing}))
            Assert.True(frm.pnlCONTA.Visible)
            frm.cboPRODUTO.SelectedValue = produtos(1)
            Dim r = Responde(Sub() frm.btnREG_OK.PerformClick())
            ' The panel closing means the save went through; otherwise the captured message
            ' explains the failure.
            Assert.False(frm.pnlCONTA.Visible, r.Mensagem)
        End Using
        ' Swapping product A for B on a quantity of 2 returns 2 units to A (8 + 2 = 10) and takes
        ' 2 from B (8 - 2 = 6).
        Assert.Equal(10, Valor("select qt_disponivel from produtos where id = " & produtos(0)))
        Assert.Equal(6, Valor("select qt_disponivel from produtos where id = " & produtos(1)))
    End Sub

    ''' <summary>A cheque amount of nine digits keeps its leading digits when the field is left.</summary>
    <Fact>
    Public Sub Cheque_ValorLongoMantemOsPrimeirosDigitos()
        Using frm As New frmCHEQUE_DADOS With {.dadosCheque = New Cheques.stuCHEQUE With {.id = -1}}
            frm.Show()
            frm.txtVALOR.Text = "123456789"
            ' OnLostFocus is protected on Control, so reflection runs the field's leave handling
            ' directly without needing a real focus change.
            GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.txtVALOR, {EventArgs.Empty})
            Assert.Equal(123456789D, CDec(frm.txtVALOR.Text))
        End Using
    End Sub

    ''' <summary>Acesso Diário lists the day's access of a person.</summary>
    <Fact>
    Public Sub AcessoDiario_ListaOAcessoDoDia()
        Dim pessoa = Valor("insert into pessoas (nome, estado, empresa_id) values ('Pessoa AD20', 0, 1) returning id")
        Dim equipamento = Valor("insert into equipamentos (descricao, tipo) values ('Catraca AD20', 1) returning id")
        Valor("insert into eventos_registros (data, hora, pessoa_id, equipamento_id, tipo, descricao) values ('2024-06-03', 30600, " &
              pessoa & ", " & equipamento & ", 1, 'Entrada') returning id")
        Using frm As New frmACESSODIARIO
            frm.Show()
            frm.mskDATA.Text = "03/06/2024"
            ' The typed date 03/06/2024 matches the seeded row's '2024-06-03', and the button
            ' reloads the grid for that day.
            Responde(Sub() frm.btnATUALIZAR.PerformClick())
            Assert.Equal(1, frm.dgvGRADE.Rows.Count)
            ' The name and equipment columns come from joining the person and equipment tables to
            ' the event row.
            Assert.Equal("Pessoa AD20", frm.dgvGRADE.Rows(0).Cells("nome").Value)
            Assert.Equal("Catraca AD20", frm.dgvGRADE.Rows(0).Cells("nome_equipamento").Value)
        End Using
    End Sub

    ''' <summary>The bill report filtered by a current account shows only that account's bills.</summary>
    <Fact>
    Public Sub RelatorioBoletos_FiltraPorContaCorrente()
        Dim pessoa = Valor("insert into pessoas (nome, estado, empresa_id) values ('Pessoa BO20', 0, 1) returning id")
        Dim contas = {Valor("insert into contas_correntes (descricao) values ('Conta A20') returning id"),
                      Valor("insert into contas_correntes (descricao) values ('Conta B20') returning id")}
        For i = 0 To 1
            ' The loop builds one bill per account. For i = 0 it inserts date '2024-07-01' with
            ' value 50, and for i = 1 it inserts '2024-07-02' with value 51, so the amount shows
            ' which account a row belongs to.
            Dim boleto = Valor("insert into boletos (conta_corrente_id, data, status, valor) values (" & contas(i) & ", '2024-07-0" & (i + 1) & "', 0, " & (50 + i) & ") returning id")
            Valor("insert into contas_receber (pessoa_id, boleto_id, vencimento, valor) values (" & pessoa & ", " & boleto & ", '2024-07-10', 50) returning id")
        Next
        Using frm As New frmREL_BOLETOS
            frm.Show()
            frm.mskDATA_INICIAL.Text = "01/07/2024"
            frm.mskDATA_FINAL.Text = "31/07/2024"
            ' Only the second account is selected, so the report should keep the bill worth 51 and
            ' drop the one worth 50.
            frm.cboCONTA_CORRENTE.SelectedValue = contas(1)
            Dim linhas = Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows
            Assert.Equal(1, linhas.Count)
            ' The receivable rows all carry 50, so 51 confirms that "valor" comes from the bill
            ' and not from the account.
            Assert.Equal(51D, CDec(linhas(0)("valor")))
        End Using
    End Sub

    ''' <summary>The person's biometry screen lists the person's fingerprints.</summary>
    <Fact>
    Public Sub PessoaDigitais_ListaAsDigitaisDaPessoa()
        Dim pessoa = Valor("insert into pessoas (nome, n_identificador, estado, empresa_id) values ('Pessoa DG20', '2020', 0, 1) returning id")
        ' The biometry type enum is cast to its integer value because the column stores a number.
        Valor("insert into pessoas_digitais (pessoa_id, dedo, template_codigo, tipo_biometria, criacao_data) values (" & pessoa & ", 1, 'DG20', " &
              CInt(ScannersDigitais.TiposBiometrias.SOMENTE_SISTEMA) & ", '2024-08-01') returning id")
        Using frm As New frmPESSOA_DIGITAIS
            ' The person is set before Show so that loading the form lists that person's
            ' fingerprints.
            frm.InformaPessoa(pessoa)
            frm.Show()
            Assert.Equal(1, frm.dgvGRADE.Rows.Count)
            ' The test expects finger number 1 to be displayed with the name "B".
            Assert.Equal("B", frm.dgvGRADE.Rows(0).Cells("dedo_nome").Value)
        End Using
    End Sub

End Class
