Imports Galnelia.DBA

Public Class Pessoas

    Private minhaSESSAO As Comum.Sessao
    Private m_viaImportacao As Boolean
    Private Const minhaChave As String = "SecAcesso"
    Private ReadOnly m_eventosEnvio As Comum.EventosEnvio

    Sub New(ByRef SessaoAtual As Comum.Sessao)

        minhaSESSAO = SessaoAtual
        m_eventosEnvio = New Comum.EventosEnvio(minhaSESSAO)

    End Sub

    Sub New(ByRef SessaoAtual As Comum.Sessao, ByVal ViaImportacao As Boolean)

        minhaSESSAO = SessaoAtual
        Me.m_viaImportacao = ViaImportacao
        m_eventosEnvio = New Comum.EventosEnvio(minhaSESSAO)

    End Sub

    ''' <summary>
    ''' Inclui uma pessoa no banco de dados.
    ''' </summary>
    Public Function IncluirPessoa(ByVal DadosPessoa As stuPESSOA) As ResultadoGravacaoPessoa

        Try
            'Verifica Restrição de Cadastro de Pessoas
            If New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Comum.RestricoesCadastros.TiposAcao.Cadastrar) = True Then
                Return ResultadoGravacaoPessoa.OK
            End If

            ' Cria_Database gives this method its own connection object for the checks, the insert
            ' and the follow-up update. Helpers called later, such as AlterarNumero,
            ' RetornaUltimoID and the history methods, each call Cria_Database themselves.
            Dim xDatabase As IDBConnection
            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            ' Res is never assigned before the duplicate checks, so it starts at OK, the enum's
            ' zero value. Each matching check overwrites it, so when several numbers clash the
            ' last check that matched decides the code returned.
            Dim Res As ResultadoGravacaoPessoa

            ' Any state other than Normal forces HorarioID and NivelID to 1 before validation.
            ' Persons in such states therefore always pass the non-zero checks in Checa_Dados for
            ' those two fields, whatever the caller sent.
            If DadosPessoa.Estado <> Comum.TipoEstadoPessoa.Normal Then
                DadosPessoa.HorarioID = 1
                DadosPessoa.NivelID = 1
            End If

            ' A Banido person keeps no numbers. Blanking all three here makes every duplicate
            ' check below skip them. It also lets Checa_Dados pass the equality rule between
            ' identificador and provisório, and stores empty values.
            If DadosPessoa.Estado = Comum.TipoEstadoPessoa.Banido Then
                DadosPessoa.NIdentificador = ""
                DadosPessoa.NProvisorio = ""
                DadosPessoa.NFolha = ""
            End If

            ' Checa_Dados takes the structure ByRef, so the trimmed Nome it produces is the value
            ' inserted below. Its first failing rule is returned unchanged and nothing is written.
            Res = Checa_Dados(DadosPessoa)
            If Res <> ResultadoGravacaoPessoa.OK Then
                Return Res
            End If

            ' Leading zeros are removed only after validation. The duplicate queries below and the
            ' insert therefore use the same normalized text that TiraZerosEsquerda returns.
            DadosPessoa.NIdentificador = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NIdentificador)
            DadosPessoa.NProvisorio = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NProvisorio)
            DadosPessoa.NFolha = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NFolha)

            ' Only the exact setting text True turns on automatic numbering. In that mode the
            ' person's database ID becomes the n_identificador after the insert, and the value
            ' supplied by the caller is ignored.
            Dim isNumIden As Boolean = minhaSESSAO.LerConfig("NIdentificadorAutomatico").Equals("True")
            'cria tags de validação e faz consultas para validar se já existe o identificador na tabela e/ou provisorio
            If DadosPessoa.NIdentificador <> "" And Not isNumIden Then
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_identificador = @valor", DadosPessoa.NIdentificador) Then
                    Res = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                End If
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_provisorio = @valor", DadosPessoa.NIdentificador) Then
                    Res = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                End If
                ' Rows of pessoas_varios_numeros link a numero to a pessoa_id. A clash in that
                ' table gets its own result code, separate from clashes in the pessoas columns.
                If ExisteRegistro(xDatabase, "SELECT pessoa_id FROM pessoas_varios_numeros WHERE numero = @valor", DadosPessoa.NIdentificador) Then
                    Res = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmVariosNumeros
                End If
            End If

            ' RG and NFolha only need to be unique within their own column. An empty value is
            ' never checked, so any number of persons may leave them blank.
            If DadosPessoa.RG <> "" Then
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE rg = @valor", DadosPessoa.RG) Then
                    Res = ResultadoGravacaoPessoa.RGJaExistente
                End If
            End If

            If DadosPessoa.NFolha <> "" Then
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_folha = @valor", DadosPessoa.NFolha) Then
                    Res = ResultadoGravacaoPessoa.NFolhaJaExistente
                End If
            End If


            If DadosPessoa.NProvisorio <> "" Then
                ' The provisional number is checked in every case except one: automatic numbering
                ' on and the instance built for import. In that single combination an imported
                ' provisório is inserted even if it already exists.
                If Not isNumIden OrElse Not Me.m_viaImportacao Then
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_provisorio = @valor", DadosPessoa.NProvisorio) Then
                        Res = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNProvisorio
                    End If
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_identificador = @valor", DadosPessoa.NProvisorio) Then
                        Res = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNIdentificador
                    End If
                    If ExisteRegistro(xDatabase, "SELECT pessoa_id FROM pessoas_varios_numeros WHERE numero = @valor", DadosPessoa.NProvisorio) Then
                        Res = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmVariosNumeros
                    End If
                End If
            End If

            ' The insert runs only when no validation or duplicate check has changed Res.
            ' Otherwise the last code found is returned with nothing written.
            If Res = ResultadoGravacaoPessoa.OK Then

                ' Inicia_Insert starts a new statement on this connection. Each following
                ' Insere_Campo adds a column, until Atualiza executes the statement.
                xDatabase.Inicia_Insert("pessoas")
                ' Under automatic numbering the column is left out of the insert. The update
                ' further down fills it once the new ID is known.
                If Not isNumIden Then
                    xDatabase.Insere_Campo("n_identificador", DadosPessoa.NIdentificador, TiposCampos.Texto)
                End If
                xDatabase.Insere_Campo("nome", DadosPessoa.Nome, TiposCampos.Texto)
                xDatabase.Insere_Campo("rg", DadosPessoa.RG, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresa_id", DadosPessoa.EmpresaID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("horario_id", DadosPessoa.HorarioID, TiposCampos.Inteiro)

                ' The state enum is written as a Byte into an integer column. LoadData casts it
                ' back to Comum.TipoEstadoPessoa.
                xDatabase.Insere_Campo("estado", CByte(DadosPessoa.Estado), TiposCampos.Inteiro)

                xDatabase.Insere_Campo("classificacao_id", DadosPessoa.ClassificacaoID, TiposCampos.Inteiro)

                ' Dates go in as Date and hours as text. Checa_Dados has already refused a
                ' validity start later than its end, and a provisório start later than its end.
                xDatabase.Insere_Campo("validade_data_ini", DadosPessoa.ValidadeDataIni, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_ini", DadosPessoa.ValidadeHoraIni, TiposCampos.Texto)
                xDatabase.Insere_Campo("validade_data_fim", DadosPessoa.ValidadeDataFim, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_fim", DadosPessoa.ValidadeHoraFim, TiposCampos.Texto)

                xDatabase.Insere_Campo("obs", DadosPessoa.Obs, TiposCampos.Texto)

                xDatabase.Insere_Campo("nivel_id", DadosPessoa.NivelID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("sem_digital", DadosPessoa.SemDigital, TiposCampos.Logico)

                xDatabase.Insere_Campo("endereco", DadosPessoa.Endereco, TiposCampos.Texto)
                xDatabase.Insere_Campo("bairro", DadosPessoa.Bairro, TiposCampos.Texto)
                xDatabase.Insere_Campo("cidade", DadosPessoa.Cidade, TiposCampos.Texto)
                xDatabase.Insere_Campo("cep", DadosPessoa.Cep, TiposCampos.Texto)
                xDatabase.Insere_Campo("UF", DadosPessoa.UF, TiposCampos.Texto)
                xDatabase.Insere_Campo("pais", DadosPessoa.Pais, TiposCampos.Texto)
                xDatabase.Insere_Campo("telefone", DadosPessoa.Telefone, TiposCampos.Texto)
                xDatabase.Insere_Campo("celular", DadosPessoa.Celular, TiposCampos.Texto)
                xDatabase.Insere_Campo("cpf", DadosPessoa.CPF, TiposCampos.Texto)
                xDatabase.Insere_Campo("nascimento", DadosPessoa.Nascimento, TiposCampos.Data)
                xDatabase.Insere_Campo("email", DadosPessoa.EMail, TiposCampos.Texto)
                xDatabase.Insere_Campo("senha", DadosPessoa.Senha, TiposCampos.Texto)
                xDatabase.Insere_Campo("nome_pai", DadosPessoa.NomePai, TiposCampos.Texto)
                xDatabase.Insere_Campo("nome_mae", DadosPessoa.NomeMae, TiposCampos.Texto)
                xDatabase.Insere_Campo("cargo", DadosPessoa.Cargo, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresanome", DadosPessoa.EmpresaNome, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresafone", DadosPessoa.EmpresaFone, TiposCampos.Texto)
                xDatabase.Insere_Campo("ramal", DadosPessoa.Ramal, TiposCampos.Texto)

                xDatabase.Insere_Campo("n_folha", DadosPessoa.NFolha, TiposCampos.Texto)

                xDatabase.Insere_Campo("rg_exped", DadosPessoa.RGExped, TiposCampos.Data)
                xDatabase.Insere_Campo("rg_ssp", DadosPessoa.RGSSP, TiposCampos.Texto)
                xDatabase.Insere_Campo("naturalidade", DadosPessoa.Naturalidade, TiposCampos.Texto)
                xDatabase.Insere_Campo("estado_civil_id", DadosPessoa.EstadoCivilID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("sexo_masculino", DadosPessoa.SexoMasculino, TiposCampos.Logico)

                xDatabase.Insere_Campo("n_provisorio", DadosPessoa.NProvisorio, TiposCampos.Texto)
                xDatabase.Insere_Campo("provisorio_inicio", DadosPessoa.ProvisorioInicio, TiposCampos.Data)
                xDatabase.Insere_Campo("provisorio_fim", DadosPessoa.ProvisorioFim, TiposCampos.Data)

                xDatabase.Insere_Campo("master", DadosPessoa.Master, TiposCampos.Logico)

                xDatabase.Insere_Campo("Ultimo_Acesso_entrada", DadosPessoa.UltimoAcessoEntrada, TiposCampos.Logico)
                xDatabase.Insere_Campo("liberacao_imediata", DadosPessoa.LiberacaoImediata, TiposCampos.Logico)

                ' A zero filter ID means no filter and is stored as NULL. Any other value,
                ' negatives included, is stored as given. The same zero-to-NULL rule applies to
                ' id_externo and both process IDs below.
                If DadosPessoa.Filtro1ID = 0 Then
                    xDatabase.Insere_Campo("filtro1_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro1_id", DadosPessoa.Filtro1ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro2ID = 0 Then
                    xDatabase.Insere_Campo("filtro2_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro2_id", DadosPessoa.Filtro2ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro3ID = 0 Then
                    xDatabase.Insere_Campo("filtro3_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro3_id", DadosPessoa.Filtro3ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro4ID = 0 Then
                    xDatabase.Insere_Campo("filtro4_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro4_id", DadosPessoa.Filtro4ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro5ID = 0 Then
                    xDatabase.Insere_Campo("filtro5_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro5_id", DadosPessoa.Filtro5ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.IDExterno = 0 Then
                    xDatabase.Insere_Campo("id_externo", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("id_externo", DadosPessoa.IDExterno, TiposCampos.Inteiro)
                End If

                xDatabase.Insere_Campo("h7x_configs", DadosPessoa.H7xConfig, TiposCampos.Texto)

                If DadosPessoa.ProcessoLiberadoID = 0 Then
                    xDatabase.Insere_Campo("processo_id_liberado", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("processo_id_liberado", DadosPessoa.ProcessoLiberadoID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.ProcessoNegadoID = 0 Then
                    xDatabase.Insere_Campo("processo_id_negado", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("processo_id_negado", DadosPessoa.ProcessoNegadoID, TiposCampos.Inteiro)
                End If

                xDatabase.Insere_Campo("n_utilizar_teclado", DadosPessoa.NaoUtilizarTeclado, TiposCampos.Logico)

                ' Billing and bank text fields are written as received. Checa_Dados has screened
                ' them with AntiSQLIn and enforced the agência and conta pairing rules.
                xDatabase.Insere_Campo("gerar_boleto_auto", DadosPessoa.GerarBoletoAutomaticamente, TiposCampos.Logico)
                xDatabase.Insere_Campo("usar_endereco_cobranca", DadosPessoa.UsarEnderecoCobranca, TiposCampos.Logico)
                xDatabase.Insere_Campo("cobranca_endereco", DadosPessoa.CobrancaEndereco, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_bairro", DadosPessoa.CobrancaBairro, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_cidade", DadosPessoa.CobrancaCidade, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_uf", DadosPessoa.CobrancaUF, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_cep", DadosPessoa.CobrancaCEP, TiposCampos.Texto)
                xDatabase.Insere_Campo("conta_boleto_id", DadosPessoa.ContaBoletoID, TiposCampos.Inteiro)

                ' The creation audit columns take the session user and the local clock at insert
                ' time; nothing in the structure feeds them.
                xDatabase.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("criacao_data", Now(), TiposCampos.Data)

                ' Unlike the filters, BancoID is stored as NULL for every value not above zero, so
                ' negatives are also treated as no bank.
                If DadosPessoa.BancoID > 0 Then
                    xDatabase.Insere_Campo("banco_id", DadosPessoa.BancoID, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("banco_id", DBNull.Value, TiposCampos.Inteiro)
                End If
                xDatabase.Insere_Campo("agencia", DadosPessoa.Agencia, TiposCampos.Texto)
                xDatabase.Insere_Campo("agencia_digito", DadosPessoa.AgenciaDigito, TiposCampos.Texto)
                xDatabase.Insere_Campo("n_conta_corrente", DadosPessoa.ContaCorrenteNumero, TiposCampos.Texto)
                xDatabase.Insere_Campo("conta_corrente_digito", DadosPessoa.ContaCorrenteDigito, TiposCampos.Texto)
                ' The responsible-party type is stored as its integer. LoadData maps it back
                ' through TipoResponsavelCobranca, so the order of that enum's members is part of
                ' the stored data.
                xDatabase.Insere_Campo("cobranca_tipo_resp", CInt(DadosPessoa.CobrancaTipoResponsavel), TiposCampos.Inteiro)
                xDatabase.Insere_Campo("cobranca_nome_resp", DadosPessoa.CobrancaNomeResponsavel, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_cpf_resp", DadosPessoa.CobrancaCPFResponsavel, TiposCampos.Texto)

                ' A zero AmbienteId leaves ambiente_id out of the insert entirely, rather than
                ' writing NULL or zero.
                If (DadosPessoa.AmbienteId <> 0) Then
                    xDatabase.Insere_Campo("ambiente_id", DadosPessoa.AmbienteId, TiposCampos.Inteiro)
                End If

                xDatabase.Atualiza()

                Res = ResultadoGravacaoPessoa.OK

                ' DadosPessoa is a ByVal structure, so the ID written here stays in this local
                ' copy and the caller's structure is not updated. On databases other than SQL
                ' Server 2005, RetornaUltimoID takes the highest id in pessoas. That is the row
                ' just inserted only while no other insert into pessoas happens in between.
                DadosPessoa.ID = RetornaUltimoID()

                ' The queued event carries the final identificador: the new ID as text under
                ' automatic numbering, otherwise the stored value. The event is queued before the
                ' automatic-number update below runs.
                If Not Me.m_viaImportacao Then
                    If Me.m_eventosEnvio.DeveCadastrarEventoPessoa Then
                        Me.m_eventosEnvio.Incluir(New Comum.EventosEnvio.DadosEnvio With {
                                                  .PessoaId = DadosPessoa.ID,
                                                  .Numero = If(isNumIden, DadosPessoa.ID.ToString(), DadosPessoa.NIdentificador),
                                                  .NumeroProvisorio = DadosPessoa.NProvisorio,
                                                  .Situacao = Comum.EventosEnvio.TipoSituacao.NovaPessoa})
                    End If
                End If

                ' Worked example: new ID 57 gives n_identificador 57. Any other person holding 57
                ' as identificador loses it first; then this row is updated. Afterwards every
                ' person holding 57 as provisório loses it, so 57 appears once across both
                ' columns.
                If isNumIden Then
                    'atualiza o n_identificador com o ID da pessoa
                    DadosPessoa.NIdentificador = DadosPessoa.ID.ToString()
                    'se colocar o ID da pessoa no N_Identificador e o ID for igual ao N_Provisorio da pessoa: deve mover o N_Provisorio para o identificador
                    Using Dtb As DataTable = xDatabase.RetornaTabela("SELECT ID FROM pessoas WHERE n_identificador = '" & DadosPessoa.NIdentificador & "'")
                        ' The query runs before the update below, so the new person's own row is
                        ' not among the matches. Each match is blanked through AlterarNumero,
                        ' which also writes numbers history. Its result code is not examined here.
                        For Each Linha As DataRow In Dtb.Rows
                            AlterarNumero(CInt(Linha("id")), Comum.TiposNumero.NIdentificador, "")
                        Next
                    End Using
                    ' Writes the ID-based number into the row just inserted, which the insert left
                    ' without an n_identificador.
                    xDatabase.Inicia_Update("pessoas")
                    xDatabase.Insere_Where("id", DadosPessoa.ID, TiposCampos.Inteiro)
                    xDatabase.Insere_Campo("n_identificador", DadosPessoa.NIdentificador, TiposCampos.Texto)
                    xDatabase.Atualiza()
                    'validadação caso exista algum provisorio com o mesmo valor do identicador, caso exista: movendo provisorio para o identificador da pessoa
                    Using Dtb As DataTable = xDatabase.RetornaTabela("SELECT ID FROM pessoas WHERE n_provisorio = '" & DadosPessoa.NIdentificador & "'")
                        ' Every person whose n_provisorio equals the new identificador has that
                        ' provisório blanked through AlterarNumero, this new person included.
                        For Each Linha As DataRow In Dtb.Rows
                            AlterarNumero(CInt(Linha("id")), Comum.TiposNumero.NProvisorio, "")
                        Next
                    End Using
                    'validando novamente se existe um provisorio com valor do identicador que não possa ser o usado pelo as proximas pessoas
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_identificador = @valor", DadosPessoa.NProvisorio) Then
                        AlterarNumero(DadosPessoa.ID, Comum.TiposNumero.NProvisorio, "")
                    End If
                End If

                ' History is written with an empty previous value, so each non-empty number opens
                ' its first numeros_historico row. Under automatic numbering the identificador
                ' recorded is the ID-based one, because NIdentificador was replaced above.
                AtualizaNumHistorico(DadosPessoa.ID, "", DadosPessoa.NIdentificador, Comum.TiposNumero.NIdentificador)
                AtualizaNumHistorico(DadosPessoa.ID, "", DadosPessoa.NProvisorio, Comum.TiposNumero.NProvisorio)

                ' Passing Nothing as the previous state makes AtualizarEstadoHistorico always open
                ' the first estado_historico row for the new person.
                AtualizarEstadoHistorico(DadosPessoa.ID, Nothing, CInt(DadosPessoa.Estado))

                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.registro_incluido, "ID " & DadosPessoa.ID)

            End If

            Return Res

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Inclui uma pessoa no banco de dados.
    ''' </summary>
    Public Function IncluirPessoa(ByVal DadosPessoa As stuPESSOA_REDUZIDO) As ResultadoGravacaoPessoa

        ' Same sequence as the full overload, but for stuPESSOA_REDUZIDO. There are no
        ' state-driven defaults and no NFolha or provisório. Only the identificador and RG are
        ' checked for duplicates. Res again starts at the enum default OK.
        Try
            'Verifica Restrição de Cadastro de Pessoas
            If New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Comum.RestricoesCadastros.TiposAcao.Cadastrar) = True Then
                Return ResultadoGravacaoPessoa.OK
            End If

            Dim xDatabase As IDBConnection
            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            Dim Res As ResultadoGravacaoPessoa
            Dim isNumIden As Boolean = False

            Res = Checa_Dados(DadosPessoa)
            If Res <> ResultadoGravacaoPessoa.OK Then
                Return Res
            End If

            ' Only the identificador is stripped of leading zeros here; RG and the remaining text
            ' fields are compared and stored exactly as entered.
            DadosPessoa.NIdentificador = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NIdentificador)

            'Se configurado que o numero identificador é automatico seta a variavel para true
            isNumIden = minhaSESSAO.LerConfig("NIdentificadorAutomatico").Equals("True")

            'cria tags de validação e faz consultas para validar se já existe o identificador na tabela e/ou provisorio
            If DadosPessoa.NIdentificador <> "" And isNumIden = False Then
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_identificador = @valor", DadosPessoa.NIdentificador) Then
                    Res = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                End If
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE n_provisorio = @valor", DadosPessoa.NIdentificador) Then
                    Res = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                End If
                If ExisteRegistro(xDatabase, "SELECT pessoa_id FROM pessoas_varios_numeros WHERE numero = @valor", DadosPessoa.NIdentificador) Then
                    Res = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmVariosNumeros
                End If
            End If

            If DadosPessoa.RG <> "" Then
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE rg = @valor", DadosPessoa.RG) Then
                    Res = ResultadoGravacaoPessoa.RGJaExistente
                End If
            End If

            If Res = ResultadoGravacaoPessoa.OK Then

                xDatabase.Inicia_Insert("pessoas")
                If Not isNumIden Then
                    xDatabase.Insere_Campo("n_identificador", DadosPessoa.NIdentificador, TiposCampos.Texto)
                End If
                xDatabase.Insere_Campo("nome", DadosPessoa.Nome, TiposCampos.Texto)
                xDatabase.Insere_Campo("rg", DadosPessoa.RG, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresa_id", DadosPessoa.EmpresaID, TiposCampos.Inteiro)
                ' The reduced structure has no schedule field, so every person inserted through
                ' this overload gets horario_id 1.
                xDatabase.Insere_Campo("horario_id", 1, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("estado", CByte(DadosPessoa.Estado), TiposCampos.Inteiro)

                xDatabase.Insere_Campo("classificacao_id", DadosPessoa.ClassificacaoID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("validade_data_ini", DadosPessoa.ValidadeDataIni, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_ini", DadosPessoa.ValidadeHoraIni, TiposCampos.Texto)
                xDatabase.Insere_Campo("validade_data_fim", DadosPessoa.ValidadeDataFim, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_fim", DadosPessoa.ValidadeHoraFim, TiposCampos.Texto)

                xDatabase.Insere_Campo("obs", DadosPessoa.Obs, TiposCampos.Texto)

                xDatabase.Insere_Campo("nivel_id", DadosPessoa.NivelID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("sem_digital", DadosPessoa.SemDigital, TiposCampos.Logico)

                xDatabase.Insere_Campo("telefone", DadosPessoa.Telefone, TiposCampos.Texto)
                xDatabase.Insere_Campo("cpf", DadosPessoa.CPF, TiposCampos.Texto)

                ' Filter IDs of zero or below are passed to Insere_Campo as Nothing rather than
                ' DBNull.Value. Positive IDs are stored as given.
                If DadosPessoa.Filtro1ID <= 0 Then
                    xDatabase.Insere_Campo("filtro1_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro1_id", DadosPessoa.Filtro1ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro2ID <= 0 Then
                    xDatabase.Insere_Campo("filtro2_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro2_id", DadosPessoa.Filtro2ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro3ID <= 0 Then
                    xDatabase.Insere_Campo("filtro3_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro3_id", DadosPessoa.Filtro3ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro4ID <= 0 Then
                    xDatabase.Insere_Campo("filtro4_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro4_id", DadosPessoa.Filtro4ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro5ID <= 0 Then
                    xDatabase.Insere_Campo("filtro5_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro5_id", DadosPessoa.Filtro5ID, TiposCampos.Inteiro)
                End If

                xDatabase.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("criacao_data", Now(), TiposCampos.Data)

                xDatabase.Atualiza()

                Res = ResultadoGravacaoPessoa.OK

                DadosPessoa.ID = RetornaUltimoID()

                If Not Me.m_viaImportacao Then
                    If Me.m_eventosEnvio.DeveCadastrarEventoPessoa Then
                        ' This structure carries no provisório. The event's provisional number is
                        ' therefore read back from the database for the new ID through
                        ' RetornaNumeroProvisorio.
                        Me.m_eventosEnvio.Incluir(New Comum.EventosEnvio.DadosEnvio With {
                                                  .PessoaId = DadosPessoa.ID,
                                                  .Numero = If(isNumIden, DadosPessoa.ID.ToString(), DadosPessoa.NIdentificador),
                                                  .NumeroProvisorio = Me.RetornaNumeroProvisorio(DadosPessoa.ID),
                                                  .Situacao = Comum.EventosEnvio.TipoSituacao.NovaPessoa})
                    End If
                End If

                ' Same automatic-number handling as the full overload: blank other holders, write
                ' the ID, then blank matching provisórios. The final check on the person's own
                ' provisório is absent, since this insert writes no n_provisorio.
                If isNumIden Then
                    'atualiza o n_identificador com o ID da pessoa
                    DadosPessoa.NIdentificador = DadosPessoa.ID.ToString()
                    'se colocar o ID da pessoa no N_Identificador e o ID for igual ao N_Provisorio da pessoa: deve mover o N_Provisorio para o identificador
                    Using Dtb As DataTable = xDatabase.RetornaTabela("SELECT ID FROM pessoas WHERE n_identificador = '" & DadosPessoa.NIdentificador & "'")
                        For Each Linha As DataRow In Dtb.Rows
                            AlterarNumero(CInt(Linha("id")), Comum.TiposNumero.NIdentificador, "")
                        Next
                    End Using
                    xDatabase.Inicia_Update("pessoas")
                    xDatabase.Insere_Where("id", DadosPessoa.ID, TiposCampos.Inteiro)
                    xDatabase.Insere_Campo("n_identificador", DadosPessoa.NIdentificador, TiposCampos.Texto)
                    xDatabase.Atualiza()
                    'validadação caso exista algum provisorio com o mesmo valor do identicador, caso exista: movendo provisorio para o identificador da pessoa
                    Using Dtb As DataTable = xDatabase.RetornaTabela("SELECT ID FROM pessoas WHERE n_provisorio = '" & DadosPessoa.NIdentificador & "'")
                        For Each Linha As DataRow In Dtb.Rows
                            AlterarNumero(CInt(Linha("id")), Comum.TiposNumero.NProvisorio, "")
                        Next
                    End Using
                End If

                ' Only identificador history is written, as this overload never sets a provisional
                ' number.
                AtualizaNumHistorico(DadosPessoa.ID, "", DadosPessoa.NIdentificador, Comum.TiposNumero.NIdentificador)

                AtualizarEstadoHistorico(DadosPessoa.ID, Nothing, CInt(DadosPessoa.Estado))

                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.registro_incluido, "ID " & DadosPessoa.ID)

            End If

            Return Res

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Altera os dados de uma pessoa no banco de dados.
    ''' </summary>
    Public Function AlterarPessoa(ByVal PessoaID As Integer, ByVal DadosPessoa As stuPESSOA) As ResultadoGravacaoPessoa

        ' Flow: restriction check, state defaults, Checa_Dados, existence check, normalization,
        ' duplicate checks that exclude the person's own row, reading the stored values, history,
        ' the update with an optional event, then the log. Resposta starts at OK, and any later
        ' failing check overwrites an earlier one.
        Try
            'Verifica Restrição de Cadastro de Pessoas
            If New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Comum.RestricoesCadastros.TiposAcao.Alterar) = True Then
                Return ResultadoGravacaoPessoa.OK
            End If

            Dim xDatabase As IDBConnection
            Dim Resposta As ResultadoGravacaoPessoa
            Dim xDTB As New DataTable
            Dim NumeroIdentificadorAntigo As String
            Dim NumeroProvisorioAntigo As String
            Dim ClassificacaoAntiga As Integer
            Dim EstadoAnterior As Integer

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Same state rule as IncluirPessoa: non-Normal states get schedule and level 1, and
            ' Banido also blanks identificador, provisório and NFolha before validation.
            If DadosPessoa.Estado <> Comum.TipoEstadoPessoa.Normal Then
                DadosPessoa.HorarioID = 1
                DadosPessoa.NivelID = 1
            End If

            If DadosPessoa.Estado = Comum.TipoEstadoPessoa.Banido Then
                DadosPessoa.NIdentificador = ""
                DadosPessoa.NProvisorio = ""
                DadosPessoa.NFolha = ""
            End If

            Resposta = Checa_Dados(DadosPessoa)
            If Resposta <> ResultadoGravacaoPessoa.OK Then
                Return Resposta
            End If

            ' A missing person sets RegistroNaoEncontrado. That skips every duplicate check below,
            ' and the update, so the method returns that code.
            If xDatabase.TemRegistros("SELECT ID FROM pessoas WHERE ID = " & PessoaID) = False Then
                Resposta = ResultadoGravacaoPessoa.RegistroNaoEncontrado
            End If

            ' Only the two access numbers are normalized here; NFolha is compared and stored
            ' exactly as received.
            DadosPessoa.NIdentificador = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NIdentificador)
            DadosPessoa.NProvisorio = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NProvisorio)

            If Resposta = ResultadoGravacaoPessoa.OK Then

                ' An empty identificador skips the duplicate checks and instead triggers the
                ' fingerprint test in the Else branch.
                If DadosPessoa.NIdentificador <> "" Then

                    'Verifica duplicidades para o NIdentificador
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND n_identificador = @valor", DadosPessoa.NIdentificador) Then
                        Resposta = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                    End If

                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " and n_provisorio = @valor", DadosPessoa.NIdentificador) Then
                        Resposta = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                    End If

                    If ExisteRegistro(xDatabase, "SELECT pessoa_id FROM pessoas_varios_numeros WHERE numero = @valor", DadosPessoa.NIdentificador) Then
                        Resposta = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmVariosNumeros
                    End If

                Else

                    'verifica se tem digitais, caso tenha e queira remover o número, deve ser avisado para que remova todas digitais.
                    If xDatabase.TemRegistros("select id from pessoas_digitais where pessoa_id = " & PessoaID.ToString, 1) Then
                        Resposta = ResultadoGravacaoPessoa.PerigoDigitaisCadastradas
                    End If

                End If

                If DadosPessoa.RG <> "" Then
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND rg = @valor", DadosPessoa.RG) Then
                        Resposta = ResultadoGravacaoPessoa.RGJaExistente
                    End If
                End If

                If DadosPessoa.NFolha <> "" Then
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND n_folha = @valor", DadosPessoa.NFolha) Then
                        Resposta = ResultadoGravacaoPessoa.NFolhaJaExistente
                    End If
                End If

                If DadosPessoa.NProvisorio <> "" Then
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND n_provisorio = @valor", DadosPessoa.NProvisorio) Then
                        Resposta = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNProvisorio
                    End If
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " and n_identificador = @valor", DadosPessoa.NProvisorio) Then
                        Resposta = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNIdentificador
                    End If
                    If ExisteRegistro(xDatabase, "SELECT pessoa_id FROM pessoas_varios_numeros WHERE numero = @valor", DadosPessoa.NProvisorio) Then
                        Resposta = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmVariosNumeros
                    End If
                End If

            End If

            If Resposta = ResultadoGravacaoPessoa.OK Then

                ' The stored numbers, classification and state are read before anything is
                ' written, because the history calls and the event need the previous values.
                ' Rows(0) exists here because the existence check above passed.
                xDTB = xDatabase.RetornaTabela("select n_identificador, n_provisorio, classificacao_id, estado from pessoas where id = " & PessoaID, 0)

                If IsDBNull(xDTB.Rows(0)("n_identificador")) Then
                    NumeroIdentificadorAntigo = ""
                Else
                    NumeroIdentificadorAntigo = xDTB.Rows(0)("n_identificador")
                End If

                If IsDBNull(xDTB.Rows(0)("n_provisorio")) Then
                    NumeroProvisorioAntigo = ""
                Else
                    NumeroProvisorioAntigo = xDTB.Rows(0)("n_provisorio")
                End If

                If xDTB.Rows(0)("classificacao_id") IsNot DBNull.Value Then
                    ClassificacaoAntiga = xDTB.Rows(0)("classificacao_id")
                End If

                EstadoAnterior = xDTB.Rows(0)("estado")

                xDTB.Dispose()

                ' History is written before the person row changes. AtualizaNumHistorico returns
                ' at once when old and new numbers are equal, and AtualizarEstadoHistorico does
                ' the same when the state is unchanged.
                AtualizaNumHistorico(PessoaID, NumeroIdentificadorAntigo, DadosPessoa.NIdentificador, Comum.TiposNumero.NIdentificador)
                AtualizaNumHistorico(PessoaID, NumeroProvisorioAntigo, DadosPessoa.NProvisorio, Comum.TiposNumero.NProvisorio)

                AtualizarEstadoHistorico(PessoaID, EstadoAnterior, CInt(DadosPessoa.Estado))

                ' The update sets every column of the full structure. A field left empty or zero
                ' in DadosPessoa therefore overwrites what was stored, except ambiente_id, which
                ' is skipped when zero.
                xDatabase.Inicia_Update("pessoas")

                xDatabase.Insere_Campo("n_identificador", DadosPessoa.NIdentificador, TiposCampos.Texto)
                xDatabase.Insere_Campo("nome", DadosPessoa.Nome, TiposCampos.Texto)
                xDatabase.Insere_Campo("rg", DadosPessoa.RG, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresa_id", DadosPessoa.EmpresaID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("horario_id", DadosPessoa.HorarioID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("estado", CByte(DadosPessoa.Estado), TiposCampos.Inteiro)

                xDatabase.Insere_Campo("classificacao_id", DadosPessoa.ClassificacaoID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("validade_data_ini", DadosPessoa.ValidadeDataIni, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_ini", DadosPessoa.ValidadeHoraIni, TiposCampos.Texto)
                xDatabase.Insere_Campo("validade_data_fim", DadosPessoa.ValidadeDataFim, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_fim", DadosPessoa.ValidadeHoraFim, TiposCampos.Texto)

                xDatabase.Insere_Campo("obs", DadosPessoa.Obs, TiposCampos.Texto)

                xDatabase.Insere_Campo("nivel_id", DadosPessoa.NivelID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("sem_digital", DadosPessoa.SemDigital, TiposCampos.Logico)

                xDatabase.Insere_Campo("endereco", DadosPessoa.Endereco, TiposCampos.Texto)
                xDatabase.Insere_Campo("bairro", DadosPessoa.Bairro, TiposCampos.Texto)
                xDatabase.Insere_Campo("cidade", DadosPessoa.Cidade, TiposCampos.Texto)
                xDatabase.Insere_Campo("cep", DadosPessoa.Cep, TiposCampos.Texto)
                xDatabase.Insere_Campo("UF", DadosPessoa.UF, TiposCampos.Texto)
                xDatabase.Insere_Campo("pais", DadosPessoa.Pais, TiposCampos.Texto)
                xDatabase.Insere_Campo("telefone", DadosPessoa.Telefone, TiposCampos.Texto)
                xDatabase.Insere_Campo("celular", DadosPessoa.Celular, TiposCampos.Texto)
                xDatabase.Insere_Campo("cpf", DadosPessoa.CPF, TiposCampos.Texto)
                xDatabase.Insere_Campo("nascimento", DadosPessoa.Nascimento, TiposCampos.Data)
                xDatabase.Insere_Campo("email", DadosPessoa.EMail, TiposCampos.Texto)
                xDatabase.Insere_Campo("senha", DadosPessoa.Senha, TiposCampos.Texto)
                xDatabase.Insere_Campo("nome_pai", DadosPessoa.NomePai, TiposCampos.Texto)
                xDatabase.Insere_Campo("nome_mae", DadosPessoa.NomeMae, TiposCampos.Texto)
                xDatabase.Insere_Campo("cargo", DadosPessoa.Cargo, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresanome", DadosPessoa.EmpresaNome, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresafone", DadosPessoa.EmpresaFone, TiposCampos.Texto)
                xDatabase.Insere_Campo("ramal", DadosPessoa.Ramal, TiposCampos.Texto)

                xDatabase.Insere_Campo("n_folha", DadosPessoa.NFolha, TiposCampos.Texto)

                xDatabase.Insere_Campo("rg_exped", DadosPessoa.RGExped, TiposCampos.Data)
                xDatabase.Insere_Campo("rg_ssp", DadosPessoa.RGSSP, TiposCampos.Texto)
                xDatabase.Insere_Campo("naturalidade", DadosPessoa.Naturalidade, TiposCampos.Texto)
                xDatabase.Insere_Campo("estado_civil_id", DadosPessoa.EstadoCivilID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("sexo_masculino", DadosPessoa.SexoMasculino, TiposCampos.Logico)

                xDatabase.Insere_Campo("n_provisorio", DadosPessoa.NProvisorio, TiposCampos.Texto)
                xDatabase.Insere_Campo("provisorio_inicio", DadosPessoa.ProvisorioInicio, TiposCampos.Data)
                xDatabase.Insere_Campo("provisorio_fim", DadosPessoa.ProvisorioFim, TiposCampos.Data)

                xDatabase.Insere_Campo("master", DadosPessoa.Master, TiposCampos.Logico)

                xDatabase.Insere_Campo("Ultimo_Acesso_entrada", DadosPessoa.UltimoAcessoEntrada, TiposCampos.Logico)
                xDatabase.Insere_Campo("liberacao_imediata", DadosPessoa.LiberacaoImediata, TiposCampos.Logico)

                If DadosPessoa.Filtro1ID = 0 Then
                    xDatabase.Insere_Campo("filtro1_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro1_id", DadosPessoa.Filtro1ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro2ID = 0 Then
                    xDatabase.Insere_Campo("filtro2_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro2_id", DadosPessoa.Filtro2ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro3ID = 0 Then
                    xDatabase.Insere_Campo("filtro3_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro3_id", DadosPessoa.Filtro3ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro4ID = 0 Then
                    xDatabase.Insere_Campo("filtro4_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro4_id", DadosPessoa.Filtro4ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.Filtro5ID = 0 Then
                    xDatabase.Insere_Campo("filtro5_id", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro5_id", DadosPessoa.Filtro5ID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.IDExterno = 0 Then
                    xDatabase.Insere_Campo("id_externo", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("id_externo", DadosPessoa.IDExterno, TiposCampos.Inteiro)
                End If

                xDatabase.Insere_Campo("h7x_configs", DadosPessoa.H7xConfig, TiposCampos.Texto)

                If DadosPessoa.ProcessoLiberadoID = 0 Then
                    xDatabase.Insere_Campo("processo_id_liberado", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("processo_id_liberado", DadosPessoa.ProcessoLiberadoID, TiposCampos.Inteiro)
                End If

                If DadosPessoa.ProcessoNegadoID = 0 Then
                    xDatabase.Insere_Campo("processo_id_negado", DBNull.Value, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("processo_id_negado", DadosPessoa.ProcessoNegadoID, TiposCampos.Inteiro)
                End If

                xDatabase.Insere_Campo("n_utilizar_teclado", DadosPessoa.NaoUtilizarTeclado, TiposCampos.Logico)

                xDatabase.Insere_Campo("gerar_boleto_auto", DadosPessoa.GerarBoletoAutomaticamente, TiposCampos.Logico)
                xDatabase.Insere_Campo("usar_endereco_cobranca", DadosPessoa.UsarEnderecoCobranca, TiposCampos.Logico)
                xDatabase.Insere_Campo("cobranca_endereco", DadosPessoa.CobrancaEndereco, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_bairro", DadosPessoa.CobrancaBairro, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_cidade", DadosPessoa.CobrancaCidade, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_uf", DadosPessoa.CobrancaUF, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_cep", DadosPessoa.CobrancaCEP, TiposCampos.Texto)
                xDatabase.Insere_Campo("conta_boleto_id", DadosPessoa.ContaBoletoID, TiposCampos.Inteiro)

                ' Only the alteration audit columns are set; the creation user and date written by
                ' IncluirPessoa stay untouched.
                xDatabase.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("alteracao_data", Now(), TiposCampos.Data)

                If DadosPessoa.BancoID > 0 Then
                    xDatabase.Insere_Campo("banco_id", DadosPessoa.BancoID, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("banco_id", DBNull.Value, TiposCampos.Inteiro)
                End If
                xDatabase.Insere_Campo("agencia", DadosPessoa.Agencia, TiposCampos.Texto)
                xDatabase.Insere_Campo("agencia_digito", DadosPessoa.AgenciaDigito, TiposCampos.Texto)
                xDatabase.Insere_Campo("n_conta_corrente", DadosPessoa.ContaCorrenteNumero, TiposCampos.Texto)
                xDatabase.Insere_Campo("conta_corrente_digito", DadosPessoa.ContaCorrenteDigito, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_tipo_resp", CInt(DadosPessoa.CobrancaTipoResponsavel), TiposCampos.Inteiro)
                xDatabase.Insere_Campo("cobranca_nome_resp", DadosPessoa.CobrancaNomeResponsavel, TiposCampos.Texto)
                xDatabase.Insere_Campo("cobranca_cpf_resp", DadosPessoa.CobrancaCPFResponsavel, TiposCampos.Texto)

                If (DadosPessoa.AmbienteId <> 0) Then
                    xDatabase.Insere_Campo("ambiente_id", DadosPessoa.AmbienteId, TiposCampos.Inteiro)
                End If

                ' The WHERE clause is added now, but Atualiza is deferred until after the event
                ' check below.
                xDatabase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)

                ' The event check runs before Atualiza so that LocalizarPessoa, which reads
                ' through its own Cria_Database call, still returns the stored values to compare
                ' against.
                If Not Me.m_viaImportacao Then
                    If Me.m_eventosEnvio.DeveCadastrarEventoPessoa Then
                        Dim stPESSOA_ANTIGO = New stuPESSOA()
                        Me.LocalizarPessoa(PessoaID, stPESSOA_ANTIGO)

                        ' Only differences in the listed access fields queue an event. Edits to
                        ' address, billing, bank or other personal data never do.
                        If (stPESSOA_ANTIGO.NIdentificador <> DadosPessoa.NIdentificador OrElse
                            stPESSOA_ANTIGO.NProvisorio <> DadosPessoa.NProvisorio OrElse
                            stPESSOA_ANTIGO.Estado <> DadosPessoa.Estado OrElse
                            stPESSOA_ANTIGO.Nome <> DadosPessoa.Nome OrElse
                            stPESSOA_ANTIGO.HorarioID <> DadosPessoa.HorarioID OrElse
                            stPESSOA_ANTIGO.ValidadeDataIni <> DadosPessoa.ValidadeDataIni OrElse
                            stPESSOA_ANTIGO.ValidadeDataFim <> DadosPessoa.ValidadeDataFim OrElse
                            stPESSOA_ANTIGO.ValidadeHoraIni <> DadosPessoa.ValidadeHoraIni OrElse
                            stPESSOA_ANTIGO.ValidadeHoraFim <> DadosPessoa.ValidadeHoraFim OrElse
                            stPESSOA_ANTIGO.Master <> DadosPessoa.Master) Then

                            ' A Banido person produces a deletion event with the old numbers,
                            ' since the Banido rule above has already blanked the new ones. Any
                            ' other relevant change sends an update with the new identificador and
                            ' the old provisório.
                            If (DadosPessoa.Estado = Comum.TipoEstadoPessoa.Banido) Then
                                Me.m_eventosEnvio.Incluir(New Comum.EventosEnvio.DadosEnvio With {
                                                          .Numero = NumeroIdentificadorAntigo,
                                                          .NumeroProvisorio = NumeroProvisorioAntigo,
                                                          .Situacao = Comum.EventosEnvio.TipoSituacao.ExclusaoPessoa})
                            Else
                                Me.m_eventosEnvio.Incluir(New Comum.EventosEnvio.DadosEnvio With {
                                                          .PessoaId = PessoaID,
                                                          .Numero = DadosPessoa.NIdentificador,
                                                          .NumeroProvisorioAntigo = NumeroProvisorioAntigo,
                                                          .Situacao = Comum.EventosEnvio.TipoSituacao.AlteracaoDePessoa})
                            End If
                        End If
                    End If
                End If

                xDatabase.Atualiza()

                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.registro_alterado, "ID " & PessoaID)

                ' DadosPessoa is a ByVal copy, so setting ID here does not reach the caller.
                DadosPessoa.ID = PessoaID

            End If

            Return Resposta

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Altera os dados de uma pessoa no banco de dados.
    ''' </summary>
    Public Function AlterarPessoa(ByVal PessoaID As Integer, ByVal DadosPessoa As stuPESSOA_REDUZIDO) As ResultadoGravacaoPessoa

        ' Reduced counterpart of AlterarPessoa. It keeps the stored horario_id and checks only the
        ' identificador and RG for clashes. It has no Banido blanking or non-Normal defaults, and
        ' writes only the columns present in stuPESSOA_REDUZIDO.
        Try
            'Verifica Restrição de Cadastro de Pessoas
            If New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Comum.RestricoesCadastros.TiposAcao.Alterar) = True Then
                Return ResultadoGravacaoPessoa.OK
            End If
            Dim xDatabase As IDBConnection
            Dim Resposta As ResultadoGravacaoPessoa
            Dim xDTB As New DataTable
            Dim NumeroIdentificadorAntigo As String
            Dim ClassificacaoAntiga As Integer
            ' Defaults to 1 when the stored horario_id is NULL; otherwise it carries the stored
            ' value back into the update.
            Dim HorarioAntigo As Integer = 1
            Dim EstadoAnterior As Integer

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            Resposta = Checa_Dados(DadosPessoa)
            If Resposta <> ResultadoGravacaoPessoa.OK Then
                Return Resposta
            End If

            If xDatabase.TemRegistros("SELECT ID FROM pessoas WHERE ID = " & PessoaID) = False Then
                Resposta = ResultadoGravacaoPessoa.RegistroNaoEncontrado
            End If

            DadosPessoa.NIdentificador = Comum.modPUBLICO.TiraZerosEsquerda(DadosPessoa.NIdentificador)

            If Resposta = ResultadoGravacaoPessoa.OK Then

                If DadosPessoa.NIdentificador <> "" Then

                    'Verifica duplicidades para o NIdentificador
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND n_identificador = @valor", DadosPessoa.NIdentificador) Then
                        Resposta = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                    End If

                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " and n_provisorio = @valor", DadosPessoa.NIdentificador) Then
                        Resposta = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                    End If

                    If ExisteRegistro(xDatabase, "SELECT pessoa_id FROM pessoas_varios_numeros WHERE numero = @valor", DadosPessoa.NIdentificador) Then
                        Resposta = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmVariosNumeros
                    End If

                Else

                    'verifica se tem digitais, caso tenha e queira remover o número, deve ser avisado para que remova todas digitais.
                    If xDatabase.TemRegistros("select id from pessoas_digitais where pessoa_id = " & PessoaID.ToString, 1) Then
                        Resposta = ResultadoGravacaoPessoa.PerigoDigitaisCadastradas
                    End If

                End If

                If DadosPessoa.RG <> "" Then
                    If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND rg = @valor", DadosPessoa.RG) Then
                        Resposta = ResultadoGravacaoPessoa.RGJaExistente
                    End If
                End If

            End If

            If Resposta = ResultadoGravacaoPessoa.OK Then

                ' The previous identificador, classification, state and schedule are read before
                ' writing, for the history calls and the update below.
                xDTB = xDatabase.RetornaTabela("select n_identificador, classificacao_id, estado, horario_id from pessoas where id = " & PessoaID, 0)

                If xDTB.Rows(0)("horario_id") IsNot DBNull.Value Then
                    HorarioAntigo = CInt(xDTB.Rows(0)("horario_id"))
                End If

                If IsDBNull(xDTB.Rows(0)("n_identificador")) Then
                    NumeroIdentificadorAntigo = ""
                Else
                    NumeroIdentificadorAntigo = xDTB.Rows(0)("n_identificador")
                End If

                If xDTB.Rows(0)("classificacao_id") IsNot DBNull.Value Then
                    ClassificacaoAntiga = xDTB.Rows(0)("classificacao_id")
                End If

                EstadoAnterior = xDTB.Rows(0)("estado")

                xDTB.Dispose()

                AtualizaNumHistorico(PessoaID, NumeroIdentificadorAntigo, DadosPessoa.NIdentificador, Comum.TiposNumero.NIdentificador)

                AtualizarEstadoHistorico(PessoaID, EstadoAnterior, CInt(DadosPessoa.Estado))

                xDatabase.Inicia_Update("pessoas")

                xDatabase.Insere_Campo("n_identificador", DadosPessoa.NIdentificador, TiposCampos.Texto)
                xDatabase.Insere_Campo("nome", DadosPessoa.Nome, TiposCampos.Texto)
                xDatabase.Insere_Campo("rg", DadosPessoa.RG, TiposCampos.Texto)
                xDatabase.Insere_Campo("empresa_id", DadosPessoa.EmpresaID, TiposCampos.Inteiro)
                ' The stored schedule is written back unchanged, because the reduced structure has
                ' no HorarioID field.
                xDatabase.Insere_Campo("horario_id", HorarioAntigo, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("estado", CByte(DadosPessoa.Estado), TiposCampos.Inteiro)

                xDatabase.Insere_Campo("classificacao_id", DadosPessoa.ClassificacaoID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("validade_data_ini", DadosPessoa.ValidadeDataIni, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_ini", DadosPessoa.ValidadeHoraIni, TiposCampos.Texto)
                xDatabase.Insere_Campo("validade_data_fim", DadosPessoa.ValidadeDataFim, TiposCampos.Data)
                xDatabase.Insere_Campo("validade_hora_fim", DadosPessoa.ValidadeHoraFim, TiposCampos.Texto)

                xDatabase.Insere_Campo("obs", DadosPessoa.Obs, TiposCampos.Texto)

                xDatabase.Insere_Campo("nivel_id", DadosPessoa.NivelID, TiposCampos.Inteiro)

                xDatabase.Insere_Campo("sem_digital", DadosPessoa.SemDigital, TiposCampos.Logico)

                xDatabase.Insere_Campo("telefone", DadosPessoa.Telefone, TiposCampos.Texto)
                xDatabase.Insere_Campo("cpf", DadosPessoa.CPF, TiposCampos.Texto)

                If DadosPessoa.Filtro1ID <= 0 Then
                    xDatabase.Insere_Campo("filtro1_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro1_id", DadosPessoa.Filtro1ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro2ID <= 0 Then
                    xDatabase.Insere_Campo("filtro2_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro2_id", DadosPessoa.Filtro2ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro3ID <= 0 Then
                    xDatabase.Insere_Campo("filtro3_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro3_id", DadosPessoa.Filtro3ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro4ID <= 0 Then
                    xDatabase.Insere_Campo("filtro4_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro4_id", DadosPessoa.Filtro4ID, TiposCampos.Inteiro)
                End If
                If DadosPessoa.Filtro5ID <= 0 Then
                    xDatabase.Insere_Campo("filtro5_id", Nothing, TiposCampos.Inteiro)
                Else
                    xDatabase.Insere_Campo("filtro5_id", DadosPessoa.Filtro5ID, TiposCampos.Inteiro)
                End If

                xDatabase.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("alteracao_data", Now(), TiposCampos.Data)

                xDatabase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)

                If Not Me.m_viaImportacao Then
                    If Me.m_eventosEnvio.DeveCadastrarEventoPessoa Then
                        Dim stPESSOA_ANTIGO = New stuPESSOA()
                        Me.LocalizarPessoa(PessoaID, stPESSOA_ANTIGO)

                        ' Fewer fields are compared than in the full overload. HorarioID, Master
                        ' and the provisório are left out, since this overload never changes them.
                        If (stPESSOA_ANTIGO.NIdentificador <> DadosPessoa.NIdentificador OrElse
                            stPESSOA_ANTIGO.Estado <> DadosPessoa.Estado OrElse
                            stPESSOA_ANTIGO.Nome <> DadosPessoa.Nome OrElse
                            stPESSOA_ANTIGO.ValidadeDataIni <> DadosPessoa.ValidadeDataIni OrElse
                            stPESSOA_ANTIGO.ValidadeDataFim <> DadosPessoa.ValidadeDataFim OrElse
                            stPESSOA_ANTIGO.ValidadeHoraIni <> DadosPessoa.ValidadeHoraIni OrElse
                            stPESSOA_ANTIGO.ValidadeHoraFim <> DadosPessoa.ValidadeHoraFim) Then

                            ' Always an update event, even when the new state is Banido. The
                            ' provisório sent is the one currently stored, read through
                            ' RetornaNumeroProvisorio before the update runs.
                            Me.m_eventosEnvio.Incluir(New Comum.EventosEnvio.DadosEnvio With {
                                                      .PessoaId = PessoaID,
                                                      .Numero = DadosPessoa.NIdentificador,
                                                      .NumeroProvisorioAntigo = Me.RetornaNumeroProvisorio(PessoaID),
                                                      .Situacao = Comum.EventosEnvio.TipoSituacao.AlteracaoDePessoa})
                        End If
                    End If
                End If

                xDatabase.Atualiza()

                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.registro_alterado, "ID " & PessoaID)

                Resposta = ResultadoGravacaoPessoa.OK

            End If

            Return Resposta

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Exclui uma pessoa do banco de dados.
    ''' </summary>
    Public Function ExcluirPessoa(ByVal PessoaID As Integer) As ResultadoExclusaoPessoa

        ' Returns the first blocking reason found. A person referenced by images, event records,
        ' messages, occurrences, fingerprints, extra numbers or manual releases is not deleted.
        ' Only after all checks pass are state history, queued events, the row and then the photos
        ' removed.
        Try
            'Verifica Restrição de Cadastro de Pessoas
            If New Comum.RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Comum.RestricoesCadastros.TiposAcao.Excluir) = True Then
                Return ResultadoExclusaoPessoa.OK
            End If

            Dim xDatabase As IDBConnection
            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' A session without a user ID is refused before any reference query runs.
            If minhaSESSAO.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoPessoa.UsuarioNaoEncontrado
            End If

            ' Each check asks for at most one row, which is enough to prove a reference exists.
            ' The order of the checks decides which reason is reported when several apply.
            If xDatabase.TemRegistros("select id from eventos_imagens where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmEventosImagens
            End If

            If xDatabase.TemRegistros("select id from eventos_registros where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmAvisosProcessos
            End If

            If xDatabase.TemRegistros("select id from mensagens where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmMensagens
            End If

            If xDatabase.TemRegistros("select pessoa_id from ocorrencias_pessoas where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmOcorrencias
            End If

            If xDatabase.TemRegistros("select id from pessoas_digitais where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmDigitais
            End If

            If xDatabase.TemRegistros("select pessoa_id from pessoas_varios_numeros where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmVariosNumeros
            End If

            If xDatabase.TemRegistros("select id from liberacoes_manuais where pessoa_id = " & PessoaID, 1) Then
                Return ResultadoExclusaoPessoa.RegistrosEmLiberacoesManuais
            End If

            xDatabase.Inicia_Delete("estado_historico")
            xDatabase.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
            xDatabase.Atualiza()

            ' The deletion event reads both numbers while the pessoas row still exists. After the
            ' delete, RetornarNIdentificador and RetornaNumeroProvisorio would both return an
            ' empty string.
            If Not Me.m_viaImportacao Then
                If Me.m_eventosEnvio.DeveCadastrarEventoPessoa Then
                    Me.m_eventosEnvio.Incluir(New Comum.EventosEnvio.DadosEnvio With {.Numero = RetornarNIdentificador(PessoaID),
                                                                                      .NumeroProvisorio = Me.RetornaNumeroProvisorio(PessoaID),
                                                                                      .Situacao = Comum.EventosEnvio.TipoSituacao.ExclusaoPessoa})
                End If
            End If

            ' Rows of eventos_envios with this pessoa_id are removed before the person row. The
            ' DadosEnvio queued just above sets no PessoaId.
            xDatabase.Inicia_Delete("eventos_envios")
            xDatabase.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
            xDatabase.Atualiza()

            xDatabase.Inicia_Delete("pessoas")
            xDatabase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)
            ' Atualiza returns the affected row count, kept to tell whether the person actually
            ' existed.
            Dim LinhasExcluidas As Integer = xDatabase.Atualiza

            xDatabase.Inicia_Delete("contas_receber_exclusao")
            xDatabase.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
            xDatabase.Atualiza()

            ' Zero deleted rows returns RegistroNaoEncontrado. By then the state history,
            ' eventos_envios and contas_receber_exclusao deletes above have already run.
            If LinhasExcluidas = 0 Then
                Return ResultadoExclusaoPessoa.RegistroNaoEncontrado
            Else

                ' Photos follow SalvaFoto's naming, ID-type.jpg. For person 12, database rows
                ' whose chave matches LIKE 12-% are deleted; in file mode, files matching 12-*.jpg
                ' in the photo folder are deleted.
                If minhaSESSAO.LerConfig("SalvarImagensNoBancoDeDados") = "True" Then

                    xDatabase.Inicia_Delete("arquivo_fotos")
                    xDatabase.Insere_Where("chave", PessoaID & "-%", TiposCampos.Texto, " LIKE ")
                    xDatabase.Atualiza()

                Else

                    Dim SourcePicturesPath As String

                    SourcePicturesPath = minhaSESSAO.LerConfig("PastaFotos")
                    'Caso esteja vazio verificar sua existencia e seta a configuração
                    If SourcePicturesPath = "" Then
                        ' With no PastaFotos configured, CriaDiretorioFotos is called and the
                        ' default fotos folder under CaminhoApp is used, mirroring SalvaFoto.
                        Comum.modPUBLICO.CriaDiretorioFotos(minhaSESSAO)
                        SourcePicturesPath = minhaSESSAO.CaminhoApp & "fotos\"
                    End If
                    ' Only the top level of the folder is searched. Each matching file is deleted
                    ' one by one, and GetFiles throws when the folder does not exist.
                    For Each FileToDelete As String In My.Computer.FileSystem.GetFiles(SourcePicturesPath, FileIO.SearchOption.SearchTopLevelOnly, PessoaID & "-*.jpg")
                        System.IO.File.Delete(FileToDelete)
                    Next

                End If


            End If

            Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.registro_excluido, "ID " & PessoaID)

            Return ResultadoExclusaoPessoa.OK

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Define o ID da última ficha de treino impressa.
    ''' </summary>
    ''' <param name="idPessoa">ID da pessoa</param>
    ''' <param name="idFichaTreino">ID da ficha de treino impressa</param>
    Public Sub AlteraIdFichaTreinoImpressao(ByVal idPessoa As Integer, ByVal idFichaTreino As Integer)
        ' Records which ficha de treino was printed last. An ID of 0 is stored as NULL, so
        ' AlteraFichasTreinoImpressaoAlternado's join finds no last sheet for the person.
        Dim database As IDBConnection

        database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        database.Inicia_Update("pessoas")
        database.Insere_Where("id", idPessoa, TiposCampos.Inteiro)
        If (idFichaTreino = 0) Then
            database.Insere_Campo("ult_ficha_treino_impressa", DBNull.Value, TiposCampos.Inteiro)
        Else
            database.Insere_Campo("ult_ficha_treino_impressa", idFichaTreino, TiposCampos.Inteiro)
        End If
        database.Atualiza()
    End Sub

    ''' <summary>
    ''' Define o ID da ficha de treino que deve ser impressa de forma alternada (A / B ...).
    ''' </summary>
    Public Sub AlteraFichasTreinoImpressaoAlternado(ByVal idPessoa As Integer, ByRef idFichaTreino As Integer)
        ' Moves the person on to the next ficha in ciclo order, stores it as the last printed one,
        ' and returns its ID through idFichaTreino. With no recorded last sheet the first ficha by
        ' ciclo is chosen. With no ficha whose vencida is false, 0 is returned and NULL stored.
        Dim tabelaFicha As DataTable
        Dim ctclo As String = ""
        Dim database As IDBConnection
        database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' The join keeps only the ficha whose id equals the stored ult_ficha_treino_impressa and
        ' whose pessoa_id is this person. No row means none is recorded or it belongs to someone
        ' else.
        tabelaFicha = database.RetornaTabela("SELECT ult_ficha_treino_impressa, ft.ciclo FROM Pessoas inner join fichas_treino ft on ft.pessoa_id = pessoas.id WHERE ft.id = pessoas.ult_ficha_treino_impressa and Pessoas.id = " & idPessoa, 0)

        If (tabelaFicha.Rows.Count > 0) Then
            idFichaTreino = tabelaFicha.Rows(0).Item("ult_ficha_treino_impressa")
            ctclo = tabelaFicha.Rows(0).Item("ciclo").ToString()
            ' Example with ciclos A, B, C among fichas whose vencida is false: B printed last
            ' gives C's ID, and C printed last wraps round to A.
            idFichaTreino = PegaIDNovoCiclo(idPessoa, ctclo)
        Else
            idFichaTreino = PegaIDNovoCiclo(idPessoa, "")
        End If

        database.Inicia_Update("pessoas")
        database.Insere_Where("id", idPessoa, TiposCampos.Inteiro)
        database.Insere_Campo("ult_ficha_treino_impressa", If(idFichaTreino = 0, DBNull.Value, CObj(idFichaTreino)), TiposCampos.Inteiro)
        database.Atualiza()
    End Sub

    ''' <summary>
    ''' Returns the ID of the ficha following the given ciclo, among fichas with vencida false, in
    ''' the database's ciclo order. A match on the last row wraps to the first; an empty or unknown
    ''' ciclo also gives the first; no fichas gives 0.
    ''' </summary>
    Public Function PegaIDNovoCiclo(ByVal idPessoa As Integer, ByVal Ciclo As String) As Integer
        Dim database As IDBConnection
        Dim tabelaFichas As DataTable

        database = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        tabelaFichas = database.RetornaTabela("SELECT id, ciclo FROM fichas_treino WHERE pessoa_id = " & idPessoa & " and vencida = " & database.BooleanSQL(False) & " order by ciclo", 0)

        If tabelaFichas.Rows.Count = 0 Then Return 0

        If (Ciclo = "") Then
            Return CInt(tabelaFichas.Rows(0).Item("id"))
        Else
            ' The loop stops one row short of the end because a match on the last row has no
            ' successor. That case falls through to the wrap-around return below.
            For Pos As Integer = 0 To tabelaFichas.Rows.Count - 2
                If (tabelaFichas.Rows(Pos).Item("ciclo").ToString() = Ciclo.ToString()) Then
                    Return CInt(tabelaFichas.Rows(Pos + 1).Item("id"))
                End If
            Next
            Return CInt(tabelaFichas.Rows(0).Item("id"))
        End If
    End Function

    ''' <summary>
    ''' Returns ult_ficha_treino_impressa as text, or an empty string when it is NULL. pessoa_id
    ''' goes through CInt before entering the SQL, so non-numeric text throws, and a missing person
    ''' makes Rows(0) throw.
    ''' </summary>
    Public Function RetornaIdUltimaFicha(ByVal pessoa_id As String) As String
        Dim sql As New System.Text.StringBuilder
        Dim consultas As Comum.Consultas = New Comum.Consultas(minhaSESSAO)

        sql.Length = 0
        sql.Append("select ult_ficha_treino_impressa ")
        sql.Append("from pessoas ")
        sql.Append("where id = ")
        sql.Append(CInt(pessoa_id))

        Return consultas.RetornaTabela(sql.ToString).Rows(0)("ult_ficha_treino_impressa").ToString

    End Function

    ''' <summary>
    ''' Looks a person up by identificador and fills DadosPessoa through LoadData. Returns False
    ''' when AntiSQLIn flags the text or no row matches. Leading zeros are removed first, matching
    ''' how numbers are stored on save.
    ''' </summary>
    Public Function LocalizarPessoa(ByVal NIdentificador As String, ByRef DadosPessoa As stuPESSOA) As Boolean

        Try
            Dim xDatabase As IDBConnection
            Dim xSQL As String
            Dim xDTB As DataTable

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If xDatabase.AntiSQLIn(NIdentificador) Then
                Return False
            End If

            NIdentificador = Comum.modPUBLICO.TiraZerosEsquerda(NIdentificador)

            xSQL = "SELECT * FROM Pessoas WHERE N_Identificador = @valor"
            xDTB = RetornaTabelaPorValor(xDatabase, xSQL, NIdentificador)

            ' With several matching rows, LoadData copies only the first one returned.
            If xDTB.Rows.Count <> 0 Then
                LoadData(xDTB, DadosPessoa)
                LocalizarPessoa = True
                xDTB.Dispose()
            Else
                LocalizarPessoa = False
            End If

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Chooses which pessoas column RetornaID searches: n_identificador, n_provisorio, n_folha, rg,
    ''' cpf or nome.
    ''' </summary>
    Public Enum CamposPesquisa

        NIdentificador
        NProvisorio
        NFolha
        RG
        CPF
        Nome

    End Enum

    ''' <summary>
    ''' Retorna o ID da pessoa, de acordo com o critério definido nos parâmetros.
    ''' </summary>
    Public Function RetornaID(ByVal Campo As CamposPesquisa, ByVal Valor As String) As Integer

        ' Returns the first matching ID, or 0 when nothing matches. 0 is also returned when
        ' AntiSQLIn flags the value.
        Try
            Dim xDatabase As IDBConnection
            Dim xSQL As New System.Text.StringBuilder
            Dim RETORNO As Integer = 0
            Dim xDTB As DataTable

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If xDatabase.AntiSQLIn(Valor) Then
                Return 0
            End If

            ' Only the two access numbers are stripped of leading zeros, the same normalization
            ' used when saving. NFolha, RG, CPF and Nome must match exactly.
            If Campo = CamposPesquisa.NIdentificador Or Campo = CamposPesquisa.NProvisorio Then
                Valor = Comum.modPUBLICO.TiraZerosEsquerda(Valor)
            End If

            xSQL.Append("SELECT ID FROM pessoas WHERE ")

            Select Case Campo

                Case CamposPesquisa.NIdentificador
                    xSQL.Append("n_identificador")
                Case CamposPesquisa.NFolha
                    xSQL.Append("n_folha")
                Case CamposPesquisa.NProvisorio
                    xSQL.Append("n_provisorio")
                Case CamposPesquisa.RG
                    xSQL.Append("rg")
                Case CamposPesquisa.CPF
                    xSQL.Append("cpf")
                Case CamposPesquisa.Nome
                    xSQL.Append("nome")

            End Select

            xSQL.Append(" = @valor")

            xDTB = RetornaTabelaPorValor(xDatabase, xSQL.ToString, Valor)

            If xDTB.Rows.Count <> 0 Then
                RETORNO = xDTB.Rows(0).Item(0)
            End If

            xDTB.Dispose()

            Return RETORNO

        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function RetornaNome(ByVal PessoaID As Integer) As String

        ' Returns the stored name for the ID, or an empty string when no person has it.
        Try
            Dim xDatabase As IDBConnection
            Dim xDTB As DataTable
            Dim RETORNO As String = ""

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDatabase.PreparaSelectComando("SELECT nome FROM Pessoas WHERE id = @id")

            xDatabase.Insere_Parametro("@id", PessoaID, TiposCampos.Texto)

            xDTB = xDatabase.RetornaSelectComando
            If xDTB.Rows.Count <> 0 Then
                RETORNO = xDTB.Rows(0).Item(0)
            End If

            xDTB.Dispose()

            Return RETORNO

        Catch ex As Exception
            Throw

        End Try

    End Function

    Public Function LocalizarPessoa(ByVal PessoaID As Integer, ByRef DadosPessoa As stuPESSOA) As Boolean

        ' Loads the full row for an ID into DadosPessoa; both AlterarPessoa overloads call this to
        ' obtain the stored values they compare before updating.
        Try
            Dim xDatabase As IDBConnection
            Dim xDTB As DataTable

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            xDTB = xDatabase.RetornaTabela("SELECT * FROM Pessoas WHERE ID = " & PessoaID)

            If xDTB.Rows.Count <> 0 Then
                LoadData(xDTB, DadosPessoa)
                LocalizarPessoa = True
                xDTB.Dispose()
            Else
                LocalizarPessoa = False
            End If

        Catch ex As Exception
            Throw

        End Try

    End Function


    Public Sub SalvaFoto(ByVal IDPessoa As Integer, ByVal IDTipoFoto As Integer, ByVal Foto As System.Drawing.Image)

        ' Stores a photo as ID-type.jpg; for example, person 12 and type 3 give 12-3.jpg inside
        ' the photo folder. The photo goes into the database through IncluirImagemBD or to disk as
        ' JPEG. AbreFoto builds the same name, and ExcluirPessoa matches it.
        Dim xCaminhoFoto As String
        Dim SalvarNaBase As Boolean

        ' Only the exact setting text True selects database storage; any other value means files
        ' on disk.
        If minhaSESSAO.LerConfig("SalvarImagensNoBancoDeDados") = "True" Then
            SalvarNaBase = True
        End If

        xCaminhoFoto = minhaSESSAO.LerConfig("PastaFotos")

        ' An empty PastaFotos falls back to CaminhoApp plus fotos\, creating that folder when
        ' files are used.
        If xCaminhoFoto = "" Then
            Comum.modPUBLICO.CriaDiretorioFotos(minhaSESSAO)
            xCaminhoFoto = minhaSESSAO.CaminhoApp & "fotos\"

            If SalvarNaBase = False AndAlso System.IO.Directory.Exists(minhaSESSAO.CaminhoApp & "fotos") = False Then
                System.IO.Directory.CreateDirectory(minhaSESSAO.CaminhoApp & "fotos")
            End If

        End If

        ' Guarantees a trailing backslash before the file name is appended, so a folder configured
        ' without one still yields a valid path.
        If xCaminhoFoto.EndsWith("\") = False Then
            xCaminhoFoto = xCaminhoFoto & "\"
        End If

        xCaminhoFoto = xCaminhoFoto & IDPessoa & "-" & IDTipoFoto & ".jpg"

        ' Any exception while storing or deleting is caught and dropped, so the method returns
        ' normally either way.
        Try
            If SalvarNaBase Then
                Comum.modPUBLICO.IncluirImagemBD(minhaSESSAO, xCaminhoFoto, Foto, Nothing)
            Else

                ' The existing file is deleted first. Passing Nothing as Foto therefore removes
                ' the person's photo of that type without writing a new one.
                If System.IO.File.Exists(xCaminhoFoto) = True Then
                    System.IO.File.Delete(xCaminhoFoto)
                End If

                If Not IsNothing(Foto) Then
                    Foto.Save(Comum.ConexaoBancoDeDados.CaminhoLocal(xCaminhoFoto), System.Drawing.Imaging.ImageFormat.Jpeg)
                End If

            End If

        Catch ex As System.Exception
        End Try

    End Sub

    Public Function AbreFoto(ByVal IDPessoa As Integer, ByVal IDTipoFoto As Integer) As System.Drawing.Image

        ' Builds exactly the path SalvaFoto uses and loads from the database or from disk
        ' according to the same setting. The default folder is created only in file mode.
        Dim xCaminhoFoto As String
        Dim xExibirImagemBd As Boolean = False

        If minhaSESSAO.LerConfig("SalvarImagensNoBancoDeDados") = "True" Then
            xExibirImagemBd = True
        End If

        xCaminhoFoto = minhaSESSAO.LerConfig("PastaFotos")

        If xCaminhoFoto = "" Then
            If xExibirImagemBd = False Then
                Comum.modPUBLICO.CriaDiretorioFotos(minhaSESSAO)
            End If

            xCaminhoFoto = minhaSESSAO.CaminhoApp & "fotos\"
        End If

        If xCaminhoFoto.EndsWith("\") = False Then
            xCaminhoFoto = xCaminhoFoto & "\"
        End If

        xCaminhoFoto = xCaminhoFoto & IDPessoa & "-" & IDTipoFoto & ".jpg"

        If xExibirImagemBd Then
            Return Comum.modPUBLICO.RetornaImagemBD(minhaSESSAO, xCaminhoFoto)
        Else
            Return Comum.modPUBLICO.AbrirImagem(xCaminhoFoto)
        End If

    End Function

    Public Function AlterarNumero(ByVal PessoaID As Integer,
                                  ByVal Tipo As Comum.TiposNumero,
                                  ByVal NovoNumero As String,
                                  Optional ByVal ProvisaoInicio As Date = Nothing,
                                  Optional ByVal ProvisaoFim As Date = Nothing,
                                  Optional ByVal IgnorarConsistenciaDigitais As Boolean = False) As ResultadoGravacaoPessoa

        ' Changes one number (identificador, provisório or NFolha) after validation, records
        ' numbers history, sets the audit columns and logs. RETORNO starts at OK. Each failing
        ' check overwrites it, so the last failure is returned and nothing is written.
        Try
            Dim xDatabase As IDBConnection
            Dim xDTB As New DataTable
            Dim RETORNO As ResultadoGravacaoPessoa

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Flagged text returns NIdentificadorCaracsInvalidos before any other check, whichever
            ' number type is being changed.
            If xDatabase.AntiSQLIn(NovoNumero) Then
                Return ResultadoGravacaoPessoa.NIdentificadorCaracsInvalidos
            End If

            If xDatabase.TemRegistros("SELECT ID FROM pessoas WHERE ID = " & PessoaID) = False Then
                RETORNO = ResultadoGravacaoPessoa.RegistroNaoEncontrado
            End If

            NovoNumero = Comum.modPUBLICO.TiraZerosEsquerda(NovoNumero)

            'verifica se tem digitais, caso tenha e queira remover o número, deve ser avisado para que remova todas digitais.
            If Not IgnorarConsistenciaDigitais AndAlso NovoNumero = "" And Tipo = Comum.TiposNumero.NIdentificador Then
                If xDatabase.TemRegistros("select id from pessoas_digitais where pessoa_id = " & PessoaID.ToString, 1) Then
                    RETORNO = ResultadoGravacaoPessoa.PerigoDigitaisCadastradas
                End If
            End If

            ' Identificador and provisório share one space of values. A new value of either type
            ' clashes with other persons' n_identificador or n_provisorio, and the code returned
            ' names the type being set. NFolha is compared only with other persons' n_folha.
            If NovoNumero <> "" AndAlso Tipo <> Comum.TiposNumero.NFolha Then
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND n_identificador = @valor", NovoNumero) Then
                    If Tipo = Comum.TiposNumero.NIdentificador Then
                        RETORNO = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNIdentificador
                    Else
                        RETORNO = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNIdentificador
                    End If
                End If
                If ExisteRegistro(xDatabase, "SELECT ID FROM pessoas WHERE ID <> " & PessoaID & " AND n_provisorio = @valor", NovoNumero) Then
                    If Tipo = Comum.TiposNumero.NIdentificador Then
                        RETORNO = ResultadoGravacaoPessoa.NIdentificadorJaExistenteEmNProvisorio
                    Else
                        RETORNO = ResultadoGravacaoPessoa.NProvisorioJaExistenteEmNProvisorio
                    End If
                End If
            ElseIf NovoNumero <> "" Then
                xDatabase.PreparaSelectComando("SELECT ID FROM pessoas WHERE ID <> @id AND n_folha = @valor")
                xDatabase.Insere_Parametro("@id", PessoaID, TiposCampos.Inteiro)
                xDatabase.Insere_Parametro("@valor", NovoNumero, TiposCampos.Texto)
                If xDatabase.RetornaSelectComando.Rows.Count > 0 Then
                    RETORNO = ResultadoGravacaoPessoa.NFolhaJaExistente
                End If
            End If

            If RETORNO = ResultadoGravacaoPessoa.OK Then

                ' The old value of the column being changed is read for AtualizaNumHistorico
                ' before the update overwrites it.
                xDTB = xDatabase.RetornaTabela("select n_identificador, n_provisorio, n_folha from pessoas where id = " & PessoaID)

                If Tipo = Comum.TiposNumero.NIdentificador Then

                    Dim NumeroIdentificadorAntigo As String

                    If IsDBNull(xDTB.Rows.Item(0).Item("n_identificador")) Then
                        NumeroIdentificadorAntigo = ""
                    Else
                        NumeroIdentificadorAntigo = xDTB.Rows.Item(0).Item("n_identificador")
                    End If

                    AtualizaNumHistorico(PessoaID, NumeroIdentificadorAntigo, NovoNumero, Comum.TiposNumero.NIdentificador)

                ElseIf Tipo = Comum.TiposNumero.NFolha Then

                    Dim NFolhaAntigo As String

                    If IsDBNull(xDTB.Rows.Item(0).Item("n_folha")) Then
                        NFolhaAntigo = ""
                    Else
                        NFolhaAntigo = xDTB.Rows.Item(0).Item("n_folha")
                    End If

                    AtualizaNumHistorico(PessoaID, NFolhaAntigo, NovoNumero, Comum.TiposNumero.NFolha)

                Else

                    Dim NumeroProvisorioAntigo As String

                    If IsDBNull(xDTB.Rows.Item(0).Item("n_provisorio")) Then
                        NumeroProvisorioAntigo = ""
                    Else
                        NumeroProvisorioAntigo = xDTB.Rows.Item(0).Item("n_provisorio")
                    End If

                    AtualizaNumHistorico(PessoaID, NumeroProvisorioAntigo, NovoNumero, Comum.TiposNumero.NProvisorio)

                End If

                xDTB.Dispose()

                xDatabase.Inicia_Update("pessoas")

                If Tipo = Comum.TiposNumero.NIdentificador Then

                    xDatabase.Insere_Campo("n_identificador", NovoNumero, TiposCampos.Texto)

                ElseIf Tipo = Comum.TiposNumero.NFolha Then

                    xDatabase.Insere_Campo("n_folha", NovoNumero, TiposCampos.Texto)

                Else

                    ' Setting a provisório also writes its start and end dates. When the caller
                    ' omits them, the optional parameters hold the default Date value and that is
                    ' what is stored.
                    xDatabase.Insere_Campo("n_provisorio", NovoNumero, TiposCampos.Texto)
                    xDatabase.Insere_Campo("provisorio_inicio", ProvisaoInicio, TiposCampos.Data)
                    xDatabase.Insere_Campo("provisorio_fim", ProvisaoFim, TiposCampos.Data)

                End If

                xDatabase.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
                xDatabase.Insere_Campo("alteracao_data", Now(), TiposCampos.Data)
                xDatabase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)
                xDatabase.Atualiza()

                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.registro_alterado, "ID " & PessoaID)
                RETORNO = ResultadoGravacaoPessoa.OK
            End If

            Return RETORNO

        Catch ex As Exception
            Throw

        End Try

    End Function

    Public Function SalvaLiberacaoImediata(ByVal PessoaID As Integer, ByVal Liberacao As Boolean, Optional ByVal SemLog As Boolean = False) As Boolean

        ' Returns True when Atualiza reports a changed row. The autorizacao_temporaria log entry
        ' is written unless SemLog is set, whether or not any row matched.
        Try
            Dim dataBase As IDBConnection
            dataBase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            dataBase.Inicia_Update("pessoas")
            dataBase.Insere_Campo("liberacao_imediata", Liberacao, TiposCampos.Logico)
            dataBase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)

            If dataBase.Atualiza <> 0 Then SalvaLiberacaoImediata = True
            If Not SemLog Then
                Comum.modPUBLICO.GeraLog(minhaSESSAO, Comum.LOG_OPERACAO.autorizacao_temporaria, "ID " & PessoaID)
            End If

        Catch ex As Exception
            Throw

        End Try

    End Function

    Public Function SalvaUltimoAcessoEntrada(ByVal PessoaID As Integer, ByVal UltimoAcessoEntrada As Boolean) As Boolean

        ' SQL Server 2005 uses one stored procedure and the Oracle and Firebird 3 types another.
        ' All other database types use a plain update. Returns True when Atualiza reports a
        ' non-zero count.
        Try
            Dim xDatabase As IDBConnection
            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            If (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer2005) Then
                xDatabase.Inicia_StoredProcedure("spo_atualizar_ultimo_acesso_pessoas")
                xDatabase.Insere_Parametro("@Vultimo_acesso_entrada", UltimoAcessoEntrada, TiposCampos.Logico)
                xDatabase.Insere_Parametro("@Vid", PessoaID, TiposCampos.Inteiro)
            ElseIf (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleSGBD11g Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleSGBD2 Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.FireBird3) Then
                xDatabase.Inicia_StoredProcedure("spo_at_ult_acesso_pessoa")
                xDatabase.Insere_Parametro("@Vultimo_acesso_entrada", UltimoAcessoEntrada, TiposCampos.Logico)
                xDatabase.Insere_Parametro("@Vid", PessoaID, TiposCampos.Inteiro)
            Else
                xDatabase.Inicia_Update("pessoas")
                xDatabase.Insere_Campo("Ultimo_Acesso_Entrada", UltimoAcessoEntrada, TiposCampos.Logico)
                xDatabase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)
            End If

            If xDatabase.Atualiza <> 0 Then SalvaUltimoAcessoEntrada = True

        Catch ex As Exception
            Throw

        End Try

    End Function

    Public Function RetornaUltimoID() As Integer

        Dim xDatabase As IDBConnection
        Dim xDTB As DataTable
        Dim RETORNO As Integer

        ' On SQL Server 2005 the library's RetornaUltimoID supplies the value. Elsewhere the
        ' highest id in pessoas is taken, or 0 when the table is empty.
        Try
            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            If (minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer2005) Then
                RetornaUltimoID = xDatabase.RetornaUltimoID("pessoas", "id")
            Else
                ' limit:=1 fetches only the top row of the descending list, which is the highest
                ' id.
                xDTB = xDatabase.RetornaTabela("SELECT id FROM Pessoas order by id desc", limit:=1)
                If xDTB.Rows.Count <> 0 Then
                    RETORNO = xDTB.Rows(0).Item(0)
                End If
                xDTB.Dispose()
                RetornaUltimoID = RETORNO
            End If

        Catch ex As Exception
            Throw

        End Try

    End Function

    Public Function IncluiHorarioFuncao(ByVal PessoaID As Integer, ByVal HorarioID As Integer, ByVal FuncaoID As Integer) As Boolean

        ' Inserts one pessoas_hor_funcoes row linking the person to a schedule and a function;
        ' returns True when the insert affected a row.
        Dim xDatabase As IDBConnection
        xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        xDatabase.Inicia_Insert("pessoas_hor_funcoes")
        xDatabase.Insere_Campo("pessoa_id", PessoaID, TiposCampos.Inteiro)
        xDatabase.Insere_Campo("horario_id", HorarioID, TiposCampos.Inteiro)
        xDatabase.Insere_Campo("funcao_id", FuncaoID, TiposCampos.Inteiro)

        If xDatabase.Atualiza <> 0 Then
            IncluiHorarioFuncao = True
        Else
            IncluiHorarioFuncao = False
        End If

    End Function

    ''' <summary>
    ''' Removes every schedule-function link of the person; returns False when there were none to
    ''' delete.
    ''' </summary>
    Public Function ApagaHorarioFuncao(ByVal PessoaID As Integer) As Boolean

        Dim xDatabase As IDBConnection
        xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        xDatabase.Inicia_Delete("pessoas_hor_funcoes")
        xDatabase.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)

        If xDatabase.Atualiza <> 0 Then
            ApagaHorarioFuncao = True
        Else
            ApagaHorarioFuncao = False
        End If

    End Function

    ''' <summary>
    ''' Removes only the person's links for one function; returns False when none matched.
    ''' </summary>
    Public Function ApagaHorarioFuncao(ByVal PessoaID As Integer, ByVal FuncaoID As Integer) As Boolean

        Dim xDatabase As IDBConnection
        xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        xDatabase.Inicia_Delete("pessoas_hor_funcoes")
        xDatabase.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        xDatabase.Insere_Where("funcao_id", FuncaoID, TiposCampos.Inteiro)

        If xDatabase.Atualiza <> 0 Then
            ApagaHorarioFuncao = True
        Else
            ApagaHorarioFuncao = False
        End If

    End Function

    ''' <summary>
    ''' Default values for new persons. SalvarPadroes keeps them as the only row of pessoas_padroes,
    ''' and CarregarPadroes reads them back.
    ''' </summary>
    Public Structure stuPESSOA_PADRAO

        Dim ClassificacaoID As Integer
        Dim EmpresaID As Integer
        Dim Estado As Comum.TipoEstadoPessoa
        Dim HorarioID As Integer
        Dim NivelID As Integer
        Dim ValidadeDataIni As DateTime
        Dim ValidadeHoraIni As String
        Dim ValidadeDataFim As DateTime
        Dim ValidadeHoraFim As String
        Dim Obs As String
        Dim SemDigital As Boolean
        Dim Master As Boolean

    End Structure

    Public Function SalvarPadroes(ByVal DadosPessoa As stuPESSOA_PADRAO) As Boolean

        ' Replaces the defaults: every pessoas_padroes row is deleted, then one row is inserted,
        ' so the table holds at most one set. Any exception returns False instead of being
        ' rethrown.
        Try

            Dim xDatabase As IDBConnection
            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xDatabase.Inicia_Delete("pessoas_padroes")
            xDatabase.Atualiza()

            'Copiando padrões para tabela Pessoas_padroes
            If (DadosPessoa.HorarioID = 0) Then DadosPessoa.HorarioID = 1

            ' Zero schedule and level become 1, so defaults loaded later pass the non-zero checks
            ' in Checa_Dados.
            If (DadosPessoa.NivelID = 0) Then DadosPessoa.NivelID = 1

            xDatabase.Inicia_Insert("pessoas_padroes")
            xDatabase.Insere_Campo("classificacao_id", DadosPessoa.ClassificacaoID, TiposCampos.Inteiro)
            xDatabase.Insere_Campo("empresa_id", DadosPessoa.EmpresaID, TiposCampos.Inteiro)
            xDatabase.Insere_Campo("estado", CByte(DadosPessoa.Estado), TiposCampos.Inteiro)
            xDatabase.Insere_Campo("horario_id", DadosPessoa.HorarioID, TiposCampos.Inteiro)
            xDatabase.Insere_Campo("nivel_id", DadosPessoa.NivelID, TiposCampos.Inteiro)
            xDatabase.Insere_Campo("validade_data_ini", DadosPessoa.ValidadeDataIni, TiposCampos.Data)
            xDatabase.Insere_Campo("validade_hora_ini", DadosPessoa.ValidadeHoraIni, TiposCampos.Texto)
            xDatabase.Insere_Campo("validade_data_fim", DadosPessoa.ValidadeDataFim, TiposCampos.Data)
            xDatabase.Insere_Campo("validade_hora_fim", DadosPessoa.ValidadeHoraFim, TiposCampos.Texto)
            xDatabase.Insere_Campo("obs", DadosPessoa.Obs, TiposCampos.Texto)
            xDatabase.Insere_Campo("sem_digital", DadosPessoa.SemDigital, TiposCampos.Logico)
            xDatabase.Insere_Campo("master", DadosPessoa.Master, TiposCampos.Logico)
            xDatabase.Atualiza()

            SalvarPadroes = True

        Catch ex As Exception
            SalvarPadroes = False

        End Try

    End Function

    Public Function CarregarPadroes(ByRef DadosPessoa As stuPESSOA_PADRAO) As Boolean

        ' Fills DadosPessoa from the first pessoas_padroes row. Fields whose column is NULL are
        ' left untouched. Returns False when no defaults have been saved.
        Try
            Dim xDatabase As IDBConnection
            Dim xSQL As String
            Dim xDTB As DataTable

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            xSQL = "SELECT * FROM Pessoas_padroes"
            xDTB = xDatabase.RetornaTabela(xSQL)

            With xDTB
                If .Rows.Count <> 0 Then
                    If IsDBNull(.Rows(0)("empresa_id")) = False Then
                        DadosPessoa.EmpresaID = .Rows(0)("empresa_id")
                    End If
                    If IsDBNull(.Rows(0)("horario_id")) = False Then
                        DadosPessoa.HorarioID = .Rows(0)("horario_id")
                    End If

                    If IsDBNull(.Rows(0)("estado")) = False Then
                        DadosPessoa.Estado = .Rows(0)("estado")
                    End If

                    If IsDBNull(.Rows(0)("classificacao_id")) = False Then
                        DadosPessoa.ClassificacaoID = .Rows(0)("classificacao_id")
                    End If
                    If IsDBNull(.Rows(0)("validade_data_ini")) = False Then
                        DadosPessoa.ValidadeDataIni = .Rows(0)("validade_data_ini")
                    End If
                    If IsDBNull(.Rows(0)("validade_hora_ini")) = False Then
                        DadosPessoa.ValidadeHoraIni = .Rows(0)("validade_hora_ini")
                    End If
                    If IsDBNull(.Rows(0)("validade_data_fim")) = False Then
                        DadosPessoa.ValidadeDataFim = .Rows(0)("validade_data_fim")
                    End If
                    If IsDBNull(.Rows(0)("validade_hora_fim")) = False Then
                        DadosPessoa.ValidadeHoraFim = .Rows(0)("validade_hora_fim")
                    End If

                    If IsDBNull(.Rows(0)("obs")) = False Then
                        DadosPessoa.Obs = .Rows(0)("obs")
                    End If
                    If IsDBNull(.Rows(0)("nivel_id")) = False Then
                        DadosPessoa.NivelID = .Rows(0)("nivel_id")
                    End If
                    If IsDBNull(.Rows(0)("sem_digital")) = False Then
                        DadosPessoa.SemDigital = .Rows(0)("sem_digital")
                    End If

                    If IsDBNull(.Rows(0)("master")) = False Then
                        DadosPessoa.Master = .Rows(0)("master")
                    End If

                    CarregarPadroes = True
                    .Dispose()

                Else
                    CarregarPadroes = False
                End If
            End With

        Catch ex As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Result of SugestaoNovoNIdentificador. Erro and MsgErro report failure, Numero holds the
    ''' suggestion as text, and CopiarNFolha mirrors the Sugestao_Copiar_N_Folha setting.
    ''' </summary>
    Public Structure stuSUGESTAO_N_IDENTIFICADOR

        Dim Erro As Boolean
        Dim MsgErro As String

        Dim CopiarNFolha As Boolean
        Dim Numero As String

    End Structure

    Public Function SugestaoNovoNIdentificador() As stuSUGESTAO_N_IDENTIFICADOR

        ' Suggests a free identificador among persons with master false. With a digit count
        ' configured, it counts down from the highest number of that length, capped by
        ' NUMERO_IDE_ENTRE_MAIOR, until it finds a gap below the top run of taken numbers.
        ' Otherwise it takes the highest number plus one.
        Dim Resposta As stuSUGESTAO_N_IDENTIFICADOR = Nothing

        Try

            Dim xDatabase As IDBConnection
            Dim xSQL As New Text.StringBuilder
            Dim xSugestao As Decimal = 0
            Dim xMax As Decimal
            Dim Diff As Decimal
            Dim Pos As Integer = 0
            Dim ConfigQtdDigitos As Decimal = 0
            Dim ConfigMaxRange, ConfigMinRange As Decimal

            xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' A missing or unparsable setting becomes -1, the value the checks below treat as not
            ' configured.
            If Not Decimal.TryParse(minhaSESSAO.LerConfig("Sugestao_Quantidade_Digitos"), ConfigQtdDigitos) Then
                ConfigQtdDigitos = -1
            End If

            If Not Decimal.TryParse(minhaSESSAO.LerConfig("NUMERO_IDE_ENTRE_MAIOR"), ConfigMaxRange) Then
                ConfigMaxRange = -1
            End If

            If Not Decimal.TryParse(minhaSESSAO.LerConfig("NUMERO_IDE_ENTRE_MENOR"), ConfigMinRange) Then
                ConfigMinRange = -1
            End If

            xSQL.Append("SELECT n_identificador FROM pessoas WHERE n_identificador is not null ")
            xSQL.Append(" AND master = ")
            xSQL.Append(xDatabase.BooleanSQL(False))

            ' LEN restricts the candidates to the configured length, so longer numbers never
            ' affect the suggestion.
            If ConfigQtdDigitos > 0 Then
                xSQL.Append(" AND LEN(n_identificador) <= ")
                xSQL.Append(ConfigQtdDigitos)
            End If

            ' The range filter applies only when both bounds are positive. Each database type
            ' casts the text column to a number so the comparison is numeric; other types compare
            ' the column directly.
            If ConfigMinRange > 0 And ConfigMaxRange > 0 Then
                If minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer2005 Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer2014 Then
                    xSQL.Append(" AND CAST(n_identificador AS bigint) >= ")
                    xSQL.Append(ConfigMinRange)
                    xSQL.Append(" AND CAST(n_identificador AS bigint) <= ")
                    xSQL.Append(ConfigMaxRange)
                ElseIf minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleSGBD2 Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleSGBD11g Then
                    xSQL.Append(" AND CAST(n_identificador AS NUMBER) >= ")
                    xSQL.Append(ConfigMinRange)
                    xSQL.Append(" AND CAST(n_identificador AS NUMBER) <= ")
                    xSQL.Append(ConfigMaxRange)
                ElseIf minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.FireBird3 Then
                    xSQL.Append(" AND CAST(n_identificador AS BIGINT) >= ")
                    xSQL.Append(ConfigMinRange)
                    xSQL.Append(" AND CAST(n_identificador AS BIGINT) <= ")
                    xSQL.Append(ConfigMaxRange)
                Else
                    xSQL.Append(" AND n_identificador >= ")
                    xSQL.Append(ConfigMinRange)
                    xSQL.Append(" AND n_identificador <= ")
                    xSQL.Append(ConfigMaxRange)
                End If
            End If

            ' Numeric descending order puts the highest number first. Sorted as text, 99 would
            ' come before 100.
            If minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer2005 Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.SQLServer2014 Then
                xSQL.Append(" ORDER BY CAST(n_identificador AS bigint) DESC")
            ElseIf minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleSGBD2 Or minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.OracleSGBD11g Then
                xSQL.Append(" ORDER BY CAST(n_identificador AS NUMBER) DESC")
            ElseIf minhaSESSAO.TipoBancoDeDados = Comum.TiposBancoDeDados.FireBird3 Then
                xSQL.Append(" ORDER BY CAST(n_identificador AS BIGINT) DESC")
            Else
                xSQL.Append(" ORDER BY val(n_identificador) DESC")
            End If

            Dim xDtb As DataTable
            If ConfigQtdDigitos > 0 Then
                xDtb = xDatabase.RetornaTabela(xSQL.ToString)

                ' Example: 3 digits gives 10^3 - 1 = 999; with NUMERO_IDE_ENTRE_MAIOR set to 500
                ' the cap drops to 500.
                xMax = CDec(10 ^ ConfigQtdDigitos) - 1

                If ConfigMaxRange > 0 And xMax > ConfigMaxRange Then
                    xMax = ConfigMaxRange
                End If

                Diff = xMax

                ' Walks down while the sorted numbers match. With cap 500 and taken 500, 499, 497,
                ' it stops at 498, the suggestion. If the highest taken is 490, 500 is suggested
                ' at once. If every number down to 1 is taken, Diff ends at 0.
                Do While Diff >= 1

                    If xDtb.Rows.Count > Pos AndAlso Diff = CDec(xDtb.Rows(Pos).Item(0)) Then
                        Pos += 1
                        Diff -= 1
                    Else
                        Exit Do
                    End If

                Loop

                xSugestao = Diff

            Else

                ' Without a digit limit only the highest number is needed: 1234 yields 1235, and
                ' an empty result yields 1.
                xDtb = xDatabase.RetornaTabela(xSQL.ToString, limit:=1)

                If xDtb.Rows.Count <> 0 Then
                    xSugestao = xDtb.Rows(0).Item(0)
                End If

                xSugestao = xSugestao + 1

            End If

            ' Too many digits produces an error; a value outside the range produces Numero 0. In
            ' VB And binds tighter than Or, so the test reads: (both bounds set And above the
            ' maximum) Or below the minimum.
            If xSugestao.ToString.Length > ConfigQtdDigitos And ConfigQtdDigitos <> -1 Then
                Resposta.MsgErro = "Não é possível identificar uma sugestão para o " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " pois o limite máximo de dígitos foi atingido"
                Resposta.Erro = True
            ElseIf ConfigMaxRange <> -1 And ConfigMinRange <> -1 And xSugestao > ConfigMaxRange Or xSugestao < ConfigMinRange Then
                Resposta.Numero = "0"
            Else
                Resposta.Numero = xSugestao.ToString
            End If

            Resposta.CopiarNFolha = minhaSESSAO.LerConfig("Sugestao_Copiar_N_Folha").Equals("True")

        Catch ex As Exception
            ' Any exception, such as a non-numeric identificador in a cast or in CDec, returns
            ' Erro with a generic message instead of propagating.
            Resposta.MsgErro = "Não foi possível identificar uma sugestão para o " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
            Resposta.Erro = True

        End Try

        Return Resposta

    End Function

    Public Function RetornarNIdentificador(ByVal pessoaID As Integer) As String

        ' Returns the stored identificador. Both a missing person and a NULL column give an empty
        ' string, because DBNull converts to empty text.
        Dim conComuns As Comum.Consultas = New Comum.Consultas(minhaSESSAO)

        Dim table As DataTable = conComuns.RetornaTabela(
            "select n_identificador from pessoas where id = " & pessoaID, 0, False)

        If table.Rows.Count > 0 Then
            Return table.Rows(0)(0).ToString
        Else
            Return ""
        End If

    End Function

    Public Function RetornaNumeroProvisorio(ByVal pessoaId As Integer) As String
        ' Returns the stored provisório, or String.Empty when the person is missing or the column
        ' is NULL.
        Dim db As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        db.PreparaSelectComando("SELECT n_provisorio FROM Pessoas WHERE id = @id")
        db.Insere_Parametro("@id", pessoaId, TiposCampos.Texto)

        Using table As DataTable = db.RetornaSelectComando
            If (table.Rows.Count = 0) Then
                Return String.Empty
            End If

            If (Not table.Rows(0)(0) Is DBNull.Value) Then
                Return table.Rows(0)(0).ToString()
            End If
        End Using

        Return String.Empty
    End Function

    Public Sub GravarAvisoEmObs(ByVal PessoaID As Integer, ByVal Aviso As String)
        ' Appends Aviso to the person's obs only once. Text already contained is not added again.
        ' Example: obs abc plus aviso X becomes abc X. The result is cut to 1024 characters, so a
        ' long obs can lose the end of the new text.
        Dim dataBase As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        Using Dtb As DataTable = dataBase.RetornaTabela("select obs from pessoas where id = " & PessoaID.ToString)

            If Dtb.Rows.Count > 0 Then

                Dim Obs As String = ""

                If Dtb.Rows(0).Item("obs") IsNot DBNull.Value Then
                    Obs = Dtb.Rows(0).Item("obs").ToString
                End If

                If Not Obs.Contains(Aviso) Then
                    If Not String.IsNullOrEmpty(Obs) Then
                        Obs = Obs & " "
                    End If

                    Obs = Obs & Aviso

                    If Obs.Length > 1024 Then Obs = Obs.Substring(0, 1024)

                    dataBase.Inicia_Update("pessoas")
                    dataBase.Insere_Campo("obs", Obs, TiposCampos.Texto)
                    dataBase.Insere_Where("id", PessoaID, TiposCampos.Inteiro)
                    dataBase.Atualiza()
                End If

            End If

        End Using
    End Sub

    Public Function EhVisitante(ByVal numero As String) As Boolean

        ' Tells whether the person holding numero has a classification whose description equals
        ' the translated word Visitante, ignoring case. The number is matched as identificador
        ' first, then as provisório.
        Dim consultas As Comum.Consultas = New Comum.Consultas(minhaSESSAO)
        Dim ComandoSql As String = "select c.descricao as classificacao from pessoas p inner join classificacoes c on c.id = p.classificacao_id "
        Dim classificaVisitante As String =
            minhaSESSAO.TraduzPalavra("Visitante").ToLower

        numero = Comum.modPUBLICO.TiraZerosEsquerda(numero)

        If Comum.modPUBLICO.Cria_Database(minhaSESSAO).AntiSQLIn(numero) Then
            Return False
        End If

        ' A match on n_identificador decides the answer on its own. n_provisorio is searched only
        ' when nobody holds the number as identificador.
        Using Dtb As DataTable = RetornaTabelaPorValor(Comum.modPUBLICO.Cria_Database(minhaSESSAO), ComandoSql & "where p.n_identificador = @valor", numero)
            If (Dtb.Rows.Count > 0) Then
                If (Dtb.Rows(0)("classificacao").ToString.ToLower.Equals(classificaVisitante)) Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Using

        Using Dtb As DataTable = RetornaTabelaPorValor(Comum.modPUBLICO.Cria_Database(minhaSESSAO), ComandoSql & "where p.n_provisorio = @valor", numero)
            If (Dtb.Rows.Count > 0) Then
                If (Dtb.Rows(0)("classificacao").ToString.ToLower.Equals(classificaVisitante)) Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Using

        Return False

    End Function

    Public Function RetornarPessoaNProvisorioUsado(ByVal numeroProvisorio As String) As stuPESSOA_REDUZIDO

        ' Returns ID and Nome of the first person with this provisório. When nobody has it, or
        ' AntiSQLIn flags the text, an empty structure with ID 0 comes back. The number is matched
        ' without stripping leading zeros.
        Dim resultado As New stuPESSOA_REDUZIDO()
        Dim comando As New Text.StringBuilder

        If Comum.modPUBLICO.Cria_Database(minhaSESSAO).AntiSQLIn(numeroProvisorio) Then
            Return resultado
        End If

        comando.Append("SELECT id, nome FROM pessoas WHERE n_provisorio = @valor")

        Using table As DataTable = RetornaTabelaPorValor(Comum.modPUBLICO.Cria_Database(minhaSESSAO), comando.ToString, numeroProvisorio)
            If table.Rows.Count > 0 Then
                resultado.ID = table.Rows(0)("id")
                resultado.Nome = table.Rows(0)("nome")
            End If
        End Using

        Return resultado

    End Function

    Public Sub AtualizarEstadoHistorico(ByVal PessoaID As Integer, ByVal EstadoAntes As Integer?, ByVal EstadoDepois As Integer)

        ' With EstadoAntes Nothing, the nullable comparison yields Nothing, which If treats as
        ' False. A new person therefore always gets a row, while an unchanged state returns
        ' without writing.
        If EstadoAntes = EstadoDepois Then Exit Sub

        Dim DB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' Closes the latest open estado_historico row, the one with data_fim NULL, at today's date
        ' and HH:mm time before the next period is opened.
        Using Dtb As DataTable = DB.RetornaTabela("SELECT id FROM estado_historico WHERE pessoa_id = " & PessoaID & " AND data_fim IS NULL ORDER BY id DESC", 1)
            If Dtb.Rows.Count > 0 Then
                DB.Inicia_Update("estado_historico")
                DB.Insere_Campo("data_fim", Now.Date, TiposCampos.Data)
                DB.Insere_Campo("hora_fim", Now.ToString("HH:mm"), TiposCampos.Texto)
                DB.Insere_Where("id", CInt(Dtb.Rows(0)("id")), TiposCampos.Inteiro)
                DB.Atualiza()
            End If
        End Using

        ' Opens the new period at the current date and time; a row whose data_fim is NULL marks
        ' the state now in force.
        DB.Inicia_Insert("estado_historico")
        DB.Insere_Campo("pessoa_id", PessoaID, TiposCampos.Inteiro)
        If IsDBNull(EstadoAntes) Then
            DB.Insere_Campo("estado", DBNull.Value, TiposCampos.Inteiro)
        Else
            DB.Insere_Campo("estado", EstadoDepois, TiposCampos.Inteiro)
        End If
        DB.Insere_Campo("data_inicio", Now.Date, TiposCampos.Data)
        DB.Insere_Campo("hora_inicio", Now.ToString("HH:mm"), TiposCampos.Texto)
        DB.Atualiza()

    End Sub

    Public Sub AlterarEstadoPessoa(ByVal PessoaId As Integer, ByVal estado As Comum.TipoEstadoPessoa)
        ' Sets the state and resets horario_id and nivel_id to 1 for every state, Normal included.
        ' No estado_historico row is written. Errors go to GravaErro and are not rethrown.
        Try
            Dim dataBase As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            dataBase.Inicia_Update("pessoas")
            dataBase.Insere_Campo("estado", CInt(estado), TiposCampos.Inteiro)
            dataBase.Insere_Campo("horario_id", 1, TiposCampos.Inteiro)
            dataBase.Insere_Campo("nivel_id", 1, TiposCampos.Inteiro)
            dataBase.Insere_Where("id", PessoaId, TiposCampos.Inteiro)
            dataBase.Atualiza()
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cria um novo registro na tabela numeros_historico apenas se o número for diferente.
    ''' </summary>
    Private Sub AtualizaNumHistorico(ByVal IDPessoa As Integer, _
                                     ByVal NumeroAntes As String,
                                     ByVal NumeroDepois As String,
                                     ByVal TipoNumero As Comum.TiposNumero)

        ' Example: empty to 123 only opens a row. 123 to 456 closes the latest row of that type
        ' and opens one for 456. 123 to empty only closes.
        If NumeroAntes = NumeroDepois Then Exit Sub

        Dim xDTB As DataTable
        Dim xDatabase As IDBConnection
        Dim objPessoadigitais As New Comum.PessoasDigitais(minhaSESSAO)

        xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        ' The most recent row of this number type is looked up even when the old number is empty,
        ' but it is only closed when the old number has text.
        xDTB = xDatabase.RetornaTabela("SELECT * FROM numeros_historico WHERE pessoa_id = " & IDPessoa & " AND tipo_numero = " & CByte(TipoNumero) & " ORDER BY ID DESC", limit:=1)

        If NumeroAntes.Length <> 0 And xDTB.Rows.Count <> 0 Then
            xDatabase.Inicia_Update("numeros_historico")
            xDatabase.Insere_Campo("data_fim", Now.Date, TiposCampos.Data)
            xDatabase.Insere_Campo("hora_fim", Now.ToString("HH:mm"), TiposCampos.Texto)
            xDatabase.Insere_Where("id", xDTB.Rows(0).Item("id"), TiposCampos.Inteiro)
            xDatabase.Atualiza()
        End If
        xDTB.Dispose()

        ' An empty new number opens nothing, so the person is left with no open row of this type.
        If NumeroDepois.Length <> 0 Then
            xDatabase.Inicia_Insert("numeros_historico")
            xDatabase.Insere_Campo("pessoa_id", IDPessoa, TiposCampos.Inteiro)
            xDatabase.Insere_Campo("numero", NumeroDepois, TiposCampos.Texto)
            xDatabase.Insere_Campo("tipo_numero", CByte(TipoNumero), TiposCampos.Inteiro)
            xDatabase.Insere_Campo("data_inicio", Now.Date, TiposCampos.Data)
            xDatabase.Insere_Campo("hora_inicio", Now.ToString("HH:mm"), TiposCampos.Texto)
            xDatabase.Atualiza()
        End If

        ' Every identificador change, including a change to empty, is passed with the person's ID
        ' to PessoasDigitais.AlterarNumeroTemplates.
        If TipoNumero = Comum.TiposNumero.NIdentificador Then
            objPessoadigitais.AlterarNumeroTemplates(IDPessoa, NumeroDepois)
        End If

    End Sub

    Private Sub LoadData(ByRef xDT As DataTable, ByRef Data As stuPESSOA)

        ' Copies row 0 into Data. A NULL column leaves the matching field at whatever value it
        ' already held, so a reused structure keeps stale values. id, nome, n_utilizar_teclado,
        ' gerar_boleto_auto and usar_endereco_cobranca are converted without a NULL test.
        With xDT

            Data.ID = .Rows(0)("id")

            If IsDBNull(.Rows(0)("n_identificador")) = False Then
                Data.NIdentificador = .Rows(0)("n_identificador")
            End If

            Data.Nome = .Rows(0)("nome")

            If IsDBNull(.Rows(0)("rg")) = False Then
                Data.RG = .Rows(0)("rg")
            End If

            If IsDBNull(.Rows(0)("empresa_id")) = False Then
                Data.EmpresaID = .Rows(0)("empresa_id")
            End If

            If IsDBNull(.Rows(0)("horario_id")) = False Then
                Data.HorarioID = .Rows(0)("horario_id")
            End If

            If IsDBNull(.Rows(0)("estado")) = False Then
                Data.Estado = .Rows(0)("estado")
            End If

            If IsDBNull(.Rows(0)("classificacao_id")) = False Then
                Data.ClassificacaoID = .Rows(0)("classificacao_id")
            End If
            If IsDBNull(.Rows(0)("validade_data_ini")) = False Then
                Data.ValidadeDataIni = .Rows(0)("validade_data_ini")
            End If
            If IsDBNull(.Rows(0)("validade_hora_ini")) = False Then
                Data.ValidadeHoraIni = .Rows(0)("validade_hora_ini")
            End If
            If IsDBNull(.Rows(0)("validade_data_fim")) = False Then
                Data.ValidadeDataFim = .Rows(0)("validade_data_fim")
            End If
            If IsDBNull(.Rows(0)("validade_hora_fim")) = False Then
                Data.ValidadeHoraFim = .Rows(0)("validade_hora_fim")
            End If

            If IsDBNull(.Rows(0)("obs")) = False Then
                Data.Obs = .Rows(0)("obs")
            End If

            If IsDBNull(.Rows(0)("nivel_id")) = False Then
                Data.NivelID = .Rows(0)("nivel_id")
            End If

            If IsDBNull(.Rows(0)("sem_digital")) = False Then
                Data.SemDigital = .Rows(0)("sem_digital")
            End If

            If IsDBNull(.Rows(0)("endereco")) = False Then
                Data.Endereco = .Rows(0)("endereco")
            End If
            If IsDBNull(.Rows(0)("bairro")) = False Then
                Data.Bairro = .Rows(0)("bairro")
            End If
            If IsDBNull(.Rows(0)("cidade")) = False Then
                Data.Cidade = .Rows(0)("cidade")
            End If
            If IsDBNull(.Rows(0)("cep")) = False Then
                Data.Cep = .Rows(0)("cep")
            End If
            If IsDBNull(.Rows(0)("uf")) = False Then
                Data.UF = .Rows(0)("uf")
            End If
            If IsDBNull(.Rows(0)("pais")) = False Then
                Data.Pais = .Rows(0)("pais")
            End If
            If IsDBNull(.Rows(0)("telefone")) = False Then
                Data.Telefone = .Rows(0)("telefone")
            End If
            If IsDBNull(.Rows(0)("celular")) = False Then
                Data.Celular = .Rows(0)("celular")
            End If
            If IsDBNull(.Rows(0)("cpf")) = False Then
                Data.CPF = .Rows(0)("cpf")
            End If
            If IsDBNull(.Rows(0)("nascimento")) = False Then
                Data.Nascimento = .Rows(0)("nascimento")
            End If
            If IsDBNull(.Rows(0)("email")) = False Then
                Data.EMail = .Rows(0)("email")
            End If
            If IsDBNull(.Rows(0)("senha")) = False Then
                Data.Senha = .Rows(0)("senha")
            End If
            If IsDBNull(.Rows(0)("nome_pai")) = False Then
                Data.NomePai = .Rows(0)("nome_pai")
            End If
            If IsDBNull(.Rows(0)("nome_mae")) = False Then
                Data.NomeMae = .Rows(0)("nome_mae")
            End If
            If IsDBNull(.Rows(0)("cargo")) = False Then
                Data.Cargo = .Rows(0)("cargo")
            End If
            If IsDBNull(.Rows(0)("empresanome")) = False Then
                Data.EmpresaNome = .Rows(0)("empresanome")
            End If
            If IsDBNull(.Rows(0)("empresafone")) = False Then
                Data.EmpresaFone = .Rows(0)("empresafone")
            End If
            If IsDBNull(.Rows(0)("ramal")) = False Then
                Data.Ramal = .Rows(0)("ramal")
            End If

            If IsDBNull(.Rows(0)("n_folha")) = False Then
                Data.NFolha = .Rows(0)("n_folha")
            End If

            If IsDBNull(.Rows(0)("rg_exped")) = False Then
                Data.RGExped = .Rows(0)("rg_exped")
            End If
            If IsDBNull(.Rows(0)("rg_ssp")) = False Then
                Data.RGSSP = .Rows(0)("rg_ssp")
            End If
            If IsDBNull(.Rows(0)("naturalidade")) = False Then
                Data.Naturalidade = .Rows(0)("naturalidade")
            End If
            If IsDBNull(.Rows(0)("estado_civil_id")) = False Then
                Data.EstadoCivilID = .Rows(0)("estado_civil_id")
            End If

            If IsDBNull(.Rows(0)("sexo_masculino")) = False Then
                Data.SexoMasculino = .Rows(0)("sexo_masculino")
            End If

            If IsDBNull(.Rows(0)("n_provisorio")) = False Then
                Data.NProvisorio = .Rows(0)("n_provisorio")
            End If
            If IsDBNull(.Rows(0)("provisorio_inicio")) = False Then
                Data.ProvisorioInicio = .Rows(0)("provisorio_inicio")
            End If
            If IsDBNull(.Rows(0)("provisorio_fim")) = False Then
                Data.ProvisorioFim = .Rows(0)("provisorio_fim")
            End If

            If IsDBNull(.Rows(0)("master")) = False Then
                Data.Master = .Rows(0)("master")
            End If

            If IsDBNull(.Rows(0)("liberacao_imediata")) = False Then
                Data.LiberacaoImediata = .Rows(0)("liberacao_imediata")
            End If

            If IsDBNull(.Rows(0)("Ultimo_Acesso_entrada")) = False Then
                Data.UltimoAcessoEntrada = .Rows(0)("Ultimo_Acesso_entrada")
            End If

            If IsDBNull(.Rows(0)("filtro1_id")) = False Then
                Data.Filtro1ID = .Rows(0)("filtro1_id")
            End If
            If IsDBNull(.Rows(0)("filtro2_id")) = False Then
                Data.Filtro2ID = .Rows(0)("filtro2_id")
            End If
            If IsDBNull(.Rows(0)("filtro3_id")) = False Then
                Data.Filtro3ID = .Rows(0)("filtro3_id")
            End If
            If IsDBNull(.Rows(0)("filtro4_id")) = False Then
                Data.Filtro4ID = .Rows(0)("filtro4_id")
            End If
            If IsDBNull(.Rows(0)("filtro5_id")) = False Then
                Data.Filtro5ID = .Rows(0)("filtro5_id")
            End If
            If IsDBNull(.Rows(0)("id_externo")) = False Then
                Data.IDExterno = .Rows(0)("id_externo")
            End If
            If IsDBNull(.Rows(0)("h7x_configs")) = False Then
                Data.H7xConfig = .Rows(0)("h7x_configs")
            End If

            If IsDBNull(.Rows(0)("processo_id_liberado")) = False Then
                Data.ProcessoLiberadoID = .Rows(0)("processo_id_liberado")
            End If
            If IsDBNull(.Rows(0)("processo_id_negado")) = False Then
                Data.ProcessoNegadoID = .Rows(0)("processo_id_negado")
            End If

            If IsDBNull(.Rows(0)("criacao_usu_id")) = False Then
                Data.ControleReg.CriacaoIDUsuario = .Rows(0)("criacao_usu_id")
            End If
            If IsDBNull(.Rows(0)("criacao_data")) = False Then
                Data.ControleReg.CriacaoData = .Rows(0)("criacao_data")
            End If
            If IsDBNull(.Rows(0)("alteracao_usu_id")) = False Then
                Data.ControleReg.AlteracaoIDUsuario = .Rows(0)("alteracao_usu_id")
            End If
            If IsDBNull(.Rows(0)("alteracao_data")) = False Then
                Data.ControleReg.AlteracaoData = .Rows(0)("alteracao_data")
            End If

            Data.NaoUtilizarTeclado = .Rows(0).Item("n_utilizar_teclado")

            Data.GerarBoletoAutomaticamente = .Rows(0).Item("gerar_boleto_auto")
            Data.UsarEnderecoCobranca = .Rows(0).Item("usar_endereco_cobranca")

            If Not .Rows(0).Item("cobranca_endereco") Is DBNull.Value Then
                Data.CobrancaEndereco = .Rows(0).Item("cobranca_endereco").ToString
            End If

            If Not .Rows(0).Item("cobranca_bairro") Is DBNull.Value Then
                Data.CobrancaBairro = .Rows(0).Item("cobranca_bairro").ToString
            End If

            If Not .Rows(0).Item("cobranca_cidade") Is DBNull.Value Then
                Data.CobrancaCidade = .Rows(0).Item("cobranca_cidade").ToString
            End If

            If Not .Rows(0).Item("cobranca_uf") Is DBNull.Value Then
                Data.CobrancaUF = .Rows(0).Item("cobranca_uf").ToString
            End If

            If Not .Rows(0).Item("cobranca_cep") Is DBNull.Value Then
                Data.CobrancaCEP = .Rows(0).Item("cobranca_cep").ToString
            End If

            If Not .Rows(0).Item("conta_boleto_id") Is DBNull.Value Then
                Data.ContaBoletoID = .Rows(0).Item("conta_boleto_id")
            End If

            If Not .Rows(0).Item("banco_id") Is DBNull.Value Then
                Data.BancoID = .Rows(0).Item("banco_id")
            End If

            If Not .Rows(0).Item("agencia") Is DBNull.Value Then
                Data.Agencia = .Rows(0).Item("agencia").ToString
            End If

            If Not .Rows(0).Item("agencia_digito") Is DBNull.Value Then
                Data.AgenciaDigito = .Rows(0).Item("agencia_digito").ToString
            End If

            If Not .Rows(0).Item("n_conta_corrente") Is DBNull.Value Then
                Data.ContaCorrenteNumero = .Rows(0).Item("n_conta_corrente").ToString
            End If

            If Not .Rows(0).Item("conta_corrente_digito") Is DBNull.Value Then
                Data.ContaCorrenteDigito = .Rows(0).Item("conta_corrente_digito").ToString
            End If

            If Not .Rows(0).Item("cobranca_tipo_resp") Is DBNull.Value Then
                ' A NULL cobranca_tipo_resp reads as OProprio; stored integers are cast back
                ' through TipoResponsavelCobranca's member order.
                Data.CobrancaTipoResponsavel = CType(.Rows(0).Item("cobranca_tipo_resp"), TipoResponsavelCobranca)
            Else
                Data.CobrancaTipoResponsavel = TipoResponsavelCobranca.OProprio
            End If

            If Not .Rows(0).Item("cobranca_nome_resp") Is DBNull.Value Then
                Data.CobrancaNomeResponsavel = .Rows(0).Item("cobranca_nome_resp").ToString
            Else
                Data.CobrancaNomeResponsavel = String.Empty
            End If

            If Not .Rows(0).Item("cobranca_cpf_resp") Is DBNull.Value Then
                Data.CobrancaCPFResponsavel = .Rows(0).Item("cobranca_cpf_resp").ToString
            Else
                Data.CobrancaCPFResponsavel = String.Empty
            End If

            If Not .Rows(0).Item("ambiente_id") Is DBNull.Value Then
                Data.AmbienteId = CInt(.Rows(0).Item("ambiente_id"))
            End If
        End With

    End Sub

    ''' <summary>
    ''' Validates in a fixed order and returns the first failure, so the order decides which code is
    ''' reported when several fields are wrong. Nome is trimmed in place, since the structure is
    ''' passed ByRef.
    ''' </summary>
    Private Function Checa_Dados(ByRef DadosPessoa As stuPESSOA) As ResultadoGravacaoPessoa

        Dim xDatabase As IDBConnection
        xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        If Not String.IsNullOrEmpty(DadosPessoa.Nome) Then
            DadosPessoa.Nome = DadosPessoa.Nome.Trim()
        End If

        If String.IsNullOrEmpty(DadosPessoa.Nome) Then
            Return ResultadoGravacaoPessoa.NomeVazio
        End If

        ' Identificador and provisório may not be equal, compared trimmed and case-insensitively,
        ' so ab12 and AB12 fail. And evaluates both emptiness tests; AndAlso then skips the
        ' comparison when either value is empty.
        If Not String.IsNullOrEmpty(DadosPessoa.NIdentificador) And Not String.IsNullOrEmpty(DadosPessoa.NProvisorio) AndAlso _
            (DadosPessoa.NIdentificador.Trim.ToUpper.Equals(DadosPessoa.NProvisorio.Trim.ToUpper) And DadosPessoa.NIdentificador.Trim.Length > 0) Then
            Return ResultadoGravacaoPessoa.NIdentificadorIgualProvisorio
        End If

        ' Two unset dates compare equal and pass; only a start strictly later than the end fails.
        If DadosPessoa.ValidadeDataIni > DadosPessoa.ValidadeDataFim Then
            Return ResultadoGravacaoPessoa.InconsistenciaDatasValidade
        End If

        If DadosPessoa.ProvisorioInicio > DadosPessoa.ProvisorioFim Then
            Return ResultadoGravacaoPessoa.InconsistenciaDatasProvisorio
        End If

        ' Each text field is passed through AntiSQLIn in turn, and the first one flagged returns
        ' its own CaracsInvalidos code.
        If xDatabase.AntiSQLIn(DadosPessoa.NIdentificador) Then
            Return ResultadoGravacaoPessoa.NIdentificadorCaracsInvalidos
        End If

        If xDatabase.AntiSQLIn(DadosPessoa.Nome) Then
            Return ResultadoGravacaoPessoa.NomeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CobrancaBairro) Then
            Return ResultadoGravacaoPessoa.CobrancaBairroCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CobrancaCEP) Then
            Return ResultadoGravacaoPessoa.CobrancaCEPCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CobrancaCidade) Then
            Return ResultadoGravacaoPessoa.CobrancaCidadeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CobrancaEndereco) Then
            Return ResultadoGravacaoPessoa.CobrancaEnderecoCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CobrancaUF) Then
            Return ResultadoGravacaoPessoa.CobrancaEstadoCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.RG) Then
            Return ResultadoGravacaoPessoa.RGCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.ValidadeHoraIni) Then
            Return ResultadoGravacaoPessoa.ValidadeHoraIniCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.ValidadeHoraFim) Then
            Return ResultadoGravacaoPessoa.ValidadeHoraFimCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Obs) Then
            Return ResultadoGravacaoPessoa.OBSCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Endereco) Then
            Return ResultadoGravacaoPessoa.EnderecoCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Bairro) Then
            Return ResultadoGravacaoPessoa.BairroCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Cidade) Then
            Return ResultadoGravacaoPessoa.CidadeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Cep) Then
            Return ResultadoGravacaoPessoa.CepCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.UF) Then
            Return ResultadoGravacaoPessoa.UFCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Pais) Then
            Return ResultadoGravacaoPessoa.PaisCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Telefone) Then
            Return ResultadoGravacaoPessoa.TelefoneCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Celular) Then
            Return ResultadoGravacaoPessoa.CelularCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CPF) Then
            Return ResultadoGravacaoPessoa.CPFCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.EMail) Then
            Return ResultadoGravacaoPessoa.EmailCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Senha) Then
            Return ResultadoGravacaoPessoa.SenhaCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.NomePai) Then
            Return ResultadoGravacaoPessoa.NomePaiCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.NomeMae) Then
            Return ResultadoGravacaoPessoa.NomeMaeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Cargo) Then
            Return ResultadoGravacaoPessoa.CargoCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.EmpresaNome) Then
            Return ResultadoGravacaoPessoa.EmpresaNomeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.EmpresaFone) Then
            Return ResultadoGravacaoPessoa.EmpresaFoneCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Ramal) Then
            Return ResultadoGravacaoPessoa.RamalCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.NFolha) Then
            Return ResultadoGravacaoPessoa.NFolhaCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.RGSSP) Then
            Return ResultadoGravacaoPessoa.RGSSPCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Naturalidade) Then
            Return ResultadoGravacaoPessoa.NaturalidadeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.NProvisorio) Then
            Return ResultadoGravacaoPessoa.NProvisorioCaracsInvalidos
        End If

        ' Both 0 and Integer.MinValue count as an empty ID for company, schedule, classification
        ' and level.
        If DadosPessoa.EmpresaID = 0 Or DadosPessoa.EmpresaID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.EmpresaIDVazia
        End If
        If DadosPessoa.HorarioID = 0 Or DadosPessoa.HorarioID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.HorarioIDVazio
        End If


        If DadosPessoa.ClassificacaoID = 0 Or DadosPessoa.ClassificacaoID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.ClassificacaoIDVazia
        End If

        If DadosPessoa.NivelID = 0 Or DadosPessoa.NivelID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.NivelIDVazio
        End If

        If DadosPessoa.EstadoCivilID = 0 Then
            Return ResultadoGravacaoPessoa.EstadoCivilIDVazio
        End If

        ' TestaPeriodoSmallDate is consulted only when both validity dates are set; either date
        ' failing returns InconsistenciaDatasValidade.
        If DadosPessoa.ValidadeDataIni <> Nothing And DadosPessoa.ValidadeDataFim <> Nothing Then
            If Comum.modPUBLICO.TestaPeriodoSmallDate(DadosPessoa.ValidadeDataIni) = False Then
                Return ResultadoGravacaoPessoa.InconsistenciaDatasValidade
            ElseIf Comum.modPUBLICO.TestaPeriodoSmallDate(DadosPessoa.ValidadeDataFim) = False Then
                Return ResultadoGravacaoPessoa.InconsistenciaDatasValidade
            End If
        End If

        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoPessoa.UsuarioNaoEncontrado
        End If

        If xDatabase.AntiSQLIn(DadosPessoa.Agencia) Then
            Return ResultadoGravacaoPessoa.AgenciaCaracsInvalidos
        End If

        If xDatabase.AntiSQLIn(DadosPessoa.AgenciaDigito) Then
            Return ResultadoGravacaoPessoa.AgenciaDigitoCaracInvalidos
        End If

        If xDatabase.AntiSQLIn(DadosPessoa.ContaCorrenteNumero) Then
            Return ResultadoGravacaoPessoa.ContaCorrenteNumeroCaracsInvalidos
        End If

        If xDatabase.AntiSQLIn(DadosPessoa.ContaCorrenteDigito) Then
            Return ResultadoGravacaoPessoa.ContaCorrenteDigitoCaracsInvalidos
        End If

        ' Bank data comes in pairs: the agência and its digit, and the account and its digit, must
        ' be both filled or both empty.
        If DadosPessoa.AgenciaDigito <> "" And DadosPessoa.Agencia = "" Then
            Return ResultadoGravacaoPessoa.AgenciaVazia
        End If

        If DadosPessoa.Agencia <> "" And DadosPessoa.AgenciaDigito = "" Then
            Return ResultadoGravacaoPessoa.AgenciaDigitoVazio
        End If

        If DadosPessoa.ContaCorrenteDigito <> "" And DadosPessoa.ContaCorrenteNumero = "" Then
            Return ResultadoGravacaoPessoa.ContaCorrenteVazia
        End If

        If DadosPessoa.ContaCorrenteNumero <> "" And DadosPessoa.ContaCorrenteDigito = "" Then
            Return ResultadoGravacaoPessoa.ContaCorrenteDigitoVazio
        End If

        ' Required data depends on who is responsible. Outro needs a name free of flagged text,
        ' Pai needs NomePai, Mae needs NomeMae, and every type except OProprio needs a CPF.
        If DadosPessoa.CobrancaTipoResponsavel = TipoResponsavelCobranca.Outro AndAlso String.IsNullOrWhiteSpace(DadosPessoa.CobrancaNomeResponsavel) Then
            Return ResultadoGravacaoPessoa.NomeResponsavelVazio
        End If

        If DadosPessoa.CobrancaTipoResponsavel = TipoResponsavelCobranca.Outro AndAlso xDatabase.AntiSQLIn(DadosPessoa.CobrancaNomeResponsavel) Then
            Return ResultadoGravacaoPessoa.NomeResponsavelCaracsInvalidos
        End If

        If DadosPessoa.CobrancaTipoResponsavel = TipoResponsavelCobranca.Pai AndAlso String.IsNullOrWhiteSpace(DadosPessoa.NomePai) Then
            Return ResultadoGravacaoPessoa.NomePaiResponsavelVazio
        End If

        If DadosPessoa.CobrancaTipoResponsavel = TipoResponsavelCobranca.Mae AndAlso String.IsNullOrWhiteSpace(DadosPessoa.NomeMae) Then
            Return ResultadoGravacaoPessoa.NomeMaeResponsavelVazio
        End If

        If DadosPessoa.CobrancaTipoResponsavel <> TipoResponsavelCobranca.OProprio AndAlso String.IsNullOrWhiteSpace(DadosPessoa.CobrancaCPFResponsavel) Then
            Return ResultadoGravacaoPessoa.CPFResponsavelVazio
        End If

        If DadosPessoa.CobrancaTipoResponsavel <> TipoResponsavelCobranca.OProprio AndAlso xDatabase.AntiSQLIn(DadosPessoa.CobrancaCPFResponsavel) Then
            Return ResultadoGravacaoPessoa.CPFResponsavelCaracsInvalidos
        End If

        Return ResultadoGravacaoPessoa.OK

    End Function

    ''' <summary>
    ''' Smaller rule set for stuPESSOA_REDUZIDO. It has no schedule, civil-state,
    ''' identificador-provisório equality, bank or responsible-party checks. Name trimming and the
    ''' first-failure order work as in the full version.
    ''' </summary>
    Private Function Checa_Dados(ByRef DadosPessoa As stuPESSOA_REDUZIDO) As ResultadoGravacaoPessoa

        Dim xDatabase As IDBConnection
        xDatabase = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

        If Not String.IsNullOrEmpty(DadosPessoa.Nome) Then
            DadosPessoa.Nome = DadosPessoa.Nome.Trim()
        End If

        If String.IsNullOrEmpty(DadosPessoa.Nome) Then
            Return ResultadoGravacaoPessoa.NomeVazio
        End If

        If xDatabase.AntiSQLIn(DadosPessoa.NIdentificador) Then
            Return ResultadoGravacaoPessoa.NIdentificadorCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Nome) Then
            Return ResultadoGravacaoPessoa.NomeCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.RG) Then
            Return ResultadoGravacaoPessoa.RGCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.ValidadeHoraFim) Then
            Return ResultadoGravacaoPessoa.ValidadeHoraFimCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Obs) Then
            Return ResultadoGravacaoPessoa.OBSCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.Telefone) Then
            Return ResultadoGravacaoPessoa.TelefoneCaracsInvalidos
        End If
        If xDatabase.AntiSQLIn(DadosPessoa.CPF) Then
            Return ResultadoGravacaoPessoa.CPFCaracsInvalidos
        End If

        If DadosPessoa.EmpresaID = 0 Or DadosPessoa.EmpresaID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.EmpresaIDVazia
        End If

        If DadosPessoa.ClassificacaoID = 0 Or DadosPessoa.ClassificacaoID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.ClassificacaoIDVazia
        End If

        If DadosPessoa.NivelID = 0 Or DadosPessoa.NivelID = Integer.MinValue Then
            Return ResultadoGravacaoPessoa.NivelIDVazio
        End If

        If DadosPessoa.ValidadeDataIni <> Nothing And DadosPessoa.ValidadeDataFim <> Nothing Then
            If Comum.modPUBLICO.TestaPeriodoSmallDate(DadosPessoa.ValidadeDataIni) = False Then
                Return ResultadoGravacaoPessoa.InconsistenciaDatasValidade
            ElseIf Comum.modPUBLICO.TestaPeriodoSmallDate(DadosPessoa.ValidadeDataFim) = False Then
                Return ResultadoGravacaoPessoa.InconsistenciaDatasValidade
            End If
        End If

        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoPessoa.UsuarioNaoEncontrado
        End If

        Return ResultadoGravacaoPessoa.OK

    End Function

    Private Function RetornaTabelaPorValor(ByVal xDatabase As IDBConnection, ByVal xSQL As String, ByVal Valor As String) As DataTable

        xDatabase.PreparaSelectComando(xSQL)
        xDatabase.Insere_Parametro("@valor", Valor, TiposCampos.Texto)
        Return xDatabase.RetornaSelectComando

    End Function

    ''' <summary>
    ''' True when the parameterized query returns any row; the table is disposed before returning.
    ''' </summary>
    Private Function ExisteRegistro(ByVal xDatabase As IDBConnection, ByVal xSQL As String, ByVal Valor As String) As Boolean

        Using Dtb As DataTable = RetornaTabelaPorValor(xDatabase, xSQL, Valor)
            Return Dtb.Rows.Count > 0
        End Using

    End Function

    ''' <summary>
    ''' Triple DES in ECB mode, keyed with the MD5 hash of minhaChave's ASCII bytes. ASCII input is
    ''' encrypted and returned as Base64; empty input returns empty.
    ''' </summary>
    Private Function EncryptData(ByVal xDATA As String) As String

        If xDATA = "" Then
            EncryptData = ""
            Exit Function
        End If

        Dim DES As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim HashMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider

        DES.Key = HashMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(minhaChave))
        DES.Mode = System.Security.Cryptography.CipherMode.ECB

        Dim desdencrypt As System.Security.Cryptography.ICryptoTransform
        Dim buff() As Byte

        desdencrypt = DES.CreateEncryptor()

        Dim xASCII As New System.Text.ASCIIEncoding
        buff = System.Text.ASCIIEncoding.ASCII.GetBytes(xDATA)

        EncryptData = Convert.ToBase64String(desdencrypt.TransformFinalBlock(buff, 0, buff.Length()))

    End Function

    ''' <summary>
    ''' Inverse of EncryptData with the same key and mode. The Base64 input is decoded, decrypted,
    ''' and the bytes are read back as ASCII.
    ''' </summary>
    Private Function DecryptData(ByVal xDATA As String) As String

        If xDATA = "" Then
            DecryptData = ""
            Exit Function
        End If

        Dim DES As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Dim HashMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider

        DES.Key = HashMD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(minhaChave))
        DES.Mode = System.Security.Cryptography.CipherMode.ECB
        Dim desdencrypt As System.Security.Cryptography.ICryptoTransform
        Dim buff() As Byte
        desdencrypt = DES.CreateDecryptor()
        buff = Convert.FromBase64String(xDATA)

        DecryptData = System.Text.ASCIIEncoding.ASCII.GetString(desdencrypt.TransformFinalBlock(buff, 0, buff.Length()))

    End Function

    ''' <summary>
    ''' Stored as its integer in cobranca_tipo_resp and read back with CType, so reordering members
    ''' changes the meaning of saved rows. OProprio (0) is also what a NULL column reads as.
    ''' </summary>
    Public Enum TipoResponsavelCobranca As Byte

        OProprio
        Pai
        Mae
        Outro

    End Enum

    ''' <summary>
    ''' Full person record matching the pessoas columns written by IncluirPessoa and AlterarPessoa
    ''' and read by LoadData.
    ''' </summary>
    Public Structure stuPESSOA

        ''' <summary>
        ''' Identificador da pessoa.
        ''' </summary>
        Dim ID As Integer
        Dim NIdentificador As String
        Dim Nome As String
        Dim RG As String
        Dim EmpresaID As Integer
        Dim HorarioID As Integer
        Dim Estado As Comum.TipoEstadoPessoa
        Dim ClassificacaoID As Integer
        Dim ValidadeDataIni As DateTime
        Dim ValidadeHoraIni As String
        Dim ValidadeDataFim As DateTime
        Dim ValidadeHoraFim As String
        Dim Obs As String
        Dim NivelID As Integer
        Dim SemDigital As Boolean
        Dim Endereco As String
        Dim Bairro As String
        Dim Cidade As String
        Dim Cep As String
        Dim UF As String
        Dim Pais As String
        Dim Telefone As String
        Dim Celular As String
        Dim CPF As String
        Dim Nascimento As DateTime
        Dim EMail As String
        Dim Senha As String
        Dim NomePai As String
        Dim NomeMae As String
        Dim Cargo As String
        Dim EmpresaNome As String
        Dim EmpresaFone As String
        Dim Ramal As String
        Dim NFolha As String
        Dim RGExped As DateTime
        Dim RGSSP As String
        Dim Naturalidade As String
        Dim EstadoCivilID As Integer
        Dim SexoMasculino As Boolean
        Dim NProvisorio As String
        Dim ProvisorioInicio As DateTime
        Dim ProvisorioFim As DateTime
        Dim Master As Boolean
        Dim UltimoAcessoEntrada As Boolean
        Dim LiberacaoImediata As Boolean
        ''' <summary>
        ''' Filter IDs of zero mean no filter and are stored as NULL by the full insert and update.
        ''' </summary>
        Dim Filtro1ID As Integer
        Dim Filtro2ID As Integer
        Dim Filtro3ID As Integer
        Dim Filtro4ID As Integer
        Dim Filtro5ID As Integer
        Dim IDExterno As Integer
        Dim H7xConfig As String
        Dim ProcessoLiberadoID As Integer
        Dim ProcessoNegadoID As Integer
        ''' <summary>
        ''' Audit data filled only by LoadData; inserts and updates take user and time from the
        ''' session and clock instead.
        ''' </summary>
        Dim ControleReg As Comum.ControleDeRegistro

        Dim NaoUtilizarTeclado As Boolean

        Dim GerarBoletoAutomaticamente As Boolean
        Dim UsarEnderecoCobranca As Boolean

        Dim CobrancaEndereco As String
        Dim CobrancaBairro As String
        Dim CobrancaCidade As String
        Dim CobrancaUF As String
        Dim CobrancaCEP As String
        Dim ContaBoletoID As Integer

        Dim BancoID As Integer
        Dim Agencia As String
        Dim AgenciaDigito As String
        Dim ContaCorrenteNumero As String
        Dim ContaCorrenteDigito As String
        Dim CobrancaTipoResponsavel As TipoResponsavelCobranca
        Dim CobrancaNomeResponsavel As String
        Dim CobrancaCPFResponsavel As String
        Dim AmbienteId As Integer


    End Structure

    ''' <summary>
    ''' Subset used by the reduced overloads of IncluirPessoa and AlterarPessoa. It has no schedule
    ''' field, so inserts use 1 and updates keep the stored value.
    ''' </summary>
    Public Structure stuPESSOA_REDUZIDO

        Dim ID As Integer
        Dim NIdentificador As String
        Dim Nome As String
        Dim RG As String
        Dim EmpresaID As Integer
        Dim Estado As Comum.TipoEstadoPessoa
        Dim ClassificacaoID As Integer
        Dim ValidadeDataIni As DateTime
        Dim ValidadeHoraIni As String
        Dim ValidadeDataFim As DateTime
        Dim ValidadeHoraFim As String
        Dim Obs As String
        Dim NivelID As Integer
        Dim SemDigital As Boolean
        Dim Telefone As String
        Dim CPF As String
        Dim Filtro1ID As Integer
        Dim Filtro2ID As Integer
        Dim Filtro3ID As Integer
        Dim Filtro4ID As Integer
        Dim Filtro5ID As Integer

    End Structure

    ''' <summary>
    ''' OK is the first member, value 0, and is what ExcluirPessoa returns after a completed
    ''' deletion.
    ''' </summary>
    Public Enum ResultadoExclusaoPessoa As Byte

        OK
        RegistrosEmAvisosProcessos
        RegistrosEmEventosImagens
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        RegistrosEmMensagens
        RegistrosEmDigitais
        RegistrosEmOcorrencias
        RegistrosEmVariosNumeros
        RegistrosEmLiberacoesManuais

    End Enum

    ''' <summary>
    ''' OK must stay first with value 0. IncluirPessoa, AlterarPessoa and AlterarNumero leave their
    ''' result variables unassigned before the checks and rely on that default meaning OK.
    ''' </summary>
    Public Enum ResultadoGravacaoPessoa As Byte

        OK
        NIdentificadorJaExistenteEmNIdentificador
        NIdentificadorJaExistenteEmNProvisorio
        RGJaExistente
        NFolhaJaExistente
        NProvisorioJaExistenteEmNIdentificador
        NProvisorioJaExistenteEmNProvisorio
        InconsistenciaDatasValidade
        InconsistenciaDatasProvisorio
        NIdentificadorCaracsInvalidos
        NomeCaracsInvalidos
        RGCaracsInvalidos
        ValidadeHoraIniCaracsInvalidos
        ValidadeHoraFimCaracsInvalidos
        OBSCaracsInvalidos
        EnderecoCaracsInvalidos
        BairroCaracsInvalidos
        CidadeCaracsInvalidos
        CepCaracsInvalidos
        UFCaracsInvalidos
        PaisCaracsInvalidos
        TelefoneCaracsInvalidos
        CelularCaracsInvalidos
        CPFCaracsInvalidos
        EmailCaracsInvalidos
        SenhaCaracsInvalidos
        NomePaiCaracsInvalidos
        NomeMaeCaracsInvalidos
        CargoCaracsInvalidos
        EmpresaNomeCaracsInvalidos
        EmpresaFoneCaracsInvalidos
        RamalCaracsInvalidos
        NFolhaCaracsInvalidos
        RGSSPCaracsInvalidos
        NaturalidadeCaracsInvalidos
        NProvisorioCaracsInvalidos
        EmpresaIDVazia
        HorarioIDVazio
        ClassificacaoIDVazia
        NivelIDVazio
        EstadoCivilIDVazio
        NomeVazio
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
        NFolhaVazio
        NIdentificadorIgualProvisorio
        CobrancaEnderecoCaracsInvalidos
        CobrancaBairroCaracsInvalidos
        CobrancaCidadeCaracsInvalidos
        CobrancaEstadoCaracsInvalidos
        CobrancaCEPCaracsInvalidos
        PerigoDigitaisCadastradas
        AgenciaCaracsInvalidos
        AgenciaDigitoCaracInvalidos
        ContaCorrenteNumeroCaracsInvalidos
        ContaCorrenteDigitoCaracsInvalidos
        AgenciaDigitoVazio
        ContaCorrenteDigitoVazio
        AgenciaVazia
        ContaCorrenteVazia
        NomePaiResponsavelVazio
        NomeMaeResponsavelVazio
        NomeResponsavelVazio
        CPFResponsavelVazio
        NomeResponsavelCaracsInvalidos
        CPFResponsavelCaracsInvalidos
        NIdentificadorJaExistenteEmVariosNumeros
        NProvisorioJaExistenteEmVariosNumeros
        AutoCobranca_SemCPF
        AutoCobranca_SemEndereco

    End Enum

End Class
