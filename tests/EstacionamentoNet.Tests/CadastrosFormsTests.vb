Imports ConfiguradorBancoDeDados
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>The registration screens, each job through the form's own buttons.</summary>
<Collection("BancoEstacionamento")>
Public Class CadastrosFormsTests

    ''' <summary>
    ''' Every test stops here if the scripts did not create the database. xUnit builds a new
    ''' instance for each test, so each test starts with a fresh admin session in
    ''' modPRINCIPAL.DLLSessao.
    ''' </summary>
    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraComoAdmin()
    End Sub

    ''' <summary>
    ''' Inserts a person with only a name and finds the ID by that name, so each test uses a name no
    ''' other test in the collection uses. The name goes into the SQL between quotes.
    ''' </summary>
    Private Shared Function NovaPessoa(ByVal nome As String) As Integer
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into pessoas (nome) values ('" & nome & "')")
        Return CInt(Valor("select id from pessoas where nome = '" & nome & "'"))
    End Function

    ''' <summary>
    ''' List with its editing panel (as frmFILTRO3-5, frmTIPOSFOTOS, frmPERGUNTASADICIONAIS): an
    ''' empty description is refused, a new one is saved and listed, and Alterar edits that row.
    ''' </summary>
    <Fact>
    Public Sub Classificacao_RecusaVazia_GravaListaEAltera()
        ' The list form is shown so that loading fills its grid, and Incluir opens an empty
        ' editing panel.
        Dim frm As New frmCLASSIFICACAO
        frm.Show()
        frm.btnINCLUIR.PerformClick()
        ' Concluir with no description answers with a message containing "Preencha" and saves
        ' nothing.
        Assert.Contains("Preencha", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)

        frm.txtDESCRICAO.Text = "Mensalista"
        frm.chkEXIGIR_SERVICO.Checked = True
        frm.btnCONCLUIR.PerformClick()
        ' The checked box is stored in exigir_servico.
        Assert.True(CBool(Valor("select exigir_servico from classificacoes where descricao = 'Mensalista'")))
        ' The saved row now appears in the grid. Single would also fail if the description were
        ' listed twice.
        Dim linha = frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("descricao").Value.ToString = "Mensalista")

        ' Setting CurrentCell selects the row that Alterar opens.
        frm.dgvGRADE.CurrentCell = linha.Cells("descricao")
        frm.btnALTERAR.PerformClick()
        frm.txtDESCRICAO.Text = "Mensalista 2"
        frm.btnCONCLUIR.PerformClick()
        ' The ID cell read before editing finds the same row renamed, not a second row.
        Assert.Equal("Mensalista 2", Valor("select descricao from classificacoes where id = " & linha.Cells("id").Value.ToString))
        frm.Close()
    End Sub

    ''' <summary>An agreement's value must be a number; a numeric one is saved with its type.</summary>
    <Fact>
    Public Sub Convenio_RecusaValorNaoNumerico()
        Dim frm As New frmCONVENIOS
        frm.Show()
        frm.btnINCLUIR.PerformClick()
        frm.txtDESCRICAO.Text = "Farmácia"
        ' SelectedValue is given the enum's integer.
        frm.cboTIPO.SelectedValue = CInt(Galnelia.Estacionamento.Convenios.TipoConvenio.DescontoEmMinutos)
        frm.txtVALOR.Text = "dez"
        ' "dez" is not numeric, so Concluir answers with a message naming Valor and no row is
        ' written.
        Assert.Contains("Valor", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)
        Assert.Null(Valor("select id from convenios where descricao = 'Farmácia'"))

        frm.txtVALOR.Text = "30"
        frm.btnCONCLUIR.PerformClick()
        ' With "30" the record is saved, and its tipo column holds 3.
        Assert.Equal(3, CInt(Valor("select tipo from convenios where descricao = 'Farmácia' and valor = '30'")))
        frm.Close()
    End Sub

    ''' <summary>The bank editor saves a new bank and loads it back (number included) for editing.</summary>
    <Fact>
    Public Sub BancoDados_GravaECarrega()
        Dim frm As New frmBANCOS_DADOS
        frm.Show()
        frm.txtDESCRICAO.Text = "Banco Teste"
        frm.txtNUMERO.Text = "341"
        ' A successful Concluir closes the editor, which disposes it.
        frm.btnCONCLUIR.PerformClick()
        Assert.True(frm.IsDisposed)

        ' A new editor loads the saved bank by ID and shows the number typed before.
        frm = New frmBANCOS_DADOS
        frm.Show()
        frm.CarregaDados(CInt(Valor("select id from bancos where descricao = 'Banco Teste'")))
        Assert.Equal("341", frm.txtNUMERO.Text)
        frm.Close()
    End Sub

    ''' <summary>A level is saved with its items in the grid's order as the route, each equipment once.</summary>
    <Fact>
    Public Sub NivelDados_GravaItensNaOrdemDaRota()
        ' Two equipments are inserted directly so the combo lists them when the form loads.
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into equipamentos (descricao, tipo) values ('Catraca A', 1), ('Catraca B', 1)")
        Dim frm As New frmNIVEL_DADOS
        frm.Show()
        frm.txtDESCRICAO.Text = "Portaria"
        frm.chkUSAR_ROTA.Checked = True
        ' FindStringExact gives the index of the exact text. B is added before A so the route
        ' order differs from the alphabetical order.
        frm.cboEQUIPAMENTO.SelectedIndex = frm.cboEQUIPAMENTO.FindStringExact("Catraca B")
        frm.btnADICIONAR.PerformClick()
        frm.cboEQUIPAMENTO.SelectedIndex = frm.cboEQUIPAMENTO.FindStringExact("Catraca A")
        frm.btnADICIONAR.PerformClick()
        ' Adding A a second time answers with a "já está" message and leaves the list unchanged.
        Assert.Contains("já está", Responde(Sub() frm.btnADICIONAR.PerformClick()).Mensagem)
        frm.btnCONCLUIR.PerformClick()

        ' Route position 1 holds Catraca B, the first one added, so the grid's order, not the
        ' names, sets the route.
        Assert.Equal("Catraca B", Valor("select e.descricao from niveis_itens i inner join niveis n on n.id = i.nivel_id inner join equipamentos e on e.id = i.equipamento_id where n.descricao = 'Portaria' and i.rota_ordem = 1"))
        ' Two items are saved, so the refused duplicate never reached the table.
        Assert.Equal(2, CInt(Valor("select count(*) from niveis_itens i inner join niveis n on n.id = i.nivel_id where n.descricao = 'Portaria'")))
    End Sub

    ''' <summary>
    ''' A person's extra block is saved for the checked equipment; editing it replaces the block,
    ''' and an "a partir de" block has no end.
    ''' </summary>
    <Fact>
    Public Sub BloqueioExtraEspecifico_GravaESubstituiAoAlterar()
        Dim pessoa = NovaPessoa("Bia Bloqueio")
        Dim frm As New frmBLOQUEIOEXTRA_ESPECIFICA_DADOS
        ' The person is given to the form before Show.
        frm.InformaPessoa(pessoa)
        frm.Show()
        ' "1000" typed into the masked box is stored as "10:00", as the lookup by hora_fim shows.
        frm.mskHORA_INICIO.Text = "0800"
        frm.mskHORA_FIM.Text = "1000"
        frm.btnCONCLUIR.PerformClick()
        Dim id = CInt(Valor("select id from bloqueios_extras where pessoa_id = " & pessoa & " and hora_fim = '10:00'"))

        frm = New frmBLOQUEIOEXTRA_ESPECIFICA_DADOS
        frm.InformaPessoa(pessoa)
        frm.Show()
        ' A second editor loads the saved block by ID. Index 1 of the type combo is then saved as
        ' tipo 1 with no end date.
        frm.CarregaDados(id)
        frm.cboTIPO.SelectedIndex = 1
        frm.btnCONCLUIR.PerformClick()
        Assert.Equal(1, CInt(Valor("select count(*) from bloqueios_extras where pessoa_id = " & pessoa & " and tipo = 1 and data_fim is null")))
        ' There is one row for the person in all, so saving the edit replaced the block rather
        ' than adding a second one.
        Assert.Equal(1, CInt(Valor("select count(*) from bloqueios_extras where pessoa_id = " & pessoa)))
    End Sub

    ''' <summary>A group of extra authorizations gives each person of the group one row; saving again does not duplicate them.</summary>
    <Fact>
    Public Sub GrupoLiberacaoExtra_UmaLinhaPorPessoa()
        Dim pessoa = NovaPessoa("Caio Grupo")
        Dim frm As New frmLIBERACAOEXTRA_DADOS
        frm.Show()
        frm.txtDESCRICAO.Text = "Evento"
        frm.mskHORA_INICIO.Text = "1800"
        frm.mskHORA_FIM.Text = "2300"
        ' The end date is two days after the start.
        frm.dtpDATA_FIM.Value = frm.dtpDATA_INICIO.Value.AddDays(2)
        ' The person is added straight to the grid's DataTable, ID first, then name.
        CType(frm.dgvPESSOAS.DataSource, DataTable).Rows.Add(pessoa, "Caio Grupo")
        frm.btnCONCLUIR.PerformClick()
        Dim grupo = CInt(Valor("select id from liberacoes_extras_grupo where descricao = 'Evento'"))

        frm = New frmLIBERACAOEXTRA_DADOS
        frm.Show()
        frm.Carrega_dados(grupo)
        ' The reloaded group shows the typed "2300" as "23:00".
        Assert.Equal("23:00", frm.mskHORA_FIM.Text)
        frm.btnCONCLUIR.PerformClick()
        ' After the loaded group is saved again, the person still has a single row in it.
        Assert.Equal(1, CInt(Valor("select count(*) from liberacoes_extras where grupo_extra_id = " & grupo & " and pessoa_id = " & pessoa)))
    End Sub

    ''' <summary>The person's vehicles come checked and are returned in the "(1, 2)" form frmPESSOA_DADOS saves.</summary>
    <Fact>
    Public Sub PessoaVeiculos_RetornaOsMarcados()
        Dim pessoa = NovaPessoa("Duda Veiculo")
        Dim veiculos As New Veiculos(modPRINCIPAL.DLLSessao)
        veiculos.IncluirVeiculo(New Veiculos.stuVEICULO With {.Placa = "AAA1111"})
        veiculos.IncluirVeiculo(New Veiculos.stuVEICULO With {.Placa = "BBB2222"})
        ' Only BBB2222 is linked to the person.
        veiculos.IncluiVeiculosPessoas(veiculos.RetornaID("BBB2222"), pessoa)

        Using frm As New frmPESSOA_VEICULOS
            frm.InformarPessoa(pessoa)
            frm.Show()
            ' The linked vehicle comes checked, and RetornaVeiculos gives its ID between
            ' parentheses.
            Assert.Equal("(" & veiculos.RetornaID("BBB2222") & ")", frm.RetornaVeiculos)
            frm.dgvVEICULOS.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("placa").Value.ToString = "AAA1111").Cells("selecionado").Value = True
            ' Checking AAA1111 in the selecionado cell adds its ID, so the result splits into two
            ' parts at the comma.
            Assert.Equal(2, frm.RetornaVeiculos.Split(","c).Length)
        End Using
    End Sub

    ''' <summary>An answer typed in the grid is saved for the person and shown again.</summary>
    <Fact>
    Public Sub RespostasAdicionais_GravaResposta()
        Dim pessoa = NovaPessoa("Eva Respostas")
        ' A Tamanho of 3 is enough for "O+".
        Call New PerguntasAdicionais(modPRINCIPAL.DLLSessao).IncluirPergunta(New PerguntasAdicionais.stuPERGUNTA With {.Descricao = "Tipo sanguíneo", .Tamanho = 3})
        Dim frm As New frmRESPOSTASADICIONAIS
        frm.Show()
        frm.Carrega_dados(pessoa, False)
        ' The answer is typed into the resposta cell of the grid's first row.
        frm.dgvRESPOSTAS.Rows(0).Cells("resposta").Value = "O+"
        frm.btnCONCLUIR.PerformClick()
        ' The person is new, so the first answer row for them is the one just saved.
        Assert.Equal("O+", Valor("select resposta from pessoas_respostas where pessoa_id = " & pessoa))
    End Sub

    ''' <summary>The message details show the message; only its recipient may reply.</summary>
    <Fact>
    Public Sub MensagemDetalhes_RespostaSoParaODestinatario()
        Dim mensagens As New UsuariosMensagens(modPRINCIPAL.DLLSessao)
        ' Eu is the ID of the admin logged in by EntraComoAdmin.
        Dim eu = modPRINCIPAL.DLLSessao.DadosUsuario.ID
        ' One message goes to the logged-in user, and the next is sent by that user.
        mensagens.IncluirMensagem(New UsuariosMensagens.stUsuarioMensagem With {.RemetenteID = 1, .DestinoID = eu, .Assunto = "Para mim", .Texto = "a"})
        mensagens.IncluirMensagem(New UsuariosMensagens.stUsuarioMensagem With {.RemetenteID = eu, .DestinoID = 1, .Assunto = "Enviada", .Texto = "b"})

        Using frm As New frmMENSAGENS_USUARIOS_DETALHES
            frm.Show()
            ' The same form is reloaded by ID for each message, each ID found by its subject.
            frm.InformaID(CInt(Valor("select id from usuarios_mensagens where assunto = 'Para mim'")))
            Assert.Equal("a", frm.txtTEXTO.Text)
            ' The message addressed to the user can be answered.
            Assert.True(frm.btnRESPONDER.Visible)
            frm.InformaID(CInt(Valor("select id from usuarios_mensagens where assunto = 'Enviada'")))
            ' The message the user sent shows no reply button.
            Assert.False(frm.btnRESPONDER.Visible)
        End Using
    End Sub

    ''' <summary>A new active person is saved through Concluir and reopens as active.</summary>
    <Fact>
    Public Sub PessoaDados_IncluiEReabreAtiva()
        ' The classification and access level are created first so their combos list them.
        Call New Classificacoes(modPRINCIPAL.DLLSessao).IncluirClassificacao(New Classificacoes.stuCLASSIF With {.Descricao = "Morador"})
        Call New Galnelia.Estacionamento.Niveis(modPRINCIPAL.DLLSessao).IncluirNivelDeAcesso(New Galnelia.Estacionamento.Niveis.stuNIVEL With {.Descricao = "Garagem"})
        Dim frm As New frmPESSOA_DADOS
        frm.Show()
        ' The defaults are loaded before the fields are filled, so the values set afterwards
        ' override them.
        frm.Carrega_Dados_Padroes()
        ' The text typed as matrícula is saved in n_identificador, as the lookup below shows.
        frm.txtMATRICULA.Text = "4321"
        frm.txtNOME.Text = "Rui Inclusao"
        frm.cboCLASSIF.SelectedIndex = frm.cboCLASSIF.FindStringExact("Morador")
        ' Index 0 of the state combo is Ativo, which the query and the reopened form both confirm.
        frm.cboESTADO.SelectedIndex = 0
        frm.cboHORARIO.SelectedIndex = 0
        frm.cboNIVEL.SelectedIndex = frm.cboNIVEL.FindStringExact("Garagem")
        Dim respostas = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        ' If the form stayed open, the message it answered with becomes the failure text.
        Assert.True(frm.IsDisposed, respostas.Mensagem)
        Dim id = CInt(Valor("select id from pessoas where nome = 'Rui Inclusao' and n_identificador = '4321' and estado = " & CInt(TipoEstadoPessoa.Ativo)))

        frm = New frmPESSOA_DADOS
        frm.Show()
        ' Reopened by ID, the state combo is back on index 0.
        frm.Carrega_dados(id)
        Assert.Equal(0, frm.cboESTADO.SelectedIndex)
        frm.Close()
    End Sub

    ''' <summary>The default person's state picked in the special settings is saved as that state and shown again.</summary>
    <Fact>
    Public Sub ConfigEspeciais_PadraoPessoaGravaEMostraOEstado()
        Dim frm As New frmCONFIG_ESPECIAIS
        frm.Show()
        frm.chkPessoas_Padroes.Checked = True
        ' Index 3 is saved as Desligado.
        frm.cboESTADO.SelectedIndex = 3
        Dim respostas = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, respostas.Mensagem)
        Dim padrao As New Galnelia.Estacionamento.Pessoas.stuPESSOA_PADRAO
        ' CarregarPadroes returns True and fills the struct with the stored defaults. The defaults
        ' stay in the shared database for the tests that follow.
        Assert.True(New Galnelia.Estacionamento.Pessoas(modPRINCIPAL.DLLSessao).CarregarPadroes(padrao))
        Assert.Equal(TipoEstadoPessoa.Desligado, padrao.Estado)

        Using frm2 As New frmCONFIG_ESPECIAIS
            frm2.Show()
            ' A new settings form shows the saved state on the same index, so index and state map
            ' both ways.
            Assert.Equal(3, frm2.cboESTADO.SelectedIndex)
        End Using
    End Sub

    ''' <summary>The order typed on Incluir over the "0" shown is the one saved, on both screens with an order field.</summary>
    <Fact>
    Public Sub PerguntasETiposFotos_IncluirGravaAOrdemDigitada()
        Dim perguntas As New frmPERGUNTASADICIONAIS
        perguntas.Show()
        perguntas.btnINCLUIR.PerformClick()
        perguntas.txtDESCRICAO.Text = "Aceita newsletter"
        ' The order box shows 0 on Incluir, and the 2 typed over it must reach the saved row.
        perguntas.numORDEM.Text = "2"
        ' Any message Concluir shows goes unchecked, and only the stored order is asserted.
        Responde(Sub() perguntas.btnCONCLUIR.PerformClick())
        Assert.Equal(2, CInt(Valor("select ordem from perguntas_adicionais where descricao = 'Aceita newsletter'")))
        perguntas.Close()

        Dim fotos As New frmTIPOSFOTOS
        fotos.Show()
        fotos.btnINCLUIR.PerformClick()
        fotos.txtDESCRICAO.Text = "Documento frente"
        ' The photo types screen gets the same check against its own table, fotos_cadastro.
        fotos.numORDEM.Text = "2"
        Responde(Sub() fotos.btnCONCLUIR.PerformClick())
        Assert.Equal(2, CInt(Valor("select ordem from fotos_cadastro where descricao = 'Documento frente'")))
        fotos.Close()
    End Sub

    ''' <summary>Saving a station keeps its liberation of a device its list leaves out, here an offline one.</summary>
    <Fact>
    Public Sub EstacaoDados_GuardaLiberacaoDeEquipamentoForaDaLista()
        ' The equipment is offline (on_line false) and the station allows entry, both inserted
        ' directly.
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into equipamentos (descricao, tipo, on_line) values ('Cancela Offline', 1, false)")
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into estacoes (nome, permite_entrada) values ('Guarita Norte', true)")
        Dim estacao = CInt(Valor("select id from estacoes where nome = 'Guarita Norte'"))
        Dim equipamento = CInt(Valor("select id from equipamentos where descricao = 'Cancela Offline'"))
        ' The station's liberation of that equipment is written with no peripherals before the
        ' form opens.
        Call New Galnelia.Estacionamento.Estacoes(modPRINCIPAL.DLLSessao).IncluirLiberacaoEstacao(estacao, equipamento, "")

        Dim frm As New frmESTACOES_DADOS
        frm.Show()
        ' The list of devices is empty, which the form says in a message box.
        Responde(Sub() frm.Carrega_dados(estacao))
        Dim respostas = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        ' The form closes on success, and otherwise the failure reports its message.
        Assert.True(frm.IsDisposed, respostas.Mensagem)
        ' The liberation row still names the offline equipment, although the form never listed it.
        Assert.Equal(equipamento, CInt(Valor("select equipamento_id from estacoes_liberacao_equipamento where estacao_id = " & estacao)))
    End Sub

    ''' <summary>With the identifier masked, the person list and the person search still show their columns.</summary>
    <Fact>
    Public Sub PessoaListaEBusca_ComMascaraDoIdentificador()
        ' At least one person exists, so both grids have rows.
        NovaPessoa("Gil Mascara")
        ' The mask setting is saved in the shared database, and the Finally restores it even when
        ' an assert fails.
        modPRINCIPAL.DLLSessao.SalvarConfig("UsarMascaraNIdentificador", "True")
        Try
            Using lista As New frmPESSOA
                lista.Show()
                ' With the mask on, column 1 is hidden and column 2 keeps its "Nome" header.
                Assert.False(lista.dgvGRADE.Columns(1).Visible)
                Assert.Equal("Nome", lista.dgvGRADE.Columns(2).HeaderText)
            End Using
            Using busca As New frmPESSOA_BUSCA
                busca.Show()
                ' The search grid fills only after OK.
                busca.btnOK.PerformClick()
                Assert.False(busca.dgvGRADE.Columns(1).Visible)
                ' Column 1 is hidden here too, and column 4 is still "Ramal", so the columns did
                ' not shift.
                Assert.Equal("Ramal", busca.dgvGRADE.Columns(4).HeaderText)
            End Using
        Finally
            modPRINCIPAL.DLLSessao.SalvarConfig("UsarMascaraNIdentificador", "False")
        End Try
    End Sub

    ''' <summary>A range added after another was deleted is the one Alterar then opens.</summary>
    <Fact>
    Public Sub HorarioDados_AlteraAFaixaIncluidaAposExcluirOutra()
        Using frm As New frmHORARIO_DADOS
            frm.Show()
            ' Each pass adds a range from the typed start to 18:00.
            For Each inicio In {"0800", "1000", "1400"}
                frm.btnADICIONAR.PerformClick()
                frm.mskINICIO.Text = inicio
                frm.mskFIM.Text = "1800"
                frm.btnOK.PerformClick()
                If inicio = "1000" Then
                    ' Right after 10:00 is added, row 0, the 08:00 range, is deleted, so 10:00 and
                    ' 14:00 remain after the last pass.
                    frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(0).Cells(1)
                    frm.btnEXCLUIR.PerformClick()
                End If
            Next

            ' Row 1 is the 14:00 range added after the deletion, and Alterar loads it into the
            ' editor.
            frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows(1).Cells(1)
            frm.btnALTERAR.PerformClick()
            ' The mask shows the typed 1400 as 14:00.
            Assert.Equal("14:00", frm.mskINICIO.Text)
        End Using
    End Sub

    ''' <summary>A user barred from deleting product types presses Delete on a type's row: the type stays.</summary>
    <Fact>
    Public Sub TiposProdutos_TeclaDeleteSemDireitoDeExcluirNaoExclui()
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into produtos_tipos (descricao) values ('Bebidas Delete')")
        Dim usuario = modPRINCIPAL.DLLSessao.DadosUsuario.ID
        ' The logged-in user loses the right to delete product types.
        Call New RestricoesCadastros(modPRINCIPAL.DLLSessao).IncluirRestricao(usuario, RestricoesCadastros.TiposTelasCadastro.TIPOS_PRODUTOS, RestricoesCadastros.TiposAcao.Excluir)
        Try
            Using frm As New frmTIPOS_PRODUTOS
                frm.Show()
                frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("descricao").Value) = "Bebidas Delete").Cells("descricao")
                ' OnKeyDown is protected, so it is called through reflection to press Delete on
                ' the grid. Any confirmation is answered Yes, leaving the restriction as the only
                ' thing that can stop the deletion.
                Responde(Sub() GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.dgvGRADE, {New KeyEventArgs(Keys.Delete)}), DialogResult.Yes)
            End Using
            ' The type is still there, exactly once.
            Assert.Equal(1, CInt(Valor("select count(*) from produtos_tipos where descricao = 'Bebidas Delete'")))
        Finally
            ' The restriction for this user and screen is removed in Finally so later tests keep
            ' the right.
            Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("delete from restricoes_cadastros where usuario_id = " & usuario & " and tela = " & CInt(RestricoesCadastros.TiposTelasCadastro.TIPOS_PRODUTOS))
        End Try
    End Sub

    ''' <summary>
    ''' Concluir keeps the person's services when the service picked in the box was deleted meanwhile
    ''' (at another station): each link is saved again.
    ''' </summary>
    <Fact>
    Public Sub PessoaServicos_ConcluirGuardaOsServicosComAEscolhaDaCaixaExcluida()
        Dim pessoa = NovaPessoa("Ivo Servicos")
        Dim tipos As New TiposServicos(modPRINCIPAL.DLLSessao)
        tipos.IncluirTipoServico(New TiposServicos.stuTIPO_SERVICO With {.Descricao = "Aulas Servicos"})
        Dim servicos As New Servicos(modPRINCIPAL.DLLSessao)
        For Each descricao In {"Natação Servicos", "Judô Servicos"}
            ' Both services are periodic, due on day 10 and priced at 90, under the one new type.
            servicos.IncluirServico(New Servicos.stuSERVICO With {.Descricao = descricao, .TipoServicoID = tipos.RetornaID("Aulas Servicos"), .Valor = 90, .Geracao = Servicos.TipoGeracao.Periodica, .DiaVencimento = 10, .Intervalo = 1})
        Next
        ' Only Natação is linked to the person before the form opens.
        Call New PessoasServicos(modPRINCIPAL.DLLSessao).IncluirPessoaServico(New PessoasServicos.stuPESSOAS_SERVICOS With {
            .PessoaID = pessoa, .ServicoID = servicos.RetornaID("Natação Servicos"), .DataInicio = Now.Date, .DiaVencimento = 10, .Valor = 90})

        Dim frm As New frmPESSOA_SERVICOS
        frm.InformaPessoa(pessoa)
        frm.Show()
        ' The box points at Judô, which the next step deletes.
        frm.cboTIPO_SERVICO.SelectedValue = servicos.RetornaID("Judô Servicos")
        ' Another station deletes the service picked in the box.
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("delete from servicos where descricao = 'Judô Servicos'")
        Dim respostas = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        ' Concluir still closes the form.
        Assert.True(frm.IsDisposed, respostas.Mensagem)
        ' The person keeps a single link: Natação is saved again, and the deleted Judô adds none.
        Assert.Equal(1, CInt(Valor("select count(*) from pessoas_servicos where pessoa_id = " & pessoa)))
    End Sub

    ''' <summary>With gaps in the stored order, moving a type up swaps it with the one above and leaves the others where they were.</summary>
    <Fact>
    Public Sub TiposVeiculos_SubirComLacunasNaOrdemTrocaSoOsDois()
        ' Orders 1001, 1005 and 1007 leave gaps of 4 and 2.
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into tipos_veiculos (descricao, ordem) values ('Van', 1001), ('Ônibus', 1005), ('Trator', 1007)")
        Using frm As New frmTIPOSVEICULOS
            frm.Show()
            ' Trator's row is picked by its description in cell 1.
            frm.dgvGRADE.CurrentCell = frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(1).Value.ToString = "Trator").Cells(1)
            ' Moving up swaps Trator with Ônibus, the type above it.
            frm.btnCIMA.PerformClick()
        End Using
        Dim tipos = Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("select descricao from tipos_veiculos where descricao in ('Van', 'Ônibus', 'Trator') order by ordem")
        ' Read back by order, Van keeps its place and Trator now comes before Ônibus.
        Assert.Equal({"Van", "Trator", "Ônibus"}, tipos.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Sub

    ''' <summary>The default types added while the quick search hides rows are numbered after all the types.</summary>
    <Fact>
    Public Sub TiposVeiculos_PadroesComFiltroVemDepoisDeTodos()
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into tipos_veiculos (descricao, ordem) values ('Carreta', 1), ('Reboque', 2)")
        ' The count is taken before the defaults are added.
        Dim total = CInt(Valor("select count(*) from tipos_veiculos"))
        Using frm As New frmTIPOSVEICULOS
            frm.Show()
            frm.txtPESQUISA_RAPIDA.Text = "Carreta"
            ' OnKeyDown is called through reflection to press Enter in the quick search, which
            ' leaves only Carreta in the grid.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.txtPESQUISA_RAPIDA, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal(1, frm.dgvGRADE.Rows.Count)
            ' The defaults are added, with the question answered Yes, while one row shows.
            Responde(Sub() frm.btnPADROES.PerformClick(), DialogResult.Yes)
        End Using
        ' Carro is numbered total + 1: with 10 stored types it gets 11, counted over every stored
        ' type and not over the one row shown.
        Assert.Equal(total + 1, CInt(Valor("select ordem from tipos_veiculos where descricao = 'Carro'")))
    End Sub

    ''' <summary>A periodic service saved with a new type typed in keeps the interval the user gave.</summary>
    <Fact>
    Public Sub ServicosDados_NovoTipoDigitadoGuardaOIntervalo()
        Dim frm As New frmSERVICOS_DADOS
        frm.Show()
        frm.txtDESCRICAO.Text = "Aula de natação"
        ' Typing a name that is not in the list leaves no type selected, as it does for the user.
        frm.cboTIPO_SERVICO.SelectedIndex = -1
        ' The typed name is a type not yet in the list.
        frm.cboTIPO_SERVICO.Text = "Esportes"
        ' Periódica is picked by its exact text.
        frm.cboGERACAO.SelectedIndex = frm.cboGERACAO.FindStringExact("Periódica")
        frm.txtDIA_VENCIMENTO.Text = "10"
        ' The interval of 3 must survive the new type being created on save.
        frm.txtINTERVALO.Text = "3"
        Dim respostas = Responde(Sub() frm.btnCONCLUIR.PerformClick())
        Assert.True(frm.IsDisposed, respostas.Mensagem)
        Assert.Equal(3, CInt(Valor("select intervalo from servicos where descricao = 'Aula de natação'")))
    End Sub

    ''' <summary>A registration (3) or communication (2) password with a character Usuarios refuses reopens the password panel on that type.</summary>
    <Fact>
    Public Sub UsuarioDados_SenhaRecusadaAbreOProprioTipo()
        ' Type indices 3 and 2 each get a fresh form from the Using.
        For Each tipo In {3, 2}
            Using frm As New frmUSUARIOS_DADOS
                frm.Show()
                frm.txtNOME.Text = "Lia Senhas"
                ' The private LinkClicked handler is invoked through reflection with the label's
                ' first link, which opens the password panel.
                GetType(frmUSUARIOS_DADOS).GetMethod("lnkSENHAS_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                    Invoke(frm, {frm.lnkSENHAS, New LinkLabelLinkClickedEventArgs(frm.lnkSENHAS.Links(0))})
                ' Picks a password type, types the password and its repetition, and saves them
                ' with btnSalvar inside Responde.
                Dim defineSenha = Sub(indice As Integer, senha As String)
                                      frm.cboTIPO_SENHA.SelectedIndex = indice
                                      frm.txtNOVA_SENHA.Text = senha
                                      frm.txtR_SENHA.Text = senha
                                      Responde(Sub() frm.btnSalvar.PerformClick())
                                  End Sub
                ' Index 0 gets "lia1", which has only letters and digits.
                defineSenha(0, "lia1")
                ' The tested type gets "ab;12", whose semicolon is its one character that is
                ' neither a letter nor a digit.
                defineSenha(tipo, "ab;12")
                ' Concluir refuses the password with "contém caracteres inválidos".
                Assert.Contains("contém caracteres inválidos", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)
                ' The panel is left on the refused type, not on index 0.
                Assert.Equal(tipo, frm.cboTIPO_SENHA.SelectedIndex)
            End Using
        Next
    End Sub

End Class
