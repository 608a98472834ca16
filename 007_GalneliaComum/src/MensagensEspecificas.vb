Imports Galnelia.DBA

''' <summary>
''' Mensagens específicas: texto mostrado no display do equipamento (Mensagem) e/ou numa janela
''' da monitoração (MensagemPopup) quando uma pessoa passa por um dos equipamentos escolhidos
''' (tabela mensagens; equipamentos = ids separados por ";", vazio = todos).
''' </summary>
Public Class MensagensEspecificas

    ''' <summary>
    ''' Operation-log codes this register passes to GeraLog after a successful insert, change or
    ''' delete. Each entry's complement is "ID " followed by the message id.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 427
    Private Const LOG_ALTERACAO As Integer = 428
    Private Const LOG_EXCLUSAO As Integer = 429

    ''' <summary>
    ''' Session that supplies the database connection, the logged-in user and the log writer to
    ''' every method.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Outcome of IncluirMensagem and AlterarMensagem. The validation codes come from ChecaDados,
    ''' which stops at the first rule that fails.
    ''' </summary>
    Public Enum ResultadoGravacaoMensagem
        OK = 0
        PessoaNaoEncontrada = 1
        MensagemVazia = 2
        MensagemCaracteresInvalidos = 3
        RegistroNaoEncontrado = 4
        UsuarioNaoEncontrado = 5
    End Enum

    Public Enum ResultadoExclusaoMensagem
        OK = 0
        MensagemNaoEncontrada = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' In-memory form of one mensagens row. Equipamentos holds parsed equipment ids; an empty list,
    ''' or Nothing when saving, means the message applies to every equipment.
    ''' </summary>
    Public Structure stuMensagemEspecifica
        Public ID As Integer
        Public PessoaID As Integer
        Public Data As Date
        Public Mensagem As String
        Public MensagemPopup As String
        Public Equipamentos As List(Of Integer)
    End Structure

    Public Function IncluirMensagem(ByVal Dados As stuMensagemEspecifica) As ResultadoGravacaoMensagem
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.MENSAGENS_ESPECIFICAS, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoMensagem.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' ChecaDados takes Dados by reference, so it also replaces Nothing texts with "" in this
        ' local copy before InsereCampos writes them.
        Dim resultado As ResultadoGravacaoMensagem = ChecaDados(DB, Dados)
        If resultado <> ResultadoGravacaoMensagem.OK Then Return resultado

        DB.Inicia_Insert("mensagens")
        InsereCampos(DB, Dados)
        ' The new id is read back through RetornaUltimoID only when the insert reports affected
        ' rows; otherwise nothing is logged.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & DB.RetornaUltimoID("mensagens").ToString)
            Return ResultadoGravacaoMensagem.OK
        End If
        Return ResultadoGravacaoMensagem.RegistroNaoEncontrado
    End Function

    Public Function AlterarMensagem(ByVal MensagemID As Integer, ByVal Dados As stuMensagemEspecifica) As ResultadoGravacaoMensagem
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.MENSAGENS_ESPECIFICAS, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoMensagem.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoMensagem = ChecaDados(DB, Dados)
        If resultado <> ResultadoGravacaoMensagem.OK Then Return resultado

        DB.Inicia_Update("mensagens")
        InsereCampos(DB, Dados)
        ' If no row matches the id, Atualiza affects nothing and the caller gets
        ' RegistroNaoEncontrado instead of a log entry.
        DB.Insere_Where("id", MensagemID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & MensagemID.ToString)
            Return ResultadoGravacaoMensagem.OK
        End If
        Return ResultadoGravacaoMensagem.RegistroNaoEncontrado
    End Function

    Public Function ExcluirMensagem(ByVal MensagemID As Integer) As ResultadoExclusaoMensagem
        ' Deletion only requires a logged-in user with a non-zero id; no text validation applies.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoMensagem.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("mensagens")
        DB.Insere_Where("id", MensagemID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & MensagemID.ToString)
            Return ResultadoExclusaoMensagem.OK
        End If
        Return ResultadoExclusaoMensagem.MensagemNaoEncontrada
    End Function

    Public Function LocalizarMensagem(ByVal MensagemID As Integer, ByRef Dados As stuMensagemEspecifica) As Boolean
        ' Dados is ByRef, so its fields are overwritten only when the row exists. A NULL data
        ' column leaves the caller's previous Data value untouched.
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from mensagens where id = @p0", MensagemID)
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.ID = CInt(linha("id"))
            Dados.PessoaID = PesInteiroDe(linha("pessoa_id"))
            If Not IsDBNull(linha("data")) Then Dados.Data = CDate(linha("data"))
            Dados.Mensagem = PesTexto(linha("mensagem"))
            Dados.MensagemPopup = PesTexto(linha("mensagem_popup"))
            Dados.Equipamentos = ListaEquipamentos(PesTexto(linha("equipamentos")))
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Id da mensagem mais recente da pessoa que vale para o equipamento (lista vazia = todos);
    ''' 0 quando não há.
    ''' </summary>
    Public Function RetornaID(ByVal PessoaID As Integer, ByVal EquipamentoID As Integer) As Integer
        ' Rows come newest id first, so the first row whose list is empty or contains the
        ' equipment wins. Example: with id 9 holding "5;6" and id 4 holding "", equipment 7 gives
        ' 4 and equipment 6 gives 9.
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select id, equipamentos from mensagens where pessoa_id = @p0 order by id desc", PessoaID)
            For Each linha As DataRow In dt.Rows
                Dim equipamentos As List(Of Integer) = ListaEquipamentos(PesTexto(linha("equipamentos")))
                If equipamentos.Count = 0 OrElse equipamentos.Contains(EquipamentoID) Then Return CInt(linha("id"))
            Next
        End Using
        Return 0
    End Function

    ''' <summary>
    ''' Parses the stored ";"-separated text, trimming each piece and silently dropping pieces that
    ''' are not integers. "3; 7;x" gives {3, 7}, and "" gives an empty list, which callers treat as
    ''' all equipments.
    ''' </summary>
    Private Shared Function ListaEquipamentos(ByVal texto As String) As List(Of Integer)
        Dim lista As New List(Of Integer)
        For Each parte As String In texto.Split(";"c)
            Dim id As Integer
            If Integer.TryParse(parte.Trim, id) Then lista.Add(id)
        Next
        Return lista
    End Function

    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuMensagemEspecifica)
        DB.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        ' An unset Data (the Date default) is stored as the current moment, so a caller that
        ' leaves it blank gets the save time.
        DB.Insere_Campo("data", If(Dados.Data = Nothing, Now, Dados.Data), TiposCampos.DataHora)
        DB.Insere_Campo("mensagem", Dados.Mensagem, TiposCampos.Texto)
        DB.Insere_Campo("mensagem_popup", Dados.MensagemPopup, TiposCampos.Texto)
        Dim equipamentos As String = ""
        ' Ids are joined with ";" and no spaces, the separator ListaEquipamentos splits on.
        ' Nothing is stored as "".
        If Dados.Equipamentos IsNot Nothing Then equipamentos = String.Join(";", Dados.Equipamentos)
        DB.Insere_Campo("equipamentos", equipamentos, TiposCampos.Texto)
    End Sub

    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stuMensagemEspecifica) As ResultadoGravacaoMensagem
        Dados.Mensagem = If(Dados.Mensagem, "")
        Dados.MensagemPopup = If(Dados.MensagemPopup, "")
        ' At least one of the two texts must have non-blank content, so a message for the display
        ' only, or for the popup only, is accepted.
        If Dados.Mensagem.Trim.Length = 0 AndAlso Dados.MensagemPopup.Trim.Length = 0 Then Return ResultadoGravacaoMensagem.MensagemVazia
        If DB.AntiSQLIn(Dados.Mensagem) OrElse DB.AntiSQLIn(Dados.MensagemPopup) Then Return ResultadoGravacaoMensagem.MensagemCaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoMensagem.UsuarioNaoEncontrado
        ' The person must exist in pessoas, so PessoaID 0 or an id with no row fails here.
        If Not PesExiste(DB, "select id from pessoas where id = @p0", Dados.PessoaID) Then Return ResultadoGravacaoMensagem.PessoaNaoEncontrada
        Return ResultadoGravacaoMensagem.OK
    End Function

End Class
