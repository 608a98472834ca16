Imports Galnelia.DBA

''' <summary>
''' Câmeras e DVRs: descrição única, número da câmera, fabricante (gravado como número em
''' marca_modelo) e, para o DVR próprio, IP e porta.
''' </summary>
Public Class Cameras

    ''' <summary>
    ''' Log codes passed to GeraLog. Each write method logs only after Atualiza reports at least one
    ''' affected row, and it logs the text "ID n".
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 618
    Private Const LOG_ALTERACAO As Integer = 619
    Private Const LOG_EXCLUSAO As Integer = 620

    ''' <summary>
    ''' Session given to the constructor. Every method opens its own connection from it through
    ''' Cria_Database. ChecaDados and ExcluirCamera also read the logged-in user from it, and user
    ''' ID 0 rejects the operation.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Stored as text in cameras.marca_modelo by InsereCampos, so Dahua is saved as "6".
    ''' LocalizarCamera reads it back through CByte, so stored numbers must stay within 0 to 255.
    ''' </summary>
    Public Enum TipoFabricante As Byte
        Galnelia = 0
        Seventh = 1
        Digifort = 2
        Alphadigi = 3
        Axis = 4
        DKSeg = 5
        Dahua = 6
        Intelbras_VIP_S3020 = 7
        Intelbras_VIP_S3020_G2 = 8
        Protocolo_RTSP = 9
    End Enum

    ''' <summary>
    ''' Moves one camera between callers and the database. Only LocalizarCamera fills ID.
    ''' IncluirCamera lets the database assign the id, and AlterarCamera takes the row id as a
    ''' separate argument.
    ''' </summary>
    Public Structure stuCAMERA
        Public ID As Integer
        Public Descricao As String
        Public Numero As Integer
        Public Fabricante As TipoFabricante
        Public IP As String
        Public Porta As Integer
    End Structure

    ''' <summary>
    ''' Returned by both IncluirCamera and AlterarCamera. IncluirCamera also returns
    ''' RegistroNaoEncontrado when its insert affects no row.
    ''' </summary>
    Public Enum ResultadoGravacaoCamera
        GravadoComSucesso = 0
        DescricaoInvalida = 1
        DescricaoComCaracteresInvalidos = 2
        DescricaoDuplicada = 3
        IpComCaracteresInvalidos = 4
        RegistroNaoEncontrado = 5
        UsuarioLogadoInvalido = 6
    End Enum

    ''' <summary>
    ''' ExcluirCamera checks the user, then recorded images, then equipment, then photo types. It
    ''' returns the first case that applies, and CameraNaoEncontrada only when the delete itself
    ''' touches no row.
    ''' </summary>
    Public Enum ResultadoExclusaoCamera
        OK = 0
        CameraNaoEncontrada = 1
        ExistemImagensGravadas = 2
        ExistemEquipamentosConfigurados = 3
        ExistemTiposDeFotoConfigurados = 4
        UsuarioNaoEncontrado = 5
    End Enum

    ''' <summary>
    ''' ChecaDados must run first. It trims the description and IP and cuts the description to 50
    ''' characters in this local copy. The insert and the later RetornaID lookup both use that
    ''' cleaned text.
    ''' </summary>
    Public Function IncluirCamera(ByVal Dados As stuCAMERA) As ResultadoGravacaoCamera
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Passing 0 as the id to skip means the duplicate query leaves out only a row whose id is
        ' 0.
        Dim resultado As ResultadoGravacaoCamera = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoCamera.GravadoComSucesso Then Return resultado

        DB.Inicia_Insert("cameras")
        InsereCampos(DB, Dados)
        If DB.Atualiza() > 0 Then
            ' The insert does not return the new id. It is looked up by the cleaned description,
            ' which ChecaDados has just confirmed is unique.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return ResultadoGravacaoCamera.GravadoComSucesso
        End If
        Return ResultadoGravacaoCamera.RegistroNaoEncontrado
    End Function

    Public Function AlterarCamera(ByVal CameraID As Integer, ByVal Dados As stuCAMERA) As ResultadoGravacaoCamera
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Passing CameraID leaves this camera's own row out of the duplicate-description query.
        ' Saving it with an unchanged description therefore does not give DescricaoDuplicada.
        Dim resultado As ResultadoGravacaoCamera = ChecaDados(Dados, DB, CameraID)
        If resultado <> ResultadoGravacaoCamera.GravadoComSucesso Then Return resultado

        DB.Inicia_Update("cameras")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", CameraID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & CameraID.ToString)
            Return ResultadoGravacaoCamera.GravadoComSucesso
        End If
        Return ResultadoGravacaoCamera.RegistroNaoEncontrado
    End Function

    ''' <summary>Recusa a câmera com imagens gravadas, equipamentos ou tipos de foto ligados.</summary>
    Public Function ExcluirCamera(ByVal CameraID As Object) As ResultadoExclusaoCamera
        ' CInt converts any value convertible to Integer, such as the string "12". A non-numeric
        ' string throws before any check runs.
        Dim id As Integer = CInt(CameraID)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoCamera.UsuarioNaoEncontrado
        ' A camera still referenced by images, equipment or photo types is never deleted. The
        ' first table with a matching camera_id decides the result.
        If ExisteComParametros(DB, "select id from eventos_imagens where camera_id = @p0", id) Then Return ResultadoExclusaoCamera.ExistemImagensGravadas
        If ExisteComParametros(DB, "select id from equipamentos where camera_id = @p0", id) Then Return ResultadoExclusaoCamera.ExistemEquipamentosConfigurados
        If ExisteComParametros(DB, "select id from fotos_cadastro where camera_id = @p0", id) Then Return ResultadoExclusaoCamera.ExistemTiposDeFotoConfigurados

        DB.Inicia_Delete("cameras")
        DB.Insere_Where("id", id, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & id.ToString)
            Return ResultadoExclusaoCamera.OK
        End If
        Return ResultadoExclusaoCamera.CameraNaoEncontrada
    End Function

    Public Function LocalizarCamera(ByVal CameraID As Integer, ByRef Dados As stuCAMERA) As Boolean
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from cameras where id = @p0", CameraID)
            If dt.Rows.Count = 0 Then Return False
            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Descricao = TextoDe(.Item("descricao"))
                ' Null numero and porta read back as 0, the same as an explicit zero.
                Dados.Numero = If(IsDBNull(.Item("numero")), 0, CInt(.Item("numero")))
                ' A non-numeric or null marca_modelo falls back to Galnelia. For example, "6"
                ' reads back as Dahua.
                Dados.Fabricante = If(IsNumeric(.Item("marca_modelo")), CType(CByte(.Item("marca_modelo")), TipoFabricante), TipoFabricante.Galnelia)
                Dados.IP = TextoDe(.Item("ip"))
                Dados.Porta = If(IsDBNull(.Item("porta")), 0, CInt(.Item("porta")))
            End With
        End Using
        Return True
    End Function

    ''' <summary>Configuração própria do fabricante da câmera (cameras.configs), como a tela do fabricante a grava.</summary>
    Public Function RetornaConfigs(ByVal CameraID As Integer) As String
        ' An unknown id returns an empty string rather than Nothing.
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select configs from cameras where id = @p0", CameraID)
            If dt.Rows.Count = 0 Then Return ""
            Return TextoDe(dt.Rows(0)("configs"))
        End Using
    End Function

    ''' <summary>
    ''' Writes configs with no validation, user check or log entry. It ignores the affected-row
    ''' count, so an unknown id changes nothing and reports nothing.
    ''' </summary>
    Public Sub SalvaConfigs(ByVal CameraID As Integer, ByVal Configs As String)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Update("cameras")
        DB.Insere_Campo("configs", Configs, TiposCampos.Texto)
        DB.Insere_Where("id", CameraID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' The description is trimmed, with Nothing treated as empty, so it matches the form
        ' ChecaDados stores.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from cameras where descricao = @p0", If(Descricao, "").Trim)
    End Function

    Public Function RetornaDescricao(ByVal CameraID As Integer) As String
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select descricao from cameras where id = @p0", CameraID)
            If dt.Rows.Count = 0 Then Return ""
            Return TextoDe(dt.Rows(0)("descricao"))
        End Using
    End Function

#Region "PRIVADO"
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuCAMERA)
        DB.Insere_Campo("descricao", Dados.Descricao, TiposCampos.Texto)
        DB.Insere_Campo("numero", Dados.Numero, TiposCampos.Inteiro)
        ' The enum is written as its number in text form. LocalizarCamera depends on this through
        ' its IsNumeric test.
        DB.Insere_Campo("marca_modelo", CByte(Dados.Fabricante).ToString, TiposCampos.Texto)
        DB.Insere_Campo("ip", TextoOuNulo(Dados.IP), TiposCampos.Texto)
        DB.Insere_Campo("porta", Dados.Porta, TiposCampos.Inteiro)
    End Sub

    ''' <summary>
    ''' ByRef writes the trimming and the 50-character cut back into the caller's structure. That
    ''' cleaned structure is what InsereCampos then saves.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuCAMERA, ByVal DB As IDBConnection, ByVal CameraID As Integer) As ResultadoGravacaoCamera
        Dados.Descricao = If(Dados.Descricao, "").Trim
        Dados.IP = If(Dados.IP, "").Trim

        ' Checks stop at the first failure. The order is: empty description, invalid characters in
        ' the description, invalid characters in the IP, then no logged-in user.
        If Dados.Descricao = "" Then Return ResultadoGravacaoCamera.DescricaoInvalida
        If DB.AntiSQLIn(Dados.Descricao) Then Return ResultadoGravacaoCamera.DescricaoComCaracteresInvalidos
        If DB.AntiSQLIn(Dados.IP) Then Return ResultadoGravacaoCamera.IpComCaracteresInvalidos
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoCamera.UsuarioLogadoInvalido
        ' The cut happens before the duplicate test. A 60-character description is compared by its
        ' first 50 characters, so two descriptions that differ only after character 50 count as
        ' duplicates.
        If Dados.Descricao.Length > 50 Then Dados.Descricao = Dados.Descricao.Substring(0, 50)

        ' @p1 is the id to leave out: the row being edited, or 0 on insert.
        If ExisteComParametros(DB, "select id from cameras where descricao = @p0 and id <> @p1", Dados.Descricao, CameraID) Then
            Return ResultadoGravacaoCamera.DescricaoDuplicada
        End If

        Return ResultadoGravacaoCamera.GravadoComSucesso
    End Function
#End Region

End Class
