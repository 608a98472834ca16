Imports System.Drawing
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports Galnelia.Estacionamento

''' <summary>
''' Os cadastros gerais que moram em Galnelia.Estacionamento (002: Empresas, Horarios, Niveis,
''' ArquivoImportacao).
''' </summary>
<Collection("banco cadastros gerais")>
Public Class CadastrosGeraisEstacionamentoTests


    Private ReadOnly _banco As BancoCadastrosGeraisFixture
    Private ReadOnly _sessao As Sessao

    Public Sub New(ByVal banco As BancoCadastrosGeraisFixture)
        _banco = banco
        _sessao = banco.Sessao
        ' Stops every test early if the scripts reported errors or the admin login failed, instead
        ' of failing later with less clear errors.
        Assert.Empty(banco.ErrosScripts)
        Assert.NotEqual(0, _sessao.DadosUsuario.ID)
    End Sub

    ''' <summary>
    ''' Inserts a person with a name and one integer column set, and returns its new id. Tests use
    ''' it to create the reference that blocks a deletion.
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
    Public Sub EmpresaComLogoEControleDeRegistro()
        ' frmEMPRESA_DADOS grava com New Empresas(sessão, True): o documento é exigido.
        Dim empresas As New Empresas(_sessao, True)
        ' The 8x8 bitmap is read back by width to show the logo round-trips. The same struct is
        ' then fed through each validation in turn.
        Dim dados As New Empresas.stuEMPRESA With {.Nome = "Galpão Norte", .Cidade = "Campinas", .Pais = "Brasil", .Logo = New Bitmap(8, 8),
                                                  .TipoDocumento = Empresas.TDocumento.CNPJ}
        ' With TipoDocumento set to CNPJ and no CNPJ given, the record is refused before anything
        ' else is checked.
        Assert.Equal(Empresas.ResultadoGravacaoEmpresa.CNPJFaltando, empresas.IncluirEmpresa(dados))
        dados.CNPJ = "11.222.333/0001-81"
        dados.ResponsavelEmail = "sem-arroba"
        Assert.Equal(Empresas.ResultadoGravacaoEmpresa.ResponsavelEmailFormatoInvalido, empresas.IncluirEmpresa(dados))
        dados.ResponsavelEmail = "ana@galpao.com"
        Assert.Equal(Empresas.ResultadoGravacaoEmpresa.OK, empresas.IncluirEmpresa(dados))
        ' Sending identical data again yields DuplicouChave. Changing only the name then yields
        ' DuplicouCNPJ. So when both name and CNPJ repeat, the name check is the one reported.
        Assert.Equal(Empresas.ResultadoGravacaoEmpresa.DuplicouChave, empresas.IncluirEmpresa(dados))
        dados.Nome = "Outro nome"
        Assert.Equal(Empresas.ResultadoGravacaoEmpresa.DuplicouCNPJ, empresas.IncluirEmpresa(dados))

        Dim id = empresas.RetornaID("Galpão Norte")
        Dim lida As New Empresas.stuEMPRESA
        Assert.True(New Empresas(_sessao).LocalizarEmpresa(id, lida))
        Assert.Equal("Brasil", lida.Pais)
        ' Creation control data records the ID of the logged-in user.
        Assert.Equal(_sessao.DadosUsuario.ID, lida.ControleReg.CriacaoIDUsuario)
        Assert.Equal(8, lida.Logo.Width)

        ' Sem trocar o logotipo (mudouLogo = False) ele fica; relatórios o leem por RetornaLogo.
        lida.Logo = Nothing
        ' With mudouLogo False, a Nothing logo does not clear the stored image. RetornaLogo still
        ' returns one afterwards.
        Assert.Equal(Empresas.ResultadoGravacaoEmpresa.OK, empresas.AlterarEmpresa(id, lida, False))
        Assert.NotNull(New Empresas(_sessao, False, False).RetornaLogo(id))
        Assert.Equal("Galpão Norte", New Empresas(_sessao, False, False).RetornaNome(id))

        ' Id 1 is refused as the main company, whatever data it holds.
        Assert.Equal(Empresas.ResultadoExclusaoEmpresa.ImpossivelExcluirEmpresaPrincipal, empresas.ExcluirEmpresa(1))
        Dim pessoa = IncluiPessoa("Funcionário", "empresa_id", id)
        ' The person's empresa_id blocks the deletion. After that row is removed by raw SQL,
        ' deletion succeeds and the logo is gone with the record.
        Assert.Equal(Empresas.ResultadoExclusaoEmpresa.PessoasLigadas, empresas.ExcluirEmpresa(id))
        _banco.Consulta("delete from pessoas where id = " & pessoa)
        Assert.Equal(Empresas.ResultadoExclusaoEmpresa.OK, empresas.ExcluirEmpresa(id))
        Assert.Null(empresas.RetornaLogo(id))
    End Sub

    <Fact>
    Public Sub HorarioComFaixasEquipamentosENivel()
        ' frmHORARIO_DADOS.btnCONCLUIR: cabeçalho, depois cada faixa e seus equipamentos.
        Dim horarios As New Horarios(_sessao)
        ' In order, these check a new name, a repeated name and a missing name.
        Assert.Equal(Horarios.ResultadoGravacaoHorario.OK, horarios.IncluirHorario(New Horarios.stuHORARIO With {.Nome = "Comercial"}))
        Assert.Equal(Horarios.ResultadoGravacaoHorario.ExisteHorario, horarios.IncluirHorario(New Horarios.stuHORARIO With {.Nome = "Comercial"}))
        Assert.Equal(Horarios.ResultadoGravacaoHorario.NomeNaoInformado, horarios.IncluirHorario(New Horarios.stuHORARIO))
        Dim id = horarios.RetornaID("Comercial")

        Dim itens As New HorariosItens(_sessao)
        ' A range from 08:00 to 18:00 on Monday and Friday only, checked below against the seg and
        ' ter columns.
        Dim faixa As New HorariosItens.stuHORARIOITENS With {.HorarioID = id, .Inicio = "08:00", .Fim = "18:00", .Segunda = True, .Sexta = True,
                                                              .LimiteAcessos = 2, .TipoLimite = TipoLimiteItemHorario.PorSemana, .Liberar = HorariosItens.TipoLiberar.Entrada}
        Assert.Equal(HorariosItens.ResultadoGravacaoItensHorario.OK, itens.IncluirItemHorario(faixa))
        ' IncluirItemHorario returns only a result code, so the new item's id is taken as the
        ' highest id in horarios_itens.
        Dim idItem = CInt(_banco.Consulta("select id from horarios_itens order by id desc").Rows(0)("id"))
        itens.IncluiItensEquipamentos(idItem, 7)
        itens.IncluiItensEquipamentos(idItem, 3)
        ' Equipment 7 is linked before 3, yet the list comes back "(3, 7)": sorted ascending and
        ' formatted for an SQL in clause.
        Assert.Equal("(3, 7)", itens.RetornaLigacoesEquipamentos(idItem))

        Dim linha = _banco.Consulta("select * from horarios_itens where id = " & idItem).Rows(0)
        Assert.True(CBool(linha("seg")))
        Assert.False(CBool(linha("ter")))
        ' Written as PorSemana and read back as SEMANAL, so both enum members must share one
        ' value.
        Assert.Equal(TipoLimiteItemHorario.SEMANAL, CType(CInt(linha("tipo_limite")), TipoLimiteItemHorario))

        faixa.Inicio = "19:00"
        ' The same range is reused. A start of 19:00 after an end of 18:00 gives ValidaHora_5. An
        ' empty start is reported as a missing required field instead.
        Assert.Equal(HorariosItens.ResultadoGravacaoItensHorario.ValidaHora_5, itens.IncluirItemHorario(faixa))
        faixa.Inicio = ""
        Assert.Equal(HorariosItens.ResultadoGravacaoItensHorario.CamposObrigatorioNaoInformado_2, itens.IncluirItemHorario(faixa))

        Dim lido As New Horarios.stuHORARIO
        Assert.True(horarios.LocalizarHorario(id, lido))
        Assert.Equal(_sessao.DadosUsuario.ID, lido.ControleReg.CriacaoIDUsuario)

        ' Nível com esse horário num item: o horário não sai; o nível com pessoa também não.
        Dim niveis As New Niveis(_sessao)
        Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.OK, niveis.IncluirNivelDeAcesso(New Niveis.stuNIVEL With {.Descricao = "Diretoria", .UsarRota = True}))
        Assert.Equal(Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoJaExiste, niveis.IncluirNivelDeAcesso(New Niveis.stuNIVEL With {.Descricao = "Diretoria"}))
        Dim idNivel = niveis.RetornaID("Diretoria")
        Assert.Equal("Diretoria", niveis.RetornaDescricao(idNivel))
        ' The level item is inserted by raw SQL only to make the schedule referenced, so
        ' ExcluirHorario must refuse it.
        _banco.Consulta("insert into niveis_itens (nivel_id, equipamento_id, horario_id) values (" & idNivel & ", 7, " & id & ")")
        Assert.Equal(Horarios.ResultadoExclusaoHorario.NIVEIS_LIGADOS, horarios.ExcluirHorario(id))

        Dim pessoa = IncluiPessoa("Diretor", "nivel_id", idNivel)
        Assert.Equal(Niveis.ResultadoExclusaoNivelDeAcesso.RegistroEmUso, niveis.ExcluirNivelDeAcesso(idNivel))
        _banco.Consulta("delete from pessoas where id = " & pessoa)
        ' The schedule deletion below returns OK only because this level deletion also removed the
        ' niveis_itens row that pointed at the schedule.
        Assert.Equal(Niveis.ResultadoExclusaoNivelDeAcesso.OK, niveis.ExcluirNivelDeAcesso(idNivel))

        Assert.Equal(Horarios.ResultadoExclusaoHorario.OK, horarios.ExcluirHorario(id))
        ' Deleting the schedule also removes the equipment links of its items; here the item is
        ' the one linked to 3 and 7.
        Assert.Equal(0, _banco.Consulta("select * from horarios_itens_equips where horario_item_id = " & idItem).Rows.Count)
    End Sub

End Class
