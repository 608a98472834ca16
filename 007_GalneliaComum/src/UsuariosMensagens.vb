Imports Galnelia.DBA

''' <summary>
''' Mensagens entre usuários do sistema (tabela usuarios_mensagens).
''' </summary>
Public Class UsuariosMensagens

    ''' <summary>
    ''' Each value other than GravadoComSucesso names the first check in IncluirMensagem that
    ''' failed. The checks run in a fixed order.
    ''' </summary>
    Public Enum ResultadoGravacaoMensagem
        GravadoComSucesso = 0
        RemetenteNaoInformado
        DestinatarioNaoInformado
        AssuntoNaoInformado
        AssuntoComCaracteresInvalidos
        TextoNaoInformado
        TextoComCaracteresInvalidos
    End Enum

    ''' <summary>
    ''' Holds one usuarios_mensagens row. ID is filled by LocalizarMensagem but is never written by
    ''' IncluirMensagem.
    ''' </summary>
    Public Structure stUsuarioMensagem
        Public ID As Integer
        Public RemetenteID As Integer
        Public DestinoID As Integer
        Public Data As Date
        Public Assunto As String
        Public Texto As String
        Public Lido As Boolean
    End Structure

    ''' <summary>
    ''' Every method passes this session to Cria_Database, so each call works on its own
    ''' IDBConnection.
    ''' </summary>
    Private m_sessao As Sessao

    Public Sub New(ByVal Sessao As Sessao)
        m_sessao = Sessao
    End Sub

    ''' <summary>Mensagens ainda não lidas pelo usuário.</summary>
    Public Function QuantidadeMensagensPendentes(ByVal UsuarioID As Integer) As Integer
        ' Counts rows addressed to the user whose lido equals False, so a row with lido NULL is
        ' not counted. count() always yields one row, so Rows(0) exists and the result is 0 when
        ' nothing matches.
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.PreparaSelectComando("select count(id) from usuarios_mensagens where destino_id = @destino_id and lido = @lido")
        db.Insere_Parametro("@destino_id", UsuarioID, TiposCampos.Inteiro)
        db.Insere_Parametro("@lido", False, TiposCampos.Logico)
        Using dt As DataTable = db.RetornaSelectComando()
            Return CInt(dt.Rows(0)(0))
        End Using
    End Function

    Public Function IncluirMensagem(ByVal Dados As stUsuarioMensagem) As ResultadoGravacaoMensagem
        ' The checks stop at the first failure, and nothing is written unless all of them pass. An
        ' ID of 0 counts as not informed.
        If Dados.RemetenteID = 0 Then Return ResultadoGravacaoMensagem.RemetenteNaoInformado
        If Dados.DestinoID = 0 Then Return ResultadoGravacaoMensagem.DestinatarioNaoInformado
        If String.IsNullOrWhiteSpace(Dados.Assunto) Then Return ResultadoGravacaoMensagem.AssuntoNaoInformado
        ' A subject longer than 100 characters is rejected as invalid even without a NUL
        ' character. For example, 101 plain letters return AssuntoComCaracteresInvalidos.
        If Dados.Assunto.Length > 100 OrElse Dados.Assunto.IndexOf(ChrW(0)) >= 0 Then Return ResultadoGravacaoMensagem.AssuntoComCaracteresInvalidos
        If String.IsNullOrWhiteSpace(Dados.Texto) Then Return ResultadoGravacaoMensagem.TextoNaoInformado
        ' The text has no length limit here, only the NUL check.
        If Dados.Texto.IndexOf(ChrW(0)) >= 0 Then Return ResultadoGravacaoMensagem.TextoComCaracteresInvalidos

        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Insert("usuarios_mensagens")
        db.Insere_Campo("remetente_id", Dados.RemetenteID, TiposCampos.Inteiro)
        db.Insere_Campo("destino_id", Dados.DestinoID, TiposCampos.Inteiro)
        ' A Data left at its default value is replaced with the current local time, so callers may
        ' omit it.
        db.Insere_Campo("data", If(Dados.Data = Nothing, Now, Dados.Data), TiposCampos.DataHora)
        db.Insere_Campo("assunto", Dados.Assunto, TiposCampos.Texto)
        db.Insere_Campo("texto", Dados.Texto, TiposCampos.Texto)
        db.Insere_Campo("lido", Dados.Lido, TiposCampos.Logico)
        db.Atualiza()
        Return ResultadoGravacaoMensagem.GravadoComSucesso
    End Function

    ''' <summary>
    ''' Dados is assigned only when a row is found, so on False it keeps whatever the caller passed
    ''' in.
    ''' </summary>
    Public Function LocalizarMensagem(ByVal ID As Integer, ByRef Dados As stUsuarioMensagem) As Boolean
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.PreparaSelectComando("select id, remetente_id, destino_id, data, assunto, texto, lido from usuarios_mensagens where id = @id", 1)
        db.Insere_Parametro("@id", ID, TiposCampos.Inteiro)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)
            Dados = New stUsuarioMensagem With {
                .ID = CInt(r("id")), .RemetenteID = CInt(r("remetente_id")), .DestinoID = CInt(r("destino_id")),
                .Data = CDate(r("data")), .Assunto = r("assunto").ToString, .Texto = r("texto").ToString,
                .Lido = Not IsDBNull(r("lido")) AndAlso CBool(r("lido"))}
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Only the row with this id is set to read. An unknown id changes nothing, and repeating the
    ''' call leaves the same state.
    ''' </summary>
    Public Sub MarcarLido(ByVal ID As Integer)
        Dim db As IDBConnection = Cria_Database(m_sessao)
        db.Inicia_Update("usuarios_mensagens")
        db.Insere_Campo("lido", True, TiposCampos.Logico)
        db.Insere_Where("id", ID, TiposCampos.Inteiro)
        db.Atualiza()
    End Sub

End Class
