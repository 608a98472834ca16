Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class ImportacaoBanco

    ''' <summary>
    ''' Used only by DecryptData: its ASCII bytes are hashed with MD5, and the 16-byte digest
    ''' becomes the TripleDES key. Changing this constant makes every value encrypted under the old
    ''' key unreadable.
    ''' </summary>
    Private Const CHAVE As String = "CHAVE_CRIPTOGRAFIA"

#Region "Métodos Genéricos"

    ''' <summary>
    ''' Carrega somente os dados mínimos necessários de um modelo para a importação do banco
    ''' </summary>
    Private Sub CarregarDadosModeloEquipamento(ByRef dadosModelo As EquipamentosModelos.stuMODELO, linhaModelo As DataRow)

        ' Each optional column is copied only when it is not DBNull. A null column leaves that
        ' field with whatever value dadosModelo already held. Because the structure is passed
        ' ByRef, the caller's copy is the one filled.
        If linhaModelo("marca") IsNot DBNull.Value Then
            dadosModelo.Marca = linhaModelo("marca").ToString
        End If

        If linhaModelo("modelo") IsNot DBNull.Value Then
            dadosModelo.Modelo = linhaModelo("modelo").ToString
        End If

        If linhaModelo("prg_configuracao") IsNot DBNull.Value Then
            dadosModelo.ProgramaConfiguracao = linhaModelo("prg_configuracao").ToString
        End If

        If linhaModelo("prg_man_digitais") IsNot DBNull.Value Then
            dadosModelo.ProgramaDigitais = linhaModelo("prg_man_digitais").ToString
        End If

        If linhaModelo("prg_env_dados") IsNot DBNull.Value Then
            dadosModelo.ProgramaEnvio = linhaModelo("prg_env_dados").ToString
        End If

        If linhaModelo("prg_rec_dados") IsNot DBNull.Value Then
            dadosModelo.ProgramaColeta = linhaModelo("prg_rec_dados").ToString
        End If

        If linhaModelo("prg_nome_janela_rec_dados") IsNot DBNull.Value Then
            dadosModelo.NomeJanelaColeta = linhaModelo("prg_nome_janela_rec_dados").ToString
        End If

        ' Copied with no DBNull guard and no explicit conversion, so every source row must hold a
        ' value here that converts to the field's type.
        dadosModelo.BuscaDiretorio = linhaModelo("buscar_diretorio_sistema")

        If linhaModelo("rec_nome_arquivo") IsNot DBNull.Value Then
            dadosModelo.NomeArquivoColeta = linhaModelo("rec_nome_arquivo").ToString
        End If

        ' The ini/tam columns are read as integer pairs. CInt rounds a fractional value to the
        ' nearest even integer and throws if the value is not numeric.
        If linhaModelo("rec_cracha_ini") IsNot DBNull.Value Then
            dadosModelo.MatriculaInicio = CInt(linhaModelo("rec_cracha_ini"))
        End If

        If linhaModelo("rec_cracha_tam") IsNot DBNull.Value Then
            dadosModelo.MatricualTamanho = CInt(linhaModelo("rec_cracha_tam"))
        End If

        If linhaModelo("rec_data_ini") IsNot DBNull.Value Then
            dadosModelo.DataInicio = CInt(linhaModelo("rec_data_ini"))
        End If

        If linhaModelo("rec_data_tam") IsNot DBNull.Value Then
            dadosModelo.DataTamanho = CInt(linhaModelo("rec_data_tam"))
        End If

        If linhaModelo("rec_hora_ini") IsNot DBNull.Value Then
            dadosModelo.HoraInicio = CInt(linhaModelo("rec_hora_ini"))
        End If

        If linhaModelo("rec_hora_tam") IsNot DBNull.Value Then
            dadosModelo.HoraTamanho = CInt(linhaModelo("rec_hora_tam"))
        End If

        If linhaModelo("rec_equip_ini") IsNot DBNull.Value Then
            dadosModelo.EquipamentoIncio = CInt(linhaModelo("rec_equip_ini"))
        End If

        If linhaModelo("rec_equip_tam") IsNot DBNull.Value Then
            dadosModelo.EquipamentoTamanho = CInt(linhaModelo("rec_equip_tam"))
        End If

        If linhaModelo("rec_sentido_ini") IsNot DBNull.Value Then
            dadosModelo.SentidoInicio = CInt(linhaModelo("rec_sentido_ini"))
        End If

        If linhaModelo("rec_sentido_tam") IsNot DBNull.Value Then
            dadosModelo.SentidoTamanho = CInt(linhaModelo("rec_sentido_tam"))
        End If

        If linhaModelo("rec_sentido_palavra_sai") IsNot DBNull.Value Then
            dadosModelo.PalavraSaida = linhaModelo("rec_sentido_palavra_sai").ToString
        End If

        If linhaModelo("rec_funcao_ini") IsNot DBNull.Value Then
            dadosModelo.FuncaoInicio = CInt(linhaModelo("rec_funcao_ini"))
        End If

        If linhaModelo("rec_funcao_tam") IsNot DBNull.Value Then
            dadosModelo.FuncaoTamanho = CInt(linhaModelo("rec_funcao_tam"))
        End If

        If linhaModelo("formato_data") IsNot DBNull.Value Then
            dadosModelo.DataFormato = linhaModelo("formato_data").ToString
        End If

        ' Like buscar_diretorio_sistema, usa_digitais has no DBNull guard and relies on implicit
        ' conversion of the column value.
        dadosModelo.UsarDigitais = linhaModelo("usa_digitais")
    End Sub

    Private Sub CarregarDadosAgendaComunicacao(ByRef dadosAgendaComunicacao As AgendaComunicacao.DadosAgendaCom, linhaAgendaComunicacao As DataRow)
        ' tarefa is required: CInt(DBNull.Value) throws InvalidCastException, so a null here
        ' aborts the load of this row.
        dadosAgendaComunicacao.Tarefa = CInt(linhaAgendaComunicacao("tarefa"))

        If linhaAgendaComunicacao("data") IsNot DBNull.Value Then
            dadosAgendaComunicacao.Data = CDate(linhaAgendaComunicacao("data"))
        End If

        If linhaAgendaComunicacao("hora") IsNot DBNull.Value Then
            dadosAgendaComunicacao.Hora = linhaAgendaComunicacao("hora").ToString
        End If

        If linhaAgendaComunicacao("descricao") IsNot DBNull.Value Then
            dadosAgendaComunicacao.Descricao = linhaAgendaComunicacao("descricao").ToString
        End If

        If linhaAgendaComunicacao("repeticao_minutos") IsNot DBNull.Value Then
            ' Convert.ToInt16 throws OverflowException for values above 32767 or below -32768.
            dadosAgendaComunicacao.Repeticao = Convert.ToInt16(linhaAgendaComunicacao("repeticao_minutos"))
        End If

        ' The send and receive flags are assigned directly without a DBNull check, so these
        ' columns must be filled in every row.
        dadosAgendaComunicacao.EnviarData = linhaAgendaComunicacao("enviar_data")
        dadosAgendaComunicacao.EnviarPessoas = linhaAgendaComunicacao("enviar_pessoas")
        dadosAgendaComunicacao.EnviarHorarios = linhaAgendaComunicacao("enviar_horarios")
        dadosAgendaComunicacao.EnviarAcionamentos = linhaAgendaComunicacao("enviar_acionamentos")
        dadosAgendaComunicacao.ReceberRegistros = linhaAgendaComunicacao("receber_registros")
        dadosAgendaComunicacao.EnviarDigitais = linhaAgendaComunicacao("enviar_digitais")

        If linhaAgendaComunicacao("digitais_tipo_acao") IsNot DBNull.Value Then
            ' CByte accepts only 0 to 255 and throws OverflowException outside that range.
            dadosAgendaComunicacao.TipoEnvioDigital = CByte(linhaAgendaComunicacao("digitais_tipo_acao"))
        End If
        dadosAgendaComunicacao.EnviarDigitaisLiberados = linhaAgendaComunicacao("digitais_liberados")
        dadosAgendaComunicacao.ReceberDigitais = linhaAgendaComunicacao("receber_digitais")
        dadosAgendaComunicacao.ReceberSomenteDigitaisNovas = linhaAgendaComunicacao("somente_digitais_novas")

        ' The ID lookup receives the whole structure, so it must run after tarefa, data, hora,
        ' descricao, repeticao and the flags are filled. ultima_execucao, lido and resultado are
        ' set only afterwards, so the lookup sees their earlier values in dadosAgendaComunicacao.
        dadosAgendaComunicacao.ID = LocalizarAgendaComunicacaoIdBancoBase(dadosAgendaComunicacao)

        If linhaAgendaComunicacao("ultima_execucao") IsNot DBNull.Value Then
            dadosAgendaComunicacao.UltimaExecucao = CDate(linhaAgendaComunicacao("ultima_execucao"))
        End If

        dadosAgendaComunicacao.Lido = linhaAgendaComunicacao("lido")
        ' No DBNull guard here: DBNull.Value.ToString() returns an empty string, so a null
        ' resultado_execucao becomes "".
        dadosAgendaComunicacao.Resultado = linhaAgendaComunicacao("resultado_execucao").ToString()
    End Sub

    Private Sub CarregarDadosEstacao(ByRef dadosEstacao As Estacoes.stuESTACAO, linhaEstacao As DataRow)

        ' nome is read without a guard; a null name becomes an empty string through
        ' DBNull.ToString.
        dadosEstacao.Nome = linhaEstacao("nome").ToString

        If linhaEstacao("permite_entrada") IsNot DBNull.Value Then
            dadosEstacao.PermiteEntrada = CBool(linhaEstacao("permite_entrada"))
        End If

        If linhaEstacao("permite_saida") IsNot DBNull.Value Then
            dadosEstacao.PermiteSaida = CBool(linhaEstacao("permite_saida"))
        End If

        If linhaEstacao("controla_caixa") IsNot DBNull.Value Then
            dadosEstacao.ControlaCaixa = CBool(linhaEstacao("controla_caixa"))
        End If

        If linhaEstacao("permite_descontos") IsNot DBNull.Value Then
            dadosEstacao.PermiteDescontos = CBool(linhaEstacao("permite_descontos"))
        End If

        If linhaEstacao("exigir_pagamento_entrada") IsNot DBNull.Value Then
            dadosEstacao.ExigirPagamentoEntrada = CBool(linhaEstacao("exigir_pagamento_entrada"))
        End If

        If linhaEstacao("permite_liberacoes_manuais") IsNot DBNull.Value Then
            dadosEstacao.PermiteLiberacoesManuais = CBool(linhaEstacao("permite_liberacoes_manuais"))
        End If

        If linhaEstacao("endereco") IsNot DBNull.Value Then
            dadosEstacao.Endereco = linhaEstacao("endereco").ToString
        End If

        If linhaEstacao("bairro") IsNot DBNull.Value Then
            dadosEstacao.Bairro = linhaEstacao("bairro").ToString
        End If

        If linhaEstacao("cidade") IsNot DBNull.Value Then
            dadosEstacao.Cidade = linhaEstacao("cidade").ToString
        End If

        If linhaEstacao("cep") IsNot DBNull.Value Then
            dadosEstacao.CEP = linhaEstacao("cep").ToString
        End If

        If linhaEstacao("uf") IsNot DBNull.Value Then
            dadosEstacao.UF = linhaEstacao("uf").ToString
        End If

        If linhaEstacao("telefone") IsNot DBNull.Value Then
            dadosEstacao.Telefone = linhaEstacao("telefone").ToString
        End If

        If linhaEstacao("fax") IsNot DBNull.Value Then
            dadosEstacao.Fax = linhaEstacao("fax").ToString
        End If

        If linhaEstacao("obs") IsNot DBNull.Value Then
            dadosEstacao.Obs = linhaEstacao("obs").ToString
        End If

        If linhaEstacao("responsavel") IsNot DBNull.Value Then
            dadosEstacao.Responsavel = linhaEstacao("responsavel").ToString
        End If

        If linhaEstacao("login_data") IsNot DBNull.Value Then
            dadosEstacao.UltimoLoginData = CDate(linhaEstacao("login_data"))
        End If

        If linhaEstacao("login_usu_id") IsNot DBNull.Value Then
            ' The raw login_usu_id from the row is not stored. It is passed to
            ' LocalizarUsuarioIdBancoBase, and that lookup's result is kept instead.
            dadosEstacao.UltimoLoginUsuarioID = LocalizarUsuarioIdBancoBase(CInt(linhaEstacao("login_usu_id")))
        End If

        If linhaEstacao("ambiente_id") IsNot DBNull.Value Then
            ' ambiente_id is translated through LocalizarAmbienteIdBancoBase in the same way,
            ' never copied as is.
            dadosEstacao.AmbienteID = LocalizarAmbienteIdBancoBase(CInt(linhaEstacao("ambiente_id")))
        End If

        If linhaEstacao("identificador_manual_ticket") IsNot DBNull.Value Then
            dadosEstacao.PreencherNumeroTicketManualmente = CBool(linhaEstacao("identificador_manual_ticket"))
        End If

        If linhaEstacao("valor_reimpressao") IsNot DBNull.Value Then
            ' CDbl converts using the current culture when the column holds text, so a decimal
            ' separator that does not match the culture can throw or misread the value.
            dadosEstacao.ValorReimpressao = CDbl(linhaEstacao("valor_reimpressao"))
        End If
    End Sub

    Private Sub CarregarDadosTicket(ByRef dadosTicket As Tickets.stuTICKET, linhaTicket As DataRow)

        ' n_identificador and estado are required. estado goes through CByte, so a null throws,
        ' and a value outside 0 to 255 overflows.
        dadosTicket.NIdentificador = linhaTicket("n_identificador").ToString
        dadosTicket.Estado = CByte(linhaTicket("estado"))

        If linhaTicket("entrada_data_hora") IsNot DBNull.Value Then
            dadosTicket.EntradaDataHora = CDate(linhaTicket("entrada_data_hora"))
        End If

        If linhaTicket("entrada_equip_id") IsNot DBNull.Value Then
            ' Entrada, pagto and saida each carry an equipment, station and user reference. Every
            ' one is passed through the matching Localizar...IdBancoBase function and only its
            ' result is stored.
            dadosTicket.EntradaEquipamentoID = LocalizarEquipamentoIdBancoBase(CInt(linhaTicket("entrada_equip_id")))
        End If

        If linhaTicket("entrada_estacao_id") IsNot DBNull.Value Then
            dadosTicket.EntradaEstacaoID = LocalizarEstacaoIdBancoBase(CInt(linhaTicket("entrada_estacao_id")))
        End If

        If linhaTicket("entrada_usuario_id") IsNot DBNull.Value Then
            dadosTicket.EntradaUsuarioID = LocalizarUsuarioIdBancoBase(CInt(linhaTicket("entrada_usuario_id")))
        End If

        ' entrada_confirmado, saida_confirmado, ticket_perdido and cancelado use CBool with no
        ' DBNull check, and CBool(DBNull.Value) throws InvalidCastException. These columns must
        ' therefore be non-null.
        dadosTicket.EntradaConfirmado = CBool(linhaTicket("entrada_confirmado"))

        If linhaTicket("pagto_data_hora") IsNot DBNull.Value Then
            dadosTicket.PagtoDataHora = CDate(linhaTicket("pagto_data_hora"))
        End If

        If linhaTicket("pagto_equip_id") IsNot DBNull.Value Then
            dadosTicket.PagtoEquipamentoID = LocalizarEquipamentoIdBancoBase(CInt(linhaTicket("pagto_equip_id")))
        End If

        If linhaTicket("pagto_estacao_id") IsNot DBNull.Value Then
            dadosTicket.PagtoEstacaoID = LocalizarEstacaoIdBancoBase(CInt(linhaTicket("pagto_estacao_id")))
        End If

        If linhaTicket("pagto_usuario_id") IsNot DBNull.Value Then
            dadosTicket.PagtoUsuarioID = LocalizarUsuarioIdBancoBase(CInt(linhaTicket("pagto_usuario_id")))
        End If

        If linhaTicket("pagto_valor") IsNot DBNull.Value Then
            dadosTicket.PagtoValor = CDbl(linhaTicket("pagto_valor"))
        End If

        If linhaTicket("pagto_tarifa_usada") IsNot DBNull.Value Then
            dadosTicket.PagtoTarifaUsada = linhaTicket("pagto_tarifa_usada").ToString
        End If

        If linhaTicket("saida_data_hora") IsNot DBNull.Value Then
            dadosTicket.SaidaDataHora = CDate(linhaTicket("saida_data_hora"))
        End If

        If linhaTicket("saida_equip_id") IsNot DBNull.Value Then
            dadosTicket.SaidaEquipamentoID = LocalizarEquipamentoIdBancoBase(CInt(linhaTicket("saida_equip_id")))
        End If

        If linhaTicket("saida_estacao_id") IsNot DBNull.Value Then
            dadosTicket.SaidaEstacaoID = LocalizarEstacaoIdBancoBase(CInt(linhaTicket("saida_estacao_id")))
        End If

        If linhaTicket("saida_usuario_id") IsNot DBNull.Value Then
            dadosTicket.SaidaUsuarioID = LocalizarUsuarioIdBancoBase(CInt(linhaTicket("saida_usuario_id")))
        End If

        dadosTicket.SaidaConfirmado = CBool(linhaTicket("saida_confirmado"))

        If linhaTicket("pessoa_id") IsNot DBNull.Value Then
            ' Person, vehicle and vehicle-type references follow the same rule: each is set only
            ' when present and translated through its lookup.
            dadosTicket.PessoaID = LocalizarPessoaIdBancoBase(CInt(linhaTicket("pessoa_id")))
        End If

        If linhaTicket("veiculo_id") IsNot DBNull.Value Then
            dadosTicket.VeiculoID = LocalizarVeiculoIdBancoBase(CInt(linhaTicket("veiculo_id")))
        End If

        If linhaTicket("tipo_veiculo_id") IsNot DBNull.Value Then
            dadosTicket.TipoVeiculoID = LocalizarTipoVeiculoIdBancoBase(CInt(linhaTicket("tipo_veiculo_id")))
        End If

        dadosTicket.TicketPerdido = CBool(linhaTicket("ticket_perdido"))

        If linhaTicket("convenio_id") IsNot DBNull.Value Then
            dadosTicket.ConvenioID = LocalizarConvenioIdBancoBase(CInt(linhaTicket("convenio_id")))
        End If

        ' Unlike the other optional text fields, a null convenio_justificativa explicitly sets
        ' String.Empty. Any value left in dadosTicket from an earlier row is therefore cleared
        ' rather than kept.
        If linhaTicket("convenio_justificativa") IsNot DBNull.Value Then
            dadosTicket.ConvenioJustificativa = linhaTicket("convenio_justificativa").ToString
        Else
            dadosTicket.ConvenioJustificativa = String.Empty
        End If

        dadosTicket.Cancelado = CBool(linhaTicket("cancelado"))

        If linhaTicket("cancelamento_usuario_id") IsNot DBNull.Value Then
            dadosTicket.CancelamentoUsuarioId = LocalizarUsuarioIdBancoBase(CInt(linhaTicket("cancelamento_usuario_id")))
        End If

        If linhaTicket("cancelamento_data_hora") IsNot DBNull.Value Then
            dadosTicket.CancelamentoDataHora = CDate(linhaTicket("cancelamento_data_hora"))
        End If

        ' tipo_pagamento is assigned directly with implicit conversion and no DBNull guard.
        dadosTicket.TipoPagamento = linhaTicket("tipo_pagamento")

        If linhaTicket("valor_dinheiro") IsNot DBNull.Value Then
            dadosTicket.Dinheiro = CDbl(linhaTicket("valor_dinheiro"))
        End If

        If linhaTicket("obs") IsNot DBNull.Value Then
            dadosTicket.Observacoes = linhaTicket("obs").ToString
        End If

        If linhaTicket("cpf_cnpj_cliente") IsNot DBNull.Value Then
            ' cpf_cnpj_cliente is copied as text with no reformatting.
            dadosTicket.PagtoCpfCnpjCliente = linhaTicket("cpf_cnpj_cliente").ToString
        End If
    End Sub

    Private Sub CarregarDadosServicos(ByRef dadosServico As Servicos.stuSERVICO, linhaServico As DataRow)

        ' valor and descricao are required. CDbl on a null valor throws, while a null descricao
        ' becomes an empty string.
        dadosServico.Valor = CDbl(linhaServico("valor"))
        dadosServico.Descricao = linhaServico("descricao").ToString

        If linhaServico("desconto") IsNot DBNull.Value Then
            dadosServico.Desconto = CDbl(linhaServico("desconto"))
        End If

        ' geracao is required and must fit in a Byte (0 to 255).
        dadosServico.Geracao = CByte(linhaServico("geracao"))

        If linhaServico("dia_vencimento") IsNot DBNull.Value Then
            dadosServico.DiaVencimento = CByte(linhaServico("dia_vencimento"))
        End If

        If linhaServico("intervalo") IsNot DBNull.Value Then
            dadosServico.Intervalo = CByte(linhaServico("intervalo"))
        End If

        ' ignorar_dias is read as a positional string of at least eight characters, one per flag,
        ' where "1" sets the flag. Positions 0 through 7 map in order to IgnorarSeg, IgnorarTer,
        ' IgnorarQua, IgnorarQui, IgnorarSex, IgnorarSab, IgnorarDom and IgnorarFer. For example,
        ' "00000110" sets only IgnorarSab and IgnorarDom. A string shorter than eight characters
        ' makes Substring throw ArgumentOutOfRangeException.
        If linhaServico("ignorar_dias") IsNot DBNull.Value Then
            dadosServico.IgnorarSeg = linhaServico("ignorar_dias").ToString.Substring(0, 1).Equals("1")
            dadosServico.IgnorarTer = linhaServico("ignorar_dias").ToString.Substring(1, 1).Equals("1")
            dadosServico.IgnorarQua = linhaServico("ignorar_dias").ToString.Substring(2, 1).Equals("1")
            dadosServico.IgnorarQui = linhaServico("ignorar_dias").ToString.Substring(3, 1).Equals("1")
            dadosServico.IgnorarSex = linhaServico("ignorar_dias").ToString.Substring(4, 1).Equals("1")
            dadosServico.IgnorarSab = linhaServico("ignorar_dias").ToString.Substring(5, 1).Equals("1")
            dadosServico.IgnorarDom = linhaServico("ignorar_dias").ToString.Substring(6, 1).Equals("1")
            dadosServico.IgnorarFer = linhaServico("ignorar_dias").ToString.Substring(7, 1).Equals("1")
        End If

        ' ignorar_antes, bloquear_acesso and cobrar_multa_juros are assigned directly and need a
        ' value in every row.
        dadosServico.IgnorarAntes = linhaServico("ignorar_antes")
        dadosServico.BloquearAcesso = linhaServico("bloquear_acesso")

        If linhaServico("bloquear_tolerancia") IsNot DBNull.Value Then
            dadosServico.BloquearTolerancia = CByte(linhaServico("bloquear_tolerancia"))
        End If

        dadosServico.CobrarMultaJuros = linhaServico("cobrar_multa_juros")

        If linhaServico("multa") IsNot DBNull.Value Then
            dadosServico.Multa = CDbl(linhaServico("multa"))
        End If

        If linhaServico("juros") IsNot DBNull.Value Then
            dadosServico.Juros = CDbl(linhaServico("juros"))
        End If

        If linhaServico("tolerancia_multa") IsNot DBNull.Value Then
            dadosServico.ToleranciaMulta = CInt(linhaServico("tolerancia_multa"))
        End If

        ' tipo_servico_id is required (CInt throws on null). It is stored only after translation
        ' by LocalizarTipoServicoIdBancoExterno.
        dadosServico.TipoServicoID = LocalizarTipoServicoIdBancoExterno(CInt(linhaServico("tipo_servico_id")))


    End Sub

    ''' <summary>
    ''' Informa o índice da primeira linha para a importar as colunas.
    ''' Caso seja informado que foi utilizada apenas uma linha para titulos das colunas, a importação inicia na proxima linha
    ''' </summary>
    Private Function RetornarIndicePrimeiraLinhaImportacao() As Integer
        ' Defaults to 0, so the import starts at the first row unless an offset was set.
        Dim primeiraLinha As Integer = 0

        ' The offset is consumed once. If LinhaInicialImportacao is 1, the first call returns 1
        ' and resets the field, and every later call returns 0 until it is set again.
        If LinhaInicialImportacao <> 0 Then
            'Caso seja informado que foi utilizada apenas uma linha para titulos das colunas, a importação deve ser iniciada na proxima linha
            primeiraLinha = LinhaInicialImportacao
            ' Resetting here makes the offset apply only to the next import that asks for it.
            LinhaInicialImportacao = 0
        End If

        Return primeiraLinha
    End Function

    Private Function BuscarLogoEmpresaExterno(empresaIdExterno As Integer) As Drawing.Bitmap
        Dim logo As Drawing.Bitmap = Nothing

        ' With no photo folder configured, no disk access happens and the result is Nothing.
        If Not String.IsNullOrEmpty(_dadosBancoExterno.CaminhoFotos) Then
            ' The search pattern is "l" followed by the id and a wildcard. For id 12 the pattern
            ' is "l12*", which matches any file in that folder whose name starts with l12.
            ' GetFiles throws if the folder does not exist.
            Dim arquivos() = IO.Directory.GetFiles(_dadosBancoExterno.CaminhoFotos, "l" & empresaIdExterno & "*")

            ' Only the first file GetFiles returns is opened; Exit For skips the rest. With no
            ' match, the loop does not run and logo stays Nothing.
            For Each arquivo In arquivos
                logo = Comum.modPUBLICO.AbrirImagem(arquivo)
                Exit For
            Next
        Else
            logo = Nothing
        End If

        Return logo
    End Function

    Private Sub ApagarLigacaoPessoasVeiculos(pessoaId As Integer)
        ' The delete is built in steps on the shared _conexao: target table, then the pessoa_id
        ' filter, then Atualiza runs it. Every pessoas_veiculos row for that person is removed,
        ' and a person with no links leaves the table unchanged.
        _conexao.Inicia_Delete("pessoas_veiculos")

        _conexao.Insere_Where("pessoa_id", pessoaId, TiposCampos.Inteiro, "=")
        _conexao.Atualiza()
    End Sub

    Private Function RetornarImagemBytes(bytes As Byte()) As Drawing.Bitmap
        ' The MemoryStream is left open because a Bitmap created from a stream uses that stream
        ' for as long as the image exists. Invalid or empty image bytes make the Bitmap
        ' constructor throw ArgumentException.
        Dim ms = New IO.MemoryStream(bytes)

        Return New Drawing.Bitmap(ms)
    End Function

    Private Function DecryptData(dados As String) As String
        ' In Visual Basic, comparing with "" is also true for Nothing, so both null and empty
        ' input return "" without touching the cipher.
        If dados = "" Then Return ""

        Dim des = New Security.Cryptography.TripleDESCryptoServiceProvider

        Dim MD5 = New Security.Cryptography.MD5CryptoServiceProvider

        ' MD5 yields a 16-byte hash, which TripleDES accepts as a two-part key. The same CHAVE
        ' always produces the same key.
        des.Key = MD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(CHAVE))

        ' ECB mode uses no initialization vector, so only the key and the ciphertext are needed to
        ' decrypt.
        des.Mode = Security.Cryptography.CipherMode.ECB

        Dim encrypt = des.CreateDecryptor()

        ' The input must be Base64. Malformed text throws FormatException, and ciphertext made
        ' with a different key or padding throws CryptographicException in TransformFinalBlock.
        Dim buff() As Byte = Convert.FromBase64String(dados)

        ' TransformFinalBlock decrypts everything in one call and strips the padding. The bytes
        ' are read as ASCII, so any byte above 127 comes out as '?'.
        Return System.Text.ASCIIEncoding.ASCII.GetString(encrypt.TransformFinalBlock(buff, 0, buff.Length))
    End Function

    ''' <summary>
    ''' Reports whether this history entry already exists in the target, matched on file location
    ''' plus timestamp, so that a repeated import does not insert it twice.
    ''' </summary>
    Private Function ExisteHistoricoBoletoBancoBase(linhaHistorico As DataRow) As Boolean
        Dim sql = New Text.StringBuilder

        sql.Append("select id from boletos_historico where local_arquivo = '")
        ' Single quotes are doubled so that a path containing an apostrophe stays inside the SQL
        ' string literal.
        sql.Append(linhaHistorico("local_arquivo").ToString.Replace("'", "''"))
        sql.Append("' and data_hora = ")
        sql.Append(_conexao.DataSQL(CDate(linhaHistorico("data_hora"))).ToString)

        Return _conexao.TemRegistros(sql.ToString, 0)
    End Function

    ''' <summary>
    ''' Duplicate check for return-file history, keyed on user and timestamp. The source usuario_id
    ''' is translated first so that it compares against ids stored in the target.
    ''' </summary>
    Private Function ExisteHistoricoBoletoRetornoBancoBase(linhaHistorico As DataRow) As Boolean
        Dim sql = New Text.StringBuilder

        sql.Append("select id from boletos_retornos_historico where usuario_id = ")
        sql.Append(LocalizarUsuarioIdBancoBase(CInt(linhaHistorico("usuario_id"))).ToString)
        sql.Append(" and data_hora = ")
        sql.Append(_conexao.DataSQL(CDate(linhaHistorico("data_hora"))).ToString)

        Return _conexao.TemRegistros(sql.ToString, 0)
    End Function

    Private Sub AtualizarNumeroRecibo(ByRef contaReceber As Galnelia.Comum.ContasReceber, numeroRecibo As Integer)
        ' The number is applied only when no contas_receber row already holds it. If the number is
        ' taken, the method does nothing.
        Using tabelaRecibo = _conexao.RetornaTabela("select id from contas_receber where numero_recibo = " & numeroRecibo.ToString, 0)
            If tabelaRecibo.Rows.Count = 0 Then
                ' The row with the highest id is taken as the one to update, so this must be
                ' called right after that account is inserted. With an empty contas_receber table,
                ' Rows(0) throws.
                Dim tabelaContaReceber = _conexao.RetornaTabela("select id from contas_receber order by id desc ", 1)

                contaReceber.AtualizarNumeroRecibo(CInt(tabelaContaReceber.Rows(0)("id")), numeroRecibo)
            End If
        End Using
    End Sub

#End Region

End Class
