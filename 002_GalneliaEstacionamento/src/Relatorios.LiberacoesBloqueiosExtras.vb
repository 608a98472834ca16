' Builds the data for five listing reports (provisional numbers, extra releases, extra blocks,
' timetable distribution and vehicles) by assembling SQL text in a StringBuilder, running it
' through Comum.Consultas and then reshaping the resulting DataTable. Unless an explicit filter
' takes their place, each builder appends the company and classification restriction lists
' returned by Comum.Usuarios for the session user. In parallel, it builds a translated subtitle
' that mirrors the active filters. Four methods return a stuRELATORIO with the table and a company
' logo. The block report instead writes its table, subtitle and logo straight into a Stimulsoft
' report passed by reference.
Imports System.Drawing
Imports System.Text
Imports Galnelia.Comum

Partial Public Class Relatorios

    ''' <summary>
    ''' Lists people who have a provisional number, with their validity period merged into one text
    ''' column. It returns the table, a subtitle describing the filters and order, and the logo of
    ''' the first listed person's company.
    ''' </summary>
    Public Function DtRelNumerosProvisorios(filtrosRelatorio As FiltrosrelatorioNumerosProvisorios) As stuRELATORIO
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim comandoSQL As New StringBuilder
        Dim subTitulo As New StringBuilder
        Dim usuarios As New Comum.Usuarios(minhaSESSAO)
        Dim dt As DataTable
        Dim empresaId As Integer
        Dim logo As Image

        '***
        'Monta o comando select 
        '***
        comandoSQL.Append("select n_identificador, nome, n_provisorio, provisorio_inicio, provisorio_fim, empresa_id ")
        ' The base condition already opens the WHERE clause, so every later filter can simply
        ' start with " and ".
        comandoSQL.Append("from pessoas p where n_provisorio is not null")

        'Restrição de empresas
        Dim restricao As String = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        ' The restriction text is appended right after "in", so it has to already be a
        ' parenthesised list; an empty or Nothing result adds no condition.
        If Not String.IsNullOrEmpty(restricao) Then
            comandoSQL.Append(" and empresa_id in ")
            comandoSQL.Append(restricao)
        End If

        'Classificacao
        If filtrosRelatorio.ClassificacaoId > 0 Then
            comandoSQL.Append(" and classificacao_id = ")
            comandoSQL.Append(filtrosRelatorio.ClassificacaoId.ToString())
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.ClassificacaoNome)
            subTitulo.Append(". ")
        Else
            'Restricao dos niveis da classificao
            restricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(restricao) Then
                comandoSQL.Append(" and classificacao_id in ")
                comandoSQL.Append(restricao)
            End If
        End If

        'Tipo Validade
        If filtrosRelatorio.SomenteVencidos Then
            comandoSQL.Append(" and provisorio_fim <= ")
            comandoSQL.Append(consultas.DataSQL(Now.Date))
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Somente vencidos", False, False) & ". ")
        ElseIf filtrosRelatorio.DataInicio <> Nothing Or filtrosRelatorio.DataFim <> Nothing Then
            Dim campoValidade As String
            If filtrosRelatorio.TipoValidade = Comum.TipoValidade.Inicial Then
                campoValidade = "provisorio_inicio"
                subTitulo.Append(minhaSESSAO.TraduzPalavra("Validade Inicial", False, False) & ": ")
            Else
                campoValidade = "provisorio_fim"
                subTitulo.Append(minhaSESSAO.TraduzPalavra("Validade Final", False, False) & ": ")
            End If
            ' The dates go in as named parameters rather than literals. The placeholders here must
            ' match the bindings added after PreparaSelectComando.
            If filtrosRelatorio.DataInicio <> Nothing Then
                comandoSQL.Append(" and " & campoValidade & " >= @datainicio")
                subTitulo.Append(filtrosRelatorio.DataInicio.ToString("dd/MM/yyyy"))
            End If
            ' The connecting word is written even when a bound is missing. For example, with only
            ' DataFim set the subtitle reads "Validade Final:  até <date>." with the start left
            ' blank.
            subTitulo.Append(" " & minhaSESSAO.TraduzPalavra("até", False, False) & " ")
            If filtrosRelatorio.DataFim <> Nothing Then
                comandoSQL.Append(" and " & campoValidade & " <= @datafim")
                subTitulo.Append(filtrosRelatorio.DataFim.ToString("dd/MM/yyyy"))
            End If
            subTitulo.Append(". ")
        End If

        'Numero Provisorio
        If Not String.IsNullOrEmpty(filtrosRelatorio.NumeroProvisorio) Then
            ' Leading zeros are stripped before the comparison, and the stripped value is written
            ' back into the filter object, so the subtitle shows the stripped form as well. Single
            ' quotes are doubled before the value is embedded in the literal.
            filtrosRelatorio.NumeroProvisorio = TiraZerosEsquerda(filtrosRelatorio.NumeroProvisorio)
            comandoSQL.Append(" and n_provisorio = '")
            comandoSQL.Append(Replace(filtrosRelatorio.NumeroProvisorio, "'", "''"))
            comandoSQL.Append("'")
            ' The label comes from the configurable field name, with "Nº Provisório" as the
            ' fallback text.
            subTitulo.Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & ": ")
            subTitulo.Append(filtrosRelatorio.NumeroProvisorio)
            subTitulo.Append(". ")
        End If

        'Ordenacao
        subTitulo.Append(minhaSESSAO.TraduzPalavra("Ordem", False, False) & ": ")
        ' Any Ordem value other than Nome sorts by provisional number.
        If filtrosRelatorio.Ordem = OrdemRelNumerosProv.Nome Then
            comandoSQL.Append(" order by nome asc")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Nome", False, False))
        Else
            comandoSQL.Append(" order by n_provisorio asc")
            subTitulo.Append(minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório"))
        End If
        subTitulo.Append(".")

        'Retorna a tabela com os registros
        consultas.PreparaSelectComando(comandoSQL.ToString, 0)
        ' These tests mirror the ones that appended @datainicio and @datafim. Binding a parameter
        ' whose placeholder was not added, or leaving a placeholder unbound, would make the
        ' command and its parameters disagree.
        If Not filtrosRelatorio.SomenteVencidos And filtrosRelatorio.DataInicio <> Nothing Then consultas.Insere_Parametro("@datainicio", filtrosRelatorio.DataInicio, Galnelia.DBA.TiposCampos.DataHora)
        If Not filtrosRelatorio.SomenteVencidos And filtrosRelatorio.DataFim <> Nothing Then consultas.Insere_Parametro("@datafim", filtrosRelatorio.DataFim, Galnelia.DBA.TiposCampos.DataHora)
        dt = consultas.RetornaSelectComando()

        'Concatena provisorio_inicio e provisorio_fim
        dt.Columns.Add("validade", GetType(String))
        ' The text is only built when both dates are present; a row missing either one gets an
        ' empty string. Example: a start and an end become "dd/MM/yyyy até dd/MM/yyyy", with the
        ' connecting word translated.
        For Each row As DataRow In dt.Rows
            If row("provisorio_inicio") IsNot DBNull.Value And row("provisorio_fim") IsNot DBNull.Value Then
                row("validade") = CType(row("provisorio_inicio"), Date).ToString("dd/MM/yyyy") & " " & minhaSESSAO.TraduzPalavra("até", False, False) & " " &
                                  CType(row("provisorio_fim"), Date).ToString("dd/MM/yyyy")
            Else
                row("validade") = ""
            End If
        Next

        'Remove as colunas com as datas do banco
        dt.Columns.Remove(dt.Columns("provisorio_inicio"))
        dt.Columns.Remove(dt.Columns("provisorio_fim"))

        'Verifica se a coluna identificador deve ser ocultada
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            ' With identifier masking turned on in the config, the n_identificador column is
            ' hidden.
            OcultaColuna(dt, "n_identificador")
        End If

        'Se não tiver nenhum registro retorna a primeira empresa
        If dt.Rows.Count > 0 Then
            empresaId = dt.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If

        'Recebe a imagem com o logo da empresa
        logo = (New Empresas(minhaSESSAO, False, False)).RetornaLogo(empresaId)

        'Retorna os dados e o subtitulo
        Return New stuRELATORIO With {.DataTable = dt, .Subtitulo = subTitulo.ToString, .Logo = logo}
    End Function

    ''' <summary>
    ''' Lists extra releases for active people, together with the name and date of whoever created
    ''' or last changed each release. Only the table and logo are set; Subtitulo is left at its
    ''' default.
    ''' </summary>
    Public Function DtRelLiberacoesExtras(filtrosRelatorio As FiltrosRelatorioLiberacoesExtras) As stuRELATORIO
        Dim comandoSQL As New StringBuilder
        Dim dt As New DataTable
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim usuarios As New Comum.Usuarios(minhaSESSAO)
        Dim restricao As String
        Dim empresaId As Integer
        Dim DadosRelatorio As stuRELATORIO

        ' The inner select is wrapped as t so that the outer query can join usuarios on the
        ' computed last-user id, which a plain column join could not do.
        With comandoSQL
            'SELECT que pega o ID do último usuário
            .Append("SELECT t.*, u.nome AS ultima_alteracao_usu_nome FROM (")

            'Select da liberação extra
            .Append("SELECT liberacoes_extras.data_inicio, liberacoes_extras.data_fim, ")
            .Append("liberacoes_extras.hora_inicio, liberacoes_extras.hora_fim, ")
            .Append("pessoas.n_identificador, pessoas.nome, classificacoes.descricao AS classificacao, pessoas.empresa_id, ")

            'Usado para pegar o id do ultimo usuario que alterou a liberação
            .Append("CASE ")
            .Append("WHEN liberacoes_extras.alteracao_usu_id IS NULL THEN liberacoes_extras.criacao_usu_id ")
            .Append("ELSE liberacoes_extras.alteracao_usu_id ")
            .Append("END AS ultima_alteracao_usu_id, ")

            'Usado para pegar a data da ultima alteração da liberação
            .Append("CASE ")
            ' This CASE tests alteracao_usu_id rather than alteracao_data, so the creation date is
            ' picked in exactly the same rows where the creator's id is picked above.
            .Append("WHEN liberacoes_extras.alteracao_usu_id IS NULL THEN liberacoes_extras.criacao_data ")
            .Append("ELSE liberacoes_extras.alteracao_data ")
            .Append("END AS ultima_alteracao_data ")

            .Append("FROM liberacoes_extras, pessoas, classificacoes ")
            .Append("WHERE liberacoes_extras.pessoa_id = pessoas.id AND pessoas.classificacao_id = classificacoes.id ")
            .Append("AND pessoas.estado <> ")
            .Append(EstadosPis.Inativo.ToString)

            'Filtra pro data
            If filtrosRelatorio.DataInicial <> Nothing And filtrosRelatorio.DataFinal <> Nothing Then
                .Append(" AND ")
                If filtrosRelatorio.TipoData = TipoData.DataInicial Then
                    .Append("liberacoes_extras.data_inicio")
                Else
                    .Append("liberacoes_extras.data_fim")
                End If
                .Append(" BETWEEN ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataInicial))
                .Append(" AND ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataFinal))
            End If

            'Filtro pela classificação
            If filtrosRelatorio.ClassificacaoId > 0 Then
                .Append(" AND pessoas.classificacao_id = ")
                .Append(filtrosRelatorio.ClassificacaoId)
            Else
                ' Length is read directly on the result, so this path expects a string rather than
                ' Nothing; an empty string adds no condition.
                restricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
                If restricao.Length <> 0 Then
                    .Append(" and pessoas.classificacao_id in ")
                    .Append(restricao)
                End If
            End If

            'restrições de empresas
            restricao = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If restricao.Length <> 0 Then
                .Append(" and pessoas.empresa_id in ")
                .Append(restricao)
            End If

            'Filtro pela pessoa
            If filtrosRelatorio.PessoaId > 0 Then
                .Append(" AND pessoas.id = ")
                .Append(filtrosRelatorio.PessoaId)
            End If

            'Fecha o select da liberação extra e faz um inner join com usuários para pegar o nome do usuário
            .Append(") t ")
            .Append("INNER JOIN usuarios u ON u.id = t.ultima_alteracao_usu_id")

        End With
        dt = consultas.RetornaTabela(comandoSQL.ToString, 0, False)

        'Verifica se a coluna identificador deve ser ocultada
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(dt, "n_identificador")
        End If

        ' The query has no ORDER BY, so the company used for the logo is whatever row the database
        ' returns first. An empty result falls back to company id 1.
        If dt.Rows.Count > 0 Then
            empresaId = dt.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If

        DadosRelatorio.DataTable = dt
        DadosRelatorio.Logo = (New Empresas(minhaSESSAO, False, False)).RetornaLogo(empresaId)

        Return DadosRelatorio

    End Function

    ''' <summary>
    ''' Fills a Stimulsoft report passed by reference with extra blocks, instead of returning a
    ''' structure. The report must already contain the named text components, at least one
    ''' dictionary data source, and the SubTitulo and LogoEmpresa variables.
    ''' </summary>
    Public Sub DtRelBloqueiosExtras(filtrosRelatorio As FiltrosRelatorioBloqueiosExtras, ByRef report As Stimulsoft.Report.StiReport)
        Dim sqlSelect As New StringBuilder
        Dim sqlSubTitulo As New StringBuilder
        Dim dt As DataTable
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim usuario As New Comum.Usuarios(minhaSESSAO)
        Dim restricao As String
        Dim empresaId As Integer

        'Se o bloqueio for vencimento pega as variaveis do report e muda os textos
        If filtrosRelatorio.TipoData = TipoData.Vencimento Then
            With report
                For Each page As Stimulsoft.Report.Components.StiPage In .Pages
                    Dim lblNOME As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("lblNOME"), Stimulsoft.Report.Components.StiText)
                    Dim lblFIM As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("lblFIM"), Stimulsoft.Report.Components.StiText)
                    Dim lblINICIO As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("lblINICIO"), Stimulsoft.Report.Components.StiText)
                    Dim txtNOME As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("txtNOME"), Stimulsoft.Report.Components.StiText)
                    Dim txtDATA As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("txtDATA"), Stimulsoft.Report.Components.StiText)
                    Dim txtHORA As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("txtHORA"), Stimulsoft.Report.Components.StiText)
                    Dim txtSEP As Stimulsoft.Report.Components.StiText = CType(.GetComponents()("txtSEP"), Stimulsoft.Report.Components.StiText)

                    lblINICIO.Text = "Vencimento"
                    lblNOME.Left = lblFIM.Left
                    txtNOME.Left = lblFIM.Left
                    ' The name label is widened by lblFIM's width before lblFIM is set to zero;
                    ' doing it in the other order would add nothing.
                    lblNOME.Width = lblNOME.Width + lblFIM.Width
                    txtHORA.Width = 0
                    txtDATA.Width = 0
                    lblFIM.Width = 0
                    txtSEP.Width = 0
                Next
            End With
        End If

        'Tipo Vencimento, somente datas iniciais, onde data inicial = data final
        With sqlSelect
            .Append("select be.data_inicio, be.data_fim, ")
            .Append("be.hora_inicio, be.hora_fim, p.n_identificador, ")
            .Append("p.nome, c.descricao as classificacao, p.empresa_id ")
            .Append("from bloqueios_extras be, pessoas p, classificacoes c ")
            .Append("where be.pessoa_id = p.id and p.classificacao_id = c.id ")
            .Append("and p.estado <> ")
            .Append(EstadosPis.Inativo.ToString)
            ' Expiry blocks are stored with tipo 1 and filtered only on data_inicio, while the
            ' other kinds use tipo 0 and the column picked by TipoData. In every case both
            ' DataInicial and DataFinal are embedded without any check for unset values, so the
            ' caller has to supply both.
            If filtrosRelatorio.TipoData = TipoData.Vencimento Then
                .Append(" and be.tipo = 1 and be.data_inicio between ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataInicial))
                .Append(" and ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataFinal))
                sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("Vencimento", False, False))
            Else
                .Append(" and be.tipo = 0 and ")
                If filtrosRelatorio.TipoData = TipoData.DataInicial Then
                    .Append("be.data_inicio")
                    sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("Data Inicial", False, False)) '"Data Inicial"
                Else
                    .Append("be.data_fim")
                    sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("Data Final", False, False)) '"Data Final"
                End If
                .Append(" between ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataInicial))
                .Append(" and ")
                .Append(consultas.DataSQL(filtrosRelatorio.DataFinal))
            End If
            ' Produces text such as "Data Inicial entre dd/MM/yyyy e dd/MM/yyyy. ". The translated
            ' connecting words are lower-cased so they read naturally mid-sentence.
            sqlSubTitulo.Append(" ")
            sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("entre", False, False).ToLower) '"entre"
            sqlSubTitulo.Append(" ")
            sqlSubTitulo.Append(filtrosRelatorio.DataInicial.ToString("dd/MM/yyyy"))
            sqlSubTitulo.Append(" ")
            sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("e", False, False).ToLower) '"e"
            sqlSubTitulo.Append(" ")
            sqlSubTitulo.Append(filtrosRelatorio.DataFinal.ToString("dd/MM/yyyy"))
            sqlSubTitulo.Append(". ")
        End With

        'Filtro pela classificação
        If filtrosRelatorio.ClassificacaoId > 0 Then
            With sqlSelect
                .Append(" and p.classificacao_id = ")
                .Append(filtrosRelatorio.ClassificacaoId)
            End With
            sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False)) '"Classificação"
            sqlSubTitulo.Append(": ")
            sqlSubTitulo.Append(filtrosRelatorio.ClassificacaoNome)
            sqlSubTitulo.Append(". ")
        Else
            restricao = usuario.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If Not restricao.Length = 0 Then
                With sqlSelect
                    .Append(" and p.classificacao_id in ")
                    .Append(restricao)
                End With
            End If
        End If

        'Filtro pela pessoa
        If filtrosRelatorio.PessoaId > 0 Then
            With sqlSelect
                .Append(" and p.id = ")
                .Append(filtrosRelatorio.PessoaId)
            End With
            sqlSubTitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False)) '"Pessoa"
            sqlSubTitulo.Append(": ")
            sqlSubTitulo.Append(filtrosRelatorio.PessoaNome)
            sqlSubTitulo.Append(". ")
        End If

        'Restrição de empresas
        restricao = usuario.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If restricao.Length <> 0 Then
            sqlSelect.Append(" and p.empresa_id in ")
            sqlSelect.Append(restricao)
        End If

        dt = consultas.RetornaTabela(sqlSelect.ToString, 0, False)

        'Verifica se a coluna identificador deve ser ocultada
        If minhaSESSAO.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            OcultaColuna(dt, "n_identificador")
        End If

        If dt.Rows.Count > 0 Then
            empresaId = dt.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If

        ' The table is registered under the name "datatable", and the template's first data source
        ' is renamed and aliased to match. Synchronize then refreshes the dictionary against the
        ' registered data.
        report.RegData("datatable", dt)
        report.Dictionary.DataSources(0).Name = "datatable"
        report.Dictionary.DataSources(0).Alias = "datatable"
        report.Dictionary.Synchronize()

        ' The logo is assigned through ValueObject because it is an image object rather than text.
        report.Dictionary.Variables("SubTitulo").Value = sqlSubTitulo.ToString
        report.Dictionary.Variables("LogoEmpresa").ValueObject = (New Empresas(minhaSESSAO, False, False)).RetornaLogo(empresaId)

    End Sub

    ''' <summary>
    ''' Lists active people with the timetable that governs them. A horarioId of 0 keeps everyone
    ''' who qualifies. A value of 1 keeps only free people or people with an access level above 1,
    ''' who are shown under the restriction title. A value above 1 keeps only blocked people
    ''' assigned to that timetable.
    ''' </summary>
    Public Function DtRelDistribuicaoHorarios(horarioId As Integer) As stuRELATORIO
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim sqlSelect As New StringBuilder
        Dim usuarios As New Comum.Usuarios(minhaSESSAO)
        Dim empresaId As Integer
        Dim restricao As String
        Dim dt As DataTable
        Dim subTitulo As New StringBuilder
        ' This label is built once and used both as the horario value for level-based or free
        ' people and in the subtitle when horarioId is 1.
        Dim tituloRestricaoHorario As String = "(" & minhaSESSAO.TraduzPalavra("Níveis de Acesso", False, False) & " " & minhaSESSAO.TraduzPalavra("e", False, False) & " " & minhaSESSAO.TraduzPalavra("Livres", False, False) & ")"

        'Busca o select da tabela
        sqlSelect.Append("select p.n_folha, p.nome, p.n_identificador, e.nome as empresa, p.nivel_id, p.estado, p.horario_id, p.empresa_id ")
        sqlSelect.Append("from pessoas p, empresas e ")
        sqlSelect.Append("where e.id = p.empresa_id and p.estado <> ")
        sqlSelect.Append(EstadosPis.Inativo.ToString)

        'Restrição de empresas
        restricao = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricao) Then
            sqlSelect.Append(" and p.empresa_id in ")
            sqlSelect.Append(restricao)
        End If

        'Restricao de classificacao
        restricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
        If Not String.IsNullOrEmpty(restricao) Then
            sqlSelect.Append(" and p.classificacao_id in ")
            sqlSelect.Append(restricao)
        End If

        'Retorna a tabela com as informações
        dt = consultas.RetornaTabela(sqlSelect.ToString, 0, False)

        'Adiciona a coluna de horário
        dt.Columns.Add("horario", GetType(String))

        'Para cada registro
        Dim objHorarios As New Horarios(minhaSESSAO)
        ' The loop runs backwards so that RemoveAt only shifts rows that have already been
        ' visited. A forward loop would skip the row that follows each removal.
        Dim loopTo As Integer = dt.Rows.Count - 1
        For i As Integer = loopTo To 0 Step -1
            ' The first branch wins, so a free person who also has a horario_id is labelled with
            ' the restriction title and never with a timetable name. The null check on nivel_id
            ' comes before the cast, through AndAlso.
            If (CType(dt.Rows(i)("estado"), Integer) = EstadosPis.Livre Or (dt.Rows(i)("nivel_id") IsNot DBNull.Value AndAlso CType(dt.Rows(i)("nivel_id"), Integer) > 1)) Then
                'Coloca o retorno dos niveis liberados
                If horarioId < 2 Then
                    dt.Rows(i).Item("horario") = tituloRestricaoHorario
                Else
                    dt.Rows.RemoveAt(i)
                End If
            ElseIf (CType(dt.Rows(i)("estado"), Integer) = EstadosPis.Bloqueado And dt.Rows(i)("horario_id") IsNot DBNull.Value AndAlso CType(dt.Rows(i)("horario_id"), Integer) > 1) Then
                'Verifica o filtro e retorna o texto do horario
                If horarioId = 0 Or CType(dt.Rows(i)("horario_id"), Integer) = horarioId Then
                    dt.Rows(i).Item("horario") = objHorarios.RetornaNome(CType(dt.Rows(i)("horario_id"), Integer))
                Else
                    dt.Rows.RemoveAt(i)
                End If
            Else
                'Remove o registro 
                dt.Rows.RemoveAt(i)
            End If
        Next

        'Ordenação
        dt.DefaultView.Sort = "horario, nome"

        'Monta subtitulo
        If horarioId = 1 Then
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Horário", False, False)) '"Horário"
            subTitulo.Append(": ")
            subTitulo.Append(tituloRestricaoHorario)
            subTitulo.Append(". ")
        ElseIf horarioId > 1 Then
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Horário", False, False)) '"Horário"
            subTitulo.Append(": ")
            subTitulo.Append(objHorarios.RetornaNome(horarioId))
            subTitulo.Append(". ")
        End If

        ' ToTable materialises the view in sorted order, so the first row used for the logo below
        ' is the first one in horario and name order.
        dt = dt.DefaultView.ToTable()

        'Recebe a imagem com o logo da empresa
        Dim logo As Image = Nothing
        If dt.Rows.Count > 0 Then
            empresaId = dt.Rows(0).Item("empresa_id")
        Else
            empresaId = 1
        End If
        logo = (New Empresas(minhaSESSAO, False, False)).RetornaLogo(empresaId)

        ' Only n_folha is masked here, controlled by its own config key; n_identificador is
        ' returned as is.
        If minhaSESSAO.LerConfig("UsarMascaraNFolha").Equals("True") Then
            OcultaColuna(dt, "n_folha")
        End If

        Return New stuRELATORIO With {.DataTable = dt, .Subtitulo = subTitulo.ToString, .Logo = logo}
    End Function

    ''' <summary>
    ''' Lists vehicles by plate. People are joined in only when a person, company or classification
    ''' filter is set.
    ''' </summary>
    Public Function DtRelVeiculosListagemSimples(filtrosRelatorio As FiltrosRelatorioVeiculos) As stuRELATORIO
        Dim comandoSQL As New StringBuilder
        Dim subTitulo As New StringBuilder
        Dim consultas As New Comum.Consultas(minhaSESSAO)
        Dim usuarios As New Comum.Usuarios(minhaSESSAO)
        Dim dt As DataTable
        Dim restricao As String
        Dim logo As Image
        Dim leuPessoa As Boolean

        ' With the people join, DISTINCT keeps a vehicle that is linked to several matching people
        ' from appearing more than once. Without that join the query reads veiculos alone and has
        ' no WHERE clause yet.
        If filtrosRelatorio.PessoaId > 0 OrElse filtrosRelatorio.ClassificacaoId > 0 OrElse filtrosRelatorio.EmpresaId > 0 Then
            leuPessoa = True
        Else
            leuPessoa = False
        End If

        'Monta o comando select 
        comandoSQL.Append("select")
        If leuPessoa Then
            comandoSQL.Append(" distinct")
        End If
        comandoSQL.Append(" v.placa, v.marca, v.modelo, v.cor")
        comandoSQL.Append(" from veiculos v")
        If leuPessoa Then
            comandoSQL.Append(", pessoas p, pessoas_veiculos pv")
            comandoSQL.Append(" where p.id = pv.pessoa_id and v.id = pv.veiculo_id and p.estado <> ")
            comandoSQL.Append(EstadosPis.Inativo.ToString)
        End If

        'Placa
        If Not String.IsNullOrEmpty(filtrosRelatorio.Placa) Then
            ' The presence of "where" in the text decides whether this condition opens the clause
            ' or extends it. Example: with no person filters and only Marca and Cor set, the query
            ' ends "from veiculos v where v.marca = 'X' and v.cor = 'Y'".
            If comandoSQL.ToString.ToLower.Contains("where") Then
                comandoSQL.Append(" and ")
            Else
                comandoSQL.Append(" where ")
            End If
            ' The plate is matched as a prefix through LIKE with a trailing %, while brand, model
            ' and colour must match exactly.
            comandoSQL.Append("v.placa like '")
            comandoSQL.Append(filtrosRelatorio.Placa.Replace("'", "''"))
            comandoSQL.Append("%'")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Placa", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.Placa)
            subTitulo.Append(". ")
        End If

        'Marca
        If Not String.IsNullOrEmpty(filtrosRelatorio.Marca) Then
            If comandoSQL.ToString.ToLower.Contains("where") Then
                comandoSQL.Append(" and ")
            Else
                comandoSQL.Append(" where ")
            End If
            comandoSQL.Append("v.marca = '")
            comandoSQL.Append(filtrosRelatorio.Marca.Replace("'", "''"))
            comandoSQL.Append("'")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Marca", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.Marca)
            subTitulo.Append(". ")
        End If

        'Modelo
        If Not String.IsNullOrEmpty(filtrosRelatorio.Modelo) Then
            If comandoSQL.ToString.ToLower.Contains("where") Then
                comandoSQL.Append(" and ")
            Else
                comandoSQL.Append(" where ")
            End If
            comandoSQL.Append("v.modelo = '")
            comandoSQL.Append(filtrosRelatorio.Modelo.Replace("'", "''"))
            comandoSQL.Append("'")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Modelo", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.Modelo)
            subTitulo.Append(". ")
        End If

        'Cor
        If Not String.IsNullOrEmpty(filtrosRelatorio.Cor) Then
            If comandoSQL.ToString.ToLower.Contains("where") Then
                comandoSQL.Append(" and ")
            Else
                comandoSQL.Append(" where ")
            End If
            comandoSQL.Append("v.cor = '")
            comandoSQL.Append(filtrosRelatorio.Cor.Replace("'", "''"))
            comandoSQL.Append("'")
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Cor", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.Cor)
            subTitulo.Append(". ")
        End If

        'Pessoa
        If filtrosRelatorio.PessoaId > 0 Then
            comandoSQL.Append(" and p.id = ")
            comandoSQL.Append(filtrosRelatorio.PessoaId.ToString)
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Pessoa", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.PessoaNome)
            subTitulo.Append(". ")
        End If

        'Empresa
        If filtrosRelatorio.EmpresaId > 0 Then
            comandoSQL.Append(" and p.empresa_id = ")
            comandoSQL.Append(filtrosRelatorio.EmpresaId.ToString)
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Empresa", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.EmpresaNome)
            subTitulo.Append(". ")
        ElseIf leuPessoa Then
            'restrição de empresas
            restricao = usuarios.RetornaRestricoesEmpresas(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(restricao) Then
                comandoSQL.Append(" and p.empresa_id in ")
                comandoSQL.Append(restricao)
            End If
        End If

        'Classificacao
        If filtrosRelatorio.ClassificacaoId > 0 Then
            comandoSQL.Append(" and p.classificacao_id = ")
            comandoSQL.Append(filtrosRelatorio.ClassificacaoId.ToString())
            subTitulo.Append(minhaSESSAO.TraduzPalavra("Classificação", False, False) & ": ")
            subTitulo.Append(filtrosRelatorio.ClassificacaoNome)
            subTitulo.Append(". ")
        ElseIf leuPessoa Then
            'Restrição dos niveis da classificao
            restricao = usuarios.RetornaRestricoesClassif(minhaSESSAO.DadosUsuario.ID)
            If Not String.IsNullOrEmpty(restricao) Then
                comandoSQL.Append(" and p.classificacao_id in ")
                comandoSQL.Append(restricao)
            End If
        End If

        'Ordenacao
        comandoSQL.Append(" order by v.placa")

        'Retorna a tabela com os registros
        dt = consultas.RetornaTabela(comandoSQL.ToString, 0, False)

        ' The logo comes from the filter's company, or from company 1 when none was chosen, not
        ' from the data. The fallback value is written back into the filter object.
        If filtrosRelatorio.EmpresaId = 0 Then filtrosRelatorio.EmpresaId = 1

        logo = (New Empresas(minhaSESSAO, False, False)).RetornaLogo(filtrosRelatorio.EmpresaId)

        'Retorna os dados e o subtitulo
        Return New stuRELATORIO With {.DataTable = dt, .Subtitulo = subTitulo.ToString, .Logo = logo}
    End Function

End Class
