' Builds report data (a stuRELATORIO holding a DataTable, a subtitle and a logo) for a daily
' cash-flow chart, cheques received, parking stays with tickets, manual releases and tickets per
' vehicle type. Most functions assemble SQL text in a StringBuilder, adding one condition per
' supplied filter while a parallel subtitle builder gets the translated label and readable value
' for the same filter. The text is run through Consultas.RetornaTabela, and the table is then
' reshaped in memory. All functions use minhaSESSAO for queries and translations, and most take
' the logo of company 1.
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Turns the simple cash-flow table into a chart series with one balance per day. The entry and
    ''' exit columns are dropped. For each day in the range that has no row of its own, a row
    ''' carrying the balance of the latest earlier row is inserted right after that row. The scan
    ''' relies on rows being sorted by data ascending, since it stops at the first later date.
    ''' </summary>
    Public Function DtRelFluxoCaixaGrafico(ByVal TipoPeriodo As Integer, _
                                           ByVal DataIni As Date, _
                                           ByVal DataFim As Date, _
                                           ByVal ContaCorrenteID As Integer, _
                                           ByVal TipoMovimentacao As Integer, _
                                           ByVal UsarBomPara As Boolean, _
                                           ByVal UltimoSaldo As Nullable(Of Double)) As stuRELATORIO

        Dim Relatorio As stuRELATORIO = DtRelFluxoCaixaSimples(TipoPeriodo, DataIni, DataFim, ContaCorrenteID, TipoMovimentacao, UltimoSaldo, UsarBomPara)
        Relatorio.DataTable.Columns.Remove("entrada")
        Relatorio.DataTable.Columns.Remove("saida")

        Dim Index, UltimoIndex As Integer
        Dim UltimoValor As Double
        ' x runs from 0 to the day difference minus one, so DataFim itself never gets a filler
        ' row. Rows inserted for one day are seen by the scan for the following days.
        For x As Integer = 0 To DataFim.Subtract(DataIni).Days - 1
            UltimoIndex = -1
            UltimoValor = 0
            For y As Integer = 0 To Relatorio.DataTable.Rows.Count - 1
                ' A row dated exactly on this day means nothing is inserted. The comparison uses
                ' the full Date value.
                If CDate(Relatorio.DataTable.Rows(y).Item("data")) = DataIni.AddDays(x) Then
                    UltimoIndex = -1
                    Exit For
                ElseIf CDate(Relatorio.DataTable.Rows(y).Item("data")) > DataIni.AddDays(x) Then
                    Exit For
                Else
                    UltimoIndex = y
                    UltimoValor = CDbl(Relatorio.DataTable.Rows(y).Item("saldo"))
                End If
            Next

            ' Example: rows dated the 1st (saldo 100) and the 3rd (saldo 50), with DataIni the 1st
            ' and DataFim the 5th. Days 1 and 3 match. Day 2 gets a row with 100 at index 1, and
            ' day 4 gets a row with 50 after the 3rd. The 5th lies outside the loop.
            If UltimoIndex <> -1 Then
                'Adiciona linha
                Dim dr As DataRow = Relatorio.DataTable.NewRow

                ' Only data and saldo are set; every other column of the inserted row stays null.
                dr("data") = DataIni.AddDays(x)
                dr("saldo") = UltimoValor

                Relatorio.DataTable.Rows.InsertAt(dr, UltimoIndex + 1)
            End If
        Next

        Return Relatorio
    End Function


    ''' <summary>
    ''' Lists cheques together with the receivable each one paid, its person and its due date. When
    ''' VencimentoOuPagamento is 0, the date range filters by the receivable's due date; any other
    ''' value filters by the payment date.
    ''' </summary>
    Public Function DtRelCheques(ByVal VencimentoOuPagamento As Byte, ByVal DataIniVencOuPag As Date, ByVal DataFimVencOuPag As Date, ByVal PessoaID As Integer, ByVal BancoID As Integer, ByVal NCheque As String, ByVal BomParaIni As Date, ByVal BomParaFim As Date) As stuRELATORIO
        Dim Relatorio As New stuRELATORIO

        Dim SQL As New System.Text.StringBuilder
        Dim Filtro As New System.Text.StringBuilder
        Dim Subtitulo As New System.Text.StringBuilder
        Dim Consultas As New Galnelia.Comum.Consultas(minhaSESSAO)

        Dim Empresas As New Empresas(minhaSESSAO, False, False)

        With SQL
            .Append("SELECT ch.n_cheque, ch.titular, ban.descricao as banco, ch.agencia, ch.n_conta_corrente, ch.valor, ch.praca, ")
            .Append("ch.bom_para, ch.motivo_devolucao, crp.id as id_conta, p.nome as pessoa_conta, cr.vencimento as vencimento_conta, ")
            .Append("cr.valor as valor_conta ")
            .Append("FROM cheques ch ")

            .Append("INNER JOIN bancos ban ON ban.id = ch.banco_id ")
            ' Inner joins mean only cheques linked to a receivable payment appear, with one row
            ' per payment that uses the cheque.
            .Append("INNER JOIN contas_receber_pagtos crp ON crp.cheque_id = ch.id ")
            .Append("INNER JOIN contas_receber cr ON cr.id = crp.conta_receber_id ")
            .Append("INNER JOIN pessoas p ON p.id = cr.pessoa_id ")

            ' A Date equal to Nothing is Date.MinValue, so the range filter applies only when both
            ' ends were given; the bom_para range works the same way.
            If DataIniVencOuPag <> Nothing AndAlso DataFimVencOuPag <> Nothing Then
                ' Every condition starts with " AND ", so the five-character prefix of the first
                ' one can be cut off when the WHERE clause is built.
                Filtro.Append(" AND ")
                If VencimentoOuPagamento = 0 Then
                    Filtro.Append(" cr.vencimento ")
                    Subtitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento entre"))
                Else
                    Filtro.Append(" crp.pagto_data ")
                    Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pagamento entre"))
                End If

                Filtro.Append(" BETWEEN ")
                Filtro.Append(Consultas.DataSQL(DataIniVencOuPag))
                Filtro.Append(" AND ")
                Filtro.Append(Consultas.DataSQL(DataFimVencOuPag))

                Subtitulo.Append(": ")
                Subtitulo.Append(DataIniVencOuPag.ToShortDateString)
                Subtitulo.Append(" ")
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("e"))
                Subtitulo.Append(" ")
                Subtitulo.Append(DataFimVencOuPag.ToShortDateString)
                Subtitulo.Append(". ")
            End If

            ' PessoaID and BancoID filter only when positive; zero or negative means all.
            If PessoaID > 0 Then
                Dim Pessoas As New Pessoas(minhaSESSAO)

                Filtro.Append(" AND p.id = ")
                Filtro.Append(PessoaID)
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
                Subtitulo.Append(": ")
                Subtitulo.Append(Pessoas.RetornaNome(PessoaID))
                Subtitulo.Append(". ")
            End If

            If BancoID > 0 Then

                Dim Bancos As New Galnelia.Comum.Bancos(minhaSESSAO)
                Filtro.Append(" AND ban.id = ")
                Filtro.Append(BancoID)
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Banco"))
                Subtitulo.Append(": ")
                Subtitulo.Append(Bancos.RetornaDescricao(BancoID))
                Subtitulo.Append(". ")
            End If

            If Not String.IsNullOrEmpty(NCheque) Then
                Filtro.Append(" AND ch.n_cheque = '")
                ' Apostrophes are doubled so the number stays inside its SQL string literal.
                Filtro.Append(NCheque.Replace("'", "''"))
                Filtro.Append("'")

                Subtitulo.Append(minhaSESSAO.TraduzPalavra("N° cheque"))
                Subtitulo.Append(": ")
                Subtitulo.Append(NCheque)
                Subtitulo.Append(". ")
            End If

            If BomParaIni <> Nothing AndAlso BomParaFim <> Nothing Then
                Filtro.Append(" AND ch.bom_para BETWEEN ")
                Filtro.Append(Consultas.DataSQL(BomParaIni))
                Filtro.Append(" AND ")
                Filtro.Append(Consultas.DataSQL(BomParaFim))

                Subtitulo.Append(minhaSESSAO.TraduzPalavra("Bom para entre"))
                Subtitulo.Append(": ")
                Subtitulo.Append(BomParaIni.ToShortDateString)
                Subtitulo.Append(" ")
                Subtitulo.Append(minhaSESSAO.TraduzPalavra("e"))
                Subtitulo.Append(" ")
                Subtitulo.Append(BomParaFim.ToShortDateString)
                Subtitulo.Append(".")
            End If

            ' Substring(5) drops the leading " AND " of the first condition. At least one filter
            ' must be set, because on an empty Filtro the call throws ArgumentOutOfRangeException.
            .Append(" WHERE " & Filtro.ToString.Substring(5))
        End With

        Relatorio.DataTable = Consultas.RetornaTabela(SQL.ToString)
        Relatorio.Logo = Empresas.RetornaLogo(1)
        Relatorio.Subtitulo = Subtitulo.ToString
        Return Relatorio
    End Function

    ''' <summary>
    ''' Builds the stays report. Entry and exit access events are paired into one row per stay with
    ''' its duration, and ticket rows are appended. An optional minimum-duration filter is then
    ''' applied, and times are rendered as text.
    ''' </summary>
    Public Function DtRelPermanencias(ByVal dados As stuPERMANENCIAS) As stuRELATORIO

        Dim consultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim SQL As New System.Text.StringBuilder
        Dim subtitulo As New System.Text.StringBuilder

        With subtitulo
            .Append(minhaSESSAO.TraduzPalavra("Acessos entre"))
            .Append(" ")
            .Append(dados.dataInicial.ToString("dd/MM/yyyy"))
            .Append(" ")
            .Append(minhaSESSAO.TraduzPalavra("e").ToLower)
            .Append(" ")
            .Append(dados.dataFinal.ToString("dd/MM/yyyy"))
        End With

        ' Associa entradas e saidas numa só linha
        With SQL
            .Append("SELECT er.id, er.data, er.n_identificador, p.nome as pessoa_nome, ")
            ' The literal codes 2 and 3 put each event's hora into either entrada or saida,
            ' leaving the other column null.
            .Append("(CASE er.tipo WHEN 2 THEN er.hora END) entrada, ")
            .Append("(CASE er.tipo WHEN 3 THEN er.hora END) saida, ")
            .Append("er.tipo ")
            .Append("FROM eventos_registros er ")
            ' Left joins keep events with no person. However, any classification, company or
            ' person filter below excludes those events, since it tests columns of p.
            .Append("LEFT JOIN pessoas p ON er.pessoa_id = p.id ")
            .Append("LEFT JOIN classificacoes classif ON classif.id = p.id ")
            .Append("LEFT JOIN empresas emp ON emp.id = p.empresa_id ")
            .Append("WHERE (er.tipo = ").Append(Eventos.Registros.Tipo.Entrada)
            .Append(" OR er.tipo = ").Append(Eventos.Registros.Tipo.Saida).Append(")")

            ' A default value (Nothing) in classificacaoId, empresaId or pessoaId means no filter
            ' on that field.
            If dados.classificacaoId <> Nothing Then
                .Append(" AND p.classificacao_id = ").Append(dados.classificacaoId)

                subtitulo.Append(". ")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Classificação"))
                subtitulo.Append(": ")
                subtitulo.Append(New Classificacoes(minhaSESSAO).RetornaDescricao(dados.classificacaoId))
            End If

            If dados.empresaId <> Nothing Then
                .Append(" AND p.empresa_id = ").Append(dados.empresaId)

                subtitulo.Append(". ")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Empresa"))
                subtitulo.Append(": ")
                subtitulo.Append(New Empresas(minhaSESSAO, False, False).RetornaNome(dados.empresaId))
            End If

            If dados.pessoaId <> Nothing Then
                .Append(" AND p.id = ").Append(dados.pessoaId)

                subtitulo.Append(". ")
                subtitulo.Append(minhaSESSAO.TraduzPalavra("Nome"))
                subtitulo.Append(": ")
                subtitulo.Append(New Pessoas(minhaSESSAO).RetornaNome(dados.pessoaId))
            End If

            .Append(" AND er.data BETWEEN ").Append(consultas.DataSQL(dados.dataInicial))
            .Append(" AND ").Append(consultas.DataSQL(dados.dataFinal))
            ' Ordering by date and then hour puts events in time order, which the pairing loop
            ' uses when it takes the last matching entry of a selection.
            .Append(" ORDER BY data, hora")
        End With

        Dim dtPermanencias As DataTable = consultas.RetornaTabela(SQL.ToString)

        dtPermanencias.Columns.Add("permanencia", GetType(String))
        dtPermanencias.Columns.Add("pagto_c", GetType(String))
        ' Ticket rows added later have no event id, so id must accept null. saida is written into
        ' entry rows, so it is made writable.
        dtPermanencias.Columns("id").AllowDBNull = True
        dtPermanencias.Columns("saida").ReadOnly = False

        Dim drEquip As DataRow
        Dim linha As DataRow
        Dim selEntrada As DataRow()
        Dim selSaidasApos As DataRow()
        Dim dataEntrada As Date
        Dim dataSaida As Date
        Dim horaEntrada As Integer
        Dim horaSaida As Integer
        Dim diferenca As TimeSpan

        ' Walking backwards lets RemoveAt(i) delete the current exit row without shifting rows
        ' that have not been visited yet.
        For i As Integer = (dtPermanencias.Rows.Count - 1) To 0 Step -1
            linha = dtPermanencias.Rows(i)

            If linha.Item("tipo").ToString = Eventos.Registros.Tipo.Saida Then
                ' Procura a ultima entrada contendo id menor que da linha atual
                selEntrada = dtPermanencias.Select("id < " & CLng(linha.Item("id")) & " AND n_identificador = '" & linha.Item("n_identificador").ToString & "' AND tipo = " & Eventos.Registros.Tipo.Entrada)

                ' Candidates are earlier events (lower id) with the same identifier, and the last
                ' one selected is taken as the latest. With no candidate, the exit stays as a row
                ' of its own with a null entrada.
                If selEntrada.Length <> 0 Then
                    ' Verifica se existe um evento saida apos a entrada com id maior que da saida encontrada,
                    ' caso sim esta saida encontrada não é valida e a entrada não esta associada a nenhuma saida
                    selSaidasApos = dtPermanencias.Select("id > " & CLng(selEntrada(selEntrada.Length - 1).Item("id")) & " AND id <= " & CLng(linha.Item("id")) & " AND n_identificador = '" & linha.Item("n_identificador").ToString & "' AND tipo = " & Eventos.Registros.Tipo.Saida)

                    ' The range "after the entry, up to and including this exit" always contains
                    ' this exit. The pair is made only when the first exit selected is this one,
                    ' meaning no other exit lies between them. Otherwise this exit is left
                    ' unpaired.
                    If selSaidasApos.Length = 0 OrElse CLng(selSaidasApos(0).Item("id")) = CLng(linha.Item("id")) Then
                        drEquip = selEntrada(selEntrada.Length - 1)
                        dataSaida = linha.Item("data").ToString
                        dataEntrada = drEquip.Item("data").ToString
                        horaEntrada = CInt(drEquip.Item("entrada"))

                        ' For a stay that crosses midnight, the entry time is shifted back by one
                        ' day of seconds per elapsed day. Taking Segundos("24:00") as 86400: entry
                        ' at 22:00 (79200) on day 1 and exit at 02:00 (7200) on day 2 give
                        ' horaEntrada -7200 and a permanence of 14400.
                        If dataEntrada < dataSaida Then
                            diferenca = dataSaida.Subtract(dataEntrada)

                            If diferenca.Days < 21 Then
                                horaEntrada = horaEntrada - Comum.modPUBLICO.Segundos("24:00") * diferenca.Days
                            Else
                                ' From 21 days on, the entry counts as 0, so the permanence is
                                ' just the exit's hora.
                                horaEntrada = 0
                            End If

                        End If

                        horaSaida = CInt(linha.Item("saida"))

                        ' The entry row receives the duration and the exit time, and the exit row
                        ' is deleted, leaving one row per stay.
                        drEquip.Item("permanencia") = horaSaida - horaEntrada
                        drEquip.Item("saida") = horaSaida
                        dtPermanencias.Rows.RemoveAt(i)
                    End If
                End If
            End If
        Next

        dtPermanencias.Columns.Remove("tipo")

        ' tickets
        With SQL
            .Clear()
            .Append("SELECT t.n_identificador, p.nome, ")
            .Append("t.entrada_data_hora, t.saida_data_hora, t.pagto_valor ")
            .Append("FROM tickets t ")
            .Append("LEFT JOIN pessoas p ON t.pessoa_id = p.id ")
            .Append("WHERE t.entrada_data_hora BETWEEN ").Append(consultas.DataSQL(dados.dataInicial))
            ' Appending 23:59:59 to the final date makes the range include tickets entered at any
            ' time on that day.
            .Append(" AND ").Append(consultas.DataSQL(CDate(dados.dataFinal & " 23:59:59")))
            .Append(" ORDER BY t.entrada_data_hora")
        End With

        Dim dtTickets As DataTable = consultas.RetornaTabela(SQL.ToString)

        For Each drTicket As DataRow In dtTickets.Rows
            Dim pagtoValor As String = String.Empty

            If drTicket.Item("saida_data_hora") IsNot DBNull.Value Then
                Dim entradaData As String = CDate(drTicket.Item("entrada_data_hora")).ToString("dd/MM/yyyy HH:mm:ss")
                ' Both ends pass through whole-second text before subtracting, so fractional
                ' seconds do not reach the duration. diferenca is read only for tickets with an
                ' exit.
                diferenca = CDate(CDate(drTicket.Item("saida_data_hora")).ToString("dd/MM/yyyy HH:mm:ss")).Subtract(CDate(entradaData))
            End If

            If drTicket.Item("pagto_valor") IsNot DBNull.Value Then
                ' The payment is kept as text with two decimals and is left empty when unpaid.
                pagtoValor = CDec(drTicket.Item("pagto_valor")).ToString("0.00")
            End If

            Dim novaLinha As DataRow = dtPermanencias.NewRow

            novaLinha.Item("data") = CDate(drTicket.Item("entrada_data_hora")).ToShortDateString
            novaLinha.Item("n_identificador") = drTicket.Item("n_identificador").ToString
            novaLinha.Item("pessoa_nome") = drTicket.Item("nome").ToString
            ' Ticket times are converted with Segundos into the same integer form held by event
            ' rows, so the formatting loop below treats both kinds of row alike.
            novaLinha.Item("entrada") = Comum.modPUBLICO.Segundos(CDate(drTicket.Item("entrada_data_hora")).ToString("HH:mm:ss"))

            If drTicket.Item("saida_data_hora") IsNot DBNull.Value Then
                novaLinha.Item("saida") = Comum.modPUBLICO.Segundos(CDate(drTicket.Item("saida_data_hora")).ToString("HH:mm:ss"))
                ' A ticket's permanence is its total elapsed seconds, so stays over many days are
                ' counted in full, unlike paired events beyond 20 days.
                novaLinha.Item("permanencia") = diferenca.TotalSeconds
            End If

            novaLinha.Item("pagto_c") = pagtoValor

            dtPermanencias.Rows.Add(novaLinha)
        Next

        dtPermanencias.Columns.Add("entrada_c", GetType(String))
        dtPermanencias.Columns.Add("saida_c", GetType(String))

        ' Adicione filtro de tempo ao subtitulo
        If dados.tempoPermanencia <> -1 Then
            subtitulo.Append(". ")
            subtitulo.Append(minhaSESSAO.TraduzPalavra("Tempo de permanência superior a"))
            subtitulo.Append(" ")
            subtitulo.Append(dados.tempoPermanencia)
            subtitulo.Append(" ")
            subtitulo.Append(minhaSESSAO.TraduzPalavra("minuto(s)").ToLower)
        End If

        ' The loop runs backwards again so rows can be removed in place; -1 in tempoPermanencia
        ' disables the minimum. When the minimum is active, rows with no permanence are dropped,
        ' such as unpaired events or tickets without an exit. Surviving rows have their seconds
        ' replaced by HoraSegundos text.
        For i As Integer = (dtPermanencias.Rows.Count - 1) To 0 Step -1
            With dtPermanencias
                If dados.tempoPermanencia <> -1 Then
                    ' The duration in seconds becomes minutes through the HoraSegundos text and
                    ' Minutos, and rows strictly below the threshold are removed.
                    If .Rows(i).Item("permanencia") Is DBNull.Value OrElse Comum.modPUBLICO.Minutos(Comum.modPUBLICO.HoraSegundos(CInt(.Rows(i).Item("permanencia")))) < dados.tempoPermanencia Then
                        .Rows.RemoveAt(i)
                        Continue For
                    End If
                End If

                If .Rows(i).Item("permanencia") IsNot DBNull.Value Then
                    .Rows(i).Item("permanencia") = Comum.modPUBLICO.HoraSegundos(CInt(.Rows(i).Item("permanencia")))
                End If

                If .Rows(i).Item("entrada") IsNot DBNull.Value Then
                    .Rows(i).Item("entrada_c") = Comum.modPUBLICO.HoraSegundos(CInt(.Rows(i).Item("entrada")))
                End If

                If .Rows(i).Item("saida") IsNot DBNull.Value Then
                    .Rows(i).Item("saida_c") = Comum.modPUBLICO.HoraSegundos(CInt(.Rows(i).Item("saida")))
                End If
            End With
        Next

        ' The integer time columns go once their text copies in entrada_c and saida_c are filled.
        dtPermanencias.Columns.Remove("entrada")
        dtPermanencias.Columns.Remove("saida")

        Dim Empresas As New Empresas(minhaSESSAO, False, False)
        Dim stRelData As New stuRELATORIO

        stRelData.DataTable = dtPermanencias
        stRelData.Subtitulo = subtitulo.ToString

        ' The logo follows the company filter when one is given, and falls back to company 1
        ' otherwise.
        stRelData.Logo = Empresas.RetornaLogo(If(dados.empresaId <> 0, dados.empresaId, 1))

        Return stRelData
    End Function

    ''' <summary>
    ''' Lists manual releases in a date range for the chosen equipment, with optional hour, user,
    ''' person and release-type filters.
    ''' </summary>
    Public Function DtRelLiberacoesManuais(ByVal dadosRelatorio As DadosRelLiberacoesManuais) As stuRELATORIO


        Dim consultas As New Galnelia.Comum.Consultas(minhaSESSAO)
        Dim usuarios As New Galnelia.Comum.Usuarios(minhaSESSAO)
        Dim pessoas As New Pessoas(minhaSESSAO)

        Dim relatorio As New stuRELATORIO
        Dim Sql, subTitulo As New System.Text.StringBuilder
        Dim dadosTabela As DataTable

        Sql.Append("SELECT lm.id, data, hora, eq.descricao equipamento, ")
        Sql.Append("p.nome pessoa, ")
        ' Release-type codes are turned into fixed labels inside the query, so a code not listed
        ' yields null.
        Sql.Append("CASE tipo_liberacao ")
        Sql.Append("WHEN ").Append(LiberacoesManuais.TipoLiberacao.Unica).Append(" THEN 'Única' ")
        Sql.Append("WHEN ").Append(LiberacoesManuais.TipoLiberacao.Continua).Append(" THEN 'Continua' ")
        Sql.Append("WHEN ").Append(LiberacoesManuais.TipoLiberacao.Cancelamento).Append(" THEN 'Cancelamento' END tipo_liberacao, ")
        Sql.Append("us.nome usuario ")
        Sql.Append("FROM liberacoes_manuais lm ")
        Sql.Append("INNER JOIN equipamentos eq ON eq.id = lm.equipamento_id ")
        Sql.Append("INNER JOIN usuarios us ON us.id = lm.usuario_id ")
        Sql.Append("LEFT JOIN pessoas p ON p.id = lm.pessoa_id ")
        Sql.Append("WHERE data BETWEEN ").Append(consultas.DataSQL(dadosRelatorio.DataInicial))
        Sql.Append(" AND ").Append(consultas.DataSQL(dadosRelatorio.DataFinal))
        Sql.Append(" AND equipamento_id IN (")

        For Each idEquipamento As Integer In dadosRelatorio.ListaEquipamentosId
            Sql.Append(idEquipamento)
            Sql.Append(",")
        Next

        ' Each id is followed by a comma, and then the last comma in the whole statement is
        ' removed. The list must therefore hold at least one id; with an empty list, the removed
        ' comma would be one in the select list.
        Sql.Replace(",", "", Sql.ToString.LastIndexOf(","), 1)
        Sql.Append(")")

        subTitulo.Append(minhaSESSAO.TraduzPalavra("Período"))
        subTitulo.Append(": ")
        subTitulo.Append(dadosRelatorio.DataInicial.ToString("dd/MM/yyyy"))
        subTitulo.Append(" ")
        subTitulo.Append(minhaSESSAO.TraduzPalavra("até").ToLower())
        subTitulo.Append(" ")
        subTitulo.Append(dadosRelatorio.DataFinal.ToString("dd/MM/yyyy"))

        ' Date.MaxValue in HoraInicial means no time filter. Otherwise hora is compared with the
        ' Segundos form of both times of day, and HoraFinal is used without a check of its own.
        If dadosRelatorio.HoraInicial <> Date.MaxValue Then
            Sql.Append(" AND hora BETWEEN ").Append(Comum.modPUBLICO.Segundos(dadosRelatorio.HoraInicial.TimeOfDay.ToString)).Append(" AND ").Append(Comum.modPUBLICO.Segundos(dadosRelatorio.HoraFinal.TimeOfDay.ToString))
            subTitulo.Append(". ")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Horário"))
            subTitulo.Append(": ")
            subTitulo.Append(dadosRelatorio.HoraInicial.TimeOfDay)
            subTitulo.Append(" ")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("até").ToLower())
            subTitulo.Append(" ")
            subTitulo.Append(dadosRelatorio.HoraFinal.TimeOfDay)
        End If

        ' UsuarioId and TipoLiberacao use -1 for no filter, while PessoaId filters only when
        ' positive.
        If dadosRelatorio.UsuarioId <> -1 Then
            Sql.Append(" AND us.id = ").Append(dadosRelatorio.UsuarioId)
            subTitulo.Append(". ")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Usuário"))
            subTitulo.Append(": ")
            subTitulo.Append(usuarios.RetornaNome(dadosRelatorio.UsuarioId))
        End If

        If dadosRelatorio.PessoaId > 0 Then
            Sql.Append(" AND p.id = ").Append(dadosRelatorio.PessoaId)
            subTitulo.Append(". ")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa"))
            subTitulo.Append(": ")
            subTitulo.Append(pessoas.RetornaNome(dadosRelatorio.PessoaId))
        End If

        If dadosRelatorio.TipoLiberacao <> -1 Then
            Sql.Append(" AND tipo_liberacao = ").Append(dadosRelatorio.TipoLiberacao)
            subTitulo.Append(". ")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Liberação"))
            subTitulo.Append(": ")
            subTitulo.Append(Comum.modPUBLICO.RetornaDescricaoValorEnum(CType(dadosRelatorio.TipoLiberacao, LiberacoesManuais.TipoLiberacao)))
        End If

        Sql.Append(" ORDER BY data")

        dadosTabela = consultas.RetornaTabela(Sql.ToString)

        dadosTabela.Columns.Add("hora_formatada", GetType(String))
        dadosTabela.Columns("hora_formatada").AllowDBNull = True

        For Each dr As DataRow In dadosTabela.Rows
            ' hora is shown through HoraSegundos, and the raw column is dropped right after.
            dr.Item("hora_formatada") = Comum.modPUBLICO.HoraSegundos(CInt(dr.Item("hora")))
        Next

        dadosTabela.Columns.Remove("hora")

        relatorio.DataTable = dadosTabela
        relatorio.Subtitulo = subTitulo.ToString

        Dim empresa As New Empresas(minhaSESSAO, False, False)

        relatorio.Logo = empresa.RetornaLogo(1)

        Return relatorio
    End Function

    ''' <summary>
    ''' Counts non-cancelled tickets and sums their payments per vehicle type and payment value.
    ''' </summary>
    Public Function RelatorioTicketsPorTipoDeVeiculo(ByVal filtrosRelatorio As DadosRelTickets) As stuRELATORIO

        Dim SQL As New System.Text.StringBuilder
        Dim Filtro As New System.Text.StringBuilder
        Dim Subtitulo As New System.Text.StringBuilder
        Dim Consultas As New Galnelia.Comum.Consultas(minhaSESSAO)

        Dim relatorio As New stuRELATORIO
        Dim dtRelatorio As DataTable

        SQL.Append("select tv.descricao as tipo_veiculo, ")
        SQL.Append("count(t.id) as quantidade, ")
        SQL.Append("sum(t.pagto_valor) as valor_total, t.pagto_valor ")
        SQL.Append("from tickets t ")
        SQL.Append("inner join tipos_veiculos tv on tv.id = t.tipo_veiculo_id ")
        ' The cancelled check already opens the WHERE clause, so each optional filter can start
        ' with " and " without any trimming.
        SQL.Append("where t.cancelado = ").Append(Consultas.BooleanSQL(False))

        If filtrosRelatorio.TipoVeiculo > 0 Then
            Filtro.Append(" and tv.id = ").Append(filtrosRelatorio.TipoVeiculo)
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Tipo de Veículo")).Append(": ").Append(New TiposVeiculos(minhaSESSAO).RetornarDescricao(filtrosRelatorio.TipoVeiculo)).Append(". ")
        End If

        If filtrosRelatorio.UsuarioId > 0 Then
            Filtro.Append(" and t.pagto_usuario_id = ").Append(filtrosRelatorio.UsuarioId.ToString)
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Usuário")).Append(": ").Append(New Galnelia.Comum.Usuarios(minhaSESSAO).RetornaNome(filtrosRelatorio.UsuarioId)).Append(". ")
        End If

        ' Only the initial value decides whether the period applies; DataHoraFinal is then used as
        ' given. The range tests pagto_data_hora, so tickets with no payment time are left out
        ' while it is on.
        If filtrosRelatorio.DataHoraInicial <> Nothing Then
            Filtro.Append(" and t.pagto_data_hora between ").Append(Consultas.DataSQL(filtrosRelatorio.DataHoraInicial)).Append(" and ").Append(Consultas.DataSQL(filtrosRelatorio.DataHoraFinal))
            Subtitulo.Append(minhaSESSAO.TraduzPalavra("Período")).Append(": ").Append(minhaSESSAO.TraduzPalavra("De")).Append(" ").Append(filtrosRelatorio.DataHoraInicial.ToString("dd/MM/yyyy HH:mm:ss")).Append(" ").Append(minhaSESSAO.TraduzPalavra("até").ToLower()).Append(" ").Append(filtrosRelatorio.DataHoraFinal.ToString("dd/MM/yyyy HH:mm:ss")).Append(". ")
        End If

        SQL.Append(Filtro.ToString)
        ' Grouping also by pagto_valor gives one row per type and price. Example: three car
        ' tickets at 5.00 and two at 8.00 give rows (3, 15.00, 5.00) and (2, 16.00, 8.00). tv.id
        ' keeps apart types that share a description.
        SQL.Append(" group by tv.descricao, tv.id, t.pagto_valor")
        SQL.Append(" order by tv.descricao, quantidade")

        dtRelatorio = Consultas.RetornaTabela(SQL.ToString)
        relatorio.DataTable = dtRelatorio
        relatorio.Subtitulo = Subtitulo.ToString

        Dim Empresas As New Empresas(minhaSESSAO, False, False)
        relatorio.Logo = Empresas.RetornaLogo(1)

        Return relatorio
    End Function

End Class
