' Builds the event monitoring grid for the parking module from eventos_registros, joined to
' equipment, tickets, stations, people and classifications. It raises GerarAviso for entry, exit
' and user events newer than the last ones seen. RetornarDatatableAcompanhamentos keeps the
' highest known event id in _ultimoRegistroId between calls, so each call compares its rows
' against the previous call's value. A complementary call can also restrict the query to ids above
' filtro.ultimoAcesso. AcompanhamentosTestaMostraAviso looks up a single event to get the specific
' message id for its person and equipment.
Imports Galnelia.Comum
Imports System.Collections.Generic

Public Class RelatoriosAcompanhamentos

    Public Event GerarAviso(ByVal id As Integer)

    ''' <summary>
    ''' An empty or Nothing list means no filter on that column. For equipment and classification,
    ''' the user's stored restrictions are applied instead. ultimoAcesso is read only on a
    ''' complementary query, and quantidadeRegistros is handed to RetornaTabela along with the
    ''' query.
    ''' </summary>
    Public Structure FiltroAcompanhamentos
        Public equipamentos As List(Of Integer)
        Public estacoes As List(Of Integer)
        Public tiposRegistros As List(Of Integer)
        Public classificacoes As List(Of Integer)
        Public ultimoAcesso As Integer
        Public quantidadeRegistros As Integer
    End Structure

    Private _sessao As Sessao
    ''' <summary>
    ''' Starts at 0, so on the first query every entry, exit or user row with a positive id raises
    ''' GerarAviso.
    ''' </summary>
    Private _ultimoRegistroId As Integer

    Public ReadOnly Property UltimoEventoRegistroId As Integer
        Get
            Return _ultimoRegistroId
        End Get
    End Property

    Public Sub New(ByRef sessao As Sessao)
        _sessao = sessao
    End Sub

    Public Function RetornarDatatableAcompanhamentos(filtro As FiltroAcompanhamentos, Optional complementar As Boolean = False) As DataTable
        Dim objConsultas As New Consultas(_sessao)

        Dim sql As New Text.StringBuilder
        Dim where As New Text.StringBuilder
        Dim objUsuarios As New Usuarios(_sessao)

        Dim restricao As String
        Dim dadosAcompanhamentos As New DataTable

        sql.Append("SELECT er.id, er.data, er.hora, er.descricao, er.n_identificador, ")
        sql.Append(" er.tipo, pe.nome as pessoa_nome, er.ticket_id, er.pessoa_id, er.equipamento_id, ")
        sql.Append("CASE WHEN er.equipamento_id IS NULL THEN est.nome ELSE eq.descricao END AS equipamento, ")
        sql.Append("cla.id AS classificacao_id, cla.descricao AS classificacao ")
        sql.Append("FROM eventos_registros er ")
        sql.Append("LEFT JOIN equipamentos eq ON eq.id = er.equipamento_id ")
        sql.Append("LEFT JOIN tickets ti ON ti.id = er.ticket_id ")
        sql.Append("LEFT JOIN estacoes est ON er.estacao_id = est.id ")
        sql.Append("LEFT JOIN pessoas pe ON er.pessoa_id = pe.id ")
        sql.Append("LEFT JOIN classificacoes cla ON cla.id = pe.classificacao_id ")

        ' Every condition is appended with a leading " AND" so the first one can be turned into
        ' WHERE below. Filtering on eq.id leaves out rows without equipment, whose equipamento
        ' column shows the station name instead.
        If filtro.equipamentos IsNot Nothing AndAlso filtro.equipamentos.Count > 0 Then
            where.Append(" AND eq.id IN (")
            where.Append(String.Join(",", filtro.equipamentos))
            where.Append(")")
        Else
            restricao = objUsuarios.RetornaRestricoesEquipamentos(_sessao.DadosUsuario.ID)
            ' A non-empty restriction counts as True. Its surrounding parentheses are trimmed
            ' because this code adds its own; for example, "(3,7)" becomes " AND eq.id IN (3,7)".
            If restricao.Length Then
                where.Append(" AND eq.id IN (")
                where.Append(restricao.Trim("("c, ")"c))
                where.Append(")")
            End If
        End If

        If filtro.estacoes IsNot Nothing AndAlso filtro.estacoes.Count > 0 Then
            where.Append(" AND er.estacao_id IN (")
            where.Append(String.Join(",", filtro.estacoes))
            where.Append(")")
        End If

        If filtro.tiposRegistros IsNot Nothing AndAlso filtro.tiposRegistros.Count > 0 Then
            where.Append(" AND er.tipo IN (")
            where.Append(String.Join(",", filtro.tiposRegistros))
            where.Append(")")
        End If

        If filtro.classificacoes IsNot Nothing AndAlso filtro.classificacoes.Count > 0 Then
            where.Append(" AND cla.id IN (")
            where.Append(String.Join(",", filtro.classificacoes))
            where.Append(")")
        Else
            restricao = objUsuarios.RetornaRestricoesClassif(_sessao.DadosUsuario.ID)
            If restricao.Length Then
                where.Append(" AND cla.id IN (")
                where.Append(restricao.Trim("("c, ")"c))
                where.Append(")")
            End If
        End If

        ' Limits a complementary call to events newer than the id the caller already holds.
        If complementar Then
            where.Append(" AND er.id > ")
            where.Append(filtro.ultimoAcesso)
        End If

        ' Removes the four characters " AND" from the first condition, so " AND er.tipo IN (1)"
        ' becomes "WHERE er.tipo IN (1)". The base query ends in a space, which keeps WHERE
        ' separated from the last join.
        If where.Length > 0 Then
            where.Remove(0, 4)
            where.Insert(0, "WHERE")
        End If

        sql.Append(where.ToString)
        ' Newest first, so Rows(0) holds the highest returned id, which the update after the loop
        ' relies on.
        sql.Append(" ORDER BY er.id DESC")

        ' The highest id is read before the main query, so an event inserted while it runs stays
        ' above the value stored after the loop below.
        Dim ultimoRegistroLido As Integer = RetornarUltimoEventoRegistro()

        dadosAcompanhamentos = objConsultas.RetornaTabela(sql.ToString, filtro.quantidadeRegistros)

        dadosAcompanhamentos.Columns.Add("hora_formatada")
        dadosAcompanhamentos.Columns.Add("nome")
        dadosAcompanhamentos.Columns("equipamento_id").AllowDBNull = True
        dadosAcompanhamentos.Columns("classificacao_id").AllowDBNull = True
        dadosAcompanhamentos.Columns("classificacao").AllowDBNull = True

        For Each linha As DataRow In dadosAcompanhamentos.Rows
            linha("hora_formatada") = HoraSegundos(linha("hora").ToString)

            ' The name falls back to the ticket id and is then overwritten by the person's name
            ' when the event has a person. A row with neither keeps nome as DBNull.
            If linha("ticket_id") IsNot DBNull.Value Then
                linha("nome") = linha("ticket_id")
            End If

            If linha("pessoa_id") IsNot DBNull.Value Then
                linha("nome") = linha("pessoa_nome")
            End If

            ' Only these three types can raise GerarAviso, which passes the event id as its
            ' argument.
            Select Case CType(linha("tipo"), EventosRegistrosEstacionamento.TipoRegistro)
                Case EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada,
                     EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida,
                     EventosRegistrosEstacionamento.TipoRegistro.Usuario
                    'SE FOR UM REGISTRO MAIS NOVO, GERA AVISO
                    If CType(linha("id"), Integer) > _ultimoRegistroId Then
                        RaiseEvent GerarAviso(linha("id"))
                    End If
            End Select
        Next

        ' Stored after the loop so the comparison uses the previous query's value. The new value is
        ' the highest id in the whole table before the query, or a newer row the query returned.
        _ultimoRegistroId = ultimoRegistroLido
        If dadosAcompanhamentos.Rows.Count > 0 Then _ultimoRegistroId = Math.Max(_ultimoRegistroId, CInt(dadosAcompanhamentos.Rows(0)("id")))

        Return dadosAcompanhamentos
    End Function

    ''' <summary>
    ''' Expects acessoId to exist, since an id with no row fails on Rows(0). Type 0 returns 0
    ''' without a lookup. Otherwise, a null equipment or person id stays 0 in the call to RetornaID.
    ''' </summary>
    Function AcompanhamentosTestaMostraAviso(acessoId As Integer) As Integer
        Dim equipamentoId As Integer
        Dim pessoaId As Integer
        Dim objMensagensEspecificas As New Galnelia.Comum.MensagensEspecificas(_sessao)

        Dim objConsultas As New Consultas(_sessao)
        Using dtDados As DataTable = objConsultas.RetornaTabela("select pessoa_id, equipamento_id, tipo from eventos_registros where id = " & acessoId.ToString, 0)
            If CType(dtDados.Rows(0).Item("tipo"), Byte) = 0 Then
                'eventos sem entrada / saida
                Return 0
            Else
                If (dtDados.Rows(0).Item("equipamento_id") Is DBNull.Value = False) Then
                    equipamentoId = Convert.ToInt32(dtDados.Rows(0).Item("equipamento_id"))
                End If
                If (dtDados.Rows(0).Item("pessoa_id") Is DBNull.Value = False) Then
                    pessoaId = Convert.ToInt32(dtDados.Rows(0).Item("pessoa_id"))
                End If
                Return objMensagensEspecificas.RetornaID(pessoaId, equipamentoId)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Orders all ids descending and reads the first row; an empty table gives 0.
    ''' </summary>
    Private Function RetornarUltimoEventoRegistro() As Integer
        Dim objConsultas As New Consultas(_sessao)
        Dim dados As New DataTable

        dados = objConsultas.RetornaTabela("select id from eventos_registros order by id desc", 1)

        If dados.Rows.Count > 0 Then
            Return dados.Rows(0).Item("id")
        Else
            Return 0
        End If
    End Function

End Class
