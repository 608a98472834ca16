Option Explicit On
Option Strict Off

Imports System.IO.Ports
Imports System.Text
Imports System.ServiceModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.DBA

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' Decides whether one badge, ticket, provisional number or phone number may pass one
    ''' equipment, and returns the verdict and display text in a stuRESPOSTA_ONLINE. It checks the
    ''' equipment first, then one-shot passwords and parking tickets, then the person record. After
    ''' that it applies status, blocks, validity, schedules, entry/exit consistency, finance and
    ''' environment checks. Immediate, master and extra releases can override a denial. Last it
    ''' builds the 32-character message and records the event. Any exception inside the Try becomes
    ''' a denial. VerificaProcesso always runs after the Try, including after early exits, using the
    ''' process IDs gathered so far.
    ''' </summary>
    Private Function ProcessaAcessoOnline(ByVal Matricula As String, ByVal IDEquipamento As Integer, ByVal EhSaida As Boolean, ByVal Funcao As Byte, ByVal Master As Boolean, Optional DataHora As Date = Nothing, Optional TipoPeriferico As TiposPerifericos = TiposPerifericos.Padrao, Optional ViaVisualizador As Boolean = False, Optional SenhaDigitada As String = "", Optional EquipamentoVirtualId As Integer = 0, Optional CarregarFoto As Boolean = False) As Galnelia.Comum.stuRESPOSTA_ONLINE
        ' RETORNO starts as Liberado at step 109, and each later check may only set NaoLiberado,
        ' until the release overrides near the end. TABELA1 ends up holding the person row, and
        ' every step after the lookup reads Rows(0) from it.
        Dim RETORNO As New stuRESPOSTA_ONLINE, TABELA1 As DataTable, TABELA2 As DataTable, TABELA3 As DataTable, QUERY As New StringBuilder
        Dim clsamb As New Ambientes(ME.minhaSESSAO)
        Dim BD As New Consultas(ME.minhaSESSAO)
        Dim clsFinanceiro As ContasReceber = New ContasReceber(minhaSESSAO)
        Dim clsequip As New Equipamentos(ME.minhaSESSAO)
        Dim Equip As New Equipamentos.stuEQUIPAMENTO, clspessoa As New Pessoas(ME.minhaSESSAO)
        ' ConsistenciasUtilizadas holds a parenthesised list of equipment IDs that is appended
        ' directly after "equipamento_id IN" in the queries. An empty string turns off the
        ' last-direction checks. EstEvRegistros is filled in stages and written once near the end.
        Dim clsEventosReg As New EventosRegistrosEstacionamento(ME.minhaSESSAO, True), EstEvRegistros As New EventosRegistrosEstacionamento.stuREGISTRO, ConsistenciasUtilizadas As String, i As Integer
        Dim clsAvisosVenc As New Galnelia.Comum.AvisosVencimento(Me.minhaSESSAO)
        Dim Mensagem As String, pular As Boolean = False, Display As String = "", Bloqueado As Boolean = False
        Dim DataTableDados As New DataTable, querycampos As New StringBuilder, DadosSaida As DataTable
        ' LiberaDeslig, when True, skips the entry/exit consistency query. PularLocRestr records
        ' that the person has no level on this equipment, which the extra-release step uses for
        ' "-" rows. PularLibExtra skips extra releases after an environment denial.
        Dim PulaProvisório As Boolean, LiberaDeslig As Boolean, DataTableTemp2 As DataTable
        Dim LADO_AUTOMATICO_ID As Integer, VerificouLiberacaoLadoAutomatico As Boolean, AmbienteID As Integer, PularLocRestr As Boolean = False
        Dim PularLibExtra As Boolean = False
        ' The tolerance is read before the Try begins, so a non-numeric configuration value raises
        ' out of the function instead of becoming a denial. When the key is blank, the
        ' duplicate-access checks further down are skipped completely.
        Dim ToleranciaAcessosDuplicados As Integer = 0
        If Not String.IsNullOrWhiteSpace(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas")) Then
            ToleranciaAcessosDuplicados = CInt(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas"))
        End If

        Dim EhTelefone As Boolean = False
        Dim IndiceEquipamentos As Integer = 0

        ' Every process and filter holder starts as DBNull.Value. Early exits (disabled equipment,
        ' unknown code, password, ticket, not found) therefore reach VerificaProcesso with DBNull
        ' for whatever was not yet assigned.
        Dim varLiberacaoNivel As Integer = 0
        Dim ProcIdLiberadoTel As Object = DBNull.Value
        Dim ProcIdNegadoTel As Object = DBNull.Value
        Dim ProcIdLibRestrito As Object = DBNull.Value
        Dim ProcIdNegRestrito As Object = DBNull.Value
        Dim ProcIdLiberado As Object = DBNull.Value
        Dim ProcIdNegado As Object = DBNull.Value
        Dim filtro1 As Object = DBNull.Value
        Dim filtro2 As Object = DBNull.Value
        Dim filtro3 As Object = DBNull.Value
        Dim filtro4 As Object = DBNull.Value
        Dim filtro5 As Object = DBNull.Value

        Try
            ' The disabled check comes before the equipment lookup. Exit Try jumps straight to
            ' VerificaProcesso, and RETORNO.PessoaId keeps its default value.
            If clsequip.EstaDesativado(IDEquipamento) Then
                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                RETORNO.Mensagem = RetornarMensagemDisplay("MSG_Equip_Desativado")
                RETORNO.TipoAcessoNegado = TipoAcessoNegado.EquipamentoDesativado
                Exit Try
            End If

            ' The display time defaults to 3 seconds. An unknown equipment raises it to 5, and a
            ' known equipment replaces it with its own TempoMsg at step 96.
            RETORNO.TempoMensagem = 3
            ' *********************************************************************************************************************
            ' ** Verificar se o codigo do equipamento existe
            ' *********************************************************************************************************************
            If Not clsequip.LocalizarEquipamento(IDEquipamento, Equip) Then
                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                ' Messages are looked up by setting RowFilter on the shared default view of
                ' dtMSG_ONLINE and reading Item(0). The filter stays on that view until the next
                ' lookup changes it, and a key with no row makes Item(0) throw into the Catch.
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Equip_N_Existe'"
                RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                RETORNO.TempoMensagem = 5
                Exit Try
            End If

            ' Accesses coming through the visualizer switch off turn control for every equipment
            ' type except 19, and always clear IgnorarRegistro. Because the loop below writes
            ' Equip back into lstEQUIPAMENTOS when the entries differ, these overrides can also
            ' reach the shared list.
            If ViaVisualizador Then
                'Para registros via visualizador do web service, independente do tipo de equipamento, 
                'não controlo giro pois o visualizador não passa por essa regra.
                If Equip.Tipo <> 19 Then
                    Equip.ControlarGiro = False
                End If

                Equip.IgnorarRegistro = Equipamentos.TiposIgnorarRegistro.Nenhum
            End If

            ' *********************************************************************************************************************
            ' ** Procurar o Index do equipamento na lista carregada no servidor
            ' *********************************************************************************************************************
            For IndiceEquipamentos = 0 To lstEQUIPAMENTOS.Count - 1
                If lstEQUIPAMENTOS(IndiceEquipamentos).ID = Equip.ID Then
                    arrCONFIGS(IndiceEquipamentos).UltimoAcesso = Now
                    If Not Equals(lstEQUIPAMENTOS(IndiceEquipamentos), Equip) Then
                        lstEQUIPAMENTOS(IndiceEquipamentos) = Equip
                    End If
                    LADO_AUTOMATICO_ID = IndiceEquipamentos
                    Exit For
                End If
            Next

            RETORNO.TempoMensagem = Equip.TempoMsg

            ' The equipment's own process IDs go into the "restricted" slots of VerificaProcesso,
            ' separate from the person's process IDs captured at ExibirBatida.
            If Equip.ProcessoLiberadoID <> 0 Then
                ProcIdLibRestrito = Equip.ProcessoLiberadoID
            End If

            If Equip.ProcessoNegadoID <> 0 Then
                ProcIdNegRestrito = Equip.ProcessoNegadoID
            End If

            ConsistenciasUtilizadas = clsequip.RetornaConsistencias(IDEquipamento)

            ' The code is normalised with TiraZerosEsquerda before any comparison or query, so the
            ' password list, the ticket and person lookups and the event log all see the
            ' normalised value.
            Matricula = TiraZerosEsquerda(Matricula)
            RETORNO.Liberacao = TiposRespostaOnline.Liberado

            ' *********************************************************************************************************************
            ' ** Verifica a data/hora para ser utilizado na verificação de horário e restrição de local
            ' *********************************************************************************************************************
            If DataHora = Nothing Then
                DataHora = Now
            End If

            ' *********************************************************************************************************************
            ' ** Verificar se existe alguma senha para esse código neste equipamento
            ' *********************************************************************************************************************
            For i = 0 To lstSENHAS.Count - 1
                If IDEquipamento = lstSENHAS(i).IDEquipamento Then
                    If Matricula = lstSENHAS(i).Senha Then
                        RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                        RETORNO.Mensagem = "liberado"
                    Else
                        RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Senha_Incorreta'"
                        RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                    End If
                    lstSENHAS.RemoveAt(i)
                    Exit Try
                End If
            Next

            ' On exit readers, a code found in the ticket table is handled wholly here and never
            ' reaches the person checks. The verdict starts as denied, and each approved path
            ' exits before the event log at step 193.
            If EhSaida Then
                ' VERIFICA SE É LEITOR SAIDA COM TICKET
                Dim clsTicket As New Tickets(ME.minhaSESSAO, False)
                Dim Ticket As New Tickets.stuTICKET
                Dim clsEventos As New EventosRegistros(minhaSESSAO, False)

                If clsTicket.LocalizarTicket(Matricula, Ticket) Then
                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado

                    ' se for leitor mensalista
                    If EhLeitorMensalista(LADO_AUTOMATICO_ID, TipoPeriferico) Then
                        RETORNO.Mensagem = " " & minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & "Deposite na urna"
                    Else
                        If Ticket.Cancelado Then
                            RETORNO.Mensagem = " " & minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & "Ticket cancelado"
                        Else
                            If Ticket.Estado = 0 Then
                                ' A state-0 ticket can still leave if the tolerance option is on
                                ' and the price table yields ValorPagar = 0 for entry-to-now. In
                                ' that case a zero cash payment and the exit are saved, and the
                                ' gate opens. Any non-zero amount falls through to the "Validar
                                ' ticket" denial.
                                If Me._permiteSaidaDentroTolerancia Then
                                    Dim cTickets As New TabelaPrecos(ME.minhaSESSAO)
                                    Dim resultadoCalculoPreco As TabelaPrecos.stuCALCULO_TARIFA = Nothing
                                    Dim dadosCalculo As TabelaPrecos.stuDadosCalculoTarifa = New TabelaPrecos.stuDadosCalculoTarifa() With {
                                            .TipoVeiculoId = Ticket.TipoVeiculoID,
                                            .EntradaDataHora = Ticket.EntradaDataHora,
                                            .SaidaDataHora = Now,
                                            .CobrancaDataHora = Now,
                                            .PagouEntrada = False
                                        }

                                    resultadoCalculoPreco = cTickets.CalcularTarifaTicket(dadosCalculo)

                                    If resultadoCalculoPreco.ValorPagar = 0 Then
                                        clsTicket.SalvarPagamentoTicket(Ticket.ID, IDEquipamento, 0, 0.0, resultadoCalculoPreco.TabelaPrecoDescricao, 0, String.Empty, 0.0, Tickets.TipoPagamento.Dinheiro, String.Empty, Now, String.Empty)
                                        RETORNO.Mensagem = "  * LIBERADO *                  "
                                        RETORNO.Liberacao = Galnelia.Comum.TiposRespostaOnline.LiberadoCatraca
                                        clsTicket.SalvarSaidaTicket(Ticket.ID, IDEquipamento, 0)
                                        Exit Try
                                    End If
                                End If

                                RETORNO.Mensagem = " " & minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & "Validar ticket  "
                            ElseIf Ticket.Estado = Tickets.TipoEstadoTicket.Concluido Then
                                RETORNO.Mensagem = " " & minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & "Ticket concluido"
                            ElseIf Ticket.Estado = Tickets.TipoEstadoTicket.Pago Then
                                ' A paid ticket opens the gate only while the configured maximum
                                ' time since payment has not expired. The exit is saved before
                                ' leaving, so the ticket is not reused.
                                Dim expirou As Boolean = clsTicket.ExpirouToleranciaParaSaidaAposPagamento(Ticket, _tempoMaximoSaidaTicketsAposPagamento)

                                If expirou Then
                                    RETORNO.Mensagem = " " & minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & "Ticket vencido  "
                                Else
                                    RETORNO.Mensagem = "  * LIBERADO *                  "
                                    RETORNO.Liberacao = TiposRespostaOnline.LiberadoCatraca
                                    clsTicket.SalvarSaidaTicket(Ticket.ID, IDEquipamento, 0)
                                    Exit Try
                                End If
                            End If
                        End If
                    End If

                    ' Every denial path for a found ticket ends here. The message is logged
                    ' through EventosRegistros with Now, and the person lookup is skipped.
                    clsEventos.IncluirRegistro(Matricula, RETORNO.Mensagem, Now, IDEquipamento)
                    Exit Try
                Else
                    ' A code not in the ticket table but recognised by EhTicket is refused as not
                    ' found. Any other code falls through to the normal person lookup.
                    If EhTicket(Matricula) Then
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Nao_encontrado'"
                        RETORNO.Mensagem = " " & minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper & " " & dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                        clsEventos.IncluirRegistro(Matricula, RETORNO.Mensagem, Now, IDEquipamento)
                        Exit Try
                    End If
                End If
            Else
                ' SERVIÇO DE ESTACIONAMENTO
                ' VERIFICA SE É LEITOR DE ENTRADA COM TICKET
                If Equip.ControlarTicketsEstacionamento AndAlso Not EhLeitorMensalista(LADO_AUTOMATICO_ID, TipoPeriferico) Then
                    Dim clsTicket As New Tickets(ME.minhaSESSAO, False)
                    Dim clsEventos As New EventosRegistros(minhaSESSAO, False)

                    BD.PreparaSelectComando("select id from pessoas where n_identificador = @matricula OR n_provisorio = @matricula")
                    BD.Insere_Parametro("@matricula", Matricula, 0)
                    DataTableTemp2 = BD.RetornaSelectComando

                    If DataTableTemp2.Rows.Count = 0 Then
                        ' A code that already has an unfinished ticket is refused, so the same
                        ' ticket cannot enter twice.
                        If clsTicket.EhTicketNaoFinalizado(Matricula) Then
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Ticket_Existente'"
                            RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                            clsEventos.IncluirRegistro(Matricula, RETORNO.Mensagem, Now, IDEquipamento)
                            Exit Try
                        Else
                            ' The capacity check runs before the ticket is created, so a full
                            ' environment produces a logged denial and no ticket.
                            If Equip.AmbienteID > 0 Then
                                Dim isLiberado As Boolean = ProcessarAmbiente(Equip.AmbienteID, 0, False, True)

                                If Not isLiberado Then
                                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Amb_Lotado'"
                                    RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado

                                    clsEventos.IncluirRegistro(Matricula, RETORNO.Mensagem, Now, IDEquipamento)
                                    Exit Try
                                End If
                            End If

                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Ticket_Criado'"
                            RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            RETORNO.Liberacao = TiposRespostaOnline.Liberado

                            ' The vehicle type comes from the shared list entry at
                            ' LADO_AUTOMATICO_ID, which is the index found at step 85.
                            Dim idTipoVeiculo As Integer = lstEQUIPAMENTOS(LADO_AUTOMATICO_ID).TipoVeiculoId
                            clsTicket.CriarTicketEntrada(IDEquipamento, Matricula, idTipoVeiculo, False)
                            Exit Try
                        End If
                    Else
                        ' Executa rotina de acesso padrão
                    End If
                Else
                    ' Executa rotina de acesso padrão
                End If
            End If
            ' *********************************************************************************************************************
            ' ** SELECT PESSOA 
            ' *********************************************************************************************************************
            QUERY.Clear()
            ' The base person query joins classificacoes through classificacao_id. A person whose
            ' classification has no row is therefore treated as not found. QUERY keeps this base
            ' text for the three lookups below.
            QUERY.Append("SELECT pessoas.rg, pessoas.id, n_identificador, n_provisorio, nome, ultimo_acesso_entrada, provisorio_inicio, ")
            QUERY.Append("provisorio_fim, estado, validade_data_ini, validade_hora_ini, validade_data_fim, ")
            QUERY.Append("validade_hora_fim, nivel_id, horario_id, liberacao_imediata,  ")
            QUERY.Append("classificacoes.descricao as classif, ")
            QUERY.Append("id_externo, n_folha, processo_id_liberado, processo_id_negado, ")
            QUERY.Append("filtro1_id, filtro2_id, filtro3_id, filtro4_id, filtro5_id, pessoas.nascimento ")
            QUERY.Append(", pessoas.sem_digital ")
            QUERY.Append(", pessoas.senha ")
            QUERY.Append(", pessoas.ambiente_id ")
            QUERY.Append("from pessoas, classificacoes ")
            QUERY.Append("where classificacao_id = classificacoes.id ")

            ' The code is tried in order as identifier, then provisional number, then phone number
            ' in pessoas_varios_numeros. Only the provisional match sets pular, which enables the
            ' provisional date window later.
            BD.PreparaSelectComando(QUERY.ToString & " AND n_identificador = @matricula")
            BD.Insere_Parametro("@matricula", Matricula, 0)
            TABELA1 = BD.RetornaSelectComando

            If TABELA1.Rows.Count = 0 Then
                BD.PreparaSelectComando(QUERY.ToString & " AND n_provisorio = @matricula")
                BD.Insere_Parametro("@matricula", Matricula)
                TABELA1 = BD.RetornaSelectComando

                If TABELA1.Rows.Count = 0 Then
                    Dim telefone As String = Matricula

                    BD.PreparaSelectComando("SELECT * FROM pessoas_varios_numeros WHERE numero = @matricula")
                    BD.Insere_Parametro("@matricula", telefone)
                    TABELA1 = BD.RetornaSelectComando

                    ' A phone match keeps the number's own level and process IDs. Then the base
                    ' query is run again by pessoa_id, so TABELA1 holds the person row with the
                    ' same columns as the other two paths.
                    If TABELA1.Rows.Count > 0 Then
                        EhTelefone = True

                        If Not IsDBNull(TABELA1.Rows(0).Item("nivel_id")) Then
                            varLiberacaoNivel = CInt(TABELA1.Rows(0).Item("nivel_id"))
                        End If

                        ProcIdLiberadoTel = TABELA1.Rows(0).Item("processo_id_liberado")
                        ProcIdNegadoTel = TABELA1.Rows(0).Item("processo_id_negado")

                        BD.PreparaSelectComando(QUERY.ToString & " AND pessoas.id = @PessoaID")
                        BD.Insere_Parametro("@PessoaID", TABELA1.Rows(0).Item("pessoa_id"))
                        TABELA1 = BD.RetornaSelectComando

                        ' When the number has no level, the person's nivel_id is tried. A null
                        ' value or one ≤ 1 jumps to ExibirBatida, which is the very next
                        ' statement, so varLiberacaoNivel stays 0. For example, a null number
                        ' level plus person level 1 leaves it at 0. With horario_id ≤ 1 this gives
                        ' an empty level list and a restricted-access denial.
                        If varLiberacaoNivel = 0 Then
                            If IsDBNull(TABELA1.Rows(0).Item("nivel_id")) OrElse CInt(TABELA1.Rows(0).Item("nivel_id")) <= 1 Then
                                GoTo ExibirBatida
                            Else
                                varLiberacaoNivel = CInt(TABELA1.Rows(0).Item("nivel_id"))
                            End If
                        End If
                    Else
                        RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Nao_encontrado'"
                        RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString

                        Dim EventosRegistros As New EventosRegistros(ME.minhaSESSAO, False)

                        If EquipamentoVirtualId > 0 Then
                            IDEquipamento = EquipamentoVirtualId
                        End If

                        ' ToleranciaAcessosDuplicados
                        If Not String.IsNullOrWhiteSpace(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas")) AndAlso clsEventosReg.EhAcessoDuplicado(IDEquipamento, Matricula, DataHora, 0, ToleranciaAcessosDuplicados) Then
                        Else
                            EventosRegistros.IncluirRegistro(Matricula, minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("não encontrado"), Now, IDEquipamento)
                        End If

                        Exit Try
                    End If
                Else
                    pular = True
                End If
            End If

' Every found path converges here, with TABELA1 row 0 as the person. The default message is the
' name, or the formatted n_folha when that option is on. The person's process and filter IDs are
' kept for VerificaProcesso.
ExibirBatida:
            If xUSA_NFOLHA_MENSAGEM Then
                RETORNO.Mensagem = FormataNFolhaDisplay(TABELA1.Rows(0).Item("n_folha"))
            Else
                RETORNO.Mensagem = TABELA1.Rows(0).Item("nome").ToString
            End If

            ProcIdLiberado = TABELA1.Rows(0).Item("processo_id_liberado")
            ProcIdNegado = TABELA1.Rows(0).Item("processo_id_negado")
            filtro1 = TABELA1.Rows(0).Item("filtro1_id")
            filtro2 = TABELA1.Rows(0).Item("filtro2_id")
            filtro3 = TABELA1.Rows(0).Item("filtro3_id")
            filtro4 = TABELA1.Rows(0).Item("filtro4_id")
            filtro5 = TABELA1.Rows(0).Item("filtro5_id")

            RETORNO.PessoaId = CInt(TABELA1.Rows(0).Item("id"))
            RETORNO.SemDigital = CBool(TABELA1.Rows(0).Item("sem_digital").ToString)

            ' The comparison is an exact match on the configuration string "True". Any other
            ' spelling leaves provisional numbers untouched.
            If ME.minhaSESSAO.LerConfig("Desativar_Provisorio") = "True" Then PulaProvisório = True

            ' *********************************************************************************************************************
            ' ** VERIFICA O STATUS DA ESTRUTURA DO EVENTOS REGISTROS
            ' *********************************************************************************************************************
            If Equip.LadoAutomatico Then
                VerificouLiberacaoLadoAutomatico = False
                If ConsistenciasUtilizadas.Length = 0 Then
                    If CBool(TABELA1.Rows(0).Item("ultimo_acesso_entrada")) Then
                        EhSaida = True
                    Else
                        EhSaida = False
                    End If
                Else
                    QUERY.Length = 0
                    QUERY.Append("SELECT tipo from eventos_registros where tipo <> ")
                    QUERY.Append(CType(TiposRegistros.Parametrizado, Byte))
                    QUERY.Append(" and pessoa_id = ")
                    QUERY.Append(TABELA1.Rows(0).Item("id"))
                    QUERY.Append(" and equipamento_id IN ")
                    QUERY.Append(ConsistenciasUtilizadas)
                    ' Times are compared as zero-padded "HH:mm:ss" strings, so text order matches
                    ' clock order, and hora is compared through Segundos. For example, with a
                    ' closing time of 05:00:00 at 03:10 the window is yesterday after 05:00 plus
                    ' all of today. At 06:00 it is only today after 05:00.
                    If Not String.IsNullOrEmpty(Equip.UsarFechamentoAcessos) Then
                        If DateTime.Now.ToString("HH:mm:ss") >= Equip.UsarFechamentoAcessos Then
                            QUERY.Append(" and data >= " & BD.DataSQL(Now.Date) & " and hora > " & Segundos(Equip.UsarFechamentoAcessos))
                        Else
                            QUERY.Append(" and ((data = " & BD.DataSQL(Now.Date.AddDays(-1).ToString) & " and hora > " & Segundos(Equip.UsarFechamentoAcessos) & ") or data >= " & BD.DataSQL(Now.Date) & " )")
                        End If
                    End If
                    QUERY.Append(" order by data desc, hora desc, id desc")
                    DadosSaida = BD.RetornaTabela(QUERY.ToString, 1)
                    If DadosSaida.Rows.Count <> 0 Then
                        If CByte(DadosSaida.Rows(0)(0)) = TiposRegistros.Saida Then
                            EhSaida = True
                        Else
                            EhSaida = False
                        End If
                    Else
                        EhSaida = False
                    End If
                    DadosSaida.Dispose()
                End If

                ' Display is filled only when the configured MSG_Liberado text equals the centred
                ' 16-character "** LIBERADO **" line. In that case the direction word later
                ' replaces it as the first display line. A customised liberado message leaves
                ' Display empty.
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Liberado'"

                'PQ o liberar agora é obrigatório, se n qnd o lado é liberado mas n gira pensarão o servidor não pegou o giro
                If dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString = CentralizaTexto("** " & minhaSESSAO.TraduzPalavra("LIBERADO").ToUpper & " **", 16) Then
                    ' VERIFICA SE USO EXIBIçÃO DE BATIDA
                    If EhSaida Then
                        'apoia saída
                        Display = CentralizaTexto("** " & Comum.modPUBLICO.Tira_Acentos(minhaSESSAO.TraduzPalavra("SAÍDA").ToUpper) & " **", 16)
                    Else
                        'apoia entrada
                        Display = CentralizaTexto("** " & minhaSESSAO.TraduzPalavra("ENTRADA").ToUpper & " **", 16)
                    End If
                End If
            End If

            ' *********************************************************************************************************************
            ' ** VERIFICA SE DATA DE VALIDADE DA PESSOA
            ' *********************************************************************************************************************
            If pular Then
                If Not IsDBNull(TABELA1.Rows(0).Item("provisorio_inicio")) AndAlso CDate(TABELA1.Rows(0).Item("provisorio_inicio")) > DataHora.Date Then
                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_N_Prov_Bloq'"
                    RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                End If

                If Not IsDBNull(TABELA1.Rows(0).Item("provisorio_fim")) AndAlso CDate(TABELA1.Rows(0).Item("provisorio_fim")) < DataHora.Date Then
                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_N_Prov_Bloq'"
                    RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                End If
            ElseIf Not IsDBNull(TABELA1.Rows(0).Item("n_provisorio")) And PulaProvisório Then
                clspessoa.AlterarNumero(CInt(TABELA1.Rows(0)("id")), TiposNumero.Provisorio, "", Nothing, Nothing, False)
            Else
            End If

            ' Status 1 and 3 deny with their own messages. Status 2 only sets LiberaDeslig.
            ' Because step 544 needs status 0, any non-zero status skips validity, schedule,
            ' consistency and finance checks altogether.
            If CByte(TABELA1.Rows(0).Item("estado")) = 1 Then
                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Pessoa_Bloq'"
                RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
            End If

            If CByte(TABELA1.Rows(0).Item("estado")) = 3 Then
                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Pessoa_Deslig'"
                RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
            End If

            If CByte(TABELA1.Rows(0).Item("estado")) = 2 Then
                LiberaDeslig = True
            Else
            End If


            ' *********************************************************************************************************************
            ' ** VERIFICA SENHA NECESSÁRIA NO EQUIPAMENTO PARA FAZER ACESSOS
            ' *********************************************************************************************************************
            Dim EquipamentosComSenha As Integer() = New Integer() {30, 39, 42}
            Dim senha As String = TABELA1.Rows(0).Item("senha").ToString

            If EquipamentosComSenha.Contains(Equip.Tipo) AndAlso TipoPeriferico = TiposPerifericos.Teclado AndAlso senha <> SenhaDigitada Then
                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                RETORNO.Mensagem = RetornarMensagemDisplay("MSG_Senha_Incorreta")
                RETORNO.TipoAcessoNegado = TipoAcessoNegado.SenhaIncorreta
            End If

            ' The stored password is returned to the caller only when the column is non-null and
            ' non-empty.
            If TABELA1.Rows(0).Item("senha") IsNot DBNull.Value AndAlso senha.Length > 0 Then
                RETORNO.Senha = senha
            End If

            ' *********************************************************************************************************************
            ' ** HORARIO 1.2 
            ' ** verifica bloqueios extras
            ' *********************************************************************************************************************
            QUERY.Length = 0
            QUERY.Append("select equipamentos, hora_inicio, hora_fim, msg_display, obs from bloqueios_extras where pessoa_id = ")
            QUERY.Append(TABELA1.Rows(0).Item("id").ToString)
            QUERY.Append(" and data_inicio <= ")
            QUERY.Append(BD.DataSQL(DataHora.Date))
            QUERY.Append(" and data_fim >= ")
            QUERY.Append(BD.DataSQL(DataHora.Date))
            QUERY.Append(" and (sentido = ")
            QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.TipoBloqueios.Manual)
            QUERY.Append(" or sentido = ")
            If EhSaida Then
                QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.SentidoLiberacaoExtra.Saida)
            Else
                QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.SentidoLiberacaoExtra.Entrada)
            End If
            QUERY.Append(") and tipo = " & CByte(Galnelia.Comum.ConfigurarLiberacao.TipoImportacoes.Horario).ToString)
            QUERY.Append(" order by hora_inicio")

            Using TabelaBloqueios = BD.RetornaTabela(QUERY.ToString)
                For Each linha As DataRow In TabelaBloqueios.Rows
                    If Minutos(linha("hora_inicio").ToString) <= Minutos(DataHora.ToString("HH:mm")) And Minutos(linha("hora_fim").ToString) >= Minutos(DataHora.ToString("HH:mm")) Then
                        If linha("equipamentos") IsNot DBNull.Value Then
                            ' The equipment list is split on commas and each item is compared as
                            ' an exact string with the ID. For example, "3,7,12" matches equipment
                            ' 7.
                            If Array.IndexOf(linha("equipamentos").ToString.Split(","), CStr(IDEquipamento)) <> -1 Then
                                Bloqueado = True
                            End If
                        Else
                            Bloqueado = True
                        End If

                        If Bloqueado Then
                            If linha("obs") IsNot DBNull.Value Then
                                Dim ObsBloqueio As String = linha("obs").ToString
                            End If

                            RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                            RETORNO.Mensagem = linha("msg_display").ToString
                            Exit For
                        End If
                    End If
                Next
            End Using

            ' Date-type blocks have no end date and start at data_inicio. A row started on an
            ' earlier day blocks the whole day. A row starting today blocks only from hora_inicio
            ' onward, so data_inicio today with hora_inicio 14:00 blocks from 14:00.
            If Bloqueado = False Then 'apenas caso o primeiero select não tenha trazido uma data específica valida
                QUERY.Length = 0
                QUERY.Append("select equipamentos, data_inicio, hora_inicio, msg_display, obs from bloqueios_extras where pessoa_id = ")
                QUERY.Append(TABELA1.Rows(0).Item("id").ToString)
                QUERY.Append(" and data_inicio <= ")
                QUERY.Append(BD.DataSQL(DataHora.Date))
                QUERY.Append(" and (sentido = ")
                QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.TipoBloqueios.Manual)
                QUERY.Append(" or sentido = ")
                If EhSaida Then
                    QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.SentidoLiberacaoExtra.Saida)
                Else
                    QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.SentidoLiberacaoExtra.Entrada)
                End If
                QUERY.Append(") and tipo = " & CByte(Galnelia.Comum.ConfigurarLiberacao.TipoImportacoes.Data).ToString) 'pega para todas as datas
                QUERY.Append(" order by hora_inicio")

                Using TabelaBloqueiosData = BD.RetornaTabela(QUERY.ToString)
                    For Each linha As DataRow In TabelaBloqueiosData.Rows
                        If CDate(linha("data_inicio")) < DataHora.Date OrElse Minutos(linha("hora_inicio").ToString) <= Minutos(DataHora.ToString("HH:mm")) Then
                            If linha("equipamentos") IsNot DBNull.Value Then
                                If Array.IndexOf(linha("equipamentos").ToString.Split(","), CStr(IDEquipamento)) <> -1 Then
                                    Bloqueado = True
                                End If
                            Else
                                Bloqueado = True
                            End If

                            If Bloqueado Then
                                If linha("obs") IsNot DBNull.Value Then
                                    Dim ObsBloqueio As String = linha("obs").ToString
                                End If

                                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                                RETORNO.Mensagem = linha("msg_display").ToString
                                Exit For
                            End If
                        End If
                    Next
                End Using
            End If

            ' The rest of the person rules run only for status 0 while the verdict is still
            ' released. Bloqueios, status and password denials therefore skip them.
            If CByte(TABELA1.Rows(0).Item("estado")) = 0 And RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                ' *********************************************************************************************************************
                ' ** SE NÃO ESTIVER BLOQUEADO, CONTINUA VERIFICAÇÕES 
                ' *********************************************************************************************************************
                ' ** VERIFICA VALIDADE INICIÃO E FIM DA PESSOA
                ' *********************************************************************************************************************
                If Not IsDBNull(TABELA1.Rows(0).Item("validade_data_ini")) Then
                    If CDate(TABELA1.Rows(0).Item("validade_data_ini")) > DataHora.Date Then
                        RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                        RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                    End If

                    If CDate(TABELA1.Rows(0).Item("validade_data_ini")) = DataHora.Date Then
                        If Not IsDBNull(TABELA1.Rows(0).Item("validade_hora_ini")) Then
                            If Minutos(CStr(TABELA1.Rows(0).Item("validade_hora_ini"))) > Minutos(DataHora.ToString("HH:mm")) Then
                                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                                RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            End If
                        End If
                    End If
                End If

                If Not IsDBNull(TABELA1.Rows(0).Item("validade_data_fim")) Then
                    If CDate(TABELA1.Rows(0).Item("validade_data_fim")) < DataHora.Date Then
                        RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                        RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                    End If

                    If CDate(TABELA1.Rows(0).Item("validade_data_fim")) = DataHora.Date Then
                        If Not IsDBNull(TABELA1.Rows(0).Item("validade_hora_fim")) Then
                            If Minutos(CStr(TABELA1.Rows(0).Item("validade_hora_fim"))) < Minutos(DataHora.ToString("HH:mm")) Then
                                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Validade'"
                                RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            End If
                        End If
                    End If
                End If

                ' *********************************************************************************************************************
                ' ** VERIFICA HORARIO PERMITIDO
                ' *********************************************************************************************************************
                If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                    If CInt(TABELA1.Rows(0).Item("horario_id")) > 1 AndAlso varLiberacaoNivel = 0 Then
                        TestaHorario(CInt(TABELA1.Rows(0).Item("horario_id")), CInt(TABELA1.Rows(0).Item("id")), DataHora, IDEquipamento, Funcao, EhSaida, RETORNO)
                    ElseIf CInt(TABELA1.Rows(0).Item("horario_id")) = 1 OrElse EhTelefone Then   'SE FOR LIVRE VERIFICAÇÃO DE NÍVEL
                        Dim LSTnivel As New List(Of Integer)

                        If EhTelefone Then
                            If varLiberacaoNivel > 0 Then
                                If BD.TemRegistros("select id from niveis_itens where nivel_id = '" & varLiberacaoNivel & "' and equipamento_id = " & IDEquipamento) Then
                                    LSTnivel.Add(varLiberacaoNivel)
                                End If
                            End If
                        Else
                            LSTnivel = RetornaListaNiveisPessoaEquipamento(RETORNO.PessoaId, IDEquipamento)
                        End If

                        ' No level on this equipment means restricted access. PularLocRestr is set
                        ' so that "-" extra releases cannot reopen it.
                        If LSTnivel.Count = 0 Then
                            'esta bloqueado pois não significa que ela é liberada sendo assim bloqueada
                            RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Acesso_Restr'"
                            RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            PularLocRestr = True
                        End If

                        ' Each level's schedule for this equipment is tried in turn, and the first
                        ' one that leaves the verdict released wins. A failing level restores the
                        ' snapshot except after the last one, so the last failure's message is
                        ' kept. For example, with levels [4, 9], a denial on 4 is reset, and
                        ' schedule 1 on 9 sets LiberaDeslig and stops.
                        Dim retornoAntesHorarios As stuRESPOSTA_ONLINE = RETORNO

                        For INFparaLoop As Integer = 0 To LSTnivel.Count - 1
                            QUERY.Remove(0, QUERY.Length)
                            QUERY.Append("SELECT horario_id from niveis_itens where nivel_id = ")
                            QUERY.Append(LSTnivel(INFparaLoop))
                            QUERY.Append(" AND equipamento_id = ")
                            QUERY.Append(IDEquipamento)

                            TABELA3 = BD.RetornaTabela(QUERY.ToString)
                            If CInt(TABELA3.Rows(0).Item("horario_id")) = 1 Then
                                LiberaDeslig = True
                            Else
                                ' The code reads RETORNO.Liberacao right after TestaHorario to
                                ' decide whether to stop, so the schedule outcome is expected to
                                ' show up in RETORNO.
                                TestaHorario(CInt(TABELA3.Rows(0).Item("horario_id")), CInt(TABELA1.Rows(0).Item("id")), DataHora, IDEquipamento, Funcao, EhSaida, RETORNO)
                            End If

                            TABELA3.Dispose()

                            If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                                Exit For
                            Else
                                If INFparaLoop < LSTnivel.Count - 1 Then
                                    RETORNO = retornoAntesHorarios
                                End If
                            End If
                        Next

                    End If
                End If

                ' *********************************************************************************************************************
                ' ** PULAR DATA DE DESLIGAMENTO
                ' *********************************************************************************************************************
                If Equip.LadoAutomatico And VerificouLiberacaoLadoAutomatico = False Then
                    LiberaDeslig = True
                End If

                ' ** Verificação especial (Speed Intelbras)
                If ESPECIAL_SPEED_INTELBRAS = True And EhSaida = False Then
                    LiberaDeslig = False
                    ConsistenciasUtilizadas = "(" & IDEquipamento & ")"
                End If

                ' *********************************************************************************************************************
                ' ** VERIFICA LIBERACAO NORMAL - ENTRADA E SAIDA
                ' *********************************************************************************************************************
                If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado And ConsistenciasUtilizadas.Length <> 0 And LiberaDeslig = False Then
                    Dim horaAtual As String = DateTime.Now.ToString("HH:mm:ss")
                    Dim horaFechamento As String = Equip.UsarFechamentoAcessos
                    Dim where As String = ""

                    If horaFechamento IsNot Nothing Then
                        If horaAtual >= horaFechamento Then
                            where &= " data >= " & BD.DataSQL(Now.Date) & " and hora > " & Segundos(horaFechamento)
                        Else
                            where &= " ((data = " & BD.DataSQL(Now.Date.AddDays(-1).ToString) & " and hora > " & Segundos(horaFechamento) & ") or data >= " & BD.DataSQL(Now.Date) & " )"
                        End If
                    End If

                    QUERY.Remove(0, QUERY.Length)
                    QUERY.Append("SELECT tipo from eventos_registros where tipo <> ")
                    QUERY.Append(CType(TiposRegistros.Parametrizado, Byte))
                    QUERY.Append(" and pessoa_id = ")
                    QUERY.Append(TABELA1.Rows(0).Item("id"))
                    QUERY.Append(" and equipamento_id IN ")
                    QUERY.Append(ConsistenciasUtilizadas)
                    If horaFechamento IsNot Nothing Then
                        QUERY.Append(" and ")
                        QUERY.Append(where.ToString)
                    End If
                    QUERY.Append(" order by data desc, hora desc, id desc")
                    DadosSaida = BD.RetornaTabela(QUERY.ToString, 1)

                    If DadosSaida.Rows.Count <> 0 Then
                        If EhSaida Then
                            EstEvRegistros.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida
                            EstEvRegistros.Descricao = minhaSESSAO.TraduzPalavra("Saída")
                        Else
                            EstEvRegistros.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada
                            EstEvRegistros.Descricao = minhaSESSAO.TraduzPalavra("Entrada")
                        End If

                        ' The tipo column is compared numerically with TipoRegistro, so
                        ' eventos_registros types share that enum's numbering. Tipo and Descricao
                        ' written here are overwritten at step 927.
                        If CInt(DadosSaida.Rows(0)(0)) = EstEvRegistros.Tipo Then
                            RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado

                            If EhSaida Then
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Saida_Neg'"
                                RETORNO.TipoAcessoNegado = TipoAcessoNegado.LeitorRegraNaoPermiteSaida
                            Else
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Entrada_Neg'"
                                RETORNO.TipoAcessoNegado = TipoAcessoNegado.LeitorRegraNaoPermiteEntrada
                            End If

                            RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                        End If
                    Else
                        If EhSaida And Equip.ExigirPrimeiroAcessoEntrada Then
                            RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Saida_Neg'"
                            RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            RETORNO.TipoAcessoNegado = TipoAcessoNegado.LeitorRegraNaoPermiteSaida
                        End If
                    End If
                End If

                ' *********************************************************************************************************************
                ' ** VERIFICA ACESSOS LIBERADOS NO GREID PESSOAS - FINANCEIRO
                ' *********************************************************************************************************************
                If Not clsFinanceiro.ConsultarAcesso(CInt(TABELA1.Rows(0).Item("id"))) Then
                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Consultar_Finan'"
                    RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                    RETORNO.TipoAcessoNegado = TipoAcessoNegado.ProblemasFinanceiro
                End If
            End If

            ' TESTA AMBIENTE DA PESSOA
            If ESPECIAL_APOIO_SPLENDOR Then
                If Not IsDBNull(TABELA1.Rows(0).Item("ambiente_id")) Then
                    AmbienteID = CInt(TABELA1.Rows(0).Item("ambiente_id"))
                Else
                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Amb_Lotado'"
                    RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                    PularLibExtra = True
                End If
            Else
                ' Restrição de Local utiliza o ambiente do equipamento
                AmbienteID = Equip.AmbienteID
            End If

            If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado And AmbienteID <> 0 Then
                ' Processa restrição por LOCAL
                Dim stuPessoa As New Pessoas.stuPESSOA
                clspessoa.LocalizarPessoa(CInt(TABELA1.Rows(0).Item("id")), stuPessoa)

                ' Environment capacity is checked with the person's company and the current
                ' direction. A refusal also blocks extra releases through PularLibExtra.
                Dim isLiberadoPorLocal As Boolean = ProcessarAmbiente(AmbienteID, stuPessoa.EmpresaID, EhSaida, False)

                If Not isLiberadoPorLocal Then
                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Amb_Lotado'"
                    RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                    PularLibExtra = True
                End If
            End If

            ' *********************************************************************************************************************
            ' ** Libera Imediado
            ' *********************************************************************************************************************
            If RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado AndAlso CBool(TABELA1.Rows(0).Item("liberacao_imediata")) Then
                Master = True
                RETORNO.Liberacao = TiposRespostaOnline.Liberado
                clspessoa.SalvaLiberacaoImediata(CInt(TABELA1.Rows(0).Item("id")), False, True)
            ElseIf Master Then
                RETORNO.Liberacao = TiposRespostaOnline.Liberado
            End If

            ' *********************************************************************************************************************
            ' ** VERIFICA LIBERACAO EXTRAORDINARIA
            ' *********************************************************************************************************************
            If RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado AndAlso Not PularLibExtra Then
                QUERY.Remove(0, QUERY.Length)
                QUERY.Append("SELECT equipamentos, data_inicio, data_fim, hora_inicio, hora_fim, n_acessos, sentido FROM Liberacoes_Extras WHERE pessoa_id = ")
                QUERY.Append(TABELA1.Rows(0).Item("id"))
                QUERY.Append(" AND data_inicio <= ")
                QUERY.Append(BD.DataSQL(DataHora.Date))
                QUERY.Append(" AND DATA_FIM >= ")
                QUERY.Append(BD.DataSQL(DataHora.Date))
                QUERY.Append(" and (sentido = ")
                QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.TipoBloqueios.Manual)
                QUERY.Append(" or sentido = ")
                If EhSaida Then
                    QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.SentidoLiberacaoExtra.Saida)
                Else
                    QUERY.Append(Galnelia.Comum.ConfigurarLiberacao.SentidoLiberacaoExtra.Entrada)
                End If
                QUERY.Append(") order by hora_inicio")
                TABELA2 = BD.RetornaTabela(QUERY.ToString, Nothing)

                For i = 0 To TABELA2.Rows.Count - 1
                    If Minutos(CStr(TABELA2.Rows(i)("hora_inicio"))) <= Minutos(DataHora.ToString("HH:mm")) AndAlso
                        Minutos(CStr(TABELA2.Rows(i)("hora_fim"))) >= Minutos(DataHora.ToString("HH:mm")) Then
                        RETORNO.Liberacao = TiposRespostaOnline.Liberado

                        'verifica os equipamentos
                        If Not IsDBNull(TABELA2.Rows(i)("equipamentos")) Then
                            If CStr(TABELA2.Rows(i)("equipamentos")) = "-" Then
                                If PularLocRestr Then
                                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                                End If
                            Else
                                Dim Posição() As String = New String(0) {}
                                Try
                                    Posição = TABELA2.Rows(i)("equipamentos").ToString.Split(",")
                                Catch ex As Exception

                                End Try

                                If Array.IndexOf(Posição, CType(IDEquipamento, String)) = -1 Then
                                    RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                                End If
                            End If
                        End If

                        Dim n_acessos As Integer = 0
                        If (TABELA2.Rows(i)("n_acessos") IsNot DBNull.Value) Then
                            n_acessos = CInt(TABELA2.Rows(i)("n_acessos"))
                        End If

                        ' A non-zero n_acessos limits how many accesses the row allows over its
                        ' own dates, hours and equipment. For example, a limit of 2 with 2
                        ' accesses already counted denies.
                        If Not n_acessos = 0 Then
                            Dim data1 As Date = CDate(TABELA2.Rows(i)("data_inicio"))
                            Dim data2 As Date = CDate(TABELA2.Rows(i)("data_fim"))
                            Dim hora1 As Date = CDate(TABELA2.Rows(i)("hora_inicio"))
                            Dim hora2 As Date = CDate(TABELA2.Rows(i)("hora_fim"))
                            Dim id_pessoa As Integer = CInt(TABELA1.Rows(0)("id"))
                            Dim equipamentos As String = String.Empty

                            If TABELA2.Rows(i)("equipamentos") IsNot DBNull.Value Then
                                equipamentos = CStr(TABELA2.Rows(i)("equipamentos"))
                            End If

                            If RetornarQuantidadeDeAcessos(data1, data2, hora1, hora2, id_pessoa, equipamentos) >= n_acessos Then
                                RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
                            End If
                        End If

                        If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                            Master = True
                            RETORNO.Mensagem = ""
                            RETORNO.SentidoLiberacaoExtra = CType(CByte(TABELA2.Rows(i)("sentido")), Galnelia.Comum.LiberacoesExtras.SentidoLibExtras)
                            Exit For
                        End If
                    End If
                Next

                TABELA2.Dispose()
            End If

            ' A released exit becomes LiberadoCatraca and a released entry becomes Liberado. Step
            ' 937 relies on this mapping to label the event as Saída or Entrada.
            If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                If EhSaida Then
                    RETORNO.Liberacao = TiposRespostaOnline.LiberadoCatraca
                Else
                    RETORNO.Liberacao = TiposRespostaOnline.Liberado
                End If

                ' VERIFICA NOME
                If xUSA_NFOLHA_MENSAGEM Then
                    Mensagem = FormataNFolhaDisplay(TABELA1.Rows(0).Item("n_folha"))
                Else
                    Mensagem = CStr(TABELA1.Rows(0).Item("NOME"))
                End If

                ' Unregistered installations show the demonstration text instead of the name. The
                ' result is cut to 16 characters, one display line, so a 21-character name keeps
                ' only its first 16 characters.
                If Not minhaSESSAO.EhSistemaRegistrado Then
                    Mensagem = minhaSESSAO.TraduzPalavra("Em Demonstração")
                End If

                ' *********************************************************************************************************************
                ' ** VERIFICA SE COMPLEMENTO DA MENSAGEM DEPOIS DO NOME
                ' *********************************************************************************************************************
                If Mensagem.Length > 16 Then
                    Mensagem = Mensagem.Substring(0, 16)
                End If

                ' A message configured for this person and equipment replaces everything else.
                ' Otherwise the priority is birthday, then due-date notice, then the direction
                ' Display, and last the default MSG_Liberado text, each followed by the
                ' 16-character padded name. A non-empty Display overrides a birthday or due-date
                ' text set just before it.
                Dim clsMsgEspecificas As New Galnelia.Comum.MensagensEspecificas(Me.minhaSESSAO)
                Dim msg_auxiliar As Integer = clsMsgEspecificas.RetornaID(RETORNO.PessoaId, IDEquipamento)

                If msg_auxiliar > 0 Then
                    Dim stu_msg_auxiliar As New Galnelia.Comum.MensagensEspecificas.stuMensagemEspecifica

                    clsMsgEspecificas.LocalizarMensagem(msg_auxiliar, stu_msg_auxiliar)
                    RETORNO.Mensagem = stu_msg_auxiliar.Mensagem
                Else
                    RETORNO.Mensagem = String.Empty
                    ' MENSAGEM FELIZ ANIVERSÁRIO
                    If String.IsNullOrEmpty(RETORNO.Mensagem) Then
                        If _exibirAniversarios AndAlso TABELA1.Rows(0).Item("nascimento") IsNot DBNull.Value Then
                            If CDate(TABELA1.Rows(0).Item("nascimento")).Day = Now.Day And CDate(TABELA1.Rows(0).Item("nascimento")).Month = Now.Month Then
                                dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Feliz_Aniver'"
                                RETORNO.Mensagem = Mensagem.PadRight(16, " ") & dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString
                            End If
                        End If
                    End If

                    'MENSAGEM DE VENCIMENTO
                    If String.IsNullOrEmpty(RETORNO.Mensagem) Then
                        RETORNO.Mensagem = clsAvisosVenc.VerificaMensagemVencimento(RETORNO.PessoaId)

                        If Not String.IsNullOrEmpty(RETORNO.Mensagem) Then
                            RETORNO.Mensagem = Mensagem.PadRight(16, " ") & RETORNO.Mensagem
                        End If
                    End If

                    If Not String.IsNullOrEmpty(Display) Then
                        RETORNO.Mensagem = Display & Mensagem.PadRight(16, " ")
                    End If

                    If String.IsNullOrEmpty(RETORNO.Mensagem) Then
                        dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Liberado'"
                        RETORNO.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString & Mensagem.PadRight(16, " ")
                    End If
                End If
            End If

            ' *********************************************************************************************************************
            ' ** VERIFICA INSERÇÃO DA BATIDA NO EVENTOS DO EQUIPAMENTO
            ' *********************************************************************************************************************
            ' ** DADOS DO EVENTOS REGISTROS
            ' *********************************************************************************************************************
            EstEvRegistros.Data = DataHora.Date
            EstEvRegistros.EquipamentoID = Equip.ID
            EstEvRegistros.Hora = CInt(Fix(DataHora.TimeOfDay.TotalSeconds))
            EstEvRegistros.PessoaID = CInt(TABELA1.Rows(0).Item("id"))
            EstEvRegistros.NIdentificador = TABELA1.Rows(0).Item("n_identificador").ToString

            If RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado Then
                EstEvRegistros.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado
            Else
                If EhSaida Then
                    EstEvRegistros.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida
                Else
                    EstEvRegistros.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada
                End If
            End If

            ' Denial descriptions copy the final display message. Only bloqueios_extras set
            ' Bloqueado, which adds the extra-block prefix.
            Select Case RETORNO.Liberacao
                Case TiposRespostaOnline.LiberadoCatraca
                    EstEvRegistros.Descricao = minhaSESSAO.TraduzPalavra("Saída")
                Case TiposRespostaOnline.Liberado
                    EstEvRegistros.Descricao = minhaSESSAO.TraduzPalavra("Entrada")
                Case TiposRespostaOnline.NaoLiberado
                    If Bloqueado = True Then
                        EstEvRegistros.Descricao = minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & " " & minhaSESSAO.TraduzPalavra("NEGADO") & " - " & minhaSESSAO.TraduzPalavra("Bloqueio Extra") & ": "
                    Else
                        EstEvRegistros.Descricao = ""
                    End If
                    EstEvRegistros.Descricao &= RETORNO.Mensagem
            End Select

            ' *********************************************************************************************************************
            ' ** MENSAGEM
            ' *********************************************************************************************************************
            If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                If Master Then
                    EstEvRegistros.Descricao &= "     Master"
                End If
            End If

            Dim insereRegistro As Boolean = True
            Dim ehFirmwareNovo As Boolean = False
            ' *********************************************************************************************************************
            ' ** nova verificação para os equipamentos que o registro deve ser salvo; firmware da digicon e controlar giro liberado
            ' *********************************************************************************************************************
            If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado Then
                If ListaEquipamentosDisponiveis.EhFirmwareDigicon(Equip) Or Equip.ControlarGiro Then
                    ehFirmwareNovo = True
                End If
            End If

            ' *********************************************************************************************************************
            ' ** INSERE NA TABELA DE CONFIGURAÇÕES QUE SERÁ PROCESSADA E SALVA
            ' *********************************************************************************************************************
            For i = 0 To lstEQUIPAMENTOS.Count - 1
                If IDEquipamento = lstEQUIPAMENTOS(i).ID Then
                    If ehFirmwareNovo Then
                        arrCONFIGS(i).EstruturaEventosRegistros = EstEvRegistros
                    Else
                        arrCONFIGS(i).EstruturaEventosRegistros = Nothing
                    End If
                    Exit For
                End If
            Next

            ' IgnorarRegistro suppresses logging for its own direction only. The visualizer path
            ' forces Nenhum at step 79.
            If Equip.IgnorarRegistro <> Equipamentos.TiposIgnorarRegistro.Nenhum Then
                If EhSaida And Equip.IgnorarRegistro = Equipamentos.TiposIgnorarRegistro.Saida Then
                    insereRegistro = False
                ElseIf Not EhSaida And Equip.IgnorarRegistro = Equipamentos.TiposIgnorarRegistro.Entrada Then
                    insereRegistro = False
                End If
            End If

            ' ToleranciaAcessosDuplicados

            If Not String.IsNullOrWhiteSpace(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas")) AndAlso clsEventosReg.EhAcessoDuplicado(EstEvRegistros, ToleranciaAcessosDuplicados) Then
                insereRegistro = False
            End If

            ' The virtual ID is applied after the duplicate check and the arrCONFIGS hand-off, so
            ' only the inserted row carries it.
            If EquipamentoVirtualId > 0 Then
                EstEvRegistros.EquipamentoID = EquipamentoVirtualId
            End If

            ' *********************************************************************************************************************
            ' ** REGISTRA A BATIDA
            ' *********************************************************************************************************************
            ' ** se o registro deve ser salvo; firmware da digicon e controlar giro liberado
            ' *********************************************************************************************************************
            If (Equip.ControlarGiro = False And insereRegistro = True) Or (EstEvRegistros.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado) Then
                If Not ehFirmwareNovo Then
                    clsEventosReg.IncluirRegistro(EstEvRegistros)
                End If
            End If

            ' *********************************************************************************************************************
            ' ** REGISTRA ÚLTIMO ACESSO DE ENTRADA OU SAÍDA
            ' *********************************************************************************************************************
            If RETORNO.Liberacao <> TiposRespostaOnline.NaoLiberado And Equip.LadoAutomatico And Equip.ControlarGiro = False Then
                If Not ehFirmwareNovo Then
                    clspessoa.SalvaUltimoAcessoEntrada(CInt(TABELA1.Rows(0).Item("id")), Not EhSaida)
                End If
            End If

            ' Vars/triggers para o painel online
            If ExibirDadosOnline Then
                Dim DadosOnline As New stuDADOSONLINE

                DadosOnline.EquipamentoId = IDEquipamento
                DadosOnline.EquipamentoCodigo = Equip.Codigo
                DadosOnline.EquipamentoDescricao = Equip.Descricao
                DadosOnline.PessoaID = CInt(TABELA1.Rows(0).Item("id"))

                If IsDBNull(TABELA1.Rows(0).Item("n_identificador")) Then
                    DadosOnline.PessoaNIdentificador = ""
                Else
                    DadosOnline.PessoaNIdentificador = CStr(TABELA1.Rows(0).Item("n_identificador"))
                End If

                DadosOnline.PessoaNome = CStr(TABELA1.Rows(0).Item("nome"))
                DadosOnline.PessoaClassificacao = CStr(TABELA1.Rows(0).Item("classif"))

                If IsDBNull(TABELA1.Rows(0).Item("rg")) Then
                    DadosOnline.PessoaRG = ""
                Else
                    DadosOnline.PessoaRG = CStr(TABELA1.Rows(0).Item("rg"))
                End If

                DadosOnline.PessoaFoto = clspessoa.AbreFoto(CInt(TABELA1.Rows(0)("id")), 1)

                DadosOnline.Mensagem = RETORNO.Mensagem
                DadosOnline.Resposta = RETORNO.Liberacao

                RaiseEvent RegistroOnline(DadosOnline)
            End If

            ' Enviar dados da pessoa no retorno
            If CarregarFoto Then
                Dim imagemNaoFormatada As Image = Nothing
                Dim imagemFormatada As ImageFormat

                imagemNaoFormatada = clspessoa.AbreFoto(CInt(TABELA1.Rows(0)("id")), 1)

                If imagemNaoFormatada IsNot Nothing Then
                    imagemFormatada = imagemNaoFormatada.RawFormat

                    If imagemNaoFormatada.Width > 300 OrElse imagemNaoFormatada.Height > 222 Then
                        Dim imagemCarregada As Image = imagemNaoFormatada
                        RedimencionarImagem(imagemNaoFormatada, New Size(300, 222))
                        imagemCarregada.Dispose()
                    End If

                    RETORNO.PessoaFoto = ImagemParaBase64String(imagemNaoFormatada, imagemFormatada)
                    imagemNaoFormatada.Dispose()
                End If
            End If

            RETORNO.PessoaClassificacao = TABELA1.Rows(0).Item("classif").ToString
            RETORNO.PessoaNome = TABELA1.Rows(0).Item("nome").ToString

            If Not IsDBNull(TABELA1.Rows(0).Item("n_identificador")) Then
                RETORNO.NIdentificador = TABELA1.Rows(0).Item("n_identificador").ToString
            End If

            ' Accents are removed and short messages are padded to 32 characters, two 16-character
            ' display lines. For example, a 20-character text gains 12 spaces, while longer texts
            ' are left as they are.
            RETORNO.Mensagem = Comum.modPUBLICO.Tira_Acentos(RETORNO.Mensagem)
            If RETORNO.Mensagem.Length < 32 Then
                RETORNO.Mensagem = RETORNO.Mensagem.PadRight(32)
            End If

            TABELA1.Dispose()
            DataTableDados.Dispose()
        Catch ex As Exception
            RETORNO.Liberacao = TiposRespostaOnline.NaoLiberado
            RETORNO.Mensagem = CentralizaTexto(minhaSESSAO.TraduzPalavra("ACESSO").ToUpper & "  " & minhaSESSAO.TraduzPalavra("NEGADO").ToUpper, 16) & CentralizaTexto(minhaSESSAO.TraduzPalavra("Falha") & " " & minhaSESSAO.TraduzPalavra("Servidor"), 16)
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try

        ' Process hooks run on every path with the person's and the equipment's process IDs and
        ' filters. A phone match runs a second pass with the number's own process IDs and zero
        ' filters.
        VerificaProcesso(RETORNO, ProcIdLiberado, ProcIdNegado, ProcIdLibRestrito, ProcIdNegRestrito, RETORNO.PessoaId, filtro1, filtro2, filtro3, filtro4, filtro5)

        ' executa o processo para liberações e negativas com filtro para telefones
        If EhTelefone Then
            VerificaProcesso(RETORNO, ProcIdLiberadoTel, ProcIdNegadoTel, DBNull.Value, DBNull.Value, RETORNO.PessoaId, 0, 0, 0, 0, 0)
        End If

        Return RETORNO
    End Function

End Class
