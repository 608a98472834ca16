Imports Galnelia.DBA

''' <summary>
''' Cheques recebidos em pagamento de contas a receber (tabela cheques). Um cheque é identificado
''' por número, banco, agência e conta corrente juntos.
''' </summary>
Public Class Cheques

    ''' <summary>
    ''' Session used for connections, translated words, the Bancos lookup and the logged-in user
    ''' check.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>Sucesso (0) é o único resultado sem problema.</summary>
    Public Enum ResultadoGravacaoCheque
        ''' <summary>
        ''' Only Sucesso has an explicit value. The rest number on from 1 in declaration order, so
        ''' NumeroVazio = 1 and UsuarioNaoEncontrado = 14. Inserting a member in the middle
        ''' renumbers every member after it.
        ''' </summary>
        Sucesso = 0
        NumeroVazio
        CaracterInvalidoNumero
        TitularVazio
        CaracterInvalidoTitular
        BancoInvalido
        AgenciaVazio
        CaracterInvalidoAgencia
        Conta_CorrenteVazio
        CaracterInvalidoConta_Corrente
        ValorDeveSerMaiorQueZero
        Praca_InvalidoCaracter
        JaExiste
        NaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    Public Structure stuCHEQUE
        ''' <summary>-1: cheque novo ainda não confirmado na tela; 0: novo.</summary>
        Public id As Integer
        ''' <summary>
        ''' Must be greater than 0 and must exist in bancos, or Checa_Dados returns BancoInvalido.
        ''' </summary>
        Public banco_id As Integer
        ''' <summary>
        ''' n_cheque, agencia and n_conta_corrente, together with banco_id, form the key used by
        ''' RetornaID and by the duplicate checks. They are compared and stored after FinLimpa.
        ''' </summary>
        Public n_cheque As String
        Public agencia As String
        Public n_conta_corrente As String
        Public titular As String
        ''' <summary>
        ''' Must be greater than 0. It is stored as Monetario.
        ''' </summary>
        Public valor As Double
        ''' <summary>
        ''' Screened only by AntiSQLIn and stored as given. A database null reads back as Nothing.
        ''' </summary>
        Public praca As String
        ''' <summary>Nothing: sem data.</summary>
        Public bom_para As Date
        Public motivo_devolucao As String
    End Structure

    Public Function IncluirCheque(ByVal Dados As stuCHEQUE) As ResultadoGravacaoCheque
        ' No temporary list is passed, so only cheques already in the table count as duplicates.
        ' Checa_Dados cleans its own copy, not this one, which is why InsereCampos applies
        ' FinLimpa again.
        Dim resultado As ResultadoGravacaoCheque = Checa_Dados(Dados, Nothing)
        If resultado <> ResultadoGravacaoCheque.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("cheques")
        InsereCampos(db, Dados)
        db.Atualiza()
        ' The new row's id is found afterwards by its four-field key. The log is written whatever
        ' Atualiza returned.
        GeraLog(minhaSESSAO, 307, "ID " & RetornaID(Dados.n_cheque, Dados.banco_id, Dados.agencia, Dados.n_conta_corrente).ToString)
        Return ResultadoGravacaoCheque.Sucesso
    End Function

    Public Function AlterarCheque(ByVal xID As Integer, ByVal Dados As stuCHEQUE) As ResultadoGravacaoCheque
        ' Set before validation so Checa_Dados recognises the cheque's own stored row, with the
        ' same key and the same id, and does not report JaExiste.
        Dados.id = xID
        Dim resultado As ResultadoGravacaoCheque = Checa_Dados(Dados, Nothing)
        If resultado <> ResultadoGravacaoCheque.Sucesso Then Return resultado

        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Update("cheques")
        InsereCampos(db, Dados)
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        ' No matching row means NaoEncontrado, and no log is written.
        If db.Atualiza() = 0 Then Return ResultadoGravacaoCheque.NaoEncontrado
        GeraLog(minhaSESSAO, 308, "ID " & xID.ToString)
        Return ResultadoGravacaoCheque.Sucesso
    End Function

    ''' <summary>
    ''' Deletes with no user check and no dependency check. A log entry is written only when a row
    ''' was actually removed.
    ''' </summary>
    Public Sub ExcluirCheque(ByVal xID As Integer)
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("cheques")
        db.Insere_Where("id", xID, TiposCampos.Inteiro)
        If db.Atualiza() > 0 Then GeraLog(minhaSESSAO, 309, "ID " & xID.ToString)
    End Sub

    Public Function LocalizarCheque(ByVal xID As Integer, ByRef Dados As stuCHEQUE) As Boolean
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select * from cheques where id = @id", "@id", xID)
            If dt.Rows.Count = 0 Then Return False
            Dim dr As DataRow = dt.Rows(0)
            ' praca is the only text field that keeps Nothing for a database null. The other text
            ' fields go through FinTexto.
            Dados = New stuCHEQUE With {
                .id = CInt(dr("id")),
                .banco_id = FinInteiro(dr("banco_id")),
                .n_cheque = FinTexto(dr("n_cheque")),
                .agencia = FinTexto(dr("agencia")),
                .n_conta_corrente = FinTexto(dr("n_conta_corrente")),
                .titular = FinTexto(dr("titular")),
                .valor = FinDouble(dr("valor")),
                .praca = If(IsDBNull(dr("praca")), Nothing, dr("praca").ToString),
                .bom_para = FinData(dr("bom_para")),
                .motivo_devolucao = FinTexto(dr("motivo_devolucao"))}
            Return True
        End Using
    End Function

    ''' <summary>O cheque do id; um cheque vazio quando não existe.</summary>
    Public Function RetornaCheque(ByVal xID As Object) As stuCHEQUE
        ' Starts as an empty structure. LocalizarCheque fills it only when the id exists, so a
        ' missing cheque comes back with id 0 and empty fields.
        Dim dados As New stuCHEQUE
        LocalizarCheque(CInt(xID), dados)
        Return dados
    End Function

    ''' <summary>Id do cheque com esse número, banco, agência e conta; 0 quando não existe.</summary>
    Public Function RetornaID(ByVal NumeroCheque As String, ByVal BancoID As Integer, ByVal Agencia As String, ByVal ContaCorrente As String) As Integer
        ' Inputs are cleaned with FinLimpa so they match the values InsereCampos stores. The id of
        ' the first matching row is returned.
        Using dt As DataTable = FinConsulta(minhaSESSAO, "select id from cheques where n_cheque = @n_cheque and banco_id = @banco_id and agencia = @agencia and n_conta_corrente = @conta",
                                         "@n_cheque", FinLimpa(NumeroCheque), "@banco_id", BancoID, "@agencia", FinLimpa(Agencia), "@conta", FinLimpa(ContaCorrente))
            If dt.Rows.Count = 0 Then Return 0
            Return CInt(dt.Rows(0)("id"))
        End Using
    End Function

    ''' <summary>Resumo do cheque para a tela de pagamento, ex.: "Banco X - Nº 123 - Ag. 1 - C/C 2 - 50,00".</summary>
    Public Function RetornaLabel(ByVal Dados As stuCHEQUE) As String
        ' The bank text comes from Bancos, and "Nº", "Ag." and "C/C" are translated. The amount
        ' uses format "0.00" with the current culture's decimal separator, so 50 becomes "50,00"
        ' under a comma culture.
        Return New Bancos(minhaSESSAO).RetornaDescricao(Dados.banco_id) & " - " & minhaSESSAO.TraduzPalavra("Nº") & " " & Dados.n_cheque &
            " - " & minhaSESSAO.TraduzPalavra("Ag.") & " " & Dados.agencia & " - " & minhaSESSAO.TraduzPalavra("C/C") & " " & Dados.n_conta_corrente &
            " - " & Dados.valor.ToString("0.00")
    End Function

    ''' <summary>
    ''' Confere os campos do cheque. Um cheque igual (número, banco, agência e conta) em
    ''' ListaTemporaria (coluna "cheque" com stuCHEQUE) ou gravado com outro id dá JaExiste.
    ''' </summary>
    Public Function Checa_Dados(ByVal Dados As stuCHEQUE, ByVal ListaTemporaria As DataTable) As ResultadoGravacaoCheque
        ' Dados is ByVal, so the cleaning below affects only this copy. The caller's structure
        ' keeps its original text.
        Dim db As IDBConnection = Cria_Database(minhaSESSAO)
        Dados.n_cheque = FinLimpa(Dados.n_cheque) : Dados.titular = FinLimpa(Dados.titular)
        Dados.agencia = FinLimpa(Dados.agencia) : Dados.n_conta_corrente = FinLimpa(Dados.n_conta_corrente)

        ' Fields are checked in this order and the method stops at the first failure. The
        ' logged-in user check comes only after every field check.
        If Dados.n_cheque.Length = 0 Then Return ResultadoGravacaoCheque.NumeroVazio
        If db.AntiSQLIn(Dados.n_cheque) Then Return ResultadoGravacaoCheque.CaracterInvalidoNumero
        If Dados.titular.Length = 0 Then Return ResultadoGravacaoCheque.TitularVazio
        If db.AntiSQLIn(Dados.titular) Then Return ResultadoGravacaoCheque.CaracterInvalidoTitular
        ' A banco_id of 0 or less fails without any query. Otherwise the bank row must exist.
        If Dados.banco_id <= 0 OrElse Not FinExiste(minhaSESSAO, "select id from bancos where id = @id", "@id", Dados.banco_id) Then Return ResultadoGravacaoCheque.BancoInvalido
        If Dados.agencia.Length = 0 Then Return ResultadoGravacaoCheque.AgenciaVazio
        If db.AntiSQLIn(Dados.agencia) Then Return ResultadoGravacaoCheque.CaracterInvalidoAgencia
        If Dados.n_conta_corrente.Length = 0 Then Return ResultadoGravacaoCheque.Conta_CorrenteVazio
        If db.AntiSQLIn(Dados.n_conta_corrente) Then Return ResultadoGravacaoCheque.CaracterInvalidoConta_Corrente
        If Dados.valor <= 0 Then Return ResultadoGravacaoCheque.ValorDeveSerMaiorQueZero
        ' praca is the only optional text field that is checked. An empty praca is not rejected as
        ' long as AntiSQLIn accepts it.
        If db.AntiSQLIn(Dados.praca) Then Return ResultadoGravacaoCheque.Praca_InvalidoCaracter
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoCheque.UsuarioNaoEncontrado

        ' List entries are compared by key only, not by id. An entry equal to Dados, including the
        ' same cheque, therefore gives JaExiste.
        If ListaTemporaria IsNot Nothing Then
            For Each linha As DataRow In ListaTemporaria.Rows
                ' Rows with no cheque in the column are skipped.
                If linha("cheque") Is Nothing OrElse IsDBNull(linha("cheque")) Then Continue For
                ' The column must hold a boxed stuCHEQUE, because CType throws for any other type.
                Dim outro As stuCHEQUE = CType(linha("cheque"), stuCHEQUE)
                ' List entries are cleaned with FinLimpa before being compared with the
                ' already-cleaned Dados.
                If FinLimpa(outro.n_cheque) = Dados.n_cheque AndAlso outro.banco_id = Dados.banco_id AndAlso
                   FinLimpa(outro.agencia) = Dados.agencia AndAlso FinLimpa(outro.n_conta_corrente) = Dados.n_conta_corrente Then Return ResultadoGravacaoCheque.JaExiste
            Next
        End If

        ' For example, editing id 12 whose key is stored on row 12 passes. If row 15 holds that
        ' key, 15 <> 12 gives JaExiste. A new cheque with id 0 or -1 fails on any stored match.
        Dim idGravado As Integer = RetornaID(Dados.n_cheque, Dados.banco_id, Dados.agencia, Dados.n_conta_corrente)
        If idGravado > 0 AndAlso idGravado <> Dados.id Then Return ResultadoGravacaoCheque.JaExiste
        Return ResultadoGravacaoCheque.Sucesso
    End Function

    ''' <summary>
    ''' The four key and holder fields are cleaned again because Checa_Dados cleaned only its own
    ''' copy. praca and motivo_devolucao are stored as given.
    ''' </summary>
    Private Sub InsereCampos(ByVal db As IDBConnection, ByVal Dados As stuCHEQUE)
        db.Insere_Campo("banco_id", Dados.banco_id, TiposCampos.Inteiro)
        db.Insere_Campo("n_cheque", FinLimpa(Dados.n_cheque), TiposCampos.Texto)
        db.Insere_Campo("agencia", FinLimpa(Dados.agencia), TiposCampos.Texto)
        db.Insere_Campo("n_conta_corrente", FinLimpa(Dados.n_conta_corrente), TiposCampos.Texto)
        db.Insere_Campo("titular", FinLimpa(Dados.titular), TiposCampos.Texto)
        db.Insere_Campo("valor", Dados.valor, TiposCampos.Monetario)
        db.Insere_Campo("praca", Dados.praca, TiposCampos.Texto)
        db.Insere_Campo("bom_para", FinDataOuNulo(Dados.bom_para), TiposCampos.DataHora)
        db.Insere_Campo("motivo_devolucao", Dados.motivo_devolucao, TiposCampos.Texto)
    End Sub

End Class
