Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>Report filter forms: one job each, through the form, down to the rows the report shows.</summary>
<Collection("BancoEstacionamento")>
Public Class RelatoriosFormsTests

    Private ReadOnly _banco As BancoEstacionamentoFixture

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        _banco = banco
        EntraPeloLogin()
    End Sub

    ''' <summary>The vehicle list shows a vehicle of the database; the plate filter leaves it out.</summary>
    <Fact>
    Public Sub Veiculos_ListagemMostraVeiculo_FiltroPlacaExclui()
        Call New Consultas(modPRINCIPAL.DLLSessao).RetornaTabela("insert into veiculos (placa, marca, modelo, cor) values ('REL1C23', 'Marca C', 'Modelo C', 'Azul')")
        Dim frm As New frmREL_VEICULOS
        frm.Show()
        Assert.Contains(Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow), Function(r) CStr(r("placa")) = "REL1C23")
        frm.txtPLACA.Text = "ZZZ"
        Assert.Equal(0, Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Count)
        frm.Close()
    End Sub

    ''' <summary>The price list shows a product; the stock screen's request opens the stock flow of that product.</summary>
    <Fact>
    Public Sub Produtos_ListaPrecos_E_FluxoDoProduto()
        Dim consultas As New Consultas(modPRINCIPAL.DLLSessao)
        consultas.RetornaTabela("insert into produtos_tipos (descricao) values ('Tipo C')")
        consultas.RetornaTabela("insert into produtos (codigo, descricao, tipo_produto_id, valor_venda, qt_minimo, qt_disponivel) select 'C1', 'Produto C', max(id), 7.5, 0, 3 from produtos_tipos")
        Dim frm As New frmREL_PRODUTOS
        frm.Show()
        Assert.Contains(Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow), Function(r) CStr(r("descricao")) = "Produto C")

        Dim id = CInt(consultas.RetornaTabela("select id from produtos where codigo = 'C1'").Rows(0)(0))
        frm.InformaProdutoFluxoEstoque(id)
        Assert.True(frm.optFLUXO.Checked)
        Assert.Equal(id, CInt(frm.cboPRODUTO.SelectedValue))
        ' The stock flow needs its period.
        Assert.Contains("data inicial", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
        frm.Close()
    End Sub

    ''' <summary>Reports over a period refuse an empty date; with the period filled the report opens.</summary>
    <Fact>
    Public Sub AcessosEquipamento_RecusaDataVazia()
        Dim frm As New frmACESSOEQUIP
        frm.Show()
        Assert.Contains("data inicial", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
        frm.mskDATA_INI.Text = "01/01/2024"
        frm.mskDATA_FIM.Text = "31/12/2024"
        Assert.Equal(0, Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Count)
        frm.Close()
    End Sub

    ''' <summary>With the period and hours filled, the manual-release report still needs at least one equipment checked.</summary>
    <Fact>
    Public Sub LiberacoesManuais_RecusaSemEquipamento()
        Dim frm As New frmREL_LIBERACOES_MANUAIS
        frm.Show()
        frm.mskDATA_INI.Text = "01/01/2024"
        frm.mskDATA_FIM.Text = "31/12/2024"
        frm.mskHORA_INI.Text = "0800"
        frm.mskHORA_FIM.Text = "1800"
        Assert.Contains("equipamento", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
        frm.Close()
    End Sub

    ''' <summary>The state history filtered by a state and the number history filtered by a person list only those rows.</summary>
    <Fact>
    Public Sub Historicos_FiltroPorEstado_E_PorPessoa()
        Dim db = Cria_Database(modPRINCIPAL.DLLSessao)
        db.RetornaTabela("insert into pessoas (nome, estado, empresa_id) values ('Hugo Historico', 0, 1), ('Ines Historico', 0, 1)")
        Dim hugo = CInt(Valor("select id from pessoas where nome = 'Hugo Historico'"))
        Dim ines = CInt(Valor("select id from pessoas where nome = 'Ines Historico'"))
        db.RetornaTabela("insert into estado_historico (pessoa_id, estado, data_inicio, hora_inicio) values (" & hugo & ", 3, '2024-03-01', '08:00'), (" & ines & ", 1, '2024-03-01', '08:00')")
        db.RetornaTabela("insert into numeros_historico (pessoa_id, tipo_numero, numero, data_inicio, hora_inicio) values (" & hugo & ", 0, '8101', '2024-03-01', '08:00'), (" & ines & ", 0, '8102', '2024-03-01', '08:00')")

        Dim estados As New frmREL_HISTORICO_ESTADO
        estados.Show()
        estados.mskDATA_INI.Text = "01/03/2024"
        estados.mskDATA_FIM.Text = "31/03/2024"
        estados.cboESTADO.SelectedValue = CInt(TipoEstadoPessoa.Desligado)
        Dim linhas = Responde(Sub() estados.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow).ToList
        Assert.Equal({"Hugo Historico"}, linhas.Select(Function(r) CStr(r("nome"))))
        estados.Close()

        Dim numeros As New frmREL_HISTORICO_NUMEROS
        numeros.Show()
        numeros.mskDATA_INI.Text = "01/03/2024"
        numeros.mskDATA_FIM.Text = "31/03/2024"
        numeros.txtPESSOA.Text = "Ines Historico"
        numeros.txtPESSOA.Tag = ines
        linhas = Responde(Sub() numeros.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow).ToList
        Assert.Equal({"8102"}, linhas.Select(Function(r) CStr(r("numero"))))
        numeros.Close()
    End Sub

    ''' <summary>Labels are refused while no person is checked.</summary>
    <Fact>
    Public Sub Etiquetas_RecusaSemPessoa()
        Dim consultas As New Consultas(modPRINCIPAL.DLLSessao)
        consultas.RetornaTabela("insert into etiquetas (nome, tipo_folha, margem_superior, margem_esquerda, etiqueta_altura, etiqueta_largura, etiquetas_horizontais, etiquetas_verticais, paisagem) values ('Crachá C', 1, 1, 1, 5, 9, 2, 5, false)")
        Dim frm As New frmETIQUETAS
        frm.Show()
        Assert.Contains("pessoa", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
        frm.Close()
    End Sub

    ''' <summary>A fixed opening balance left empty is refused with a message; a number opens the cash flow.</summary>
    <Fact>
    Public Sub FluxoCaixa_SaldoFixoVazioRecusado()
        Call New Consultas(modPRINCIPAL.DLLSessao).RetornaTabela("insert into contas_correntes (descricao) values ('Conta 46')")
        Dim frm As New frmREL_FLUXO_CAIXA
        frm.Show()
        frm.mskDATA_INI.Text = "01/01/2024"
        frm.mskDATA_FIM.Text = "31/12/2024"
        frm.optVALOR_FIXO_SALDO.Checked = True
        frm.txtSALDO_INICIAL.Text = ""
        Assert.Contains("Saldo Inicial", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
        frm.txtSALDO_INICIAL.Text = "100"
        Assert.NotNull(Responde(Sub() frm.btnOK.PerformClick()).Relatorio)
        frm.Close()
    End Sub

    ''' <summary>A user barred from altering custom reports (but not from adding them) cannot save an existing one.</summary>
    <Fact>
    Public Sub RelatorioPersonalizado_SemAlterarNaoGravaExistente()
        Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.Nome = "Restrito 46", .ArquivoMrt = {1}, .DadosSql = New RelatoriosPersonalizados.DadosSql(modPRINCIPAL.DLLSessao)}
        dados.DadosSql.InformarComandoSql("select nome from pessoas")
        Assert.Equal(RelatoriosPersonalizados.ResultadoGravacaoRelatorioPersonalizado.Sucesso, New RelatoriosPersonalizados(modPRINCIPAL.DLLSessao).Salvar(dados))
        Call New RestricoesCadastros(modPRINCIPAL.DLLSessao).IncluirRestricao(9046, RestricoesCadastros.TiposTelasCadastro.ReportsPersonalizados, RestricoesCadastros.TiposAcao.Alterar)
        modPRINCIPAL.DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 9046}
        Using frm As New frmREL_PERSONALIZADOS_DADOS
            frm.Show()
            frm.InformarDados(dados.Id)
            Assert.False(frm.btnCONCLUIR.Enabled)
        End Using
    End Sub

    ''' <summary>Cancel in the SQL editor leaves the report's command as it was.</summary>
    <Fact>
    Public Sub RelatorioPersonalizado_CancelarSqlMantemComando()
        Dim dados As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(modPRINCIPAL.DLLSessao)}
        dados.DadosSql.InformarComandoSql("select nome from pessoas")
        Using frm As New frmREL_PERSONALIZADOS_DADOS_SQL
            frm.Show()
            frm.InformarDados(dados)
            frm.txtSQL.Text = "select nome from empresas"
            GetType(frmREL_PERSONALIZADOS_DADOS_SQL).GetMethod("txtSQL_LostFocus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {Nothing, Nothing})
            frm.btnCANCELAR.PerformClick()
        End Using
        Assert.Equal("select nome from pessoas", dados.DadosSql.ComandoSql)
    End Sub

End Class
