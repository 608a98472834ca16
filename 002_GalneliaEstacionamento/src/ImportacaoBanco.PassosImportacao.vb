' Registers the import steps of ImportacaoBanco, maps each step to the instance method that
' carries it out, and provides two routines that clear local data based on what the external
' database holds. PassosImportacao names the steps, and PreencherDicionarioPassosImportacao fills
' _dicionarioPassosImportacao with one delegate per step. The cleanup routines read or test rows
' through _conexaoExterna and then write only through _conexao, so the external side is never
' modified here. ProgressoEventHandler gives the shape of a progress callback that carries a
' message and a step position out of a total.
Partial Public Class ImportacaoBanco

#Region "Declarações de Variáveis"

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Each of the 72 PassosImportacao members is registered here exactly once, so adding a step
    ''' needs both a new enum member and a new Add line. Each delegate is bound through AddressOf
    ''' Me, so when it runs it uses this instance's connections and state. Running this method a
    ''' second time on the same dictionary would add every key again.
    ''' </summary>
    Private Sub PreencherDicionarioPassosImportacao()
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Configuracoes, AddressOf Me.ImportarConfiguracoes)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Registro, AddressOf Me.ImportarRegistro)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.ModelosEquipamentos, AddressOf Me.ImportarModelosEquipamentos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Empresas, AddressOf Me.ImportarEmpresas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Ambientes, AddressOf Me.ImportarAmbientes)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Cameras, AddressOf Me.ImportarCameras)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.TiposVeiculos, AddressOf Me.ImportarTiposVeiculos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Processos, AddressOf Me.ImportarProcessos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Equipamentos, AddressOf Me.ImportarEquipamentos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Consistencias, AddressOf Me.ImportarConsistencias)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Feriados, AddressOf Me.ImportarFeriados)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Classificacoes, AddressOf Me.ImportarClassificacoes)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Bancos, AddressOf Me.ImportarBancos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutsBoletos, AddressOf Me.ImportarLayoutsBoletos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.ContasCorrentes, AddressOf Me.ImportarContasCorrentes)
        ' Cheques is registered here, between ContasCorrentes and Impostos, but it is declared
        ' near the end of the enum, so its place in this list and its numeric value follow
        ' different orders.
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Cheques, AddressOf Me.ImportarCheques)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Impostos, AddressOf Me.ImportarImpostos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Usuarios, AddressOf Me.ImportarUsuarios)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.NumerosEspeciais, AddressOf Me.ImportarNumerosEspeciais)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.AgendamentoComunicacao, AddressOf Me.ImportarAgendamentosComunicacao)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Horarios, AddressOf Me.ImportarHorarios)
        ' Several keys map to methods with different names, such as NiveisAcesso to
        ' ImportarNiveis, PadroesDeCadastro to ImportarPessoasPadroesCadastro and
        ' ContasReceberExclusao to ImportarContasExcluidas. When tracing a step, look it up in
        ' this table rather than searching for the step name.
        Me._dicionarioPassosImportacao.Add(PassosImportacao.NiveisAcesso, AddressOf Me.ImportarNiveis)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.EstadosCivis, AddressOf Me.ImportarEstadosCivis)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.FiltrosPessoas, AddressOf Me.ImportarFiltrosPessoas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.TiposFotos, AddressOf Me.ImportarTiposFotos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Pessoas, AddressOf Me.ImportarPessoas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.ArquivosFotos, AddressOf Me.ImportarArquivosFotos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Digitais, AddressOf Me.ImportarDigitais)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.PerguntasAdicionais, AddressOf Me.ImportarPerguntasAdicionais)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LiberacoesExtras, AddressOf Me.ImportarLiberacoesExtras)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.BloqueiosExtras, AddressOf Me.ImportarBloqueiosExtras)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.HistoricoNumeros, AddressOf Me.ImportarHistoricoNumeros)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Veiculos, AddressOf Me.ImportarVeiculos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Convenios, AddressOf Me.ImportarConvenios)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Tarifas, AddressOf Me.ImportarTarifas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Estacoes, AddressOf Me.ImportarEstacoes)
        ' EstacoesLiberacoes, like Cheques, sits in the middle of this list but is the last member
        ' of the enum.
        Me._dicionarioPassosImportacao.Add(PassosImportacao.EstacoesLiberacoes, AddressOf Me.ImportarEstacoesLiberacoes)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Tickets, AddressOf Me.ImportarTickets)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.EventosRegistros, AddressOf Me.ImportarEventosRegistros)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.TiposServicos, AddressOf Me.ImportarTiposServicos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Servicos, AddressOf Me.ImportarServicos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.PessoasServicos, AddressOf Me.ImportarPessoasServicos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.DetalhamentoOcorrencias, AddressOf Me.ImportarDetalhamentoOcorrencias)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.OcorrenciasRetorno, AddressOf Me.ImportarOcorrenciasRetorno)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Boletos, AddressOf Me.ImportarBoletos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.HistoricoBoletos, AddressOf Me.ImportarHistoricoBoletos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutsBoletosRetornos, AddressOf Me.ImportarLayoutsBoletosRetornos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.HistoricoBoletosRetornos, AddressOf Me.ImportarHistoricoBoletosRetornos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.TiposProdutos, AddressOf Me.ImportarTiposProdutos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Produtos, AddressOf Me.ImportarProdutos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Estoque, AddressOf Me.ImportarEstoque)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.ContasReceber, AddressOf Me.ImportarContasAReceber)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.ContasPagar, AddressOf Me.ImportarContasAPagar)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.AgendamentoDeTarefas, AddressOf Me.ImportarTarefasAgendadas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.RelatoriosPersonalizados, AddressOf Me.ImportarRelatoriosPersonalizados)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.PadroesDeCadastro, AddressOf Me.ImportarPessoasPadroesCadastro)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LancamentosCaixas, AddressOf Me.ImportarLancamentosCaixas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LiberacoesManuais, AddressOf Me.ImportarLiberacoesManuais)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutsTickets, AddressOf Me.ImportarLayoutsTickets)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutsImportacaoPessoas, AddressOf Me.ImportarLayoutsImportacaoPessoas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutExportacaoPessoas, AddressOf Me.ImportarLayoutExportacaoPessoas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutAcessoPessoal, AddressOf Me.ImportarLayoutAcessoPessoal)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.MensagensEspecificas, AddressOf Me.ImportarMensagensEspecificas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.LayoutExportacaoTicketsPagos, AddressOf Me.ImportarLayoutExportacaoTicketsPagos)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.PlantasBaixas, AddressOf Me.ImportarPlantasBaixas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Etiquetas, AddressOf Me.ImportarEtiquetas)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Imagens, AddressOf Me.ImportarImagens)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.HistoricoEstado, AddressOf Me.ImportarHistoricoEstado)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.TiposOcorrencias, AddressOf Me.ImportarTiposOcorrencias)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Locais, AddressOf Me.ImportarLocais)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.Ocorrencias, AddressOf Me.ImportarOcorrencias)
        Me._dicionarioPassosImportacao.Add(PassosImportacao.ContasReceberExclusao, AddressOf Me.ImportarContasExcluidas)
    End Sub

    ''' <summary>
    ''' Removes each local boleto layout whose name also exists in the external database. Both sides
    ''' are read as distinct names and compared with exact, case-sensitive equality. For example,
    ''' with external names {A, B} and local names {B, C}, only B is handled. Because the names are
    ''' distinct, each external name can match at most one local name, and the inner loop stops at
    ''' that match. The number of comparisons grows as the count of external names times the count
    ''' of local names.
    ''' </summary>
    Private Sub ApagarBoletosLayoutBancos(boletoLayout As Galnelia.Comum.BoletosLayouts)
        Using layoutsPessoasExternaDataTable As DataTable = Me._conexaoExterna.RetornaTabela("select distinct nome from boletos_layouts", 0)
            Using layoutsPessoasDataTable As DataTable = Me._conexao.RetornaTabela("select distinct nome from boletos_layouts", 0)
                For Each layoutsPessoaExterna As DataRow In layoutsPessoasExternaDataTable.Rows
                    For Each layoutsPessoa As DataRow In layoutsPessoasDataTable.Rows
                        If layoutsPessoaExterna("nome").ToString.Equals(layoutsPessoa("nome").ToString) Then
                            Dim resultado As Galnelia.Comum.BoletosLayouts.ResultadoExclusaoLayout

                            ' The outcome of the first deletion attempt decides the path. Any
                            ' result other than LayoutPossuiBoletos ends the search for this name,
                            ' whether it reports success or some other code.
                            resultado = boletoLayout.ExcluirLayout(layoutsPessoa("nome").ToString)
                            If resultado <> Comum.BoletosLayouts.ResultadoExclusaoLayout.LayoutPossuiBoletos Then
                                Exit For
                            End If

                            ' When the layout still has boletos, the layout_boleto column is set
                            ' to NULL on every contas_Correntes row that uses this name, and then
                            ' ExcluirLayout is called again. The result of that second call is
                            ' discarded, and the loop ends either way.
                            Me._conexao.Inicia_Update("contas_Correntes")
                            Me._conexao.Insere_Campo("layout_boleto", DBNull.Value, Galnelia.DBA.TiposCampos.ctTexto)
                            Me._conexao.Insere_Where("layout_boleto", layoutsPessoa("nome").ToString, Galnelia.DBA.TiposCampos.ctTexto, "=")
                            Me._conexao.Atualiza()

                            boletoLayout.ExcluirLayout(layoutsPessoa("nome").ToString)

                            Exit For
                        End If
                    Next
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Deletes local Layout_Importacao_Pessoa rows only when the external table has at least one
    ''' row, so an empty external table leaves the local layouts as they are. No Insere_Where is
    ''' added between Inicia_Delete and Atualiza, so the delete is not limited to any particular
    ''' campo.
    ''' </summary>
    Private Sub ApagarLayoutsImportacaoPessoas()
        Dim existeLayoutPessoas As Boolean
        existeLayoutPessoas = Me._conexaoExterna.TemRegistros("select campo from Layout_Importacao_Pessoa", 0)

        If existeLayoutPessoas Then
            Me._conexao.Inicia_Delete("Layout_Importacao_Pessoa")
            Me._conexao.Atualiza()
        End If
    End Sub


