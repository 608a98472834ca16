Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text
Imports Galnelia.DBA

''' <summary>
''' Boletos das contas a receber (tabela boletos), o arquivo de remessa gerado pelo layout da
''' conta corrente (BoletosLayouts), a impressão e o histórico dos arquivos gerados
''' (boletos_historico, com uma cópia do arquivo).
''' </summary>
Public Class Boletos

    ''' <summary>
    ''' Session shared by every method. ContextoArquivo also receives it, to read configuration and
    ''' the company, bank and boleto rows.
    ''' </summary>
    Private minhaSESSAO As Sessao
    ''' <summary>
    ''' CancelarGeracao sets this flag. GerarArquivo and Imprimir reset it to False when they start
    ''' and check it before each boleto, returning "Processo cancelado" when it is set.
    ''' </summary>
    Private m_cancelar As Boolean

    ''' <summary>Andamento da geração / impressão: total de boletos e o atual.</summary>
    Public Event Progresso(ByVal Total As Integer, ByVal Passo As Integer)

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Situação do boleto: a exportar, exportado no arquivo de remessa, e as que o arquivo de
    ''' retorno do banco dá (confirmado, rejeitado, quitado...).
    ''' </summary>
    Public Enum TipoStatus As Byte
        ''' <summary>
        ''' Aguardando and APagar share the value 0 and the same description. A status of 0
        ''' therefore always reads "A Exportar", and RetornarTabelaBoletos keeps only status 0 by
        ''' default.
        ''' </summary>
        <Description("A Exportar")> Aguardando = 0
        <Description("A Exportar")> APagar = 0
        <Description("Exportado")> Exportado = 1
        <Description("Confirmado")> Confirmado = 2
        ''' <summary>
        ''' The description, not the member name, is what the boleto table shows: value 3
        ''' (NaoLancado) reads "Rejeitado" and value 4 (Lancado) reads "Quitado".
        ''' </summary>
        <Description("Rejeitado")> NaoLancado = 3
        <Description("Quitado")> Lancado = 4
        <Description("Inserido")> Inserido = 5
        <Description("Enviado para Contas a Pagar")> EnviadoParaCp = 6
        <Description("Enviado para Contas a Receber")> EnviadoParaCr = 7
    End Enum

    ''' <summary>Código do sacado no arquivo: Ponto é o nº identificador da pessoa, NumeroProvisorio o nº folha.</summary>
    Public Enum TipoSacado As Byte
        ''' <summary>
        ''' ContextoArquivo reads this from the BoletoTipoSacado configuration. Any value other than
        ''' NumeroProvisorio makes CodigoSacado use n_identificador.
        ''' </summary>
        Ponto = 0
        NumeroProvisorio = 1
    End Enum

    Public Enum ResultadoGravacaoBoleto
        Sucesso = 0
        RegistroInexistente = 1
    End Enum

    ''' <summary>
    ''' One row of the boletos table, as read by LocalizarBoleto and written by IncluirBoleto.
    ''' </summary>
    Public Class DadosBoleto
        Public Property Id As Integer
        ''' <summary>Vencimento.</summary>
        Public Property Data As Date
        Public Property Status As TipoStatus
        Public Property Valor As Double
        Public Property ContaCorrenteId As Integer
    End Class

    ''' <summary>
    ''' One row of boletos_historico, filled by GerarArquivo once a remessa file has been written.
    ''' </summary>
    Public Class DadosHistorico
        ''' <summary>Conteúdo do arquivo gerado.</summary>
        Public Property Arquivo As String
        Public Property DataHora As Date
        Public Property UsuarioId As Integer
        Public Property ValorTotal As Double
        Public Property Quantidade As Integer
        Public Property LocalArquivo As String
    End Class

    ''' <summary>
    ''' Filter for RetornarTabelaBoletos. A non-empty ListaBoletos replaces the status and period
    ''' tests, while BoletosNaoConsiderar applies in both cases.
    ''' </summary>
    Public Class FiltroTabelaBoletos
        Public Property ContaCorrenteId As Integer
        ''' <summary>Só estes boletos (ids); vazia: todos da conta, conforme os outros filtros.</summary>
        Public Property ListaBoletos As New List(Of Integer)
        ''' <summary>
        ''' When True, every status passes, not only Aguardando and Exportado: Confirmado, Quitado
        ''' and the rest are kept too.
        ''' </summary>
        Public Property IncluirBoletosJaExportados As Boolean
        ''' <summary>Nothing: sem período.</summary>
        Public Property DataInicial As Date
        Public Property DataFinal As Date
        ''' <summary>Contas a receber (coluna id) que ficam de fora.</summary>
        Public Property BoletosNaoConsiderar As New List(Of String)
    End Class

#Region "Cadastro"

    ''' <param name="GravarLog">False na importação de outro banco.</param>
    Public Function IncluirBoleto(ByVal Dados As DadosBoleto, ByVal GravarLog As Boolean) As ResultadoGravacaoBoleto
        ' Only the existence of the conta corrente is checked before the insert. The status is
        ' stored as its integer value.
        If Not FinExiste(minhaSESSAO, "select id from contas_correntes where id = @id", "@id", Dados.ContaCorrenteId) Then Return ResultadoGravacaoBoleto.RegistroInexistente
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("boletos")
        db.Insere_Campo("conta_corrente_id", Dados.ContaCorrenteId, TiposCampos.Inteiro)
        db.Insere_Campo("data", Dados.Data, TiposCampos.DataHora)
        db.Insere_Campo("status", CInt(Dados.Status), TiposCampos.Inteiro)
        db.Insere_Campo("valor", Dados.Valor, TiposCampos.Monetario)
        db.Atualiza()
        ' The logged id comes from RetornaUltimoId, a separate lookup of the last id in boletos
        ' made after the insert.
        If GravarLog Then GeraLog(minhaSESSAO, 340, "ID " & RetornaUltimoId().ToString)
        Return ResultadoGravacaoBoleto.Sucesso
    End Function

    ''' <summary>Id do último boleto incluído.</summary>
    Public Function RetornaUltimoId() As Integer
        Return Cria_Database(minhaSESSAO).RetornaUltimoID("boletos")
    End Function

    Public Function LocalizarBoleto(ByVal xID As Integer, ByRef Dados As DadosBoleto) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from boletos where id = @id", "@id", xID)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            ' Dados is replaced with a new object only when the row exists. On False the caller's
            ' reference is left as it was.
            Dados = New DadosBoleto With {.Id = xID, .Data = FinData(dr("data")), .Status = CType(FinInteiro(dr("status")), TipoStatus),
                                          .Valor = FinDouble(dr("valor")), .ContaCorrenteId = FinInteiro(dr("conta_corrente_id"))}
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Boletos da conta corrente com a conta a receber e a pessoa: colunas id (conta a receber),
    ''' boleto_id, vencimento, valor, n_folha, pessoa_nome, numero, servico, status (texto),
    ''' status_cod e observacao. Sem ListaBoletos, só os a exportar (ou também os exportados) e no
    ''' período.
    ''' </summary>
    Public Function RetornarTabelaBoletos(ByVal Filtro As FiltroTabelaBoletos) As DataTable
        ' The inner joins keep only boletos linked to a conta a receber with an existing person,
        ' one row per such account. The service column falls back to the product description when
        ' no service description is found. All filtering happens afterwards, in memory.
        Dim sql As String = "select cr.id, b.id as boleto_id, b.data as vencimento, b.valor, p.n_folha, p.nome as pessoa_nome, cr.id as numero, " &
            "coalesce(s.descricao, prod.descricao) as servico, b.status as status_cod, cr.observacao " &
            "from boletos b inner join contas_receber cr on cr.boleto_id = b.id inner join pessoas p on p.id = cr.pessoa_id " &
            "left join servicos s on s.id = cr.servico_id left join produtos prod on prod.id = cr.produto_id " &
            "where b.conta_corrente_id = @conta order by p.nome, b.data"
        Dim tabela As DataTable = FinConsulta(minhaSESSAO, sql, "@conta", Filtro.ContaCorrenteId)
        ' The translated status text is filled in below, while status_cod keeps the raw number.
        tabela.Columns.Add("status", GetType(String))
        ' Null lists are treated as empty, so a filter built without them still works.
        Dim lista As List(Of Integer) = If(Filtro.ListaBoletos, New List(Of Integer))
        Dim foraDaLista As List(Of String) = If(Filtro.BoletosNaoConsiderar, New List(Of String))

        ' Walking backwards lets RemoveAt drop row i without shifting rows not yet visited. For
        ' example, removing row 3 of 5 only moves row 4, which was already checked.
        For i As Integer = tabela.Rows.Count - 1 To 0 Step -1
            Dim linha As DataRow = tabela.Rows(i)
            Dim status As TipoStatus = CType(FinInteiro(linha("status_cod")), TipoStatus)
            Dim vencimento As Date = FinData(linha("vencimento")).Date
            Dim manter As Boolean
            ' An explicit list of boleto ids decides on its own; status and period are ignored in
            ' that case.
            If lista.Count > 0 Then
                manter = lista.Contains(CInt(linha("boleto_id")))
            Else
                ' Without a list, a row needs status 0 (or IncluirBoletosJaExportados) and a due
                ' date inside the period, where an unset bound is open. Dates are compared by day,
                ' so a due date at 15:00 on the start day still passes.
                manter = (Filtro.IncluirBoletosJaExportados OrElse status = TipoStatus.Aguardando) AndAlso
                         (Filtro.DataInicial = Nothing OrElse vencimento >= Filtro.DataInicial.Date) AndAlso
                         (Filtro.DataFinal = Nothing OrElse vencimento <= Filtro.DataFinal.Date)
            End If
            ' The conta a receber id is compared as text with the strings in BoletosNaoConsiderar.
            ' This exclusion applies after either kind of filter.
            If manter AndAlso foraDaLista.Contains(linha("id").ToString) Then manter = False
            If manter Then
                linha("status") = minhaSESSAO.TraduzPalavra(RetornaDescricaoValorEnum(status))
            Else
                tabela.Rows.RemoveAt(i)
            End If
        Next
        Return tabela
    End Function

#End Region

#Region "Arquivo de remessa"

    ''' <summary>
    ''' This only raises the flag. A running GerarArquivo or Imprimir loop sees it before its next
    ''' boleto.
    ''' </summary>
    Public Sub CancelarGeracao()
        m_cancelar = True
    End Sub

    ''' <summary>
    ''' Gera o arquivo de remessa dos boletos pelo layout da conta corrente: cabeçalho, uma linha
    ''' de detalhe por boleto e rodapé. Os boletos passam a Exportado, o lote de remessa
    ''' (configuração LoteRemessa) sobe um e o arquivo vai para o histórico. "" quando gerou;
    ''' senão o motivo.
    ''' </summary>
    Public Function GerarArquivo(ByVal ListaBoletos As List(Of Integer), ByVal ContaCorrenteID As Integer, ByVal Arquivo As String) As String
        m_cancelar = False
        Try
            ' Validation failures come back as translated text rather than as exceptions.
            If ListaBoletos Is Nothing OrElse ListaBoletos.Count = 0 Then Return minhaSESSAO.TraduzPalavra("Nenhum boleto selecionado")
            Dim conta As New ContasCorrentes.stuCONTA_CORRENTE
            If Not New ContasCorrentes(minhaSESSAO).LocalizarContaCorrente(ContaCorrenteID, conta) Then Return minhaSESSAO.TraduzPalavra("Conta corrente não encontrada")
            Dim layouts As New BoletosLayouts(minhaSESSAO)
            ' A layout with no detail fields is treated as missing. Header and footer sections may
            ' be empty, and then produce no line.
            Dim detalhe As DataTable = layouts.CamposDaSecao(conta.LayoutBoleto, BoletosLayouts.TSecaoLayout.Detalhe)
            If detalhe.Rows.Count = 0 Then Return minhaSESSAO.TraduzPalavra("O layout de boletos da conta corrente não foi encontrado")

            ' Val gives 0 when the configuration is empty or not numeric, so the file is then
            ' generated with lote 0.
            Dim lote As Integer = CInt(Val(minhaSESSAO.LerConfig("LoteRemessa")))
            Dim contexto As New ContextoArquivo(minhaSESSAO, conta, lote)
            Dim texto As New StringBuilder
            Dim total As Double = 0

            ' The header is built without a boleto row, so fields that depend on a boleto come out
            ' empty or "0".
            texto.Append(MontaLinha(layouts.CamposDaSecao(conta.LayoutBoleto, BoletosLayouts.TSecaoLayout.Cabecalho), contexto, Nothing))
            For i As Integer = 0 To ListaBoletos.Count - 1
                ' Cancelling here returns before the file is written, so no status, lote or
                ' history change is made.
                If m_cancelar Then Return minhaSESSAO.TraduzPalavra("Processo cancelado")
                RaiseEvent Progresso(ListaBoletos.Count, i + 1)
                Dim boleto As DataRow = contexto.DadosBoleto(ListaBoletos(i))
                ' An id with no linked conta a receber gives no detail line and adds nothing to
                ' the total.
                If boleto Is Nothing Then Continue For
                texto.Append(MontaLinha(detalhe, contexto, boleto))
                total += FinDouble(boleto("valor"))
            Next
            texto.Append(MontaLinha(layouts.CamposDaSecao(conta.LayoutBoleto, BoletosLayouts.TSecaoLayout.Rodape), contexto, Nothing))

            ' Backslashes become the platform's separator, so a Windows-style path also works
            ' elsewhere. The file uses ENCODING_WINDOWS_1252, while the history copy keeps the
            ' same text as UTF-8.
            File.WriteAllText(Arquivo.Replace("\", Path.DirectorySeparatorChar), texto.ToString, ENCODING_WINDOWS_1252)

            ' Statuses change only after the file is on disk. Each id in the list gets its own
            ' connection and update.
            For Each id As Integer In ListaBoletos
                Dim db As IDBConnection = Cria_Database(minhaSESSAO)
                db.Inicia_Update("boletos")
                db.Insere_Campo("status", CInt(TipoStatus.Exportado), TiposCampos.Inteiro)
                db.Insere_Where("id", id, TiposCampos.Inteiro)
                db.Atualiza()
            Next
            ' The lote used in this file is saved plus one. For example, a file generated with
            ' lote 7 leaves the configuration at 8.
            minhaSESSAO.SalvarConfig("LoteRemessa", (lote + 1).ToString)
            ' Quantidade counts the detail lines actually built. It is lower than
            ' ListaBoletos.Count when ids were skipped.
            SalvarHistorico(New DadosHistorico With {.Arquivo = texto.ToString, .DataHora = Now, .UsuarioId = minhaSESSAO.DadosUsuario.ID,
                                                     .ValorTotal = total, .Quantidade = contexto.QuantidadeBoletos, .LocalArquivo = Arquivo})
            GeraLog(minhaSESSAO, 341, Arquivo)
            Return ""
        Catch ex As Exception
            ' The exception is recorded through GravaErro and its message is returned after the
            ' translated text. Steps completed before the failure stay as they are.
            GravaErro(minhaSESSAO, ex)
            Return minhaSESSAO.TraduzPalavra("Houve um erro ao gerar o arquivo") & ": " & ex.Message
        End Try
    End Function

    ''' <summary>Uma linha da seção (os campos em ordem e a quebra de linha); seção sem campos não gera linha.</summary>
    Private Function MontaLinha(ByVal Campos As DataTable, ByVal Contexto As ContextoArquivo, ByVal Boleto As DataRow) As String
        ' An empty section returns no text and does not advance the line counter.
        If Campos.Rows.Count = 0 Then Return ""
        ' The counter advances before the fields are formatted, so the header's SequencialLinha is
        ' 1. With 3 boletos, the detail lines are 2 to 4 and the footer is 5.
        Contexto.SequencialLinha += 1
        ' Only detail lines carry a boleto row, so only they count toward QuantidadeBoletos.
        If Boleto IsNot Nothing Then Contexto.QuantidadeBoletos += 1
        Dim linha As New StringBuilder
        For Each campo As DataRow In Campos.Rows
            ' Each layout row gives the field type (comando), its valor text and the upper-case
            ' flag. FormataCampo combines them with the value the context supplies for that field.
            Dim tipo As BoletosLayouts.TCampoLayout = CType(CInt(campo("comando")), BoletosLayouts.TCampoLayout)
            linha.Append(BoletosLayouts.FormataCampo(tipo, FinTexto(campo("valor")), Contexto.Valor(tipo, Boleto), FinBooleano(campo("textos_maiusculo"))))
        Next
        ' Every line ends in CR LF, whatever the platform.
        Return linha.ToString & vbCrLf
    End Function

    ''' <summary>Dados da empresa (cedente, empresa 1), da conta, do banco e de cada boleto para os campos do arquivo.</summary>
    Private Class ContextoArquivo
        Private ReadOnly m_sessao As Sessao
        Private ReadOnly m_conta As ContasCorrentes.stuCONTA_CORRENTE
        Private ReadOnly m_empresa As DataRow
        Private ReadOnly m_banco As DataRow
        Private ReadOnly m_lote As Integer
        Private ReadOnly m_tipoSacado As TipoSacado
        Private ReadOnly m_incluirObservacao As Boolean
        ''' <summary>
        ''' Counters advanced by MontaLinha while a file is built: one per line written and one per
        ''' detail line.
        ''' </summary>
        Public SequencialLinha As Integer
        Public QuantidadeBoletos As Integer

        Public Sub New(ByVal Sessao As Sessao, ByVal Conta As ContasCorrentes.stuCONTA_CORRENTE, ByVal Lote As Integer)
            m_sessao = Sessao
            m_conta = Conta
            m_lote = Lote
            m_tipoSacado = CType(CInt(Val(Sessao.LerConfig("BoletoTipoSacado"))), TipoSacado)
            ' Only the exact text "True" enables adding the observation as an extra instruction
            ' line.
            m_incluirObservacao = Sessao.LerConfig("BoletoIncluirObservacao").Equals("True")
            ' The cedente is always company id 1. Without that row, every cedente field is "".
            Using dt As DataTable = FinConsulta(Sessao, "select * from empresas where id = 1")
                If dt.Rows.Count > 0 Then m_empresa = dt.Rows(0)
            End Using
            ' The bank comes from the conta corrente. Without its row, the bank number and name
            ' are "".
            Using dt As DataTable = FinConsulta(Sessao, "select * from bancos where id = @id", "@id", Conta.BancoID)
                If dt.Rows.Count > 0 Then m_banco = dt.Rows(0)
            End Using
        End Sub

        Public Function DadosBoleto(ByVal BoletoID As Integer) As DataRow
            ' Returns one row per boleto: if several contas a receber point to the same boleto,
            ' only the first row is used. It returns Nothing when no linked account and person
            ' exist.
            Dim sql As String = "select b.id, b.data, b.valor, cr.id as conta_id, cr.data as data_documento, cr.observacao, cr.servico_id, " &
                "p.nome, p.cpf, p.endereco, p.bairro, p.cidade, p.n_identificador, p.n_folha, s.multa, s.juros, s.desconto " &
                "from boletos b inner join contas_receber cr on cr.boleto_id = b.id inner join pessoas p on p.id = cr.pessoa_id " &
                "left join servicos s on s.id = cr.servico_id where b.id = @id"
            Using dt As DataTable = FinConsulta(m_sessao, sql, "@id", BoletoID)
                Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
            End Using
        End Function

        Private Function Empresa(ByVal Coluna As String) As String
            Return If(m_empresa Is Nothing, "", FinTexto(m_empresa(Coluna)))
        End Function

        Private Function Boleto(ByVal Linha As DataRow, ByVal Coluna As String) As Object
            Return If(Linha Is Nothing, Nothing, Linha(Coluna))
        End Function

        Private Function Instrucao(ByVal Linha As DataRow, ByVal Indice As Integer) As String
            ' Instruction lines come from the conta corrente text, split on CR LF or LF with blank
            ' lines dropped. For example, lines A, blank, B give A and B, and with the observation
            ' C enabled the third instruction is C.
            Dim linhas As New List(Of String)(If(m_conta.Instrucoes, "").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
            If m_incluirObservacao AndAlso Linha IsNot Nothing AndAlso FinTexto(Linha("observacao")).Length > 0 Then linhas.Add(FinTexto(Linha("observacao")))
            ' An index past the available lines gives "" instead of failing.
            Return If(Indice < linhas.Count, linhas(Indice), "")
        End Function

        ''' <summary>Valores em dinheiro vão em centavos (ex.: 12,50 → 1250).</summary>
        Private Shared Function Centavos(ByVal Valor As Object) As String
            ' Math.Round sends a midpoint to the even neighbour. For example, 0.125 becomes 12.5
            ' cents and is written as 12.
            Return CLng(Math.Round(FinDouble(Valor) * 100)).ToString
        End Function

        Public Function Valor(ByVal Campo As BoletosLayouts.TCampoLayout, ByVal Linha As DataRow) As Object
            ' Fields not listed return "". Money fields return "0" on header and footer lines,
            ' where Linha is Nothing.
            Select Case Campo
                Case BoletosLayouts.TCampoLayout.Data, BoletosLayouts.TCampoLayout.DataProcessamento : Return Now
                Case BoletosLayouts.TCampoLayout.NumeroBanco : Return If(m_banco Is Nothing, "", FinTexto(m_banco("numero")))
                Case BoletosLayouts.TCampoLayout.NomeBanco : Return If(m_banco Is Nothing, "", FinTexto(m_banco("descricao")))
                Case BoletosLayouts.TCampoLayout.CarteirasCobrancaBanco : Return m_conta.Carteira
                ' The code and its check digit are joined with no separator.
                Case BoletosLayouts.TCampoLayout.CodigoCedente : Return m_conta.CodCedente & m_conta.CodCedenteDigito
                Case BoletosLayouts.TCampoLayout.NomeCedente, BoletosLayouts.TCampoLayout.FavorDe : Return Empresa("nome")
                Case BoletosLayouts.TCampoLayout.CpfCnpjCedente : Return Empresa("cnpj")
                Case BoletosLayouts.TCampoLayout.CpfCnpjCedenteNumeros : Return Somente_Numeros(Empresa("cnpj"))
                Case BoletosLayouts.TCampoLayout.LogradouroCedente : Return Empresa("endereco")
                Case BoletosLayouts.TCampoLayout.ComplementoLogradouroCedente : Return ""
                Case BoletosLayouts.TCampoLayout.BairroCedente : Return Empresa("bairro")
                Case BoletosLayouts.TCampoLayout.CidadeCedente : Return Empresa("cidade")
                Case BoletosLayouts.TCampoLayout.UfCedente : Return Empresa("uf")
                Case BoletosLayouts.TCampoLayout.CepCedente : Return Empresa("cep")
                Case BoletosLayouts.TCampoLayout.ContaCedente : Return m_conta.NumeroContaCorrente & m_conta.ContaCorrenteDigito
                ' Agency, agency digit, account and account digit are joined in that order with no
                ' separator.
                Case BoletosLayouts.TCampoLayout.ContaCobrada : Return m_conta.Agencia & m_conta.AgenciaDigito & m_conta.NumeroContaCorrente & m_conta.ContaCorrenteDigito
                Case BoletosLayouts.TCampoLayout.NumeroAcesso : Return Boleto(Linha, "n_identificador")
                ' Uses n_folha when BoletoTipoSacado selects NumeroProvisorio, and n_identificador
                ' otherwise.
                Case BoletosLayouts.TCampoLayout.CodigoSacado : Return Boleto(Linha, If(m_tipoSacado = TipoSacado.NumeroProvisorio, "n_folha", "n_identificador"))
                Case BoletosLayouts.TCampoLayout.NomeSacado : Return Boleto(Linha, "nome")
                Case BoletosLayouts.TCampoLayout.CpfCnpjSacado : Return Boleto(Linha, "cpf")
                Case BoletosLayouts.TCampoLayout.LogradouroSacado : Return Boleto(Linha, "endereco")
                Case BoletosLayouts.TCampoLayout.BairroSacado : Return Boleto(Linha, "bairro")
                Case BoletosLayouts.TCampoLayout.CidadeSacado : Return Boleto(Linha, "cidade")
                Case BoletosLayouts.TCampoLayout.DataVencimento, BoletosLayouts.TCampoLayout.DataLimitePagamento : Return Boleto(Linha, "data")
                Case BoletosLayouts.TCampoLayout.DataDocumento : Return Boleto(Linha, "data_documento")
                Case BoletosLayouts.TCampoLayout.NumeroDocumento : Return Boleto(Linha, "conta_id")
                Case BoletosLayouts.TCampoLayout.NossoNumero : Return Boleto(Linha, "id")
                Case BoletosLayouts.TCampoLayout.ValorDocumento : Return If(Linha Is Nothing, "0", Centavos(Linha("valor")))
                Case BoletosLayouts.TCampoLayout.ValorDesconto : Return If(Linha Is Nothing, "0", Centavos(Linha("desconto")))
                ' Multa is a percentage of the value. For example, a value of 200 with multa 2
                ' gives 4.00, written as 400.
                Case BoletosLayouts.TCampoLayout.ValorMoraMultas : Return If(Linha Is Nothing, "0", Centavos(FinDouble(Linha("valor")) * FinDouble(Linha("multa")) / 100))
                Case BoletosLayouts.TCampoLayout.CodigoDescontoAbatimento : Return If(Linha IsNot Nothing AndAlso FinDouble(Linha("desconto")) > 0, "1", "0")
                ' Every line of one file carries the same lote. Imprimir builds its context with
                ' lote 0.
                Case BoletosLayouts.TCampoLayout.SequencialArquivo : Return m_lote.ToString
                Case BoletosLayouts.TCampoLayout.SequencialLinha : Return SequencialLinha.ToString
                Case BoletosLayouts.TCampoLayout.InstrucoesLinha1 : Return Instrucao(Linha, 0)
                Case BoletosLayouts.TCampoLayout.InstrucoesLinha2 : Return Instrucao(Linha, 1)
                Case BoletosLayouts.TCampoLayout.InstrucoesLinha3 : Return Instrucao(Linha, 2)
                Case BoletosLayouts.TCampoLayout.EspecieMoeda : Return m_sessao.LerConfig(CONFIG_Moeda_Simbolo)
                Case BoletosLayouts.TCampoLayout.EspecieDocumento : Return "DM"
                Case Else : Return ""
            End Select
        End Function
    End Class

