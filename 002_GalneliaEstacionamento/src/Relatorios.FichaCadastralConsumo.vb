' Builds two report data sets for the Relatorios class, both using the shared minhaSESSAO for
' database access and label translation. PessoasFichaCadastral validates the person filters and
' queries the ids of matching people. It then reloads each person through Pessoas.LocalizarPessoa
' and lays out a text registration sheet, one DataTable row per printed line, each tagged with
' that person's id. DtRelConsumoListaPrecos builds a product price-list query from consumption
' filters. It writes a readable subtitle alongside each SQL condition it adds, and returns the
' table, subtitle and logo together.
Imports Galnelia.Comum
Imports System.Text
Imports System.Drawing

Partial Public Class Relatorios

    ''' <summary>
    ''' Returns a DadosRelatorioPessoas whose DataTable has two columns, pessoaid and linha. Every
    ''' title, field line and blank spacer of a sheet is one row, so a report can group the lines
    ''' per person. If validation fails, only the result code comes back and DataTable is Nothing.
    ''' On success, Resultado keeps the validation result and Logo holds the logo of the first
    ''' matching person's company.
    ''' </summary>
    Public Function PessoasFichaCadastral(ByRef filtrosRelatorio As FiltrosRelatorioPessoas) As DadosRelatorioPessoas
        ' The lookup objects below are created once and reused for every person in the loop,
        ' rather than rebuilt per sheet.
        Dim Consulta As New Comum.Consultas(minhaSESSAO)
        Dim stSQL As New StringBuilder
        Dim Retorno As New DadosRelatorioPessoas
        Dim objPESSOA As New Pessoas.stuPESSOA
        objPESSOA = New Pessoas.stuPESSOA
        Dim objPessoas As New Pessoas(minhaSESSAO)
        Dim objCLASSIFICACAO As New Comum.Classificacoes(minhaSESSAO)
        Dim objHorarios As New Horarios(minhaSESSAO)
        Dim objNIVEIS As New Niveis(minhaSESSAO)
        Dim objESTADOS_CIVIS As New Comum.EstadosCivis(minhaSESSAO)
        Dim objFILTRO1 As New Comum.Filtro1(minhaSESSAO)
        Dim objFILTRO2 As New Comum.Filtro2(minhaSESSAO)
        Dim objFILTRO3 As New Comum.Filtro3(minhaSESSAO)
        Dim objFILTRO4 As New Comum.Filtro4(minhaSESSAO)
        Dim objFILTRO5 As New Comum.Filtro5(minhaSESSAO)

        ' filtrosRelatorio is ByRef, so the validator and RetornarFiltrosSqlRelPessoas can change
        ' the caller's filter object.
        Retorno.Resultado = ValidarFiltrosRelatorioPessoas(filtrosRelatorio)

        If Retorno.Resultado <> Comum.modPUBLICO.TipoResultado.Sucesso Then
            Retorno.DataTable = Nothing
            Return Retorno
        End If


        ' sFiltroSQL is a run of conditions appended right after WHERE. The handling below expects
        ' it to begin with "and" when it is not empty, because a default state condition may come
        ' first.
        Dim sFiltroSQL As String = RetornarFiltrosSqlRelPessoas(filtrosRelatorio)

        ' The query returns only ids and company ids; the full record is loaded per person in the
        ' loop. The inner joins drop any person whose classification, company, schedule or level
        ' id has no matching row.
        stSQL.Append("SELECT pessoas.id, pessoas.empresa_id ")
        stSQL.Append("FROM pessoas inner join classificacoes ON pessoas.classificacao_id = classificacoes.id ")
        stSQL.Append("INNER JOIN empresas ON pessoas.empresa_id = empresas.id ")
        stSQL.Append("INNER JOIN horarios ON pessoas.horario_id = horarios.id ")
        stSQL.Append("INNER JOIN niveis ON pessoas.nivel_id = niveis.id ")
        ' Vehicle tables are joined only for a plate search. There is no DISTINCT, so a person
        ' linked to several matching vehicles comes back once per link, and the loop below
        ' builds a sheet only for the first of those rows.
        If filtrosRelatorio.Placa.Trim.Length > 0 Then
            stSQL.Append("INNER JOIN pessoas_veiculos ON pessoas.id = pessoas_veiculos.pessoa_id ")
            stSQL.Append("INNER JOIN veiculos ON  pessoas_veiculos.veiculo_id = veiculos.id ")
        End If
        ' The WHERE clause always gets exactly one leading condition. If the filters contain no
        ' "pessoas.estado =" test, people in the Desligado state are excluded by default, and the
        ' filters' leading "and" joins onto that. If the filters do test the state, that default
        ' is left out, so the filters' own leading "and" is cut off below.
        stSQL.Append(" where ")
        If Not sFiltroSQL.ToString.Contains("pessoas.estado =") Then
            ' The enum is written as its integer value, giving "pessoas.estado <> n" with n =
            ' CInt(TipoEstadoPessoa.Desligado).
            stSQL.Append(" pessoas.estado <> ") : stSQL.Append(CInt(TipoEstadoPessoa.Desligado).ToString)
        End If
        ' The start-with check is case-insensitive, but the Contains check is case-sensitive.
        ' Remove(0, 4) cuts the first four characters of the untrimmed string. For "and
        ' pessoas.estado = 1" it leaves "pessoas.estado = 1", so the clause reads "where
        ' pessoas.estado = 1".
        If sFiltroSQL.ToString.Trim.ToLower.StartsWith("and") AndAlso sFiltroSQL.ToString.Trim.Contains("pessoas.estado =") Then
            sFiltroSQL = sFiltroSQL.ToString.Remove(0, 4)
        End If
        stSQL.Append(sFiltroSQL.ToString)


        Retorno.DataTable = Consulta.RetornaTabela(stSQL.ToString, 0, False)
        Retorno.DataTable.Columns.Add("linha", GetType(String))

        ' Only the first row's company decides the logo, so one logo serves the whole report even
        ' when people belong to different companies. With no rows, company 1 is used.
        Dim EmpresaID As Integer
        If Retorno.DataTable.Rows.Count > 0 Then
            EmpresaID = CInt(Retorno.DataTable.Rows(0)("empresa_id"))
        Else
            EmpresaID = 1
        End If

        ' objEmpresas also supplies the company names printed in the EMPRESA line of each sheet.
        Dim objEmpresas As New Empresas(minhaSESSAO, False, False)

        Retorno.Logo = objEmpresas.RetornaLogo(EmpresaID)

        Dim strLinha As New StringBuilder
        Dim NovaTabela As New DataTable
        NovaTabela.Columns.Add("pessoaid", GetType(Integer))
        NovaTabela.Columns.Add("linha", GetType(String))

        ' Holds the ids already turned into a sheet.
        Dim PessoasListadas As New System.Collections.Generic.HashSet(Of Integer)

        For Each DR As DataRow In Retorno.DataTable.Rows
            ' HashSet.Add returns False for an id it already holds, which is how the repeated rows
            ' are skipped.
            If Not PessoasListadas.Add(CInt(DR("id"))) Then Continue For
            ' objPESSOA is reset to a fresh value before each lookup, so nothing from the previous
            ' person is still in it when LocalizarPessoa starts.
            objPESSOA = New Pessoas.stuPESSOA
            ' A person the lookup cannot find produces no rows at all, with no placeholder and no
            ' error.
            If objPessoas.LocalizarPessoa(CInt(DR("id")), objPESSOA) = True Then

                With strLinha
                    ' Section titles are written with no indent. Field lines are two spaces, the
                    ' label padded to 20 characters, then the value, so values start at character
                    ' 23; for "NOME" that is "  NOME" plus 16 spaces. PadRight never truncates, so
                    ' a label longer than 20 pushes its value to the right.
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("DADOS DE IDENTIFICAÇÃO", False, False))
                    .Clear()
                    .Append("  ")
                    ' The label comes from configuration, with "Nº Provisório" used when no name
                    ' is configured.
                    .Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").PadRight(20))
                    .Append(objPESSOA.NIdentificador)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NOME", False, False).PadRight(20))
                    .Append(objPESSOA.Nome)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    ' A blank row, a title row and another blank row set off each section.
                    NovaTabela.Rows.Add(objPESSOA.ID, "")
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("DADOS GENÉRICOS", False, False))
                    NovaTabela.Rows.Add(objPESSOA.ID, "")

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CLASSIFICAÇÃO", False, False).PadRight(20))
                    .Append(objCLASSIFICACAO.RetornaDescricao(objPESSOA.ClassificacaoID))
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("EMPRESA", False, False).PadRight(20))
                    .Append(objEmpresas.RetornaNome(objPESSOA.EmpresaID))
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("ESTADO", False, False).PadRight(20))
                    ' A state outside these four cases leaves the value after the ESTADO label
                    ' blank.
                    Select Case objPESSOA.Estado
                        Case TipoEstadoPessoa.Ativo
                            .Append(minhaSESSAO.TraduzPalavra("Ativo", False, False))
                        Case TipoEstadoPessoa.Bloqueado
                            .Append(minhaSESSAO.TraduzPalavra("Bloqueado", False, False))
                        Case TipoEstadoPessoa.Desligado
                            .Append(minhaSESSAO.TraduzPalavra("Desligado", False, False))
                        Case TipoEstadoPessoa.Livre
                            .Append(minhaSESSAO.TraduzPalavra("Livre", False, False))
                    End Select
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    ' The schedule line is printed only for active people. The level line is
                    ' printed only when, in addition, the schedule id is exactly 1.
                    If objPESSOA.Estado = TipoEstadoPessoa.Ativo Then
                        .Clear()
                        .Append("  ")
                        .Append(minhaSESSAO.TraduzPalavra("HORÁRIO", False, False).PadRight(20))
                        .Append(objHorarios.RetornaNome(objPESSOA.HorarioID))
                        NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                        If objPESSOA.HorarioID = 1 Then
                            .Clear()
                            .Append("  ")
                            .Append(minhaSESSAO.TraduzPalavra("NÍVEL", False, False).PadRight(20))
                            .Append(objNIVEIS.RetornaDescricao(objPESSOA.NivelID))
                            NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                        End If
                    End If

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("VALIDADE INÍCIO", False, False).PadRight(20))
                    ' A start date equal to New Date (01/01/0001) counts as unset and leaves the
                    ' value blank. The time is appended only after a date, giving the pattern
                    ' dd/MM/yyyy HH:mm.
                    If Not IsNothing(objPESSOA.ValidadeDataIni) AndAlso objPESSOA.ValidadeDataIni <> New Date Then
                        .Append(Format(objPESSOA.ValidadeDataIni, "dd/MM/yyyy"))
                        .Append(" ")
                        If Not IsNothing(objPESSOA.ValidadeHoraIni) Then .Append(Format(CDate(objPESSOA.ValidadeHoraIni), "HH:mm"))
                    End If
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("VALIDADE FIM", False, False).PadRight(20))
                    ' The end date follows the same rules as the start date: New Date counts as
                    ' unset, and the time appears only after a date.
                    If Not IsNothing(objPESSOA.ValidadeDataFim) AndAlso objPESSOA.ValidadeDataFim <> New Date Then
                        .Append(Format(objPESSOA.ValidadeDataFim, "dd/MM/yyyy"))
                        .Append(" ")
                        If Not IsNothing(objPESSOA.ValidadeHoraFim) Then .Append(Format(CDate(objPESSOA.ValidadeHoraFim), "HH:mm"))
                    End If
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("OBSERVAÇÕES", False, False).PadRight(20))
                    .Append(objPESSOA.Obs)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    NovaTabela.Rows.Add(objPESSOA.ID, "")
                    ' ENDEREÇO is used both as the section title and as the label of the street
                    ' line inside it.
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("ENDEREÇO", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("ENDEREÇO", False, False).PadRight(20))
                    .Append(objPESSOA.Endereco)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("BAIRRO", False, False).PadRight(20))
                    .Append(objPESSOA.Bairro)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    ' City and state share one line. The UF label is padded to 4 characters, so
                    ' for "UF" the state value follows after two extra spaces.
                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CIDADE", False, False).PadRight(20))
                    .Append(objPESSOA.Cidade)
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("UF", False, False).PadRight(4))
                    .Append(objPESSOA.UF)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CEP", False, False).PadRight(20))
                    .Append(objPESSOA.Cep)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("TELEFONE", False, False).PadRight(20))
                    .Append(objPESSOA.Telefone)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CELULAR", False, False).PadRight(20))
                    .Append(objPESSOA.Celular)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("EMAIL", False, False).PadRight(20))
                    .Append(objPESSOA.EMail)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)


                    NovaTabela.Rows.Add(objPESSOA.ID, "")
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("DOCUMENTOS", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("RG", False, False).PadRight(20))
                    ' The RG is padded to 40 characters, or replaced by 40 spaces when missing, so
                    ' the EXPEDIÇÃO label starts 62 characters into the line on every sheet. An RG
                    ' longer than 40 is not cut and shifts the rest of the line.
                    If Not IsNothing(objPESSOA.RG) Then .Append(objPESSOA.RG.PadRight(40)) Else .Append(Space(40))
                    .Append(minhaSESSAO.TraduzPalavra("EXPEDIÇÃO", False, False).PadRight(15))
                    ' An issue date equal to New Date prints nothing. The "  SSP" part still
                    ' follows, so a missing date shortens the line, unlike a missing RG.
                    If Not IsNothing(objPESSOA.RGExped) AndAlso objPESSOA.RGExped <> New Date Then .Append(Format(objPESSOA.RGExped, "dd/MM/yyyy"))
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("SSP", False, False).PadRight(5))
                    ' A missing SSP is filled with 3 spaces.
                    If Not IsNothing(objPESSOA.RGSSP) Then .Append(objPESSOA.RGSSP) Else .Append(Space(3))
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CPF", False, False).PadRight(20))
                    .Append(objPESSOA.CPF)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    NovaTabela.Rows.Add(objPESSOA.ID, "")
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("FILIAÇÃO", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("PAI", False, False).PadRight(20))
                    .Append(objPESSOA.NomePai)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("MÃE", False, False).PadRight(20))
                    .Append(objPESSOA.NomeMae)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    NovaTabela.Rows.Add(objPESSOA.ID, "")
                    ' This section prints the person's own employer fields (EmpresaNome,
                    ' EmpresaFone, Ramal). These are separate from the registered company shown
                    ' under DADOS GENÉRICOS.
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("PROFISSÃO", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("EMPRESA", False, False).PadRight(20))
                    .Append(objPESSOA.EmpresaNome)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("CARGO", False, False).PadRight(20))
                    .Append(objPESSOA.Cargo)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("TELEFONE", False, False).PadRight(20))
                    .Append(objPESSOA.EmpresaFone)
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("RAMAL", False, False).PadRight(8))
                    .Append(objPESSOA.Ramal)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    NovaTabela.Rows.Add(objPESSOA.ID, "")
                    NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("DIVERSOS", False, False))

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NASCIMENTO", False, False).PadRight(20))
                    If Not IsNothing(objPESSOA.Nascimento) AndAlso objPESSOA.Nascimento <> New Date Then .Append(Format(objPESSOA.Nascimento, "dd/MM/yyyy"))
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("SEXO", False, False).PadRight(20))
                    ' There is no third outcome: any value other than True prints Feminino.
                    If objPESSOA.SexoMasculino = True Then
                        .Append(minhaSESSAO.TraduzPalavra("Masculino", False, False))
                    Else
                        .Append(minhaSESSAO.TraduzPalavra("Feminino", False, False))
                    End If
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("ESTADO CIVIL", False, False).PadRight(20))
                    .Append(objESTADOS_CIVIS.RetornaDescricao(objPESSOA.EstadoCivilID))
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NACIONALIDADE", False, False).PadRight(20))
                    .Append(objPESSOA.Pais)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    .Append(minhaSESSAO.TraduzPalavra("NATURALIDADE", False, False).PadRight(20))
                    .Append(objPESSOA.Naturalidade)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    .Clear()
                    .Append("  ")
                    ' This configurable label falls back to the same "Nº Provisório" default as
                    ' the identifier line at the top.
                    .Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório").PadRight(20))
                    .Append(objPESSOA.NFolha)
                    NovaTabela.Rows.Add(objPESSOA.ID, .ToString)

                    ' Each of the five filter lines appears only when its id is nonzero. Its label
                    ' is the configured name Nome_FiltroN in upper case, padded to 20 like the
                    ' fixed labels.
                    If objPESSOA.Filtro1ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro1")).PadRight(20))
                        .Append(objFILTRO1.RetornaDescricao(objPESSOA.Filtro1ID))
                        NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                    End If

                    If objPESSOA.Filtro2ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro2")).PadRight(20))
                        .Append(objFILTRO2.RetornaDescricao(objPESSOA.Filtro2ID))
                        NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                    End If

                    If objPESSOA.Filtro3ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro3")).PadRight(20))
                        .Append(objFILTRO3.RetornaDescricao(objPESSOA.Filtro3ID))
                        NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                    End If

                    If objPESSOA.Filtro4ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro4")).PadRight(20))
                        .Append(objFILTRO4.RetornaDescricao(objPESSOA.Filtro4ID))
                        NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                    End If

                    If objPESSOA.Filtro5ID <> 0 Then
                        .Clear()
                        .Append("  ")
                        .Append(UCase(minhaSESSAO.LerConfig("Nome_Filtro5")).PadRight(20))
                        .Append(objFILTRO5.RetornaDescricao(objPESSOA.Filtro5ID))
                        NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                    End If

                    NovaTabela.Rows.Add(objPESSOA.ID, "")

                    ' stSQL is reused here after the main query has already run, so clearing it is
                    ' harmless. This runs one extra query per printed person.
                    Dim PerguntasAdicionais As New DataTable
                    stSQL.Clear()
                    stSQL.Append("select r.resposta, p.descricao, p.grupo ")
                    stSQL.Append("from pessoas_respostas r ")
                    stSQL.Append("INNER JOIN  perguntas_adicionais p ON p.id = r.pergunta_id ")
                    ' The person id is an Integer appended straight into the SQL. Only answers to
                    ' questions not flagged nao_imprimir are selected.
                    stSQL.Append("where pessoa_id = ") : stSQL.Append(objPESSOA.ID)
                    stSQL.Append(" and p.nao_imprimir = ") : stSQL.Append(Consulta.BooleanSQL(False))
                    ' Ordering by group first keeps each group's answers together, so the header
                    ' check below emits one header per group. Within a group, the answers follow
                    ' the question order.
                    stSQL.Append(" order by grupo, ordem")
                    PerguntasAdicionais = Consulta.RetornaTabela(stSQL.ToString, 0, False)

                    ' The PERGUNTAS ADICIONAIS title appears only when the person has at least one
                    ' printable answer.
                    If PerguntasAdicionais.Rows.Count <> 0 Then
                        NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra("PERGUNTAS ADICIONAIS", False, False))

                        Dim grupo As String = ""

                        For Each row As DataRow In PerguntasAdicionais.Rows
                            ' A group header row is added whenever the group differs from the
                            ' previous row's group. The group name is upper-cased before it is
                            ' translated.
                            If row("grupo").ToString <> grupo Then
                                NovaTabela.Rows.Add(objPESSOA.ID, minhaSESSAO.TraduzPalavra(UCase(row("grupo").ToString), False, False))
                                grupo = row("grupo").ToString
                            End If

                            .Clear()
                            .Append("  ")
                            ' Question descriptions are padded to 40 characters, twice the width
                            ' of the fixed field labels, so the answers form their own column.
                            .Append(row("descricao").ToString.PadRight(40))
                            .Append(row("resposta").ToString)
                            NovaTabela.Rows.Add(objPESSOA.ID, .ToString)
                        Next

                    End If

                End With
            End If
        Next

        ' The table returned by the query is replaced by the sheet lines; only its ids and first
        ' company id were used.
        Retorno.DataTable = NovaTabela

        Return Retorno
    End Function

    ''' <summary>
    ''' Lists product code, description, type name and sale price. Each active filter adds one SQL
    ''' condition and one sentence to the subtitle, so the printed subtitle describes exactly the
    ''' filters applied. The logo always comes from company 1.
    ''' </summary>
    Public Function DtRelConsumoListaPrecos(ByVal Filtros As stuFILTROS_CONSUMO) As stuRELATORIO
        Dim RETORNO As New stuRELATORIO, SQL As New StringBuilder
        Dim Consulta As New Comum.Consultas(minhaSESSAO)
        Dim OBJEMPRESAS As New Empresas(minhaSESSAO, False, False)
        Dim TABELA As DataTable, SUBTITULO As New StringBuilder
        Dim LOGO As Image

        SQL.Append("select p.codigo, p.descricao, t.descricao as tipo, p.valor_venda ")
        ' The join with product types is written as a comma join, with the id match in the WHERE
        ' clause.
        SQL.Append("from produtos p, produtos_tipos t ")
        SQL.Append("where p.tipo_produto_id = t.id")

        ' Double.MinValue means "no stock filter"; any other value turns it on. For example,
        ' Estoque = 5 with MenorIgual adds " and p.qt_disponivel <= " plus ValorSQL("5"), and the
        ' subtitle reads "Estoque menor ou igual à 5. " after translation.
        If Filtros.Estoque > Double.MinValue Then
            SQL.Append(" and p.qt_disponivel")
            SUBTITULO.Append(minhaSESSAO.TraduzPalavra("Estoque", False, False))

            ' With an operator other than these three, neither the SQL nor the subtitle gets an
            ' operator.
            Select Case Filtros.EstoqueOperador
                Case ConsumoTipoOperador.Igual
                    SQL.Append(" = ")
                    SUBTITULO.Append(" ") : SUBTITULO.Append(minhaSESSAO.TraduzPalavra("igual à", False, False).ToLower) : SUBTITULO.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    SQL.Append(" <= ")
                    SUBTITULO.Append(" ") : SUBTITULO.Append(minhaSESSAO.TraduzPalavra("menor ou igual à", False, False).ToLower) : SUBTITULO.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    SQL.Append(" >= ")
                    SUBTITULO.Append(" ") : SUBTITULO.Append(minhaSESSAO.TraduzPalavra("maior ou igual à", False, False).ToLower) : SUBTITULO.Append(" ")
            End Select

            ' The same number is formatted twice: through ValorSQL for the query and through
            ' AcertaSeparador for the subtitle.
            SQL.Append(Consulta.ValorSQL(Filtros.Estoque.ToString))
            SUBTITULO.Append(Comum.modPUBLICO.AcertaSeparador(Filtros.Estoque)) : SUBTITULO.Append(". ")
        End If

        ' The price filter works like the stock filter above, on p.valor_venda, with
        ' Double.MinValue meaning "not set".
        If Filtros.Preco > Double.MinValue Then
            SQL.Append(" and p.valor_venda")
            SUBTITULO.Append(minhaSESSAO.TraduzPalavra("Preço", False, False))

            Select Case Filtros.PrecoOperador
                Case ConsumoTipoOperador.Igual
                    SQL.Append(" = ")
                    SUBTITULO.Append(" ") : SUBTITULO.Append(minhaSESSAO.TraduzPalavra("igual à", False, False).ToLower) : SUBTITULO.Append(" ")
                Case ConsumoTipoOperador.MenorIgual
                    SQL.Append(" <= ")
                    SUBTITULO.Append(" ") : SUBTITULO.Append(minhaSESSAO.TraduzPalavra("menor ou igual à", False, False).ToLower) : SUBTITULO.Append(" ")
                Case ConsumoTipoOperador.MaiorIgual
                    SQL.Append(" >= ")
                    SUBTITULO.Append(" ") : SUBTITULO.Append(minhaSESSAO.TraduzPalavra("maior ou igual à", False, False).ToLower) : SUBTITULO.Append(" ")
            End Select

            SQL.Append(Consulta.ValorSQL(Filtros.Preco.ToString))
            SUBTITULO.Append(Comum.modPUBLICO.AcertaSeparador(Filtros.Preco)) : SUBTITULO.Append(". ")
        End If

        ' Zero or a negative id means all products. The subtitle shows ProdutoNome as given in the
        ' filters, not a name read from the database.
        If Filtros.ProdutoID > 0 Then
            SQL.Append(" and p.id = ") : SQL.Append(Filtros.ProdutoID.ToString)
            SUBTITULO.Append(minhaSESSAO.TraduzPalavra("Produto", False, False)) : SUBTITULO.Append(": ") : SUBTITULO.Append(Filtros.ProdutoNome) : SUBTITULO.Append(". ")
        End If

        ' The type filter follows the same pattern, with its subtitle taken from TipoProdutoNome.
        If Filtros.TipoProdutoID > 0 Then
            SQL.Append(" and t.id = ") : SQL.Append(Filtros.TipoProdutoID.ToString)
            SUBTITULO.Append(minhaSESSAO.TraduzPalavra("Tipo de Produto", False, False)) : SUBTITULO.Append(": ") : SUBTITULO.Append(Filtros.TipoProdutoNome) : SUBTITULO.Append(". ")
        End If

        ' This restricts the list to products whose available quantity is strictly below their
        ' minimum.
        If Filtros.SomenteProdutosParaReposicao Then
            SQL.Append(" and p.qt_disponivel < p.qt_minimo")
            SUBTITULO.Append(minhaSESSAO.TraduzPalavra("Somente produtos para reposição", False, False)) : SUBTITULO.Append(". ")
        End If

        ' With any other Ordenacao value, no ORDER BY is added and the row order is left to the
        ' database.
        Select Case Filtros.Ordenacao
            Case ConsumoTipoOrdem.Codigo
                SQL.Append(" order by p.codigo")
            Case ConsumoTipoOrdem.Descricao
                SQL.Append(" order by p.descricao")
        End Select

        TABELA = Consulta.RetornaTabela(SQL.ToString, 0, False)
        ' Unlike the person report, this logo does not depend on the rows returned; it is always
        ' company 1's.
        LOGO = OBJEMPRESAS.RetornaLogo(1)

        RETORNO.DataTable = TABELA
        RETORNO.Subtitulo = SUBTITULO.ToString
        RETORNO.Logo = LOGO

        Return RETORNO
    End Function

End Class
