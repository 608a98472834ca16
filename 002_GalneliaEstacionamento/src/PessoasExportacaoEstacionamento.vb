' Adapts the shared people export to the parking layout by overriding PessoasExportacao. The
' overrides supply the layout items, the SQL that selects people, and the text for each field.
' RetornarConsultaSql returns one row per person who is not inactive, with lookup descriptions
' under aliases. RetornarValorCampo maps each layout item to one of those aliases and passes the
' raw text and the item's Valor to FormatarCampo. The aliases in the query must match the names
' read in RetornarValorCampo, or the DataRow lookup throws.
Imports Galnelia.Comum
Imports Galnelia.Comum.LayoutExportacaoPessoas
Imports System.Text

Public Class PessoasExportacaoEstacionamento
    Inherits PessoasExportacao

    Public Sub New(sessao As Sessao)
        MyBase.New(sessao)
    End Sub

    Protected Overrides Function CarregarLayout() As List(Of LayoutItem)

        ' The layout is built with the same session. Its Campo values are compared against the
        ' LayoutExportacaoPessoasEstacionamento constants in RetornarValorCampo.
        Dim layoutEstacionamento As New LayoutExportacaoPessoasEstacionamento(_sessao)
        Return layoutEstacionamento.RetornarListaLayoutExportacao()

    End Function

    ''' <summary>
    ''' Every lookup is a LEFT JOIN, so a person with no classification, company, schedule, level,
    ''' marital status or filter still appears, with NULL in those columns. DBNull.ToString gives an
    ''' empty string, so those fields export blank.
    ''' </summary>
    Protected Overrides Function RetornarConsultaSql() As String

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT ")
        sql.AppendLine("       p.n_identificador, ")
        sql.AppendLine("       p.nome, ")
        sql.AppendLine("       p.id as pessoa_id, ")
        sql.AppendLine("       c.descricao as classificacao, ")
        sql.AppendLine("       em.nome as empresa, ")
        sql.AppendLine("       p.estado, ")
        sql.AppendLine("       ho.nome as horario, ")
        sql.AppendLine("       ni.descricao as nivel, ")
        sql.AppendLine("       p.validade_hora_ini, ")
        sql.AppendLine("       p.validade_data_ini, ")
        sql.AppendLine("       p.validade_hora_fim, ")
        sql.AppendLine("       p.validade_data_fim, ")
        sql.AppendLine("       p.obs, ")
        sql.AppendLine("       p.endereco, ")
        sql.AppendLine("       p.cidade, ")
        sql.AppendLine("       p.bairro, ")
        sql.AppendLine("       p.uf, ")
        sql.AppendLine("       p.cep, ")
        sql.AppendLine("       p.telefone, ")
        sql.AppendLine("       p.celular, ")
        sql.AppendLine("       p.email, ")
        sql.AppendLine("       p.rg, ")
        sql.AppendLine("       p.cpf, ")
        sql.AppendLine("       p.rg_exped, ")
        sql.AppendLine("       p.rg_ssp, ")
        sql.AppendLine("       p.nome_pai, ")
        sql.AppendLine("       p.nome_mae, ")

        ' The work fields get a profissao_ prefix, which is how RetornarValorCampo reads them.
        sql.AppendLine("       p.empresanome as profissao_empresa, ")
        sql.AppendLine("       p.cargo as profissao_cargo, ")
        sql.AppendLine("       p.empresafone as profissao_fone, ")
        sql.AppendLine("       p.ramal as profissao_ramal, ")

        sql.AppendLine("       p.nascimento, ")
        sql.AppendLine("       p.sexo_masculino, ")
        sql.AppendLine("       ec.descricao as estado_civil, ")
        sql.AppendLine("       p.pais as nacionalidade, ")
        sql.AppendLine("       p.naturalidade, ")
        sql.AppendLine("       p.n_folha, ")
        sql.AppendLine("       f1.descricao as filtro1, ")
        sql.AppendLine("       f2.descricao as filtro2, ")
        sql.AppendLine("       f3.descricao as filtro3, ")
        sql.AppendLine("       f4.descricao as filtro4, ")
        sql.AppendLine("       f5.descricao as filtro5, ")
        sql.AppendLine("       p.n_provisorio, ")
        sql.AppendLine("       p.provisorio_inicio, ")
        sql.AppendLine("       p.provisorio_fim, ")
        ' horario_id and nivel_id are selected so that RetornarValorCampo can decide whether to
        ' export the schedule and level names.
        sql.AppendLine("       p.horario_id, ")
        sql.AppendLine("       p.nivel_id ")
        sql.AppendLine("FROM   pessoas p ")
        sql.AppendLine("       LEFT JOIN classificacoes c ")
        sql.AppendLine("              ON p.classificacao_id = c.id ")
        sql.AppendLine("       LEFT JOIN empresas em ")
        sql.AppendLine("              ON p.empresa_id = em.id ")
        sql.AppendLine("       LEFT JOIN horarios ho ")
        sql.AppendLine("              ON p.horario_id = ho.id ")
        sql.AppendLine("       LEFT JOIN niveis ni ")
        sql.AppendLine("              ON p.nivel_id = ni.id ")
        sql.AppendLine("       LEFT JOIN estado_civil ec ")
        sql.AppendLine("              ON p.estado_civil_id = ec.id ")
        sql.AppendLine("       LEFT JOIN filtro1 f1 ")
        sql.AppendLine("              ON p.filtro1_id = f1.id ")
        sql.AppendLine("       LEFT JOIN filtro2 f2 ")
        sql.AppendLine("              ON p.filtro2_id = f2.id ")
        sql.AppendLine("       LEFT JOIN filtro3 f3 ")
        sql.AppendLine("              ON p.filtro3_id = f3.id ")
        sql.AppendLine("       LEFT JOIN filtro4 f4 ")
        sql.AppendLine("              ON p.filtro4_id = f4.id ")
        sql.AppendLine("       LEFT JOIN filtro5 f5 ")
        sql.AppendLine("              ON p.filtro5_id = f5.id ")
        sql.AppendLine("WHERE ")
        ' The state test is the only row filter: anyone whose estado differs from the numeric
        ' value of TipoEstadoPessoa.Inativo is exported. That value is written into the SQL text
        ' rather than passed as a parameter.
        sql.Append("  p.estado <> ")
        sql.Append(CInt(TipoEstadoPessoa.Inativo).ToString())
        Return sql.ToString()

    End Function

    ''' <summary>
    ''' Returns the text for one layout item and one row. An item whose Campo matches no case yields
    ''' an empty string and adds nothing to the line.
    ''' </summary>
    Protected Overrides Function RetornarValorCampo(linhaLayout As LayoutItem, linha As System.Data.DataRow) As String

        Select Case linhaLayout.Campo
            Case LayoutExportacaoPessoasEstacionamento.campoEspaco
                ' A numeric Valor gives that many spaces; otherwise the length of Valor decides.
                ' For example, "5" gives five spaces and "abc" gives three. Space throws on a
                ' negative count.
                Dim tamanhoCampo As Integer = 0
                If IsNumeric(linhaLayout.Valor) Then
                    tamanhoCampo = CInt(linhaLayout.Valor)
                Else
                    tamanhoCampo = linhaLayout.Valor.ToString().Length
                End If
                Return Space(tamanhoCampo)
            ' The company code is the layout item's own fixed text, returned without
            ' FormatarCampo.
            Case LayoutExportacaoPessoasEstacionamento.campoCodigoEmpresa
                Return linhaLayout.Valor
            Case LayoutExportacaoPessoasEstacionamento.campoNIdentificador
                Return FormatarCampo(linha("n_identificador").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNome
                Return FormatarCampo(linha("nome").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoClassificacao
                Return FormatarCampo(linha("classificacao").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoEmpresa
                Return FormatarCampo(linha("empresa").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoEstado
                ' estado is converted to Byte and stored as TipoEstadoPessoa. Its enum description
                ' is then translated by the session before formatting.
                Dim estado As TipoEstadoPessoa = CByte(linha("estado"))
                Return FormatarCampo(_sessao.TraduzPalavra(Comum.modPUBLICO.RetornaDescricaoValorEnum(estado), False, False), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoHorario
                ' Ids of 1 or less export a blank field instead of the joined name. CInt throws on
                ' a NULL horario_id, unlike the ToString reads used elsewhere.
                If CInt(linha("horario_id")) > 1 Then
                    Return FormatarCampo(linha("horario").ToString(), linhaLayout.Valor)
                Else
                    Return FormatarCampo("", linhaLayout.Valor)
                End If
            Case LayoutExportacaoPessoasEstacionamento.campoNivel
                ' Same rule as the schedule: a nivel_id of 1 or less exports blank, and a NULL
                ' nivel_id makes CInt throw.
                If CInt(linha("nivel_id")) > 1 Then
                    Return FormatarCampo(linha("nivel").ToString(), linhaLayout.Valor)
                Else
                    Return FormatarCampo("", linhaLayout.Valor)
                End If
            ' These values go through ToString with no explicit format, so any date or time column
            ' is rendered in the current culture's default format before FormatarCampo sees it.
            Case LayoutExportacaoPessoasEstacionamento.campoValidadeInicio
                Return FormatarCampo(linha("validade_hora_ini").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoDataInicio
                Return FormatarCampo(linha("validade_data_ini").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoValidadeFim
                Return FormatarCampo(linha("validade_hora_fim").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoDataFim
                Return FormatarCampo(linha("validade_data_fim").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoObs
                Return FormatarCampo(linha("obs").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoEndereco
                Return FormatarCampo(linha("endereco").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoBairro
                Return FormatarCampo(linha("bairro").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoCidade
                Return FormatarCampo(linha("cidade").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoEstadoEndereco
                Return FormatarCampo(linha("uf").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoCEP
                Return FormatarCampo(linha("cep").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoTelefone
                Return FormatarCampo(linha("telefone").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoCelular
                Return FormatarCampo(linha("celular").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoEmail
                Return FormatarCampo(linha("email").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoRG
                Return FormatarCampo(linha("rg").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoRGExpedicao
                Return FormatarCampo(linha("rg_exped").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoRGSSP
                Return FormatarCampo(linha("rg_ssp").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoCPF
                Return FormatarCampo(linha("cpf").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNomePai
                Return FormatarCampo(linha("nome_pai").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNomeMae
                Return FormatarCampo(linha("nome_mae").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoProfissaoEmpresa
                Return FormatarCampo(linha("profissao_empresa").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoProfissaoCargo
                Return FormatarCampo(linha("profissao_cargo").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoProfissaoFone
                Return FormatarCampo(linha("profissao_fone").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoProfissaoRamal
                Return FormatarCampo(linha("profissao_ramal").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNascimento
                Return FormatarCampo(linha("nascimento").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoSexoMasculino
                Dim sexo As String = ""
                ' Sex is stored as a boolean and exported as the session's translation of
                ' Masculino or Feminino. A NULL sexo_masculino makes CBool throw.
                If CBool(linha("sexo_masculino")) Then
                    sexo = _sessao.TraduzPalavra("Masculino", False, False)
                Else
                    sexo = _sessao.TraduzPalavra("Feminino", False, False)
                End If
                Return FormatarCampo(sexo, linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoEstadoCivil
                Return FormatarCampo(linha("estado_civil").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNacionalidade
                Return FormatarCampo(linha("nacionalidade").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNaturalidade
                Return FormatarCampo(linha("naturalidade").ToString(), linhaLayout.Valor)
            ' Each filter exports its joined description, or blank when the person has no such
            ' filter.
            Case LayoutExportacaoPessoasEstacionamento.campoFiltro1
                Return FormatarCampo(linha("filtro1").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoFiltro2
                Return FormatarCampo(linha("filtro2").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoFiltro3
                Return FormatarCampo(linha("filtro3").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoFiltro4
                Return FormatarCampo(linha("filtro4").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoFiltro5
                Return FormatarCampo(linha("filtro5").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoFoto
                ' The path comes from RetornarCaminhoFoto for the person's id. It is exported only
                ' if that file exists on this machine at export time; otherwise the field is
                ' formatted from an empty string.
                Dim pessId As Integer = CInt(linha("pessoa_id"))
                Dim caminhoFoto = RetornarCaminhoFoto(pessId)
                If Not IO.File.Exists(caminhoFoto) Then caminhoFoto = String.Empty
                Return FormatarCampo(caminhoFoto, linhaLayout.Valor)
            ' The provisional number and its start and end are exported as their stored text,
            ' blank when NULL.
            Case LayoutExportacaoPessoasEstacionamento.campoNumeroProvisorio
                Return FormatarCampo(linha("n_provisorio").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoProvisorioInicio
                Return FormatarCampo(linha("provisorio_inicio").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoProvisorioFim
                Return FormatarCampo(linha("provisorio_fim").ToString(), linhaLayout.Valor)
            Case LayoutExportacaoPessoasEstacionamento.campoNumeroFolha
                Return FormatarCampo(linha("n_folha").ToString(), linhaLayout.Valor)

            Case Else
                Return String.Empty
        End Select

    End Function

End Class
