Imports Galnelia.DBA

''' <summary>
''' Fila das pessoas incluídas, alteradas ou excluídas que ainda precisam ir para o aplicativo de
''' acesso (tabela eventos_envios). Só é usada quando a licença tem o aplicativo
''' (registro_sistema_config.usa_acessonet_app).
''' </summary>
Public Class EventosEnvio

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum TipoSituacao As Byte
        NovaPessoa = 0
        AlteracaoDePessoa = 1
        ExclusaoPessoa = 2
    End Enum

    Public Class DadosEnvio
        Public Property PessoaId As Integer
        Public Property Numero As String
        Public Property NumeroProvisorio As String
        ''' <summary>Número provisório antes da alteração da pessoa.</summary>
        Public Property NumeroProvisorioAntigo As String
        Public Property Situacao As TipoSituacao
    End Class

    ''' <summary>True quando o sistema usa o aplicativo e as mudanças de pessoas devem ir para a fila.</summary>
    Public ReadOnly Property DeveCadastrarEventoPessoa As Boolean
        Get
            Using dt As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select usa_acessonet_app from registro_sistema_config", 1)
                Return dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) AndAlso CBool(dt.Rows(0)(0))
            End Using
        End Get
    End Property

    ''' <summary>Põe a pessoa na fila (uma vez: a fila guarda só quem mudou).</summary>
    Public Sub Incluir(ByVal Dados As DadosEnvio)
        If Dados Is Nothing OrElse Dados.PessoaId <= 0 Then Exit Sub
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        If PesExiste(DB, "select pessoa_id from eventos_envios where pessoa_id = @p0", Dados.PessoaId) Then Exit Sub
        DB.Inicia_Insert("eventos_envios")
        DB.Insere_Campo("pessoa_id", Dados.PessoaId, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

End Class
