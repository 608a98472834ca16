Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos

''' <summary>
''' The equipment catalogue as frmLIBERA_CATRACA and the offline collection use it: the models the
''' callers number (17 Henry Primme, 30 Control iD, ...) and the manual-release list of the
''' registered equipment. Same class as ControliDTests, so it shares (and does not race) the database.
''' </summary>
Partial Public Class ControliDTests

    <Fact>
    Public Sub LiberacaoManualListaSoAsMarcasQueLiberam()
        Dim cadastro As New Equipamentos(m_sessao)
        cadastro.IncluirEquipamento(New stuEQUIPAMENTO With {.Codigo = "02", .Descricao = "Inner", .Tipo = TipoEquipamento.GerenciadorInners, .Online = True})
        cadastro.IncluirEquipamento(New stuEQUIPAMENTO With {.Codigo = "03", .Descricao = "Coletor", .Tipo = TipoEquipamento.Dixi, .Online = True})

        Dim lista As New ListaEquipamentosDisponiveis(m_sessao, False)
        Assert.Equal("HENRY", lista.RetornaMarca(17).ToUpper)
        Assert.Equal("CONTROL ID", lista.RetornaMarca(30, False, False).ToUpper)

        Dim liberaveis = lista.RetornarListaEquipamentosDisponiveisLiberacaoManual()
        Dim inner = Assert.Single(liberaveis)
        Assert.Equal("02 - Inner", inner.Descricao)
        Assert.False(inner.LiberacaoContinua)
        Assert.NotEqual("", lista.VerificarEquipamentosSemSuporteASentido(liberaveis, LiberacoesManuais.SentidoLiberacao.Entrada))
        Assert.Equal("", lista.VerificarEquipamentosSemSuporteASentido(liberaveis, LiberacoesManuais.SentidoLiberacao.AmbosOsLados))
    End Sub

End Class
