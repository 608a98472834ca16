Imports Galnelia.DBA

''' <summary>
''' Tests of the PostgreSQL implementation of IDBConnection. All tests of the class share one
''' tickets_teste table, so each assertion filters by the id or identifier its own test inserted.
''' </summary>
Public Class PostgreSQLTests
    Implements IClassFixture(Of BancoTesteFixture)

    Private ReadOnly _banco As BancoTesteFixture

    Public Sub New(ByVal banco As BancoTesteFixture)
        _banco = banco
    End Sub

    ''' <summary>
    ''' Builds the insert with Inicia_Insert and Insere_Campo and runs it with Atualiza, which is
    ''' expected to report one affected row. RetornaUltimoID then returns the serial id just
    ''' generated, and valor is left NULL through DBNull.Value.
    ''' </summary>
    Private Function IncluiTicket(ByVal db As IDBConnection, ByVal numero As String) As Integer
        db.Inicia_Insert("Tickets_Teste")
        db.Insere_Campo("n_identificador", numero, TiposCampos.Texto)
        db.Insere_Campo("estado", 1, TiposCampos.Inteiro)
        db.Insere_Campo("entrada_data_hora", Now, TiposCampos.DataHora)
        db.Insere_Campo("valor", DBNull.Value, TiposCampos.Monetario)
        Assert.Equal(1, db.Atualiza())
        Return db.RetornaUltimoID("tickets_teste", "")
    End Function

    <Fact>
    Public Sub InsertUpdateDeleteSelect()
        Dim db = _banco.NovaConexao()
        Dim id = IncluiTicket(db, "100")
        Assert.True(id > 0)
        ' Two inserts in a row on one connection are expected to get consecutive serial ids, for
        ' example 100 getting n and 101 getting n + 1.
        Assert.Equal(id, IncluiTicket(db, "101") - 1)

        ' Texto numérico com vírgula (AcertaSeparador) em campo decimal; "S" em campo lógico.
        db.Inicia_Update("tickets_teste")
        db.Insere_Campo("valor", "12,5", TiposCampos.Curr)
        db.Insere_Campo("confirmado", "S", TiposCampos.SimNao)
        ' The date column drops the 15:00 time, as the check of only the day below confirms.
        db.Insere_Campo("data", New Date(2024, 3, 9, 15, 0, 0), TiposCampos.Data)
        db.Insere_Where("id", id, TiposCampos.Inteiro, "=")
        Assert.Equal(1, db.Atualiza())

        Using dt = db.RetornaTabela("select valor, confirmado, data, valor is null as sem_valor from tickets_teste where id = " & id)
            ' The column is selected as valor but read as VALOR; DataRow finds columns by name
            ' case-insensitively when no exact match exists.
            Assert.Equal(12.5D, CDec(dt.Rows(0)("VALOR")))
            Assert.True(CBool(dt.Rows(0)("confirmado")))
            Assert.Equal(New Date(2024, 3, 9), CDate(dt.Rows(0)("data")))
        End Using
        Using dt = db.RetornaTabela("select valor from tickets_teste where id = " & (id + 1))
            ' The second ticket keeps its NULL valor because the update was limited to id.
            Assert.True(IsDBNull(dt.Rows(0)(0)))
        End Using

        ' Literais do banco em uso, montados no texto do comando.
        Assert.True(db.TemRegistros("select id from tickets_teste where confirmado = " & db.BooleanSQL(True) &
                                    " and data = " & db.DataSQL(New Date(2024, 3, 9)) & " and valor = " & db.ValorSQL("12,5")))
        ' No row matches false: the updated row is true and the others hold NULL, which an
        ' equality comparison never matches.
        Assert.False(db.TemRegistros("select id from tickets_teste where confirmado = " & db.BooleanSQL(False), 0))

        db.Inicia_Delete("tickets_teste")
        ' Tests of a class run one after another and earlier rows have smaller serial ids, so id
        ' greater than id matches only the second ticket, id + 1.
        db.Insere_Where("id", id, TiposCampos.Inteiro, ">")
        Assert.Equal(1, db.Atualiza())
        db.Inicia_Delete("tickets_teste")
        ' Insere_Where with only a field and a value is expected to compare for equality.
        db.Insere_Where("id", id)
        Assert.Equal(1, db.Atualiza())
        ' Running Atualiza again without a new Inicia_Delete is expected to return 0, the row
        ' already being gone.
        Assert.Equal(0, db.Atualiza())
    End Sub

    <Fact>
    Public Sub TextoComAspasVaiComoParametroSemAlteracao()
        Dim db = _banco.NovaConexao()
        ' The text holds a quote, a closing parenthesis, a semicolon and a comment marker.
        Dim texto = "O'Brien'); DROP TABLE tickets_teste; --"
        Assert.True(db.AntiSQLIn(texto))
        Assert.False(db.AntiSQLIn("ABC 123"))

        Dim id = IncluiTicket(db, "200")
        db.Inicia_Update("tickets_teste")
        db.Insere_Campo("obs", texto, TiposCampos.Texto)
        db.Insere_Where("id", id)
        Assert.Equal(1, db.Atualiza())

        db.PreparaSelectComando("select id, obs from tickets_teste where obs = @obs", 0)
        db.Insere_Parametro("@obs", texto, TiposCampos.Texto)
        Using dt = db.RetornaSelectComando()
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal(id, CInt(dt.Rows(0)("id")))
            ' Passed as a parameter, the text is stored and read back exactly as given.
            Assert.Equal(texto, CStr(dt.Rows(0)("obs")))
        End Using
        ' For text built into a literal, CorrigeAspasSQL doubles each single quote.
        Assert.Equal("O''Brien", db.CorrigeAspasSQL("O'Brien"))
    End Sub

    <Fact>
    Public Sub SelectComLimiteDevolveSoAsPrimeirasLinhas()
        Dim db = _banco.NovaConexao()
        IncluiTicket(db, "300")
        ' Both rows share identifier 300. With descending id and a limit of one, only the newer
        ' row, ultimo, comes back.
        Dim ultimo = IncluiTicket(db, "300")

        db.PreparaSelectComando("SELECT ID FROM tickets_teste WHERE n_identificador = @numero order by id desc", 1)
        db.Insere_Parametro("@numero", "300")
        Using dt = db.RetornaSelectComando()
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal(ultimo, CInt(dt.Rows(0)(0)))
        End Using
        ' limit:=1 keeps one of the two matching rows, while the call without it returns both.
        Assert.Equal(1, db.RetornaTabela("select id from tickets_teste where n_identificador = '300'", limit:=1).Rows.Count)
        Assert.Equal(2, db.RetornaTabela("select id from tickets_teste where n_identificador = '300'").Rows.Count)
    End Sub

    <Fact>
    Public Sub StoredProcedureRecebeParametrosPorNome()
        Dim db = _banco.NovaConexao()
        Dim id = IncluiTicket(db, "400")
        Dim entrada = New Date(2024, 5, 1, 8, 30, 15)

        ' Ordem diferente da declaração e um NULL tipado, como em Tickets.vb.
        db.Inicia_StoredProcedure("spo_ticket_teste")
        ' The parameters carry a @ prefix and mixed case and come in an order unlike the
        ' declaration, yet each is expected to land on the right procedure argument.
        db.Insere_Parametro("@Vn_identificador", "O'Neil", TiposCampos.Texto)
        db.Insere_Parametro("@Vid", id, TiposCampos.Inteiro)
        db.Insere_Parametro("@Vestado", 3, TiposCampos.Inteiro)
        db.Insere_Parametro("@Vconfirmado", True, TiposCampos.Logico)
        ' A Byte passed for a numeric parameter is expected to arrive as the number 2.
        db.Insere_Parametro("@Vvalor", CByte(2), TiposCampos.Monetario)
        db.Insere_Parametro("@Ventrada_data_hora", DBNull.Value, TiposCampos.DataHora)
        db.Atualiza()

        db.PreparaSelectComando("select * from tickets_teste where id = @id")
        db.Insere_Parametro("@id", id, TiposCampos.Inteiro)
        Using dt = db.RetornaSelectComando()
            Assert.Equal(3, CInt(dt.Rows(0)("estado")))
            Assert.Equal("O'Neil", CStr(dt.Rows(0)("n_identificador")))
            Assert.True(CBool(dt.Rows(0)("confirmado")))
            Assert.Equal(2D, CDec(dt.Rows(0)("valor")))
            Assert.True(IsDBNull(dt.Rows(0)("entrada_data_hora")))
        End Using
    End Sub

End Class
