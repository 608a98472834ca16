' Builds payment receipts and accounts-payable reports for the shared Relatorios class.
' PagamentoReciboMatricial writes a fixed 40-column plain-text receipt, and
' PagamentoReciboConvencional fills a one-row-per-copy DataTable for a layout-based receipt. Both
' methods take the same stuRECIBO, read the same session configuration flags and replace null text
' fields with empty strings before formatting. DtContasPagar and DtContasPagarEvolucaoGrafico
' build SQL text from date, creditor and status filters, run it through Consultas, and return the
' table with a translated subtitle and a company logo in a stuRELATORIO.
Imports System.Text
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns the receipt as one string of lines, each built to a 40-character width, with fixed
    ''' column positions inside each line. ModoContasPagar switches the body from a student and
    ''' services list to a payee with a single amount.
    ''' </summary>
    Public Function PagamentoReciboMatricial(ByVal Dados As stuRECIBO,
                                             Optional ByVal ModoContasPagar As Boolean = False) As String

        Dim strRel As New StringBuilder
        Dim larguraMaxima As Integer = 40

        ' Configuration values come back as text, so each flag counts as set only when it reads
        ' "true", ignoring case.
        Dim ocultarDadosEmpresa As String =
            minhaSESSAO.LerConfig("CampoOcultarDadosEmpresa")

        Dim incluirObservacao As String =
            minhaSESSAO.LerConfig("CampoIncluirObservacao")

        ' Hiding company data blanks the issuer fields, and the header checks below then skip
        ' those lines. Otherwise nulls become empty strings so that the later Trim and Length
        ' calls cannot fail on them.
        If ocultarDadosEmpresa.ToLower.Equals("true") Then

            Dados.Endereco = String.Empty
            Dados.Cidade = String.Empty
            Dados.Estado = String.Empty
            Dados.Fone = String.Empty
            Dados.CnpjCPF = String.Empty

        Else

            If Dados.Endereco Is Nothing Then
                Dados.Endereco = String.Empty
            End If

            If Dados.Cidade Is Nothing Then
                Dados.Cidade = String.Empty
            End If

            If Dados.Estado Is Nothing Then
                Dados.Estado = String.Empty
            End If

            If Dados.Fone Is Nothing Then
                Dados.Fone = String.Empty
            End If

            If Dados.CnpjCPF Is Nothing Then
                Dados.CnpjCPF = String.Empty
            End If

        End If

        ' These fields are read with Trim, IsNullOrEmpty or concatenation further down, so nulls
        ' are normalised first. CPF is not in this list and is only tested with IsNullOrEmpty.
        If Dados.MatriculaAluno Is Nothing Then
            Dados.MatriculaAluno = String.Empty
        End If

        If Dados.NomeAluno Is Nothing Then
            Dados.NomeAluno = String.Empty
        End If

        If Dados.NomeEmpresa Is Nothing Then
            Dados.NomeEmpresa = String.Empty
        End If

        If Dados.CidadeCredor Is Nothing Then
            Dados.CidadeCredor = String.Empty
        End If

        If Dados.CnpjCredor Is Nothing Then
            Dados.CnpjCredor = String.Empty
        End If

        If Dados.EnderecoCredor Is Nothing Then
            Dados.EnderecoCredor = String.Empty
        End If

        If Dados.EstadoCredor Is Nothing Then
            Dados.EstadoCredor = String.Empty
        End If

        If Dados.FoneCredor Is Nothing Then
            Dados.FoneCredor = String.Empty
        End If

        If Dados.Observacoes Is Nothing Then
            Dados.Observacoes = String.Empty
        End If

        If Dados.RG Is Nothing Then
            Dados.RG = String.Empty
        End If

        strRel.AppendLine(StrDup(larguraMaxima, "-"c))

        ' The company name is always printed, upper-cased, even when the other issuer fields are
        ' hidden.
        strRel.AppendLine(FormataTexto(Dados.NomeEmpresa.ToUpper, larguraMaxima, True))

        If Dados.CnpjCPF.Trim.Length > 0 Then
            strRel.AppendLine(FormataTexto(Dados.CnpjCPF, larguraMaxima, True))
        End If

        If Dados.Endereco.Trim.Length > 0 Then
            strRel.AppendLine(FormataTexto(Dados.Endereco, larguraMaxima, True))
        End If

        If Dados.Cidade.Trim.Length > 0 Then
            ' City and state share one line, but only the city decides whether that line appears.
            ' A state with no city is not printed.
            strRel.AppendLine(FormataTexto(Dados.Cidade & " - " & Dados.Estado, larguraMaxima, True))
        End If

        If Dados.Fone.Trim.Length > 0 Then
            strRel.AppendLine(FormataTexto(minhaSESSAO.TraduzPalavra("Fone") & " : " & Dados.Fone, larguraMaxima, True))
        End If

        strRel.AppendLine(StrDup(larguraMaxima, "-"c))

        Dim texto As String = String.Empty

        ' With numbers hidden, only the label is shown. Otherwise the label is cut or padded to 23
        ' characters plus ":" (24 columns), and the number is right-aligned in the remaining 16.
        ' For example, NroRecibo 123 gets 13 spaces before it.
        If minhaSESSAO.LerConfig("CampoOcultarNumeros").ToLower.Equals("true") Then
            texto = FormataTexto(minhaSESSAO.TraduzPalavra("Recibo de Pagamento"), 24, False)
        Else

            texto = FormataTexto(minhaSESSAO.TraduzPalavra("Recibo de Pagamento") & " Nro", 23, False) & ":"
            texto &= StrDup(16 - Dados.NroRecibo.ToString.Length, " "c)
            texto &= Dados.NroRecibo.ToString

        End If
        strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))

        ' Padding with 23 spaces and then taking Substring(0, 23) gives a label of exactly 23
        ' characters. Then ":" plus six spaces (7) and the 10-character date fill the 40 columns.
        texto = minhaSESSAO.TraduzPalavra("Data do Pagamento") & StrDup(23, " "c)
        texto = texto.Substring(0, 23)
        texto &= ":      " & Dados.DataPagto.ToString("dd/MM/yyyy")
        strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))

        texto = minhaSESSAO.TraduzPalavra("Tipo de Pagamento") & StrDup(23, " "c)
        texto = texto.Substring(0, 23)

        texto &= ": "

        Dim pagamento As String = String.Empty

        ' The payment type is right-aligned in 15 columns: padding on the left and keeping the
        ' last 15 characters truncates longer values from the left. It reads element 1, so
        ' ServicoVectoValor must hold at least two entries.
        pagamento = StrDup(15, " "c) & Dados.ServicoVectoValor(1).Especie
        pagamento = pagamento.Substring(pagamento.Length - 15)

        strRel.AppendLine(FormataTexto(texto & pagamento, larguraMaxima, False))

        strRel.AppendLine(StrDup(larguraMaxima, "-"c))

        If Not ModoContasPagar Then

            ' The label is 15 characters plus ": " (17 columns), and the value is right-aligned in
            ' the last 23 columns. A value longer than 23 keeps only its final 23 characters. The
            ' same pattern is used for Classificação, RG and CPF below.
            texto = FormataTexto(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"), 15, False) & ": "

            pagamento = StrDup(larguraMaxima, " "c) & Dados.MatriculaAluno
            texto &= pagamento.Substring(pagamento.Length - 23)

            strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))
            strRel.AppendLine(FormataTexto(Dados.NomeAluno, larguraMaxima, False))

        Else

            ' In accounts-payable mode, the label stands alone on its line and the payee name goes
            ' on the next line.
            texto = FormataTexto(minhaSESSAO.TraduzPalavra("Pago a"), 15, False) & ":"

            strRel.AppendLine(texto)
            strRel.AppendLine(FormataTexto(Dados.NomeAluno, larguraMaxima, False))

        End If

        texto = FormataTexto(minhaSESSAO.TraduzPalavra("Classificação"), 15, False) & ": "

        pagamento = StrDup(larguraMaxima, " "c) & Dados.Classificacao
        texto &= pagamento.Substring(pagamento.Length - 23)

        strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))

        ' Accumulates only the service values that parse as numbers. In accounts-payable mode it
        ' is replaced by the single value of element 1.
        Dim valorTotalPagto As Double = 0

        If Not String.IsNullOrEmpty(Dados.RG) Then

            texto = FormataTexto(minhaSESSAO.TraduzPalavra("RG"), 15, False) & ": "

            pagamento = StrDup(larguraMaxima, " "c) & Dados.RG
            texto &= pagamento.Substring(pagamento.Length - 23)

            strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))

        End If

        If Not String.IsNullOrEmpty(Dados.CPF) Then
            texto = FormataTexto(minhaSESSAO.TraduzPalavra("CPF"), 15, False) & ": "

            pagamento = StrDup(larguraMaxima, " "c) & Dados.CPF
            texto &= pagamento.Substring(pagamento.Length - 23)

            strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))
        End If

        If Not ModoContasPagar Then

            strRel.AppendLine(StrDup(larguraMaxima, "-"c))

            ' Column headers line up with the rows below: 17 columns for the description and 12
            ' for the due date.
            texto = FormataTexto(minhaSESSAO.TraduzPalavra("Referente"), 17, False)
            texto &= FormataTexto(minhaSESSAO.TraduzPalavra("Vencimento"), 12, False)

            strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))

            ' The list starts at index 1, so element 0 of ServicoVectoValor is never printed or
            ' totalled here.
            For i As Integer = 1 To Dados.ServicoVectoValor.Length - 1
                ' The description gets a leading space and is padded or cut to exactly 17
                ' characters.
                pagamento = " " & Dados.ServicoVectoValor(i).Descricao.ToString & StrDup(17, " "c)

                texto = pagamento.Substring(0, 17)

                ' A due date that parses is reformatted as dd/MM/yyyy after a space (11 columns).
                ' Any other text is appended as it is, so its width can vary.
                If IsDate(Dados.ServicoVectoValor(i).Vencimento.ToString) Then
                    texto &= " " & CDate(Dados.ServicoVectoValor(i).Vencimento.ToString).ToString("dd/MM/yyyy")
                Else
                    texto &= Dados.ServicoVectoValor(i).Vencimento.ToString
                End If

                Dim valorPagto As String = Dados.ServicoVectoValor(i).ValorPago

                Dim valorConvertido As New Double
                ' TryParse decides the branch. A numeric value is formatted by AcertarSeparador,
                ' right-aligned in 13 columns and added to the total. Non-numeric text such as
                ' "isento" is printed as is and adds nothing.
                Dim sucessoConvercao As Boolean = Double.TryParse(valorPagto, valorConvertido)

                If (sucessoConvercao = True) Then
                    pagamento = StrDup(11, " "c) & AcertarSeparador(CDbl(Dados.ServicoVectoValor(i).ValorPago))
                    valorTotalPagto += CDbl(Dados.ServicoVectoValor(i).ValorPago)
                Else
                    pagamento = StrDup(13, " "c) & Dados.ServicoVectoValor(i).ValorPago
                End If

                texto &= pagamento.Substring(pagamento.Length - 13)

                strRel.AppendLine(FormataTexto(texto, larguraMaxima, False))

            Next

        Else

            ' Uses only element 1. CDbl raises an exception if that value is not numeric.
            valorTotalPagto = CDbl(Dados.ServicoVectoValor(1).ValorPago)

        End If

        strRel.AppendLine(StrDup(larguraMaxima, "-"c))

        ' Observations are printed only when the flag is on and the text is not empty. The text is
        ' passed to QuebraLinhas with the 40-column width and then to Tira_Acentos.
        If incluirObservacao.ToLower.Equals("true") AndAlso
            Not String.IsNullOrEmpty(Dados.Observacoes) Then
            strRel.AppendLine(Galnelia.Comum.modPUBLICO.Tira_Acentos(Galnelia.Comum.modPUBLICO.QuebraLinhas(Dados.Observacoes,
                                                                                   larguraMaxima)))
        End If


        strRel.AppendLine(" ")
        ' The total is not padded to the receipt width, and the blank lines after it leave space
        ' above the closing rule.
        strRel.AppendLine(minhaSESSAO.TraduzPalavra("Valor Total Pago") & ": " &
                          Galnelia.Comum.modPUBLICO.AcertarSeparador(valorTotalPagto))
        strRel.AppendLine(" ")
        strRel.AppendLine(" ")
        strRel.AppendLine(" ")

        strRel.AppendLine(StrDup(larguraMaxima, "-"c))

        ' The normal receipt closes with the operator name and the current timestamp. The
        ' accounts-payable receipt closes with the payee and the creditor's CNPJ, address and
        ' city/state.
        If Not ModoContasPagar Then

            strRel.AppendLine(FormataTexto(minhaSESSAO.DadosUsuario.Nome & " " &
                                           Now.ToString("dd/MM/yyyy HH:mm:ss"),
                                           larguraMaxima, False))
        Else

            strRel.AppendLine(FormataTexto(Dados.NomeAluno, larguraMaxima, False))

            If Not String.IsNullOrEmpty(Dados.CnpjCredor) Then
                strRel.AppendLine(FormataTexto("CNPJ " & Dados.CnpjCredor,
                                               larguraMaxima, False))
            End If

            If Not String.IsNullOrEmpty(Dados.EnderecoCredor) Then
                strRel.AppendLine(FormataTexto(Dados.EnderecoCredor,
                                               larguraMaxima, False))
            End If

            ' Builds "city - state" from whichever parts exist. A state without a city gives a
            ' line that starts with " - ".
            texto = String.Empty

            If Not String.IsNullOrEmpty(Dados.CidadeCredor) Then
                texto = Dados.CidadeCredor
            End If

            If Not String.IsNullOrEmpty(Dados.EstadoCredor) Then
                texto &= " - "
                texto &= Dados.EstadoCredor
            End If

            If Not String.IsNullOrEmpty(texto) Then
                strRel.AppendLine(texto)
            End If

        End If

        ' The loop runs from 0 to Salto inclusive, so Salto = 3 adds four blank lines and a
        ' negative Salto adds none.
        For i As Integer = 0 To Dados.Salto
            strRel.AppendLine(" ")
        Next

        Return strRel.ToString

    End Function

    ' Recibo
    Public Function PagamentoReciboConvencional(ByVal Dados As stuRECIBO, Optional ByVal ModoContasPagar As Boolean = False) As DataTable

        ' Registro has indices 0 to 14, matching the 15 columns added to the table below in the
        ' same order.
        Dim Registro(14) As String

        Dim ocultarDadosEmpresa As String =
            minhaSESSAO.LerConfig("CampoOcultarDadosEmpresa")

        Dim incluirObservacao As String =
            minhaSESSAO.LerConfig("CampoIncluirObservacao")

        ' Same blanking and null normalisation as the text receipt, so both receipt styles react
        ' to the configuration in the same way.
        If ocultarDadosEmpresa.ToLower.Equals("true") Then

            Dados.Endereco = String.Empty
            Dados.Cidade = String.Empty
            Dados.Estado = String.Empty
            Dados.Fone = String.Empty
            Dados.CnpjCPF = String.Empty

        Else

            If Dados.Endereco Is Nothing Then
                Dados.Endereco = String.Empty
            End If

            If Dados.Cidade Is Nothing Then
                Dados.Cidade = String.Empty
            End If

            If Dados.Estado Is Nothing Then
                Dados.Estado = String.Empty
            End If

            If Dados.Fone Is Nothing Then
                Dados.Fone = String.Empty
            End If

            If Dados.CnpjCPF Is Nothing Then
                Dados.CnpjCPF = String.Empty
            End If

        End If

        If Dados.MatriculaAluno Is Nothing Then
            Dados.MatriculaAluno = String.Empty
        End If

        If Dados.NomeAluno Is Nothing Then
            Dados.NomeAluno = String.Empty
        End If

        If Dados.NomeEmpresa Is Nothing Then
            Dados.NomeEmpresa = String.Empty
        End If

        If Dados.CidadeCredor Is Nothing Then
            Dados.CidadeCredor = String.Empty
        End If

        If Dados.CnpjCredor Is Nothing Then
            Dados.CnpjCredor = String.Empty
        End If

        If Dados.EnderecoCredor Is Nothing Then
            Dados.EnderecoCredor = String.Empty
        End If

        If Dados.EstadoCredor Is Nothing Then
            Dados.EstadoCredor = String.Empty
        End If

        If Dados.FoneCredor Is Nothing Then
            Dados.FoneCredor = String.Empty
        End If

        If Dados.Observacoes Is Nothing Then
            Dados.Observacoes = String.Empty
        End If

        If Dados.RG Is Nothing Then
            Dados.RG = String.Empty
        End If

        Dim ValorTotalPago As Double
        Dim Ext As New NumeroExtenso(minhaSESSAO)
        ' The total starts at index 1 and skips element 0. CDbl raises an exception on a
        ' non-numeric ValorPago here, unlike the TryParse check in the text receipt.
        If Not Dados.ServicoVectoValor Is Nothing Then
            For i As Integer = 1 To Dados.ServicoVectoValor.Length - 1
                ValorTotalPago += CDbl(Dados.ServicoVectoValor(i).ValorPago)
            Next
        End If

        Dim sZERO As String = minhaSESSAO.LerConfig("CampoOcultarNumeros")
        Registro(0) = minhaSESSAO.TraduzPalavra("RECIBO")

        ' The receipt number is added to the title unless the hide-numbers flag reads "true".
        If sZERO.ToLower <> "true" Then
            Registro(0) &= " Nro " & Dados.NroRecibo
        End If

        Dim Str() As String
        Str = Galnelia.Comum.modPUBLICO.RetornarMoedaConfigurada(minhaSESSAO)

        ' Element 2 of the configured currency array is placed before the formatted total.
        Registro(1) = Str(2) & " " & Galnelia.Comum.modPUBLICO.AcertarSeparador(ValorTotalPago)
        Registro(2) = Dados.MatriculaAluno
        Registro(3) = Dados.NomeAluno
        Registro(4) = Dados.RG
        Registro(5) = Dados.Frase

        ' Observations are appended to the Frase text after a space, even when they are empty.
        If incluirObservacao.ToLower.Equals("true") Then
            Registro(5) &= " " & Dados.Observacoes
        End If

        ' The header name is the company on normal receipts and the payee in accounts-payable
        ' mode.
        If Not ModoContasPagar Then
            Registro(6) = Dados.NomeEmpresa
        Else
            Registro(6) = Dados.NomeAluno
        End If

        ' Registro(7) is an address block built part by part: the document number and address each
        ' end a line, then phone, city and state share the last line.
        If Dados.CnpjCPF.Trim.Length > 0 Then

            If Not ModoContasPagar Then
                Registro(7) = Dados.CnpjCPF & vbNewLine
            Else
                Registro(7) = Dados.CnpjCredor & vbNewLine
            End If

        End If

        If Dados.Endereco.Trim.Length > 0 Then

            If Not ModoContasPagar Then
                Registro(7) &= Dados.Endereco & vbNewLine
            Else
                Registro(7) &= Dados.EnderecoCredor & vbNewLine
            End If

        End If

        ' The " - " separators go in only when there is something before them. For example, phone
        ' "3333", city "X" and state "SP" give "3333 - X - SP", while state alone gives just "SP".
        If Dados.Fone.Trim.Length > 0 Then

            If Not ModoContasPagar Then

                Registro(7) &= Dados.Fone

                If Dados.Cidade.Trim.Length > 0 Then
                    Registro(7) &= " - "
                End If

            Else

                Registro(7) &= Dados.FoneCredor

                If Dados.CidadeCredor.Trim.Length > 0 Then
                    Registro(7) &= " - "
                End If

            End If

        End If

        If Not ModoContasPagar Then

            If Dados.Cidade.Trim.Length > 0 Then
                Registro(7) &= Dados.Cidade
            End If

        Else
            If Dados.CidadeCredor.Trim.Length > 0 Then
                Registro(7) &= Dados.CidadeCredor
            End If
        End If

        If Not ModoContasPagar Then

            If Dados.Estado.Trim.Length > 0 Then

                If Dados.Fone.Trim.Length > 0 Or Dados.Cidade.Trim.Length > 0 Then
                    Registro(7) &= " - "
                End If

                Registro(7) &= Dados.Estado

            End If

        Else

            If Dados.EstadoCredor.Trim.Length > 0 Then

                If Dados.FoneCredor.Trim.Length > 0 Or Dados.CidadeCredor.Trim.Length > 0 Then
                    Registro(7) &= " - "
                End If

                Registro(7) &= Dados.EstadoCredor

            End If

        End If

        Registro(8) = minhaSESSAO.DadosUsuario.Nome

        ' Unlike the total, this loop starts at index 0. Element 0 is listed without a dash and
        ' the others with "- ". Entries with a blank description are skipped in all five columns,
        ' so the lines stay matched across those columns.
        If Not Dados.ServicoVectoValor Is Nothing Then
            For i As Integer = 0 To Dados.ServicoVectoValor.Length - 1
                If Dados.ServicoVectoValor(i).Descricao.Trim <> "" Then
                    If i = 0 Then
                        Registro(9) &= Dados.ServicoVectoValor(i).Descricao & vbNewLine
                    Else
                        Registro(9) &= "- " & Dados.ServicoVectoValor(i).Descricao & vbNewLine
                    End If
                    Registro(10) &= Dados.ServicoVectoValor(i).Vencimento & vbNewLine
                    Registro(11) &= Dados.ServicoVectoValor(i).ValorPago & vbNewLine
                    Registro(13) &= Dados.ServicoVectoValor(i).Especie & vbNewLine
                    Registro(14) &= Dados.ServicoVectoValor(i).DataPagamento & vbNewLine
                End If
            Next
        End If

        ' Builds the place-and-date line from the current date. The day is padded to two digits,
        ' the month comes from RetornaMesExtenso, the year is padded to four digits, and the city
        ' with ", " goes first when it is present.
        If Dados.Cidade.Trim.Length > 0 Then
            Registro(12) = Dados.Cidade & ", "
        End If

        Registro(12) &= Now.Date.Day.ToString("00") & " " & minhaSESSAO.TraduzPalavra("de").ToLower & " " & RetornaMesExtenso(minhaSESSAO, Now.Month) &
                        " " & minhaSESSAO.TraduzPalavra("de").ToLower & " " & Now.Year.ToString("0000")


        Dim dt As New DataTable
        With dt.Columns
            .Add("NRecibo") '0
            .Add("TotalRecibo") '1
            .Add("Matricula") '2
            .Add("Nome") '3
            .Add("RG") '4
            .Add("Texto") '5
            .Add("Empresa") '6
            .Add("Endereco") '7
            .Add("Usuario") '8
            .Add("ServicoDescricao") '9
            .Add("ServicoVencto") '10
            .Add("ServicoValor") '11
            .Add("Cidade") '12
            .Add("TipoPagto") '13
            .Add("DataPagto") '14
        End With

        ' The same array is added once per copy. NroVias of zero or less gives a table with no
        ' rows.
        For i As Integer = 1 To Dados.NroVias
            dt.Rows.Add(Registro)
        Next

        ' The Via column is added after the rows exist, so it starts empty and the loop then
        ' numbers the copies 1, 2 and so on in row order.
        dt.Columns.Add("Via", GetType(Int32))

        Dim count As Integer = dt.Rows.Count

        For i As Integer = 1 To count
            dt.Rows(i - 1).Item("Via") = i
        Next

        Return dt

    End Function

    ''' <summary>
    ''' Lists accounts payable in a date range, optionally filtered by creditor company, creditor
    ''' person and paid status. The result comes back with a readable description of the filters and
    ''' a logo.
    ''' </summary>
    Public Function DtContasPagar(ByVal DataIni As Date, ByVal DataFim As Date, ByVal EmpresaID As Integer, ByVal PessoaID As Integer,
                                  ByVal TipoData As Integer, Optional ByVal Status As Integer = 0,
                                  Optional ByVal Ordem As Integer = OrdemRelatorio.PrevisaoData,
                                  Optional ByVal AgrupadoPorEmpresa As Boolean = False,
                                  Optional ByVal Decrescente As Boolean = False) As stuRELATORIO

        Dim rel As New stuRELATORIO
        Dim dt As DataTable

        Dim cmd As New System.Text.StringBuilder
        Dim Cabecalho As New System.Text.StringBuilder
        Dim cs As New Consultas(minhaSESSAO)
        Dim obj As New Empresas(minhaSESSAO)
        Dim obj2 As New Pessoas(minhaSESSAO)

        ' The credor column shows the person's name when the account has no company, and the
        ' company name otherwise. Both joins are left joins, so an account with neither link still
        ' appears.
        cmd.Append("select cp.id, cp.empresa_id, cp.pessoa_id, case when cp.empresa_id is null then p.nome else e.nome end as credor, ")
        cmd.Append("cp.previsao_data, cp.previsao_valor, cp.observacao, cp.vencimento, cp.valor_total ")
        cmd.Append("from contas_pagar cp ")
        cmd.Append("left join empresas e on cp.empresa_id = e.id ")
        cmd.Append("left join pessoas p on cp.pessoa_id = p.id ")

        ' TipoData 0 filters on previsao_data and any other value filters on vencimento. Each
        ' choice writes its own label at the start of the subtitle.
        If TipoData = 0 Then
            cmd.Append(" where cp.previsao_data >= ")
            cmd.Append(cs.DataSQL(DataIni))
            cmd.Append(" and cp.previsao_data <= ")
            cmd.Append(cs.DataSQL(DataFim))
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Data de Vencimento"))
        Else
            cmd.Append(" where cp.vencimento >= ")
            cmd.Append(cs.DataSQL(DataIni))
            cmd.Append(" and cp.vencimento <= ")
            cmd.Append(cs.DataSQL(DataFim))
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Data de Pagamento"))
        End If

        Cabecalho.Append(": ")
        Cabecalho.Append(DataIni.ToString("dd/MM/yyyy"))
        Cabecalho.Append(" ")
        Cabecalho.Append(minhaSESSAO.TraduzPalavra("até").ToLower)
        Cabecalho.Append(" ")
        Cabecalho.Append(DataFim.ToString("dd/MM/yyyy"))
        Cabecalho.Append(". ")

        ' Ids are positive integers appended as text. Zero or a negative id means no filter. A
        ' company and a person filter can both apply, and each adds its own "Credor" entry to the
        ' subtitle.
        If EmpresaID > 0 Then
            cmd.Append(" and cp.empresa_id = ")
            cmd.Append(EmpresaID.ToString)
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Credor"))
            Cabecalho.Append(": ")
            Cabecalho.Append(obj.RetornaNome(EmpresaID))
            Cabecalho.Append(". ")
        End If
        If PessoaID > 0 Then
            cmd.Append(" and cp.pessoa_id = ")
            cmd.Append(PessoaID.ToString)
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Credor"))
            Cabecalho.Append(": ")
            Cabecalho.Append(obj2.RetornaNome(PessoaID))
            Cabecalho.Append(". ")
        End If

        If Status > StatusConta.Todos Then
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Somente"))
            Cabecalho.Append(" ")
            If Status = StatusConta.Quitados Then
                cmd.Append(" and cp.valor_total is not null ")
                Cabecalho.Append(minhaSESSAO.TraduzPalavra("Quitados"))
            ElseIf Status = StatusConta.AQuitar Then
                cmd.Append(" and cp.valor_total is null ")
                Cabecalho.Append(minhaSESSAO.TraduzPalavra("A Quitar"))
            End If
            Cabecalho.Append(". ")
        End If

        cmd.Append(" order by ")
        ' When grouping by company, credor becomes the first sort key so that each creditor's rows
        ' stay together. It is not repeated when the chosen order is already credor.
        If AgrupadoPorEmpresa AndAlso Ordem <> OrdemRelatorio.Credor Then
            cmd.Append(" credor, ")
        End If

        Select Case Ordem
            Case OrdemRelatorio.PrevisaoData
                cmd.Append("cp.previsao_data")
            Case OrdemRelatorio.Vencimento
                cmd.Append("cp.vencimento")
            Case OrdemRelatorio.Credor
                cmd.Append("credor")
            Case OrdemRelatorio.PrevisaoValor
                cmd.Append("cp.previsao_valor")
            Case OrdemRelatorio.ValorPago
                cmd.Append("cp.valor_total")
        End Select

        ' " desc" follows only the last key, so a grouped report still lists creditors in
        ' ascending order.
        If Decrescente Then
            cmd.Append(" desc")
        End If

        dt = cs.RetornaTabela(cmd.ToString)

        ' The logo needs a company id. Without a filter, it uses the first row's empresa_id when
        ' that row has one, and falls back to 1 otherwise.
        If EmpresaID = 0 Then
            If dt.Rows.Count > 0 AndAlso dt.Rows(0).Item("empresa_id") IsNot DBNull.Value Then
                EmpresaID = dt.Rows(0).Item("empresa_id")
            Else
                EmpresaID = 1
            End If
        End If

        ' The id columns are kept only for grouped output. Otherwise they are removed so that only
        ' the display columns remain.
        If AgrupadoPorEmpresa = False Then
            dt.Columns.Remove("empresa_id")
            dt.Columns.Remove("pessoa_id")
        End If

        rel.DataTable = dt
        rel.Subtitulo = Cabecalho.ToString
        rel.Logo = obj.RetornaLogo(EmpresaID)

        Return rel

    End Function

    ''' <summary>
    ''' Produces monthly totals of paid amounts for a chart, using the same date and creditor
    ''' filters as DtContasPagar but without a status filter or ordering options.
    ''' </summary>
    Public Function DtContasPagarEvolucaoGrafico(ByVal dataInicio As Date, ByVal dataFim As Date,
                                                 ByVal empresaId As Integer, ByVal pessoaId As Integer, ByVal tipoData As Integer) As stuRELATORIO

        Dim rel As New stuRELATORIO
        Dim dt As DataTable

        Dim cmd As New System.Text.StringBuilder
        Dim Cabecalho As New System.Text.StringBuilder
        Dim cs As New Consultas(minhaSESSAO)
        Dim obj As New Empresas(minhaSESSAO)
        Dim obj2 As New Pessoas(minhaSESSAO)

        cmd.Append("Select ")
        cmd.Append("sum(valor_total) as total, mes_ano from ")
        ' The inner query turns vencimento into a year-plus-two-digit-month key, so month 3
        ' becomes "03" after the year. That keeps the keys six characters long so they sort
        ' correctly as numbers. The key is always taken from vencimento, whichever date the filter
        ' uses.
        cmd.Append("(select valor_total, ")
        cmd.Append("cast(year(vencimento) as nvarchar) + ")
        cmd.Append("case len(cast(month(vencimento) as nvarchar)) ")
        cmd.Append("when 1 then '0' + cast(month(vencimento) as nvarchar) ")
        cmd.Append("else cast(month(vencimento) as nvarchar) end as mes_ano ")
        cmd.Append("from contas_pagar cp ")

        If tipoData = 0 Then
            cmd.Append(" where cp.previsao_data >= ")
            cmd.Append(cs.DataSQL(dataInicio))
            cmd.Append(" and cp.previsao_data <= ")
            cmd.Append(cs.DataSQL(dataFim))
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Data de Vencimento"))
        Else
            cmd.Append(" where cp.vencimento >= ")
            cmd.Append(cs.DataSQL(dataInicio))
            cmd.Append(" and cp.vencimento <= ")
            cmd.Append(cs.DataSQL(dataFim))
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Data de Pagamento"))
        End If

        Cabecalho.Append(": ")
        Cabecalho.Append(dataInicio.ToString("dd/MM/yyyy"))
        Cabecalho.Append(" ")
        Cabecalho.Append(minhaSESSAO.TraduzPalavra("até").ToLower)
        Cabecalho.Append(" ")
        Cabecalho.Append(dataFim.ToString("dd/MM/yyyy"))
        Cabecalho.Append(". ")

        If empresaId > 0 Then
            cmd.Append(" and cp.empresa_id = ")
            cmd.Append(empresaId.ToString)
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Credor"))
            Cabecalho.Append(": ")
            Cabecalho.Append(obj.RetornaNome(empresaId))
            Cabecalho.Append(". ")
        End If

        If pessoaId > 0 Then
            cmd.Append(" and cp.pessoa_id = ")
            cmd.Append(pessoaId.ToString)
            Cabecalho.Append(minhaSESSAO.TraduzPalavra("Credor"))
            Cabecalho.Append(": ")
            Cabecalho.Append(obj2.RetornaNome(pessoaId))
            Cabecalho.Append(". ")
        End If

        ' Rows whose key is null are dropped before grouping, and the cast to bigint orders the
        ' months in time order.
        cmd.Append(") tabela ")
        cmd.Append(" where mes_ano is not null")
        cmd.Append(" group by tabela.mes_ano")
        cmd.Append(" order by cast(mes_ano as bigint)")

        dt = cs.RetornaTabela(cmd.ToString)

        ' The display column is added before the loop, and each row is then passed to
        ' FormatarDataItem. mes_ano is removed only after every row has been processed.
        dt.Columns.Add("mes", GetType(String))

        For Each dr As DataRow In dt.Rows
            FormatarDataItem(dr)
        Next

        dt.Columns.Remove("mes_ano")

        rel.DataTable = dt
        rel.Subtitulo = Cabecalho.ToString
        ' With no company filter, the logo of company 1 is used.
        rel.Logo = obj.RetornaLogo(If(empresaId = 0, 1, empresaId))

        Return rel

    End Function

End Class