#End Region

#Region "Impressão"

    ''' <summary>
    ''' Imprime os boletos na impressora padrão, um por página, tantas vias quanto a configuração
    ''' BoletoQuantidadeVias. "" quando imprimiu; senão o motivo.
    ''' </summary>
    Public Function Imprimir(ByVal ListaBoletos As List(Of Integer), ByVal ContaCorrenteID As Integer) As String
        ' This resets the shared cancel flag, so a CancelarGeracao call made before this point has
        ' no effect.
        m_cancelar = False
        Try
            Dim conta As New ContasCorrentes.stuCONTA_CORRENTE
            If Not New ContasCorrentes(minhaSESSAO).LocalizarContaCorrente(ContaCorrenteID, conta) Then Return minhaSESSAO.TraduzPalavra("Conta corrente não encontrada")
            If PrinterSettings.InstalledPrinters.Count = 0 Then Return minhaSESSAO.TraduzPalavra("Nenhuma impressora instalada")

            Dim contexto As New ContextoArquivo(minhaSESSAO, conta, 0)
            Dim paginas As New List(Of String)
            ' A missing or non-numeric configuration gives Val 0, which is raised to 1. With 3,
            ' each boleto fills three consecutive pages.
            Dim vias As Integer = Math.Max(1, CInt(Val(minhaSESSAO.LerConfig("BoletoQuantidadeVias"))))
            For i As Integer = 0 To ListaBoletos.Count - 1
                If m_cancelar Then Return minhaSESSAO.TraduzPalavra("Processo cancelado")
                RaiseEvent Progresso(ListaBoletos.Count, i + 1)
                Dim boleto As DataRow = contexto.DadosBoleto(ListaBoletos(i))
                If boleto Is Nothing Then Continue For
                Dim texto As String = TextoImpressao(contexto, boleto)
                For v As Integer = 1 To vias
                    paginas.Add(texto)
                Next
            Next

            ' The page index lives outside the handler, so each PrintPage event draws the next
            ' page and stops when the list runs out.
            Dim pagina As Integer = 0
            Using documento As New PrintDocument
                AddHandler documento.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                                    Using fonte As New Font(FontFamily.GenericMonospace, 10)
                                                        e.Graphics.DrawString(paginas(pagina), fonte, Brushes.Black, e.MarginBounds.Location)
                                                    End Using
                                                    pagina += 1
                                                    e.HasMorePages = pagina < paginas.Count
                                                End Sub
                ' Print is called only when there is at least one page, because the handler reads
                ' paginas(pagina) on its first call. With no pages the method still returns "".
                If paginas.Count > 0 Then documento.Print()
            End Using
            Return ""
        Catch ex As Exception
            GravaErro(minhaSESSAO, ex)
            Return minhaSESSAO.TraduzPalavra("Houve um erro ao imprimir os boletos") & ": " & ex.Message
        End Try
    End Function

    Private Function TextoImpressao(ByVal Contexto As ContextoArquivo, ByVal Boleto As DataRow) As String
        Dim t As New StringBuilder
        ' The bank and cedente lines come from ContextoArquivo.Valor, so they show the same values
        ' as the remessa file.
        t.AppendLine(Contexto.Valor(BoletosLayouts.TCampoLayout.NomeBanco, Boleto).ToString & " - " & Contexto.Valor(BoletosLayouts.TCampoLayout.NumeroBanco, Boleto).ToString)
        t.AppendLine(minhaSESSAO.TraduzPalavra("Cedente") & ": " & Contexto.Valor(BoletosLayouts.TCampoLayout.NomeCedente, Boleto).ToString & "  " & Contexto.Valor(BoletosLayouts.TCampoLayout.CpfCnpjCedente, Boleto).ToString)
        t.AppendLine(minhaSESSAO.TraduzPalavra("Agência/Código Cedente") & ": " & Contexto.Valor(BoletosLayouts.TCampoLayout.ContaCobrada, Boleto).ToString & " / " & Contexto.Valor(BoletosLayouts.TCampoLayout.CodigoCedente, Boleto).ToString)
        t.AppendLine(minhaSESSAO.TraduzPalavra("Nosso Número") & ": " & Boleto("id").ToString & "   " & minhaSESSAO.TraduzPalavra("Número do Documento") & ": " & Boleto("conta_id").ToString)
        t.AppendLine(minhaSESSAO.TraduzPalavra("Vencimento") & ": " & CDate(Boleto("data")).ToString("dd/MM/yyyy") & "   " & minhaSESSAO.TraduzPalavra("Valor") & ": " & FinDouble(Boleto("valor")).ToString("0.00"))
        t.AppendLine(minhaSESSAO.TraduzPalavra("Sacado") & ": " & FinTexto(Boleto("nome")) & "  " & FinTexto(Boleto("cpf")))
        t.AppendLine(FinTexto(Boleto("endereco")) & " - " & FinTexto(Boleto("bairro")) & " - " & FinTexto(Boleto("cidade")))
        For i As Integer = 0 To 2
            ' The three instruction lines are read by adding 0, 1 and 2 to the InstrucoesLinha1
            ' value.
            t.AppendLine(Contexto.Valor(BoletosLayouts.TCampoLayout.InstrucoesLinha1 + i, Boleto).ToString)
        Next
        Return t.ToString
    End Function

