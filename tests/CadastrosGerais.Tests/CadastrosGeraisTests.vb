Imports System.Drawing
Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Cada cadastro como as telas o chamam (frm*_DADOS ao concluir, a lista ao excluir) e como a
''' comunicação on-line e a importação o leem, conferindo as linhas gravadas e as recusas.
''' </summary>
<Collection("banco cadastros gerais")>
Public Class CadastrosGeraisTests

    Private ReadOnly _banco As BancoCadastrosGeraisFixture
    Private ReadOnly _sessao As Sessao

    Public Sub New(ByVal banco As BancoCadastrosGeraisFixture)
        _banco = banco
        _sessao = banco.Sessao
        Assert.Empty(banco.ErrosScripts)
        ' Fails every test early if the shared database was built with script errors or the admin
        ' login did not succeed.
        Assert.NotEqual(0, _sessao.DadosUsuario.ID)
    End Sub

    ''' <summary>
    ''' Inserts a person with one integer column set and returns its id, used to create the links
    ''' that block deletions.
    ''' </summary>
    Private Function IncluiPessoa(ByVal nome As String, ByVal campo As String, ByVal valor As Integer) As Integer
        Dim db = modPUBLICO.Cria_Database(_sessao)
        db.Inicia_Insert("pessoas")
        db.Insere_Campo("nome", nome, TiposCampos.Texto)
        db.Insere_Campo(campo, valor, TiposCampos.Inteiro)
        db.Atualiza()
        Return db.RetornaUltimoID("pessoas")
    End Function

    <Fact>
    Public Sub AmbienteGravaControlaLotacaoERecusa()
        Dim ambientes As New Ambientes(_sessao)
        ' The description has surrounding spaces and is found below by its trimmed text. Current
        ' quantity 1 of a maximum 2 is used in the capacity check.
        Dim dados As New Ambientes.stuAMBIENTE With {.Descricao = " Garagem A ", .LotacaoMaxima = 2, .QuantidadeAtual = 1}

        Assert.Equal(Ambientes.ResultadoGravacaoAmbientes.OK, ambientes.IncluirAmbiente(dados))
        Dim id = ambientes.RetornaID("Garagem A")
        Assert.NotEqual(0, id)
        ' Re-sending the same data gives DescricaoExiste. A struct with no description gives
        ' FaltaDescricao.
        Assert.Equal(Ambientes.ResultadoGravacaoAmbientes.DescricaoExiste, ambientes.IncluirAmbiente(dados))
        Assert.Equal(Ambientes.ResultadoGravacaoAmbientes.FaltaDescricao, ambientes.IncluirAmbiente(New Ambientes.stuAMBIENTE With {.LotacaoMaxima = 1}))
        ' An update with current quantity 3 above a capacity of 2 is refused.
        Assert.Equal(Ambientes.ResultadoGravacaoAmbientes.QuantidadeAtualMaiorQueLotacao,
                     ambientes.AlterarAmbiente(id, New Ambientes.stuAMBIENTE With {.Descricao = "Garagem A", .LotacaoMaxima = 2, .QuantidadeAtual = 3}))
        ' A session with no logged-in user cannot write, because creation control needs the user
        ' ID.
        Assert.Equal(Ambientes.ResultadoGravacaoAmbientes.UsuarioNaoEncontrado,
                     New Ambientes(_banco.SessaoSemUsuario).IncluirAmbiente(New Ambientes.stuAMBIENTE With {.Descricao = "Outro", .LotacaoMaxima = 1}))

        ' Tickets / catracas: a entrada soma até a lotação.
        Assert.False(ambientes.AtingiuLotacaoMaxima(id))
        ambientes.SalvaQuantidadeAtual(id, 2)
        Assert.True(ambientes.AtingiuLotacaoMaxima(id))

        ' frmAMBIENTE_DADOS: vagas por empresa regravadas por inteiro.
        ambientes.InserirEmpresaAmbiente(id, 1, 1, 0)
        ambientes.AlterarQuantidadeAtualEmpresa(id, 1, 1)
        Using dt = ambientes.RetornaEmpresas(id)
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal(1, CInt(dt.Rows(0)("quantidade_atual")))
        End Using

        Dim pessoa = IncluiPessoa("No ambiente", "ambiente_id", id)
        ' A person in the environment blocks deletion. Once deleted, the environment's company
        ' rows in ambientes_empresas go with it.
        Assert.Equal(Ambientes.ResultadoExclusaoAmbientes.EmUsoPorPessoas, ambientes.ExcluirAmbiente(id))
        _banco.Consulta("delete from pessoas where id = " & pessoa)
        Assert.Equal(Ambientes.ResultadoExclusaoAmbientes.OK, ambientes.ExcluirAmbiente(id))
        Assert.Equal(0, _banco.Consulta("select * from ambientes_empresas where ambiente_id = " & id).Rows.Count)
    End Sub

    <Fact>
    Public Sub VeiculoPlacaUnicaELigacoesComPessoas()
        Dim veiculos As New Veiculos(_sessao)
        ' The plate is given in lowercase and found by its uppercase form.
        Assert.Equal(Veiculos.ResultadoGravacaoVeiculo.OK, veiculos.IncluirVeiculo(New Veiculos.stuVEICULO With {.Placa = "abc1d23", .Marca = "Fiat", .TipoVeiculoID = 1}))
        Dim id = veiculos.RetornaID("ABC1D23")
        Assert.NotEqual(0, id)
        ' The same plate repeats; a blank plate counts as missing; an apostrophe in the colour is
        ' rejected on update.
        Assert.Equal(Veiculos.ResultadoGravacaoVeiculo.CamposRepetidos, veiculos.IncluirVeiculo(New Veiculos.stuVEICULO With {.Placa = "ABC1D23"}))
        Assert.Equal(Veiculos.ResultadoGravacaoVeiculo.PreenchaCampoOBrigatorio, veiculos.IncluirVeiculo(New Veiculos.stuVEICULO With {.Placa = " "}))
        Assert.Equal(Veiculos.ResultadoGravacaoVeiculo.CampoCorInvalido, veiculos.AlterarVeiculo(id, New Veiculos.stuVEICULO With {.Placa = "ABC1D23", .Cor = "x'y"}))

        Dim dados As New Veiculos.stuVEICULO
        Assert.True(veiculos.LocalizarVeiculo(id, dados))
        Assert.Equal("Fiat", dados.Marca)

        ' frmVEICULOS_DADOS / frmPESSOA_DADOS: as ligações voltam como lista para "in".
        Dim p1 = IncluiPessoa("Dono 1", "ambiente_id", 0), p2 = IncluiPessoa("Dono 2", "ambiente_id", 0)
        veiculos.IncluiVeiculosPessoas(id, p1)
        veiculos.IncluiVeiculosPessoas(id, p2)
        ' With person ids 10 and 11, for example, the result is "(10, 11)", ready for an SQL in
        ' clause.
        Assert.Equal("(" & p1 & ", " & p2 & ")", veiculos.RetornaLigacoesPessoas(id))
        veiculos.ApagaVeiculosPessoas(id, p1)
        ' A person with no vehicles gets an empty string, not "()". Callers must check for it
        ' before building an in clause.
        Assert.Equal("", veiculos.RetornaLigacoesVeiculos(p1))
        Assert.Equal("(" & id & ")", veiculos.RetornaLigacoesVeiculos(p2))
    End Sub

    <Fact>
    Public Sub FeriadosPadroesEDataRepetida()
        Dim feriados As New Feriados(_sessao)
        ' Twelve rows are expected for the year, including movable holidays computed from it.
        feriados.IncluirFeriadosPadroes(2024)
        Assert.Equal(12, _banco.Consulta("select id from feriados where extract(year from data) = 2024").Rows.Count)
        Assert.NotEqual(0, feriados.RetornaID(#3/31/2024#))   ' Páscoa
        Assert.NotEqual(0, feriados.RetornaID(#2/13/2024#))   ' Carnaval
        Assert.NotEqual(0, feriados.RetornaID(#5/30/2024#))   ' Corpus Christi

        ' A date already taken by a standard holiday is refused whatever the description. A struct
        ' with no date is refused as invalid.
        Assert.Equal(Feriados.ResultadoGravacaoFeriado.DataExistente, feriados.IncluirFeriado(New Feriados.stuFERIADO With {.Data = #12/25/2024#, .Descricao = "Outro"}))
        Assert.Equal(Feriados.ResultadoGravacaoFeriado.DataInvalida, feriados.IncluirFeriado(New Feriados.stuFERIADO With {.Descricao = "Sem data"}))
        ' frmFERIADO trata um resultado diferente de zero como falha.
        Assert.False(CBool(feriados.ExcluirFeriado(feriados.RetornaID(#12/25/2024#))))
        Assert.True(CBool(feriados.ExcluirFeriado(feriados.RetornaID(#12/25/2024#))))
    End Sub

    <Fact>
    Public Sub CameraFabricanteEExclusaoRecusada()
        Dim cameras As New Cameras(_sessao)
        Dim dados As New Cameras.stuCAMERA With {.Descricao = "Portaria", .Numero = 3, .Fabricante = Cameras.TipoFabricante.Dahua, .IP = "10.0.0.9", .Porta = 554}
        ' Success, a repeated description, and an empty struct refused for its description.
        Assert.Equal(Cameras.ResultadoGravacaoCamera.GravadoComSucesso, cameras.IncluirCamera(dados))
        Assert.Equal(Cameras.ResultadoGravacaoCamera.DescricaoDuplicada, cameras.IncluirCamera(dados))
        Assert.Equal(Cameras.ResultadoGravacaoCamera.DescricaoInvalida, cameras.IncluirCamera(New Cameras.stuCAMERA))

        Dim id = cameras.RetornaID("Portaria")
        Dim lido As New Cameras.stuCAMERA
        Assert.True(cameras.LocalizarCamera(id, lido))
        Assert.Equal(Cameras.TipoFabricante.Dahua, lido.Fabricante)
        Assert.Equal(554, lido.Porta)
        Assert.Equal("Portaria", cameras.RetornaDescricao(id))

        ' A photo type bound to the camera blocks its deletion. The camera stays in the shared
        ' database, so other tests must avoid this description.
        _banco.Consulta("insert into fotos_cadastro (descricao, camera_id) values ('Rosto', " & id & ")")
        Assert.Equal(Cameras.ResultadoExclusaoCamera.ExistemTiposDeFotoConfigurados, cameras.ExcluirCamera(id))
    End Sub

    <Fact>
    Public Sub PlantaBaixaComImagemEItens()
        Dim plantas As New PlantasBaixas(_sessao)
        ' A 40x30 image and a fixed background colour, both checked after reading back.
        Dim dados As New PlantasBaixas.stuPLANTABAIXA With {.Nome = "Térreo", .CorFundo = Color.Navy, .TamanhoImagem = PlantasBaixas.TipoTamanhoImagem.Original, .ImagemPlanta = New Bitmap(40, 30)}
        Assert.True(plantas.IncluirPlantaBaixa(dados))
        Dim id = plantas.RetornaID("Térreo")
        ' The config is split on semicolons. The first field gives EquipamentoID 5, and the
        ' warning text keeps its own semicolon, so the last field takes everything after the
        ' earlier separators.
        plantas.IncluiItensPlantaBaixa(New PlantasBaixas.stuITEM_PLANTA With {.PlantaBaixaID = id, .Localizacao = New Point(12, 34), .Tipo = PlantasBaixas.TipoItemPlantaBaixa.Equipamento, .Config = "5;3;1;Atenção; portão"})
        plantas.IncluiItensPlantaBaixa(New PlantasBaixas.stuITEM_PLANTA With {.PlantaBaixaID = id, .Tipo = PlantasBaixas.TipoItemPlantaBaixa.Camera, .Config = "2"})

        Dim lida As New PlantasBaixas.stuPLANTABAIXA
        Assert.True(plantas.LocalizarPlantaBaixa(id, lida))
        ' Compared by ToArgb because Color equality also compares the name, so a known colour and
        ' its read-back value can differ.
        Assert.Equal(Color.Navy.ToArgb, lida.CorFundo.ToArgb)
        Assert.Equal(40, lida.ImagemPlanta.Width)

        Dim itens = plantas.RetornaItensPlantaBaixa(id)
        Assert.Equal(2, itens.Length)
        Dim equip = plantas.RetornaConfigEquipamento(itens.First(Function(i) i.Tipo = PlantasBaixas.TipoItemPlantaBaixa.Equipamento).Config)
        Assert.Equal(5, equip.EquipamentoID)
        Assert.Equal(PlantasBaixas.PlantaConfigEquipSentidos.Entrada, equip.ExibirSentido)
        Assert.Equal("Atenção; portão", equip.AvisoAcesso)
        Assert.Equal(New Point(12, 34), itens.First(Function(i) i.Tipo = PlantasBaixas.TipoItemPlantaBaixa.Equipamento).Localizacao)

        ' A second plan with the same name is refused. Deleting the plan also removes its items,
        ' so the list comes back empty.
        Assert.False(plantas.IncluirPlantaBaixa(dados))
        Assert.True(plantas.ExcluirPlantaBaixa(id))
        Assert.Empty(plantas.RetornaItensPlantaBaixa(id))
    End Sub

    <Fact>
    Public Sub LiberacoesEBloqueiosExtrasComGrupos()
        Dim grupos As New LiberacoesExtrasGrupo(_sessao)
        ' The first insert succeeds and the same description then fails. The group id is read back
        ' by description.
        Assert.Equal(LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.OK, grupos.IncluirGrupoLibExtra(New LiberacoesExtrasGrupo.stuLIBEXTRAGRUPO With {.Descricao = "Evento"}))
        Assert.Equal(LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.DescricaoJaExiste, grupos.IncluirGrupoLibExtra(New LiberacoesExtrasGrupo.stuLIBEXTRAGRUPO With {.Descricao = "Evento"}))
        Dim grupo = grupos.RetornaID("Evento")
        Dim pessoa = IncluiPessoa("Convidado", "ambiente_id", 0)

        Dim liberacoes As New LiberacoesExtras(_sessao)
        ' NumeroAcessos is a string, and the assertions below show it stored as integer 2.
        ' Equipamentos is a comma list.
        Dim libExtra As New LiberacoesExtras.stuLIBEXTRA With {.PessoaID = pessoa, .GrupoExtraID = grupo, .DataInicio = #1/10/2025#, .DataFim = #1/12/2025#,
                                                       .HoraInicio = "08:00", .HoraFim = "18:30", .Sentido = LiberacoesExtras.SentidoLibExtras.SomenteEntrada, .NumeroAcessos = "2", .Equipamentos = "3,7"}
        Assert.Equal(LiberacoesExtras.ResultadoGravacaoLibExtra.OK, liberacoes.IncluirLiberacaoExtra(libExtra))
        libExtra.DataFim = #1/1/2025#
        ' An end date before the start date gives PeriodoInvalido.
        Assert.Equal(LiberacoesExtras.ResultadoGravacaoLibExtra.PeriodoInvalido, liberacoes.IncluirLiberacaoExtra(libExtra))

        ' ComunicacaoOnline compara as horas com Minutos(CStr(...)) e o sentido com ConfigurarLiberacao.
        Dim linha = _banco.Consulta("select * from liberacoes_extras where pessoa_id = " & pessoa).Rows(0)
        ' "18:30" becomes 18 × 60 + 30 = 1110 minutes, the form the on-line comparison uses.
        Assert.Equal(18 * 60 + 30, modPUBLICO.Minutos(CStr(linha("hora_fim"))))
        ' SomenteEntrada must be stored with the same value as the Entrada used when the
        ' permission is applied.
        Assert.Equal(CInt(ConfigurarLiberacao.SentidoLiberacaoExtra.Entrada), CInt(linha("sentido")))
        Assert.Equal(2, CInt(linha("n_acessos")))

        ' Deleting the group deletes its permissions too. A second delete of the same id reports
        ' NaoEncontrado.
        Assert.Equal(LiberacoesExtrasGrupo.ResultadoExclusaoGrupoLibExtra.OK, grupos.ExcluirGrupoLibExtra(grupo))
        Assert.Equal(0, _banco.Consulta("select id from liberacoes_extras where pessoa_id = " & pessoa).Rows.Count)
        Assert.Equal(LiberacoesExtrasGrupo.ResultadoExclusaoGrupoLibExtra.NaoEncontrado, grupos.ExcluirGrupoLibExtra(grupo))

        Dim gruposBloq As New BloqueiosExtrasGrupo(_sessao)
        Assert.Equal(BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.OK, gruposBloq.IncluirGrupoBloqueioExtra(New BloqueiosExtrasGrupo.stuBLOQEXTRASGRUPO With {.Descricao = "Férias"}))
        Dim bloqueios As New BloqueiosExtras(_sessao)
        ' A block with only a start date and hour, tied to a group looked up by description.
        Dim bloq As New BloqueiosExtras.stuBLOQEXTRAS With {.PessoaID = pessoa, .GrupoBloqueioID = gruposBloq.RetornaID("Férias"), .DataInicio = #2/1/2025#,
                                                           .HoraInicio = "00:00", .MsgDisplay = "Em férias", .Tipo = ConfigurarLiberacao.TipoImportacoes.Horario}
        Assert.Equal(BloqueiosExtras.ResultadoGravacaoBloqExtra.OK, bloqueios.IncluirBloqueioExtra(bloq))
        ' Without a person the block is refused before anything is written.
        Assert.Equal(BloqueiosExtras.ResultadoGravacaoBloqExtra.PessoaNaoInformada, bloqueios.IncluirBloqueioExtra(New BloqueiosExtras.stuBLOQEXTRAS With {.DataInicio = #2/1/2025#, .HoraInicio = "00:00"}))
        Dim idBloq = CInt(_banco.Consulta("select id from bloqueios_extras where pessoa_id = " & pessoa).Rows(0)("id"))
        Assert.Equal(BloqueiosExtras.ResultadoExclusaoBloqExtra.OK, bloqueios.ExcluirBloqueioExtra(idBloq))
        ' Deleting the same id again gives a non-zero, non-OK result.
        Assert.NotEqual(0, CInt(bloqueios.ExcluirBloqueioExtra(idBloq)))
    End Sub

    <Fact>
    Public Sub LiberacaoManualGravaHoraEmSegundos()
        Dim liberacoes As New LiberacoesManuais(_sessao)
        Dim dados As New LiberacoesManuais.DadosLiberacoesManuais
        dados.Data = CDate("2025-03-04")
        ' The hour 08:30:15 is stored as seconds since midnight: 28800 + 1800 + 15 = 30615.
        dados.Hora = CDate("08:30:15")
        dados.EquipamentoId = 4
        dados.UsuarioId = _sessao.DadosUsuario.ID
        dados.TipoLiberacao = LiberacoesManuais.TipoLiberacao.LiberacaoContinua
        Assert.True(liberacoes.IncluirLiberacaoManual(dados))

        Dim linha = _banco.Consulta("select * from liberacoes_manuais where equipamento_id = 4").Rows(0)
        Assert.Equal(8 * 3600 + 30 * 60 + 15, CInt(linha("hora")))
        ' LiberacaoContinua must be written with the same value as Continua.
        Assert.Equal(CInt(LiberacoesManuais.TipoLiberacao.Continua), CInt(linha("tipo_liberacao")))
        ' No PessoaId was set, and the column ends up NULL.
        Assert.True(IsDBNull(linha("pessoa_id")))

        ' An empty struct is refused, and the method returns False.
        Assert.False(liberacoes.IncluirLiberacaoManual(New LiberacoesManuais.DadosLiberacoesManuais))
        ' Person 0 gives an empty string. An id with no person gives a non-empty result.
        Assert.Equal("", liberacoes.ConsultarLiberacaoPessoa(0))
        Assert.NotEqual("", liberacoes.ConsultarLiberacaoPessoa(987654))
    End Sub

End Class
