Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.EstacionamentoWinforms

''' <summary>Screens that ended the program under Mono, each through its own buttons.</summary>
<Collection("BancoEstacionamento")>
Public Class TelasQueEncerravamTests

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraComoAdmin()
    End Sub

    ''' <summary>A company with a CPF is shown again as CPF on Alterar, and Concluir saves it.</summary>
    <Fact>
    Public Sub Empresa_AlterarMostraEGravaOTipoDeDocumento()
        Dim frm As New frmEMPRESA_DADOS
        frm.Show()
        frm.txtNOME.Text = "Empresa CPF"
        frm.cboTIPO_DOCUMENTO.SelectedIndex = 1
        frm.mskDOCUMENTO.Text = "52998224725"
        Dim r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, r.Mensagem)
        Dim id = CInt(Valor("select id from empresas where nome = 'Empresa CPF'"))

        frm = New frmEMPRESA_DADOS
        frm.Show()
        frm.Carrega_dados(id)
        Assert.Equal(1, frm.cboTIPO_DOCUMENTO.SelectedIndex)
        frm.txtCIDADE.Text = "Curitiba"
        r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, r.Mensagem)
        Assert.Equal(1, CInt(Valor("select tipo_documento from empresas where id = " & id & " and cidade = 'Curitiba'")))
    End Sub

    ''' <summary>A price table based on the entry time is shown so on Alterar, and Concluir keeps it.</summary>
    <Fact>
    Public Sub Tarifa_AlterarMostraEGravaOBasearEm()
        Dim tabelas As New TabelaPrecos(modPRINCIPAL.DLLSessao)
        tabelas.IncluirTabelaDePreco(New TabelaPrecos.stuTABELA_PRECOS With {.Descricao = "Diurna", .Fim = 1439, .BasearEm = TabelaPrecos.BasearEm.HoraEntrada,
                                     .Segunda = True, .Terca = True, .Quarta = True, .Quinta = True, .Sexta = True, .Sabado = True, .Domingo = True, .Feriado = True})
        Dim id = tabelas.RetornaID("Diurna")
        Call New TabelaPrecosItens(modPRINCIPAL.DLLSessao).SalvarItemTabela(New TabelaPrecosItens.stuTABELAITENS With {
            .TabelaPrecosID = id, .De = "00:00", .Ate = "23:59", .TipoValor = TabelaPrecosItens.TipoValorFaixa.Exato, .Valor = 10})

        Dim frm As New frmTABELA_PRECOS_DADOS
        frm.Show()
        frm.Carrega_dados(id)
        Assert.Equal(1, frm.cboBASEAR.SelectedIndex)
        Dim r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, r.Mensagem)
        Assert.Equal("1", Valor("select basear_em from tabela_precos where id = " & id).ToString)
    End Sub

    ''' <summary>
    ''' A new band the back end refuses ("Acima de" from 100:00) takes no other band's ID, so once
    ''' the other band is corrected both bands are saved.
    ''' </summary>
    <Fact>
    Public Sub Tarifa_FaixaRecusadaNaoGravaPorCimaDeOutra()
        Dim frm As New frmTABELA_PRECOS_DADOS
        frm.Show()
        frm.txtDESCRICAO.Text = "Faixa recusada"
        frm.btnADICIONAR.PerformClick()
        frm.mskATE.Text = "99:59"
        frm.txtVALOR.Text = "5"
        frm.cmdFAIXA_PRECO_OK.PerformClick()
        Dim r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.False(frm.IsDisposed, r.Mensagem)

        frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(0).Cells(0)
        frm.btnALTERAR.PerformClick()
        frm.mskATE.Text = "12:00"
        frm.cmdFAIXA_PRECO_OK.PerformClick()
        r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, r.Mensagem)
        Assert.Equal(2, CInt(Valor("select count(*) from tabela_precos_itens i join tabela_precos t on t.id = i.tabela_precos_id where t.descricao = 'Faixa recusada'")))
    End Sub

    ''' <summary>A table whose last band repeats from the first keeps that link when Alterar saves it again.</summary>
    <Fact>
    Public Sub Tarifa_AlterarMantemARepeticaoDaUltimaFaixa()
        Dim tabelas As New TabelaPrecos(modPRINCIPAL.DLLSessao)
        Dim itens As New TabelaPrecosItens(modPRINCIPAL.DLLSessao)
        Dim id As Integer
        ' The first table's band takes an ID, so the next table's band IDs differ from their order.
        For Each descricao In {"Repeticao antes", "Repeticao"}
            tabelas.IncluirTabelaDePreco(New TabelaPrecos.stuTABELA_PRECOS With {.Descricao = descricao, .Fim = 1439,
                                         .Segunda = True, .Terca = True, .Quarta = True, .Quinta = True, .Sexta = True, .Sabado = True, .Domingo = True, .Feriado = True})
            id = tabelas.RetornaID(descricao)
            itens.SalvarItemTabela(New TabelaPrecosItens.stuTABELAITENS With {.TabelaPrecosID = id, .De = "00:00", .Ate = "01:00", .TipoValor = TabelaPrecosItens.TipoValorFaixa.Exato, .Valor = 5})
        Next
        Dim primeira = itens.RetornarUltimoIDFaixas()
        itens.SalvarItemTabela(New TabelaPrecosItens.stuTABELAITENS With {.TabelaPrecosID = id, .De = "01:00", .Ate = "", .TipoValor = TabelaPrecosItens.TipoValorFaixa.Exato, .Valor = 2})
        Dim ultima = itens.RetornarUltimoIDFaixas()
        itens.AlterarRepeticaoFaixa(ultima, primeira)

        Dim frm As New frmTABELA_PRECOS_DADOS
        frm.Show()
        frm.Carrega_dados(id)
        Dim r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, r.Mensagem)
        Assert.Equal(primeira, CInt(Valor("select tarifa_faixa_id from tabela_precos_itens where id = " & ultima)))
    End Sub

    ''' <summary>An image chosen for the first item of a line that holds other items is refused and not saved.</summary>
    <Fact>
    Public Sub LayoutTickets_ImagemNaoEntraEmLinhaComOutrosItens()
        Using frm As New frmTICKETS_LAYOUTS
            frm.Show()
            ' Line 3 of the default entry ticket: city, " - " and state.
            frm.lstLINHAS.SelectedValue = 3
            frm.dgvITENS.CurrentCell = frm.dgvITENS.Rows(0).Cells("tipo_campo_descricao")
            frm.cboTIPO_CAMPO.SelectedValue = TicketsLayouts.TipoCampo.GeralImagem
            frm.picIMAGEM_TICKET.Image = New Drawing.Bitmap(100, 10)
            Dim r = Responde(Sub() frm.btnSALVAR_ITEM.PerformClick())
            Assert.Contains("linha em branco", r.Mensagem)
            Assert.Equal(0, CInt(Valor("select count(*) from tickets_layouts_itens where tipo_campo = " & CInt(TicketsLayouts.TipoCampo.GeralImagem))))
        End Using
    End Sub

    ''' <summary>
    ''' With a Topdata equipment the special settings save with the Topdata panel never opened, and a
    ''' reader model chosen there is saved and shown again.
    ''' </summary>
    <Fact>
    Public Sub ConfigEspeciais_ComTopdataGravaEMostraOModeloDoLeitor()
        Dim equipamentos As New Equipamentos(modPRINCIPAL.DLLSessao)
        equipamentos.IncluirEquipamento(New Equipamentos.stuEQUIPAMENTO With {.Codigo = "77", .Descricao = "Inner", .Tipo = TipoEquipamento.GerenciadorInners})
        Try
            Dim frm As New frmCONFIG_ESPECIAIS
            frm.Show()
            Dim r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
            Assert.True(frm.IsDisposed, r.Mensagem)

            frm = New frmCONFIG_ESPECIAIS
            frm.Show()
            frm.cboMODELO_HAMSTER_TOPDATA.SelectedIndex = 1
            r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
            Assert.True(frm.IsDisposed, r.Mensagem)
            Assert.Equal("1", modPRINCIPAL.DLLSessao.LerConfig("ModeloHamsterTopdata"))

            Using frm2 As New frmCONFIG_ESPECIAIS
                frm2.Show()
                Assert.Equal("LC", frm2.cboMODELO_HAMSTER_TOPDATA.Text)
            End Using
        Finally
            equipamentos.ExcluirEquipamento(equipamentos.RetornaID("77"))
        End Try
    End Sub

    ''' <summary>
    ''' A process of two steps whose actions are picked in the grid's combo is saved with those actions;
    ''' shown again, a step changed in the combo is saved changed and a step whose combo is only opened keeps its action.
    ''' </summary>
    <Fact>
    Public Sub Processo_DuasEtapasEscolhidasNaGradeGravaAsAcoes()
        Dim frm As New frmPROCESSOS
        frm.Show()
        frm.btnINCLUIR.PerformClick()
        frm.txtDESCRICAO.Text = "Abrir portão"
        Dim grade = frm.dgvITENS
        Dim escolhe = Sub(linha As Integer, acao As Integer)
                          grade.CurrentCell = grade.Rows(linha).Cells("tipo")
                          grade.BeginEdit(True)
                          If acao >= 0 Then CType(grade.EditingControl, ComboBox).SelectedIndex = acao
                          grade.CurrentCell = grade.Rows(linha).Cells("config")
                      End Sub
        For i = 0 To 1
            grade.CurrentCell = grade.Rows(i).Cells("numero")
            grade.BeginEdit(True)
            grade.EditingControl.Text = (i + 1).ToString
            escolhe(i, 2 * i)
        Next
        Dim acoes = Function() String.Join(",", Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela(
            "select i.tipo from processos_itens i inner join processos p on p.id = i.processo_id where p.descricao = 'Abrir portão' order by i.numero").
            Rows.Cast(Of DataRow).Select(Function(l) l(0).ToString))
        Dim r = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.Equal("1,3", acoes() & r.Mensagem)

        escolhe(0, 1)
        escolhe(1, -1)
        frm.btnCONCLUIR.PerformClick()
        Assert.Equal("2,3", acoes())
        frm.Close()
    End Sub

    ''' <summary>The people export layout opens, and a field added on its "new line" row is saved and listed.</summary>
    <Fact>
    Public Sub LayoutExportacaoPessoas_AbreEGravaUmCampo()
        Using frm As New frmPESSOAS_EXPORTACAO_LAYOUT
            frm.Show()
            frm.cboCAMPO.SelectedIndex = 1
            frm.txtCONFIG.Text = "10"
            frm.btnSALVAR.PerformClick()
            Assert.Equal(frm.cboCAMPO.Text, frm.dgvGRADE.Rows(0).Cells("Campo").Value)
            Assert.Equal("10", Valor("select valor from exportacao_pessoas_layout where campo = " & CInt(frm.cboCAMPO.SelectedValue)))
        End Using
    End Sub

    ''' <summary>The paid tickets export layout opens, and a fixed text added to the header is saved and listed.</summary>
    <Fact>
    Public Sub LayoutExportacaoTicketsPagos_AbreEGravaUmTextoFixo()
        Using frm As New frmEXPORTACAO_TICKETS_PAGOS_LAYOUT
            frm.Show()
            frm.cboCAMPO.SelectedValue = ExportacaoTicketsPagosLayout.TipoCampo.GeralTextoFixo
            frm.txtCONFIG.Text = "PAGOS"
            frm.btnSALVAR.PerformClick()
            Assert.Equal("PAGOS", frm.dgvGRADE.Rows(0).Cells("campo_configuracao").Value)
            Assert.Equal("PAGOS", Valor("select configuracao from exp_tickets_pagos_layout where tipo_campo = " & CInt(ExportacaoTicketsPagosLayout.TipoCampo.GeralTextoFixo)))
        End Using
    End Sub

End Class