#End Region

#Region "Histórico"

    Public Sub SalvarHistorico(ByVal Dados As DadosHistorico)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("boletos_historico")
        ' The text is stored as UTF-8 bytes, the encoding RetornarBackupArquivo decodes with.
        ' Nothing is stored as an empty byte array.
        db.Insere_Campo("arquivo", Encoding.UTF8.GetBytes(If(Dados.Arquivo, "")), TiposCampos.Blob)
        db.Insere_Campo("data_hora", Dados.DataHora, TiposCampos.DataHora)
        db.Insere_Campo("usuario_id", FinIdOuNulo(Dados.UsuarioId), TiposCampos.Inteiro)
        db.Insere_Campo("valor_total", Dados.ValorTotal, TiposCampos.Monetario)
        db.Insere_Campo("quantidade", Dados.Quantidade, TiposCampos.Inteiro)
        db.Insere_Campo("local_arquivo", Dados.LocalArquivo, TiposCampos.Texto)
        db.Atualiza()
    End Sub

    ''' <summary>Arquivos gerados: colunas id, data_hora, usuario, valor_total, quantidade, local_arquivo.</summary>
    Public Function RetornarHistorico() As DataTable
        ' The left join keeps entries whose user no longer exists, with usuario NULL. Rows are
        ' ordered newest first.
        Return Cria_Database(minhaSESSAO).RetornaTabela("select h.id, h.data_hora, u.nome as usuario, h.valor_total, h.quantidade, h.local_arquivo " &
                                                        "from boletos_historico h left join usuarios u on u.id = h.usuario_id order by h.data_hora desc")
    End Function

    ''' <summary>Conteúdo do arquivo gerado; "" quando não existe.</summary>
    Public Function RetornarBackupArquivo(ByVal HistoricoID As Integer) As String
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select arquivo from boletos_historico where id = @id", "@id", HistoricoID)
            ' A missing row and a NULL blob both give "".
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)("arquivo")) Then Return ""
            Return Encoding.UTF8.GetString(CType(dt.Rows(0)("arquivo"), Byte()))
        End Using
    End Function

#End Region

End Class
