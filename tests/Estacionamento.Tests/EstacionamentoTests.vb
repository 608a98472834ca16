Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' IClassFixture gives the class one fixture, created before its first test and disposed after its
''' last, so all these tests share one database.
''' </summary>
Public Class EstacionamentoTests
    Implements IClassFixture(Of BancoEstacionamentoFixture)

    Private ReadOnly _banco As BancoEstacionamentoFixture

    Public Sub New(banco As BancoEstacionamentoFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' The insert result is not checked, and the ID is found by the description "Cancela " &amp;
    ''' codigo. Every test therefore passes its own code, 901 to 904. Tipo takes an equipment type
    ''' or, in the model test, a model's ID.
    ''' </summary>
    Private Function IncluirEquipamento(codigo As String, tipo As Integer) As Integer
        Dim equipamentos As New Equipamentos(_banco.Sessao)
        equipamentos.IncluirEquipamento(New Equipamentos.stuEQUIPAMENTO With {.Codigo = codigo, .Descricao = "Cancela " & codigo, .Tipo = tipo})
        Return equipamentos.RetornaID("Cancela " & codigo)
    End Function

    ''' <summary>Cadastro de locais: inclusão, leitura, alteração e exclusão, e as recusas.</summary>
    <Fact>
    Public Sub LocalGravadoLidoAlteradoEExcluido()
        Dim locais As New Locais(_banco.Sessao)
        ' The description is trimmed before saving, so "  Portaria Norte " is stored as "Portaria
        ' Norte". That is why the next insert without spaces is a duplicate and " " counts as
        ' empty.
        Assert.Equal(Locais.ResultadoGravacaoLocal.OK, locais.IncluirLocal(New Locais.stuLOCAL With {.Descricao = "  Portaria Norte "}))
        Assert.Equal(Locais.ResultadoGravacaoLocal.DescricaoJaExiste, locais.IncluirLocal(New Locais.stuLOCAL With {.Descricao = "Portaria Norte"}))
        Assert.Equal(Locais.ResultadoGravacaoLocal.DescricaoVazia, locais.IncluirLocal(New Locais.stuLOCAL With {.Descricao = " "}))

        ' The lookup by the trimmed text finds the row, and LocalizarLocal fills the struct passed
        ' in.
        Dim id = locais.RetornaID("Portaria Norte")
        Dim lido As New Locais.stuLOCAL
        Assert.True(locais.LocalizarLocal(id, lido))
        Assert.Equal("Portaria Norte", lido.Descricao)

        ' The change keeps the ID, and the reload shows the new description under it.
        Assert.Equal(Locais.ResultadoGravacaoLocal.OK, locais.AlterarLocal(id, New Locais.stuLOCAL With {.Descricao = "Portaria Sul"}))
        Assert.True(locais.LocalizarLocal(id, lido))
        Assert.Equal("Portaria Sul", lido.Descricao)

        Assert.Equal(Locais.ResultadoExclusaoLocal.OK, locais.ExcluirLocal(id))
        ' After deletion, the lookup by the same ID returns False.
        Assert.False(locais.LocalizarLocal(id, lido))
    End Sub

    ''' <summary>Entrada de ticket pela cancela: spo_ticket_entrada grava o ticket aberto e spo_ticket_at_nident o número.</summary>
    <Fact>
    Public Sub EntradaPelaCancelaGravaTicketAbertoComNumero()
        Dim equipamentoId = IncluirEquipamento("901", TipoEquipamento.Tecnibra)
        ' CriarTicketEntrada returns the ticket with its ID and number. The row is then read
        ' straight from tickets to check what was stored.
        Dim ticket = New Tickets(_banco.Sessao, False).CriarTicketEntrada(equipamentoId, "", 0)

        Assert.True(ticket.ID > 0)
        Using linha = _banco.Banco().RetornaTabela("select estado, entrada_equip_id, entrada_usuario_id, n_identificador from tickets where id = " & ticket.ID)
            Assert.Equal(CInt(Tickets.TipoEstadoTicket.Aberto), CInt(linha.Rows(0)("estado")))
            Assert.Equal(equipamentoId, CInt(linha.Rows(0)("entrada_equip_id")))
            ' User 1 is the one the fixture logs in.
            Assert.Equal(1, CInt(linha.Rows(0)("entrada_usuario_id")))
            Assert.False(String.IsNullOrEmpty(linha.Rows(0)("n_identificador").ToString))
            ' The stored number must equal the one returned, not merely be non-empty.
            Assert.Equal(ticket.NIdentificador, linha.Rows(0)("n_identificador").ToString)
        End Using
    End Sub

    ''' <summary>Entrada sem equipamento: o ticket novo recebe o seu ID e o número fica gravado nele.</summary>
    <Fact>
    Public Sub EntradaSemEquipamentoGravaONumeroNoTicketNovo()
        ' Equipment 0 takes the entry path without a gate.
        Dim ticket = New Tickets(_banco.Sessao, False).CriarTicketEntrada(0, "", 0)

        Assert.True(ticket.ID > 0)
        Using linha = _banco.Banco().RetornaTabela("select n_identificador from tickets where id = " & ticket.ID)
            Assert.Equal(ticket.NIdentificador, linha.Rows(0)("n_identificador").ToString)
        End Using
    End Sub

    ''' <summary>
    ''' Modelos genéricos de arquivo: os ids começam acima de 100 (como ListaEquipamentosDisponiveis
    ''' os separa dos modelos próprios) e um modelo usado por um equipamento não é excluído.
    ''' </summary>
    <Fact>
    Public Sub ModeloGenericoTemIdAcimaDe100ENaoSaiEmUso()
        Dim modelos As New EquipamentosModelos(_banco.Sessao)
        ' MatriculaInicio and MatricualTamanho are set so the reload at the end can show the model
        ' kept its data.
        Assert.Equal(EquipamentosModelos.ResultadoGravacaoModelo.OK, modelos.IncluirModelo(New EquipamentosModelos.stuMODELO With {.Marca = "Relógio", .Modelo = "Arquivo TXT", .MatriculaInicio = 1, .MatricualTamanho = 10}))
        ' The same brand and model is refused even with the other fields left unset.
        Assert.Equal(EquipamentosModelos.ResultadoGravacaoModelo.MarcaModeloJaExiste, modelos.IncluirModelo(New EquipamentosModelos.stuMODELO With {.Marca = "Relógio", .Modelo = "Arquivo TXT"}))
        Dim id = modelos.RetornaID("Relógio", "Arquivo TXT")
        Assert.True(id > 100)
        ' RetornaMarca with True prefixes "Modelo - " to the brand and model joined by a space.
        Assert.Equal("Modelo - Relógio Arquivo TXT", New ListaEquipamentosDisponiveis(_banco.Sessao).RetornaMarca(id, True))

        ' The model's ID is passed as the equipment's type, which puts the model in use.
        IncluirEquipamento("902", id)
        ' ExcluirModelo returns False while an equipment uses the model, and the row keeps its
        ' size of 10.
        Assert.False(modelos.ExcluirModelo(id))
        Dim lido As New EquipamentosModelos.stuMODELO
        Assert.True(modelos.LocalizarModelo(id, lido))
        Assert.Equal(10, lido.MatricualTamanho)
    End Sub

    ''' <summary>Liberação por estação: regravar os periféricos de um par não muda os das outras estações.</summary>
    <Fact>
    Public Sub LiberacaoEstacaoRegravadaSoMudaOProprioPar()
        Dim estacoes As New Estacoes(_banco.Sessao)
        ' Pair (71, 5) is written, then (72, 5), then (71, 5) again with "1|3".
        estacoes.IncluirLiberacaoEstacao(71, 5, "1")
        estacoes.IncluirLiberacaoEstacao(72, 5, "2")
        estacoes.IncluirLiberacaoEstacao(71, 5, "1|3")
        ' Only two rows come back. The third call therefore replaced the pair's "1" instead of
        ' adding a row, and station 72 kept "2".
        Using linhas = _banco.Banco().RetornaTabela("select perifericos from estacoes_liberacao_equipamento where estacao_id in (71, 72) order by estacao_id")
            Assert.Equal({"1|3", "2"}, linhas.Rows.Cast(Of DataRow).Select(Function(l) l("perifericos").ToString))
        End Using
    End Sub

    ''' <summary>
    ''' Importação de pessoas de um arquivo UTF-8 com BOM (como o Bloco de Notas grava): a primeira linha
    ''' é lida nas suas posições e uma data inválida recusa só a sua linha.
    ''' </summary>
    <Fact>
    Public Sub ImportacaoPessoasArquivoComBomEDataInvalida()
        Dim importacao As New ImportacaoPessoas(_banco.Sessao)
        ' Positions are 1-based: the number is in 1 to 4, the name in 5 to 14 and the birth date
        ' in 15 to 24. For "7101Ana       01/02/1990" that gives 7101, Ana with its padding, and
        ' 01/02/1990.
        importacao.IncluirCampo(New ImportacaoPessoas.DadosLayout With {.Campo = ImportacaoPessoas.TipoCampo.NFolha, .Posicao = 1, .Tamanho = 4})
        importacao.IncluirCampo(New ImportacaoPessoas.DadosLayout With {.Campo = ImportacaoPessoas.TipoCampo.Nome, .Posicao = 5, .Tamanho = 10})
        importacao.IncluirCampo(New ImportacaoPessoas.DadosLayout With {.Campo = ImportacaoPessoas.TipoCampo.Nascimento, .Posicao = 15, .Tamanho = 10})
        Dim arquivo = IO.Path.GetTempFileName()
        ' UTF8Encoding(True) writes a byte order mark before the first line. The assertion that
        ' 7101 is imported intact shows the mark is not read into the first field.
        IO.File.WriteAllText(arquivo, "7101Ana       01/02/1990" & vbCrLf & "7102Bia       99/99/1990" & vbCrLf & "7103Caio      03/04/1991" & vbCrLf, New Text.UTF8Encoding(True))

        Dim resultado = importacao.ImportarArquivo(arquivo)
        ' The file is deleted before the asserts, so a failing assert does not leave it behind.
        IO.File.Delete(arquivo)
        Assert.Equal(ImportacaoPessoas.TipoRespostaImportacao.OK, resultado.Resultado)
        Assert.Equal({"2"}, resultado.Rejeitados.Rows.Cast(Of DataRow).Select(Function(l) l("nro_linha").ToString))
        Using linhas = _banco.Banco().RetornaTabela("select n_folha, nome from pessoas where n_folha like '71%' order by n_folha")
            ' The name is stored without its padding, so it reads back as "Ana".
            Assert.Equal({"7101 Ana", "7103 Caio"}, linhas.Rows.Cast(Of DataRow).Select(Function(l) l("n_folha").ToString & " " & l("nome").ToString))
        End Using
    End Sub

    ''' <summary>Relatório de presenças com os argumentos padrão (sem campos adicionais): o par de entrada e saída do dia.</summary>
    <Fact>
    Public Sub PresencaComArgumentosPadraoMontaOParDoDia()
        Dim equipamentoId = IncluirEquipamento("903", TipoEquipamento.Tecnibra)
        Dim db = _banco.Banco()
        db.RetornaTabela("insert into classificacoes (descricao) values ('Presença')")
        ' The person takes the highest classification ID, which is the one just inserted.
        db.RetornaTabela("insert into pessoas (nome, estado, empresa_id, classificacao_id) select 'Rita Presença', 0, 1, max(id) from classificacoes")
        Dim pessoaId = CInt(db.RetornaTabela("select id from pessoas where nome = 'Rita Presença'").Rows(0)(0))
        ' Two events fall on one day, with hora in seconds: 28800 is 08:00 and 43200 is 12:00.
        db.RetornaTabela("insert into eventos_registros (data, hora, tipo, equipamento_id, pessoa_id) values ('2024-03-01', 28800, 2, " & equipamentoId & ", " & pessoaId & "), ('2024-03-01', 43200, 3, " & equipamentoId & ", " & pessoaId & ")")

        ' The same day is both the start and the end of the period, filtered to this person.
        Dim linhas = New Relatorios(_banco.Sessao).DtAcessosPessoalRelPresenca(New Date(2024, 3, 1), New Date(2024, 3, 1), pessoaId).DataTable.Rows
        Assert.Equal(1, linhas.Count)
        Assert.Equal("Rita Presença", linhas(0)("Nome").ToString)
        ' 43200 - 28800 = 14400 seconds, shown as a Total of 04:00:00 in the day's single row.
        Assert.Equal("04:00:00", linhas(0)("Total").ToString)
    End Sub

    ''' <summary>Acesso diário, só o primeiro acesso do dia: um acesso à mesma hora num dia anterior não toma o lugar do dia.</summary>
    <Fact>
    Public Sub PrimeiroAcessoDoDiaIgnoraMesmaHoraEmOutroDia()
        Dim equipamentoId = IncluirEquipamento("904", TipoEquipamento.Tecnibra)
        Dim db = _banco.Banco()
        db.RetornaTabela("insert into pessoas (nome, estado, empresa_id, classificacao_id) values ('Davi Diário', 0, 1, 1)")
        Dim pessoaId = CInt(db.RetornaTabela("select id from pessoas where nome = 'Davi Diário'").Rows(0)(0))
        ' Yesterday's 08:00 access is written first, so it has the lower id.
        db.RetornaTabela("insert into eventos_registros (data, hora, tipo, equipamento_id, pessoa_id) values ('2024-04-01', 28800, 2, " & equipamentoId & ", " & pessoaId & ")")
        ' Today has the same 08:00 event plus one at 12:00. Yesterday's 08:00 has the same hour
        ' and a lower ID, so only the date tells the two 08:00 rows apart.
        db.RetornaTabela("insert into eventos_registros (data, hora, tipo, equipamento_id, pessoa_id) values ('2024-04-02', 28800, 2, " & equipamentoId & ", " & pessoaId & "), ('2024-04-02', 43200, 3, " & equipamentoId & ", " & pessoaId & ")")
        ' The ID of today's 08:00 event is the one expected.
        Dim primeiroDoDia = CInt(db.RetornaTabela("select id from eventos_registros where data = '2024-04-02' and hora = 28800 and pessoa_id = " & pessoaId).Rows(0)(0))

        ' Hours and equipment are passed empty, leaving the date and the first-access flag to
        ' choose the rows.
        Dim filtros As New Relatorios.FiltrosRelatorioAcessoDiario With {.Data = New Date(2024, 4, 2), .HoraInicio = "", .HoraFim = "", .Equipamentos = "", .SomentePrimeiroAcessoDoDia = True}
        Dim linhas = New Relatorios(_banco.Sessao).DtAcessosDiario(filtros).DataTable.Rows
        ' Exactly one row is expected, today's 08:00. The 12:00 event is not the first of the day,
        ' and yesterday's belongs to another date.
        Assert.Equal({primeiroDoDia}, linhas.Cast(Of DataRow).Select(Function(l) CInt(l("id"))))
    End Sub

End Class
