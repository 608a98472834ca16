Imports Galnelia.DBA

''' <summary>
''' Horários do sistema no formato do equipamento: cada horário vira um time zone com o mesmo id e
''' cada faixa (horarios_itens) um time span dele, em segundos desde a meia-noite, com o minuto
''' final inteiro (como a comunicação on-line compara). O horário 1 ("Livre") vale o dia todo.
''' </summary>
Partial Public Class ControliD

    Private Const HORARIO_LIVRE As Integer = 1

    Private Function BuscarHorariosSistema() As List(Of TimeZones)
        Dim lista As New List(Of TimeZones)
        Using dt As DataTable = Cria_Database(m_sessao).RetornaTabela("select id, nome from horarios order by id")
            For Each r As DataRow In dt.Rows
                lista.Add(New TimeZones With {.Id = CLng(r("id")), .Name = r("nome").ToString})
            Next
        End Using
        Return lista
    End Function

    Private Function BuscarHorariosPeriodosSistema() As List(Of TimeSpans)
        Dim lista As New List(Of TimeSpans)
        Using dt As DataTable = Cria_Database(m_sessao).RetornaTabela("select * from horarios_itens order by horario_id, inicio")
            For Each r As DataRow In dt.Rows
                lista.Add(New TimeSpans With {
                    .Id = CLng(r("id")), .TimeZoneId = CLng(r("horario_id")),
                    .Start = Segundos(r("inicio")), .[End] = Math.Min(Segundos(r("fim")) + 59, 86399),
                    .Mon = Dia(r("seg")), .Tue = Dia(r("ter")), .Wed = Dia(r("qua")), .Thu = Dia(r("qui")),
                    .Fri = Dia(r("sex")), .Sat = Dia(r("sab")), .Sun = Dia(r("dom"))})
            Next
        End Using

        If Not lista.Any(Function(x) x.TimeZoneId = HORARIO_LIVRE) Then
            Dim proximoId As Long = If(lista.Count = 0, 1, lista.Max(Function(x) x.Id) + 1)
            lista.Add(New TimeSpans With {.Id = proximoId, .TimeZoneId = HORARIO_LIVRE, .Start = 0, .[End] = 86399,
                                          .Mon = 1, .Tue = 1, .Wed = 1, .Thu = 1, .Fri = 1, .Sat = 1, .Sun = 1})
        End If
        Return lista
    End Function

    Private Shared Function Dia(ByVal valor As Object) As Integer
        Return If(Not IsDBNull(valor) AndAlso CBool(valor), 1, 0)
    End Function

End Class
