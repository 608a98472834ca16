''' <summary>
''' Builds a fixed-layout text export of access records, shaped by the rows of the
''' Layout_Acesso_Pessoal table. RetornarDadosAcessos fetches the records matching a
''' FiltrosExportacao through Relatorios and reads the layout rows in their ordem. It then writes an
''' optional header, one line per record and an optional trailer into a StringBuilder. Each layout
''' row gives a field kind in campo and a format in valor: counters, fixed text, fillers and dates
''' are formatted in place, while column values go through FormatarCampoLayout to be padded, cut or
''' reduced to chosen character positions. The session given to the constructor is used by every
''' query.
''' </summary>
Public Class ExportacaoAcessos

    ''' <summary>
    ''' Session handed to Relatorios and to Cria_Database for each query the export runs, including
    ''' the per-record equipment lookup.
    ''' </summary>
    Private m_sessao As Comum.Sessao

    Public Sub New(sessao As Comum.Sessao)
        m_sessao = sessao
    End Sub

    ''' <summary>
    ''' Lines are joined with AppendLine before each new line, so the result has no trailing line
    ''' break. Both the record table and the layout table are disposed before returning.
    ''' </summary>
    Public Function RetornarDadosAcessos(filtrosExportacao As FiltrosExportacao) As Text.StringBuilder
        'Variaveis
        Dim dadosExportacao As Text.StringBuilder = New Text.StringBuilder()

        'Pegar as informações do arquivo da pessoa
        Dim dadosAcessos = (New Relatorios(m_sessao)).DtAcessosPessoal(filtrosExportacao.DataInicio, filtrosExportacao.DataFim,
                                                       filtrosExportacao.PessoaId, filtrosExportacao.HoraInicio, filtrosExportacao.HoraFim, filtrosExportacao.TipoRegistro,
                                                       filtrosExportacao.Equipamentos, True, filtrosExportacao.SomentePrimeiraEUltima,
                                                       filtrosExportacao.MostrarDiasEmBranco, filtrosExportacao.EmpresaId,
                                                       filtrosExportacao.ClassificacaoId, filtrosExportacao.Filtro1Id,
                                                       filtrosExportacao.Filtro2Id, filtrosExportacao.Filtro3Id,
                                                       filtrosExportacao.Filtro4Id, filtrosExportacao.Filtro5Id,
                                                       filtrosExportacao.ListaAdicionalPessoasId)
        ' Every filter except ExportarAcessosNegados goes to DtAcessosPessoal; denied accesses are
        ' removed afterwards through the view's RowFilter.
        Dim tabela As DataTable = dadosAcessos.DataTable

        'Retornar o layout de exportação do arquivo
        Dim dtLayoutAcservo As DataTable = Comum.modPUBLICO.Cria_Database(m_sessao).RetornaTabela("SELECT ordem,campo,valor FROM Layout_Acesso_Pessoal order by ordem")
        ' Field kind of the layout row being processed, read from the campo column inside the
        ' per-record loop.
        Dim campo As Comum.LayoutAcessoPessoal.TiposCampos
        Dim linha As String
        Dim cabecalho, titulo As Integer

        ' -1 means the layout has no header or trailer row. If several rows have campo 0 or 1, the
        ' scan keeps the last one found.
        cabecalho = -1
        titulo = -1

        For i As Integer = 0 To dtLayoutAcservo.Rows.Count - 1
            If CInt(dtLayoutAcservo.Rows(i)("campo")) = 0 Then
                cabecalho = i
            ElseIf CInt(dtLayoutAcservo.Rows(i)("campo")) = 1 Then
                titulo = i
            End If
        Next

        ' The header is written with no line break, because the first record adds one when the
        ' builder is not empty.
        If cabecalho <> -1 Then
            If dtLayoutAcservo.Rows(cabecalho)("valor") IsNot DBNull.Value Then
                dadosExportacao.Append(dtLayoutAcservo.Rows(cabecalho)("valor"))
            End If
        End If

        Dim dv As DataView = tabela.DefaultView
        ' Sorting by data then hora makes the output chronological, and the sequential number
        ' follows this order rather than the source table's.
        dv.Sort = "data, hora"

        If Not filtrosExportacao.ExportarAcessosNegados Then
            ' The enum is cast to Byte and then to a string, so the filter compares tipo with its
            ' numeric value.
            dv.RowFilter = "tipo <> " & CByte(EventosRegistrosEstacionamento.TipoRegistro.AcessoNegado).ToString()
        End If

        'Montar o arquivo
        Dim objeto As Object
        ' a indexes the sorted, filtered view; a + 1 is the sequence number. A line break goes
        ' before every record except the first record of a file with no header.
        For a As Integer = 0 To dv.Count - 1

            'linha em branco apos o header ou apos o colaborador no caso de acervo
            If a > 0 Or dadosExportacao.Length > 0 Then dadosExportacao.AppendLine()

            ' Each layout row in ordem appends one piece to the current line. Rows whose valor is
            ' null are skipped entirely, so a field with no format writes nothing.
            For i As Integer = 0 To dtLayoutAcservo.Rows.Count - 1

                If dtLayoutAcservo.Rows(i)("valor") IsNot DBNull.Value Then

                    linha = dtLayoutAcservo.Rows(i)("valor")

                    campo = dtLayoutAcservo.Rows(i)("campo")

                    Select Case campo

                        Case Comum.LayoutAcessoPessoal.TiposCampos.NumeroSequencialArquivo
                            ' valor is a numeric format string; for example, "000000" gives
                            ' "000001" on the first line.
                            dadosExportacao.Append((a + 1).ToString(linha))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.TextoFixo
                            dadosExportacao.Append(linha)

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Filler
                            If IsNumeric(linha) Then
                                ' A valor of "5" appends five spaces. A non-numeric valor appends
                                ' nothing.
                                dadosExportacao.Append(" "c, CInt(linha))
                            End If
                        Case Comum.LayoutAcessoPessoal.TiposCampos.Matricula
                            If IsDBNull(dv.Item(a).Item("n_identificador")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("n_identificador"))
                            End If
                            ' permiteFormatoEspecial is on here, so a valor such as "0,8,7,8" can
                            ' select characters from the padded identifier.
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, False, True))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Folha
                            If IsDBNull(dv.Item(a).Item("n_folha")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("n_folha"))
                            End If
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, False, True))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Nome
                            If IsDBNull(dv.Item(a).Item("Nome")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("Nome"))
                            End If
                            ' Forced text: valor is the width. "10" with "Ana" gives "Ana"
                            ' followed by seven spaces, and longer names are cut to ten
                            ' characters.
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, True, False))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.RG
                            If IsDBNull(dv.Item(a).Item("RG")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("RG"))
                            End If
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, True, False))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Data
                            ' valor is a date format string, for example "ddMMyyyy".
                            dadosExportacao.Append(CDate(dv.Item(a).Item("Data")).ToString(linha))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Hora
                            ' The time is taken from Hora_c, while the sort uses hora.
                            dadosExportacao.Append(CDate(dv.Item(a).Item("Hora_c")).ToString(linha))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Relogio
                            If IsDBNull(dv.Item(a).Item("nome_equipamento")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("nome_equipamento"))
                            End If
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, True, False))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.Grupo
                            If IsDBNull(dv.Item(a).Item("Descricao")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("Descricao"))
                            End If
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, True, False))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.NumeroRelogio
                            If IsDBNull(dv.Item(a).Item("nome_equipamento")) Then
                                objeto = String.Empty
                            Else
                                ' Looks up the equipment code by its description, with one query
                                ' for each record that uses this field. Single quotes are doubled
                                ' so the name fits inside the SQL literal. The codigo of the first
                                ' returned row is used.
                                Using tabelaEquip As DataTable = Comum.modPUBLICO.Cria_Database(m_sessao).RetornaTabela("select codigo from equipamentos where descricao = '" & dv.Item(a).Item("nome_equipamento").ToString().Replace("'", "''") & "'")
                                    objeto = tabelaEquip.Rows(0)("codigo").ToString()
                                End Using
                            End If
                            Dim numeroInt As Integer = 0
                            Int32.TryParse(linha, numeroInt)
                            ' Text mode applies only when valor is a positive integer: "6" pads
                            ' right to six characters. "0000" parses to 0, so it takes the numeric
                            ' path and is zero-padded to four.
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, numeroInt > 0, False))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.GrupoExterno
                            If IsDBNull(dv.Item(a).Item("Classificacao")) Then
                                objeto = String.Empty
                            Else
                                objeto = CStr(dv.Item(a).Item("Classificacao"))
                            End If
                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, True, False))

                        Case Comum.LayoutAcessoPessoal.TiposCampos.TipoEvento
                            If IsDBNull(dv.Item(a).Item("tipo")) Then
                                objeto = ""
                            Else
                                objeto = CStr(dv.Item(a).Item("tipo"))
                                ' A tipo of 0 is exported as 3; all other values pass through
                                ' unchanged.
                                If CInt(objeto) = 0 Then objeto = "3"
                            End If

                            dadosExportacao.Append(FormatarCampoLayout(objeto, linha, False, True))

                    End Select
                End If

            Next

        Next

        ' The trailer follows a line break and is written even when no record was exported.
        If titulo <> -1 Then
            If dtLayoutAcservo.Rows(titulo)("valor") IsNot DBNull.Value Then
                dadosExportacao.AppendLine()
                dadosExportacao.Append(dtLayoutAcservo.Rows(titulo)("valor"))
            End If
        End If

        tabela.Dispose()
        dtLayoutAcservo.Dispose()

        Return dadosExportacao
    End Function

    ''' <summary>
    ''' Formats one value for a layout column. It first tries the comma "special" format, then falls
    ''' back to numeric zero padding or to text alignment. forcarFormatoTexto reads formato as a
    ''' width; otherwise the width is the length of formato itself.
    ''' </summary>
    Private Function FormatarCampoLayout(campo As Object, formato As String, Optional forcarFormatoTexto As Boolean = False, Optional permiteFormatoEspecial As Boolean = False) As String
        Dim tamCampo As Integer
        Dim campoFormatado As String
        Dim sizeInFormat As Integer

        ' tamCampo is the room left in the column. A negative value means the content is longer
        ' than the width and must be cut.
        If forcarFormatoTexto Then
            Integer.TryParse(formato, sizeInFormat)
            tamCampo = sizeInFormat - CStr(campo).Length
        Else
            tamCampo = formato.Length - CStr(campo).Length
        End If

        ' Checa se tem formato especial e utiliza somente se tiver coluna
        Dim formatoSpli() As String = formato.Split(","c)


        ' The special format requires at least two comma-separated parts: a fill letter, then a
        ' width.
        If formatoSpli.Length < 2 Then
            ' Caso a string nao tenha virgula desativa o formato especial
            permiteFormatoEspecial = False
        Else
            'Verifica se o primeiro item é texto aceito para utilizar como carcater para preencher
            If formatoSpli(0).ToString.Length > 0 Then
                ' Only the first character of the first part is kept as the fill letter.
                formatoSpli(0) = formatoSpli(0).Substring(0, 1)
            End If
        End If

        If permiteFormatoEspecial Then

            Dim colunaStr As String = Comum.modPUBLICO.Somente_Numeros(CType(formatoSpli(1), Object))
            Dim coluna As Integer = 0

            'Verifica se o segundo item é um numero e se a letra existe
            If Integer.TryParse(colunaStr, coluna) AndAlso (formatoSpli(0).Trim.ToLower = "e" Or formatoSpli(0).Trim.ToLower = "d" Or formatoSpli(0).Trim.ToLower = "0") Then

                ' If the whole formato still reads as a positive number, the value is just padded
                ' right to that width and no positions are picked.
                If IsNumeric(formato) AndAlso CInt(formato) > 0 Then

                    campoFormatado = CStr(campo).PadRight(CInt(formato))

                Else

                    ' The fill kind comes from the first character of formato: "0" zero-pads on
                    ' the left, "d" pads with spaces on the left, and "e" pads on the right.
                    Dim caracterPreencher As String = formato.Substring(0, 1).ToLower()

                    Select Case caracterPreencher

                        Case "0"

                            ' Example: "0,8,7,8" with "123" gives "00000123"; positions 7 and 8
                            ' then yield "23".
                            campoFormatado = CStr(campo).PadLeft(CInt(Comum.modPUBLICO.Somente_Numeros(CType(formatoSpli(1), Object))), "0"c)

                        Case "d"

                            campoFormatado = CStr(campo).PadLeft(CInt(Comum.modPUBLICO.Somente_Numeros(CType(formatoSpli(1), Object))))

                        Case Else

                            campoFormatado = CStr(campo).PadRight(CInt(Comum.modPUBLICO.Somente_Numeros(CType(formatoSpli(1), Object))))

                    End Select

                    Dim campoTemp As String = String.Empty

                    'Percorrer os itens de coluna para pegar os caracteres a ser pego
                    If formatoSpli.Length > 2 Then

                        ' Each part after the width is a 1-based character position. Positions
                        ' that are not integers, are zero or negative, or fall past the end are
                        ' skipped.
                        For i As Integer = 2 To formatoSpli.Length - 1 Step 1
                            Dim item As String = formatoSpli(i).Trim()
                            Dim posicao As Integer = 0

                            'Verifica se é um numero    
                            If Integer.TryParse(item, posicao) AndAlso campoFormatado.Length >= CInt(formatoSpli(i).Trim) AndAlso CInt(formatoSpli(i).Trim) > 0 Then

                                campoTemp = campoTemp + campoFormatado.Substring(CInt(formatoSpli(i)) - 1, 1)

                            End If
                        Next

                    End If

                    ' When the formato lists no positions, the result is an empty string.
                    campoFormatado = campoTemp

                End If

                Return campoFormatado

            End If

        End If

        ' Numeric path: formato is either a width such as "10" or a pattern of zeros such as
        ' "0000".
        If IsNumeric(formato) And forcarFormatoTexto = False Then
            Dim ct As Integer = 0
            Integer.TryParse(formato, ct)
            ' TryParse of "0000" gives 0, so the pattern's length, four, becomes the width.
            If ct = 0 Then ct = formato.Length

            'num
            If tamCampo < 0 Then
                ' For a zero pattern, the rightmost digits are kept: "0000" with "123456" gives
                ' tamCampo -2 and returns "3456".
                campoFormatado = CStr(campo).Substring(tamCampo * -1, ct)
            Else
                ' Example: "10" with "42" gives "0000000042".
                campoFormatado = CStr(campo).PadLeft(ct, "0"c)
            End If
        Else
            'string

            If tamCampo < 0 Then
                ' The content is cut to the width: the parsed number when forced, otherwise the
                ' length of formato.
                campoFormatado = CStr(campo).Substring(0, CStr(campo).Length + tamCampo)
            ElseIf forcarFormatoTexto Then
                campoFormatado = CStr(campo).PadRight(CInt(formato))
            Else

                If campo.ToString().Length > formato.Length Then
                    campo = campo.ToString().Substring(0, formato.Length)
                End If

                ' The first letter of formato sets the alignment: "e" left-aligns, "d"
                ' right-aligns with spaces, and anything else zero-pads. For example, "EEEEEE"
                ' with "Ana" gives "Ana" followed by three spaces.
                If formato.Substring(0, 1).ToLower() = "e" Then
                    'formata coluna caracteres a esquerda
                    campoFormatado = CStr(campo).PadRight(formato.Length)
                ElseIf formato.Substring(0, 1).ToLower() = "d" Then
                    campoFormatado = CStr(campo).PadLeft(formato.Length)
                Else
                    campoFormatado = CStr(campo).PadLeft(formato.Length, "0"c)
                End If
            End If
        End If

        Return campoFormatado

    End Function

    ''' <summary>
    ''' Carries the export filters. Every property except ExportarAcessosNegados is passed to
    ''' DtAcessosPessoal in the order that the call lists.
    ''' </summary>
    Public Class FiltrosExportacao

        Public Property DataInicio As Date
        Public Property DataFim As Date
        Public Property PessoaId As Integer
        Public Property HoraInicio As String
        Public Property HoraFim As String
        Public Property TipoRegistro As EventosRegistrosEstacionamento.TipoRegistro
        Public Property Equipamentos As String
        Public Property SomentePrimeiraEUltima As Boolean
        Public Property MostrarDiasEmBranco As Boolean
        ''' <summary>
        ''' When False, records whose tipo equals AcessoNegado are filtered out of the sorted view
        ''' before the lines are written.
        ''' </summary>
        Public Property ExportarAcessosNegados As Boolean
        Public Property EmpresaId As Integer
        Public Property ClassificacaoId As Integer
        Public Property Filtro1Id As Integer
        Public Property Filtro2Id As Integer
        Public Property Filtro3Id As Integer
        Public Property Filtro4Id As Integer
        Public Property Filtro5Id As Integer
        Public Property ListaAdicionalPessoasId As Integer()

    End Class

End Class
