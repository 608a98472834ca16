Imports System.IO
Imports Galnelia.Comum

''' <summary>
''' Exercises the person-related registries against the database from BancoCadastrosPessoasFixture,
''' which xUnit creates once for the class and injects through IClassFixture. Each test opens its
''' own logged-in session with _banco.Sessao() and creates rows through the business classes or
''' IncluiPessoa. It then checks the returned result codes, often linking a person to the record at
''' the end to prove that exclusion is refused. The database is not reset between tests, so the
''' tests use distinct descriptions, numbers and names. LayoutTeste and ExportacaoTeste plug a
''' two-field layout and a fixed query into the export base classes.
''' </summary>
Public Class CadastrosPessoasTests
    Implements IClassFixture(Of BancoCadastrosPessoasFixture)

    Private ReadOnly _banco As BancoCadastrosPessoasFixture

    Public Sub New(ByVal banco As BancoCadastrosPessoasFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' Runs raw SQL through a new Consultas for the given session, so tests can check rows that the
    ''' business classes do not expose.
    ''' </summary>
    Private Function Linhas(ByVal sessao As Sessao, ByVal sql As String) As DataTable
        Return New Consultas(sessao).RetornaTabela(sql)
    End Function

    ' Como frmPESSOA_DADOS.Consistencia e ImportacaoPessoas: classificação nova pela descrição.
    <Fact>
    Public Sub ClassificacaoGravaRecusaRepetidaEmUso()
        Dim sessao = _banco.Sessao()
        Dim classif As New Classificacoes(sessao)
        ' The description is saved with surrounding spaces yet found by "Mensalista", so it is
        ' trimmed before saving.
        Assert.Equal(Classificacoes.ResultadoGravacaoClassif.OK, classif.IncluirClassificacao(New Classificacoes.stuCLASSIF With {.Descricao = " Mensalista ", .ExigirServicos = True}))
        Dim id = classif.RetornaID("Mensalista")
        Assert.True(id > 0)
        Assert.True(classif.VerificarExigirServicos(id))
        Assert.Equal("Mensalista", classif.RetornaDescricao(id))

        ' The repeat check compares against the trimmed text, and a description made only of
        ' spaces counts as empty.
        Assert.Equal(Classificacoes.ResultadoGravacaoClassif.DescricaoJaExiste, classif.IncluirClassificacao(New Classificacoes.stuCLASSIF With {.Descricao = "Mensalista"}))
        Assert.Equal(Classificacoes.ResultadoGravacaoClassif.DescricaoVazia, classif.IncluirClassificacao(New Classificacoes.stuCLASSIF With {.Descricao = "  "}))

        ' Linking a person puts the classification in use, and ExcluirClassificacao then reports
        ' that instead of deleting it.
        _banco.IncluiPessoa(sessao, "Ana", classificacaoID:=id)
        Assert.Equal(Classificacoes.ResultadoExclusaoClassif.PessoasNaClassificacao, classif.ExcluirClassificacao(id))
    End Sub

    ' Como frmFILTRO1 / ImportacaoBanco: inclui, altera e exclui; recusa o filtro com pessoas.
    <Fact>
    Public Sub Filtro1GravaProcessosERecusaExclusaoComPessoas()
        Dim sessao = _banco.Sessao()
        Dim filtro As New Filtro1(sessao)
        Assert.Equal(Filtro1.ResultadoGravacaoFiltro1.OK, filtro.IncluirFiltro1(New Filtro1.stuFILTRO1 With {.Descricao = "Bloco A", .ProcessoLiberadoID = 7}))
        Dim id = filtro.RetornaID("Bloco A")
        Dim dados As New Filtro1.stuFILTRO1
        ' ProcessoNegadoID was never set on insert, so LocalizarFiltro1 reads it back as 0.
        Assert.True(filtro.LocalizarFiltro1(id, dados))
        Assert.Equal(7, dados.ProcessoLiberadoID)
        Assert.Equal(0, dados.ProcessoNegadoID)

        _banco.IncluiPessoa(sessao, "Bia", filtro1ID:=id)
        Assert.Equal(Filtro1.ResultadoExclusaoFiltro1.Associado, filtro.ExcluirFiltro1(id))

        Assert.Equal(Filtro1.ResultadoGravacaoFiltro1.OK, filtro.IncluirFiltro1(New Filtro1.stuFILTRO1 With {.Descricao = "Bloco B"}))
        Dim idB = filtro.RetornaID("Bloco B")
        ' Renaming B to A's description is refused. B has no people, so it can still be deleted,
        ' after which RetornaID returns 0.
        Assert.Equal(Filtro1.ResultadoGravacaoFiltro1.DescricaoJaExiste, filtro.AlterarFiltro1(idB, New Filtro1.stuFILTRO1 With {.Descricao = "Bloco A"}))
        Assert.Equal(Filtro1.ResultadoExclusaoFiltro1.OK, filtro.ExcluirFiltro1(idB))
        Assert.Equal(0, filtro.RetornaID("Bloco B"))
    End Sub

    ' frmESTADOCIVIL_DADOS testa os números: 1 vazia, 2 repetida, 3 caracteres inválidos.
    <Fact>
    Public Sub EstadoCivilDevolveOsCodigosDaTela()
        Dim sessao = _banco.Sessao()
        Dim estados As New EstadosCivis(sessao)
        ' The enum is compared as an integer because the screen tests the numbers; a first
        ' "Casado" saves with 0, and the identical second call hits the repeat rule.
        Assert.Equal(0, CInt(estados.IncluirEstadoCivil(New EstadosCivis.stuESTADOCIVIL With {.Descricao = "Casado"})))
        Assert.Equal(2, CInt(estados.IncluirEstadoCivil(New EstadosCivis.stuESTADOCIVIL With {.Descricao = "Casado"})))
        Assert.Equal(1, CInt(estados.IncluirEstadoCivil(New EstadosCivis.stuESTADOCIVIL With {.Descricao = ""})))
        Assert.Equal(3, CInt(estados.IncluirEstadoCivil(New EstadosCivis.stuESTADOCIVIL With {.Descricao = "x'; drop"})))

        Dim id = estados.RetornaID("Casado")
        _banco.IncluiPessoa(sessao, "Caio", estadoCivilID:=id)
        ' Only asserts that exclusion of a linked state is anything other than Excluido, leaving
        ' the exact refusal code open.
        Assert.NotEqual(EstadosCivis.ResultadoExclusaoEstCivil.Excluido, estados.ExcluirEstadoCivil(id))
    End Sub

    ' Como frmNUMEROSESPECIAIS_DADOS: grava, recusa repetido e com letras; quem incluiu vem do log.
    <Fact>
    Public Sub NumeroEspecialGravaERecusa()
        Dim sessao = _banco.Sessao()
        Dim numeros As New NumerosEspeciais(sessao)
        ' The checks on the number come first: the repeat, "90A1" with a letter and an empty
        ' number each get their own result code, and Obs is not needed for these.
        Assert.Equal(NumerosEspeciais.ResultadoGravacaoNumEspecial.OK, numeros.IncluirNumEspecial(New NumerosEspeciais.stuNUMESPECIAL With {.Numero = "9001", .Obs = "Bombeiros"}))
        Assert.Equal(NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_NumeroJaCadastrado, numeros.IncluirNumEspecial(New NumerosEspeciais.stuNUMESPECIAL With {.Numero = "9001"}))
        Assert.Equal(NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_Caracteres_NUMERO, numeros.IncluirNumEspecial(New NumerosEspeciais.stuNUMESPECIAL With {.Numero = "90A1"}))
        Assert.Equal(NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_PreenchimentoCampoNumero, numeros.IncluirNumEspecial(New NumerosEspeciais.stuNUMESPECIAL With {.Numero = ""}))

        Dim dados As New NumerosEspeciais.stuNUMESPECIAL
        Assert.True(numeros.LocalizarNumEspecial("9001", dados))
        Assert.Equal("Bombeiros", dados.Obs)
        ' The creation user comes from the log row written under the logged-in user, so it must
        ' equal the ID that Sessao() put in DadosUsuario.
        Assert.Equal(sessao.DadosUsuario.ID, dados.ControleReg.CriacaoIDUsuario)

        ' A person whose n_identificador equals the special number blocks its exclusion.
        _banco.IncluiPessoa(sessao, "Davi", nIdentificador:="9001")
        Assert.Equal(NumerosEspeciais.ResultadoExclusaoNumEspecial.NumeroEmPessoas, numeros.ExcluirNumEspecial("9001"))
    End Sub

    ' Como frmPESSOA_DADOS.Gravacao: checa a grade, apaga e inclui os números da pessoa.
    <Fact>
    Public Sub VariosNumerosRecusaNumeroDeOutraPessoa()
        Dim sessao = _banco.Sessao()
        ' Eva holds 555 as her main identifier, so 555 is taken before any extra number is added.
        Dim outra = _banco.IncluiPessoa(sessao, "Eva", nIdentificador:="555")
        Dim pessoa = _banco.IncluiPessoa(sessao, "Fabio")
        Dim grade As New DataTable
        grade.Columns.Add("pessoa_id", GetType(Integer))
        grade.Columns.Add("numero", GetType(String))
        grade.Rows.Add(pessoa, "777")

        Dim numeros As New PessoasVariosNumeros(sessao)
        ' Checa_Dados only validates the grid; IncluirNumero does the write, making 777 a stored
        ' extra number of Fabio.
        Assert.Equal(PessoasVariosNumeros.ResultadoGravacaoNumero.OK, numeros.Checa_Dados(grade).Resultado)
        numeros.IncluirNumero(New PessoasVariosNumeros.stuNUMEROS With {.PessoaID = pessoa, .Numero = "777", .NivelID = 1})

        grade.Rows.Add(pessoa, "555")
        Dim checagem = numeros.Checa_Dados(grade)
        Assert.Equal(PessoasVariosNumeros.ResultadoGravacaoNumero.NumeroIdentificadorJaCadastrado, checagem.Resultado)
        ' Refused numbers come back as a comma-terminated list; here it has one entry, "555,".
        Assert.Equal("555,", checagem.NumeroIdentificadorRecusados)

        ' Row 1 now claims 777 for Eva while 777 is already an extra number of Fabio, which gives
        ' the additional-number conflict.
        grade.Rows(1)("pessoa_id") = outra
        grade.Rows(1)("numero") = "777"
        Assert.Equal(PessoasVariosNumeros.ResultadoGravacaoNumero.NumeroAdicionalJaCadastrado, numeros.Checa_Dados(grade).Resultado)

        numeros.ExcluirNumeroPessoa(pessoa)
        ' ExcluirNumeroPessoa removes all extra numbers of the person, confirmed by counting rows
        ' directly.
        Assert.Equal(0, Linhas(sessao, "select id from pessoas_varios_numeros where pessoa_id = " & pessoa).Rows.Count)
    End Sub

    ' Como a comunicação online: a mensagem da pessoa vale só nos equipamentos escolhidos.
    <Fact>
    Public Sub MensagemEspecificaPorEquipamento()
        Dim sessao = _banco.Sessao()
        Dim pessoa = _banco.IncluiPessoa(sessao, "Gil")
        Dim mensagens As New MensagensEspecificas(sessao)
        ' Equipments 3 and 5 each get an entry for the person, so RetornaID finds one for 5 and
        ' returns 0 for 4.
        Assert.Equal(MensagensEspecificas.ResultadoGravacaoMensagem.OK, mensagens.IncluirMensagem(New MensagensEspecificas.stuMensagemEspecifica With {
            .PessoaID = pessoa, .Mensagem = "PROCURE A PORTARIA", .Equipamentos = New List(Of Integer) From {3, 5}}))
        ' A message with no text set is rejected as empty.
        Assert.Equal(MensagensEspecificas.ResultadoGravacaoMensagem.MensagemVazia, mensagens.IncluirMensagem(New MensagensEspecificas.stuMensagemEspecifica With {.PessoaID = pessoa}))

        Dim id = mensagens.RetornaID(pessoa, 5)
        Assert.True(id > 0)
        Assert.Equal(0, mensagens.RetornaID(pessoa, 4))
        Dim dados As New MensagensEspecificas.stuMensagemEspecifica
        Assert.True(mensagens.LocalizarMensagem(id, dados))
        Assert.Equal("PROCURE A PORTARIA", dados.Mensagem)
        Assert.Equal(MensagensEspecificas.ResultadoExclusaoMensagem.OK, mensagens.ExcluirMensagem(id))
        ' Deleting the same id again finds nothing and reports MensagemNaoEncontrada rather than
        ' OK.
        Assert.Equal(MensagensEspecificas.ResultadoExclusaoMensagem.MensagemNaoEncontrada, mensagens.ExcluirMensagem(id))
    End Sub

    ' Como frmALTERACOES_MASSA: reajuste percentual só nos serviços do filtro.
    <Fact>
    Public Sub ReajusteDeServicosPorPercentual()
        Dim sessao = _banco.Sessao()
        Dim pessoa = _banco.IncluiPessoa(sessao, "Hugo")
        Dim db = modPUBLICO.Cria_Database(sessao)
        ' Services get explicit ids 901 and 902, and each is linked to the person with value 100.
        For Each servico In {1, 2}
            db.Inicia_Insert("servicos")
            db.Insere_Campo("id", 900 + servico, Galnelia.DBA.TiposCampos.Inteiro)
            db.Insere_Campo("descricao", "Serviço " & servico, Galnelia.DBA.TiposCampos.Texto)
            db.Atualiza()
            db.Inicia_Insert("pessoas_servicos")
            db.Insere_Campo("pessoa_id", pessoa, Galnelia.DBA.TiposCampos.Inteiro)
            db.Insere_Campo("servico_id", 900 + servico, Galnelia.DBA.TiposCampos.Inteiro)
            db.Insere_Campo("valor", 100D, Galnelia.DBA.TiposCampos.Monetario)
            db.Atualiza()
        Next

        ' Valor uses a decimal comma. In Percentual mode "10,5" means 10.5 percent, so 100 becomes
        ' 100 × 1.105 = 110.5.
        Dim filtros As New AlteracoesMassa.Filtros With {.PessoaId = pessoa, .Modo = AlteracoesMassa.TModos.Percentual, .Valor = "10,5"}
        filtros.ListaServicoId.Add(901)
        ' Only service 901 is in ListaServicoId, so the returned count of adjusted rows is 1.
        Assert.Equal(1, New AlteracoesMassa(sessao).ReajustarValoresServicos(filtros))

        Dim valores = Linhas(sessao, "select servico_id, valor from pessoas_servicos where pessoa_id = " & pessoa & " order by servico_id")
        Assert.Equal(110.5D, CDec(valores.Rows(0)("valor")))
        ' Service 902 is outside the filter and keeps its 100.
        Assert.Equal(100D, CDec(valores.Rows(1)("valor")))
    End Sub

    ''' <summary>O layout de um produto, como LayoutExportacaoPessoasEstacionamento o faz (002).</summary>
    Private Class LayoutTeste
        Inherits LayoutExportacaoPessoas
        Public Sub New(s As Sessao)
            MyBase.New(s)
        End Sub
        ''' <summary>
        ''' The space field's description comes from RetornarDescricaoCampo, which ignores its
        ''' argument and always returns "Espaços".
        ''' </summary>
        Protected Overrides Function CarregarListaCampos() As Dictionary(Of Integer, String)
            Return New Dictionary(Of Integer, String) From {{campoEspaco, RetornarDescricaoCampo(Nothing)}, {campoNome, "Nome"}}
        End Function
        Protected Overrides Function RetornarDescricaoCampo(campo As System.Enum) As String
            Return "Espaços"
        End Function
    End Class

    Private Class ExportacaoTeste
        Inherits PessoasExportacao
        Public Sub New(s As Sessao)
            MyBase.New(s)
        End Sub
        Protected Overrides Function CarregarLayout() As List(Of LayoutExportacaoPessoas.LayoutItem)
            ' The export reads the layout saved in the database through LayoutTeste, so the items
            ' the test includes change the output.
            Return New LayoutTeste(_sessao).RetornarListaLayoutExportacao()
        End Function
        Protected Overrides Function RetornarConsultaSql() As String
            Return "select nome from pessoas where nome like 'Exp%' order by nome"
        End Function
        Protected Overrides Function RetornarValorCampo(item As LayoutExportacaoPessoas.LayoutItem, linha As DataRow) As String
            ' A space item writes as many blanks as its Valor. Any other item passes the name
            ' through FormatarCampo; with Valor 5, "Expedito" becomes "Exped".
            If item.Campo = LayoutExportacaoPessoas.campoEspaco Then Return Space(CInt(item.Valor))
            Return FormatarCampo(linha("nome").ToString, item.Valor)
        End Function
    End Class

    ' Como frmPESSOAS_EXPORTACAO_LAYOUT e frmPESSOAS_EXPORTACAO: monta o layout e grava o arquivo.
    <Fact>
    Public Sub ExportacaoDePessoasPeloLayout()
        Dim sessao = _banco.Sessao()
        _banco.IncluiPessoa(sessao, "Expedito")
        Dim layout As New LayoutTeste(sessao)
        ' With the layout cleared, GerarArquivoExportacao throws PessoasExportacaoException.
        layout.ExcluirLayout()
        Assert.Throws(Of PessoasExportacaoException)(Sub() Call New ExportacaoTeste(sessao).GerarArquivoExportacao(Path.GetTempFileName()))

        ' Both items are sent with Ordem 0, yet the list comes back with the space first and the
        ' name second.
        Assert.Equal(LayoutExportacaoPessoas.ResultadoGravacaoItemLayout.Sucesso, layout.IncluirLayoutItem(New LayoutExportacaoPessoas.LayoutItem With {.Campo = LayoutExportacaoPessoas.campoNome, .Valor = "5", .Ordem = 0}))
        Assert.Equal(LayoutExportacaoPessoas.ResultadoGravacaoItemLayout.Sucesso, layout.IncluirLayoutItem(New LayoutExportacaoPessoas.LayoutItem With {.Campo = LayoutExportacaoPessoas.campoEspaco, .Valor = "2", .Ordem = 0}))
        Dim itens = layout.RetornarListaLayoutExportacao()
        Assert.Equal({LayoutExportacaoPessoas.campoEspaco, LayoutExportacaoPessoas.campoNome}, itens.Select(Function(i) i.Campo).ToArray)
        Assert.Equal("Nome", itens(1).NomeCampo)

        Dim arquivo = Path.GetTempFileName()
        Call New ExportacaoTeste(sessao).GerarArquivoExportacao(arquivo)
        ' Two blanks followed by the name cut to five characters give "  Exped".
        Assert.Equal("  Exped", File.ReadAllLines(arquivo)(0))

        Assert.Equal(LayoutExportacaoPessoas.ResultadoExclusaoItemLayout.Sucesso, layout.ExcluirLayoutItem(itens(0).Id))
        ' After the first item is deleted, the remaining one is renumbered to order 0.
        Assert.Equal(0, layout.RetornarListaLayoutExportacao().Single.Ordem)
        File.Delete(arquivo)
    End Sub

End Class

''' <summary>
''' Needs no database fixture: a bare Sessao is enough for the card reader call.
''' </summary>
Public Class CartoesMifareTests
    ' Como frmPESSOA_DADOS.Eventos (lnkLER_MIFARE): a leitora sem cartão devolve o erro dela.
    <Fact>
    Public Sub LeituraSemCartaoDevolveOErroDaLeitora()
        Dim numero As String = "original"
        ' With no card present, the reader call must return a positive Erro and a non-empty
        ' Mensagem.
        Dim retorno = New CartoesMifare(New Sessao).HMifareLerGravar(CartoesMifare.TipoAcaoHMifare.Ler, numero)
        Assert.True(retorno.Erro > 0, retorno.Mensagem)
        Assert.False(String.IsNullOrEmpty(retorno.Mensagem))
        ' The number passed by reference keeps "original", so a failed read does not overwrite it.
        Assert.Equal("original", numero)
    End Sub
End Class