#End Region

#Region "Nested Types"

    ''' <summary>
    ''' Members take numeric values from 0 upward in declaration order: Configuracoes = 0, Registro
    ''' = 1, and so on through Cheques = 70 and EstacoesLiberacoes = 71.
    ''' ImportacaoBancoTabelaException.PassoImportacao stores these values. Adding new members at
    ''' the end keeps the existing values stable.
    ''' </summary>
    Public Enum PassosImportacao
        Configuracoes
        Registro
        ModelosEquipamentos
        Empresas
        Ambientes
        Cameras
        TiposVeiculos
        Processos
        Equipamentos
        Consistencias
        Feriados
        Classificacoes
        Bancos
        LayoutsBoletos
        ContasCorrentes
        Impostos
        Usuarios
        NumerosEspeciais
        AgendamentoComunicacao
        Horarios
        NiveisAcesso
        EstadosCivis
        FiltrosPessoas
        TiposFotos
        Pessoas
        ArquivosFotos
        Digitais
        PerguntasAdicionais
        LiberacoesExtras
        BloqueiosExtras
        HistoricoNumeros
        Veiculos
        Convenios
        Tarifas
        Estacoes
        Tickets
        EventosRegistros
        TiposServicos
        Servicos
        PessoasServicos
        DetalhamentoOcorrencias
        OcorrenciasRetorno
        Boletos
        HistoricoBoletos
        LayoutsBoletosRetornos
        HistoricoBoletosRetornos
        TiposProdutos
        Produtos
        Estoque
        ContasReceber
        ContasPagar
        AgendamentoDeTarefas
        RelatoriosPersonalizados
        PadroesDeCadastro
        LancamentosCaixas
        LiberacoesManuais
        LayoutsTickets
        LayoutsImportacaoPessoas
        LayoutExportacaoPessoas
        LayoutAcessoPessoal
        MensagensEspecificas
        LayoutExportacaoTicketsPagos
        PlantasBaixas
        Etiquetas
        Imagens
        HistoricoEstado
        TiposOcorrencias
        Locais
        Ocorrencias
        ContasReceberExclusao
        Cheques
        EstacoesLiberacoes
    End Enum

    ''' <summary>
    ''' Signature for progress callbacks: a text message plus a pair of integers, passo and total.
    ''' </summary>
    Public Delegate Sub ProgressoEventHandler(mensagem As String, passo As Integer, total As Integer)

#End Region

End Class
