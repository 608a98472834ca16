Imports Galnelia.DBA

''' <summary>
''' Biometrias das pessoas (tabela pessoas_digitais): digitais, faces e templates de serviços,
''' cada uma com o dedo, o tipo de leitor que gerou o template e a matrícula com que vai aos
''' equipamentos. As datas em que cada biometria foi enviada a cada equipamento ficam em
''' pessoas_digitais_envios (data vazia = precisa ser enviada de novo).
''' </summary>
Public Class PessoasDigitais

    Private Const LOG_INCLUSAO As Integer = 433
    Private Const LOG_ALTERACAO As Integer = 434
    Private Const LOG_EXCLUSAO As Integer = 435

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoDigital
        OK = 0
        MatriculaNaoPreenchida = 1
        MatriculaComCaracaterInvalido = 2
        TemplateCodigoComCaracterInvalido = 3
        DigitalJaExiste = 4
        RegistroNaoEncontrado = 5
        UsuarioNaoEncontrado = 6
    End Enum

    Public Structure stuDIGITAL
        Public ID As Integer
        Public PessoaID As Integer
        Public Dedo As TiposDeDedos
        Public TipoBiometria As ScannersDigitais.TiposBiometrias
        Public Template As Byte()
        Public TemplateCodigo As String
        Public TemplateQualidade As Integer
        Public MatriculaDigital As String
        Public Master As Boolean
        Public Panico As Boolean
        ''' <summary>Imagens das leituras da captura; não são gravadas, só acompanham a inclusão.</summary>
        Public ImagensDigitais As System.Drawing.Image()
        Public ControleReg As ControleDeRegistro
    End Structure

    ''' <summary>
    ''' Inclui a biometria. EquipamentoID &gt; 0: ela veio desse equipamento, que já a tem, e a data
    ''' de envio a ele é gravada.
    ''' </summary>
    Public Function IncluirDigital(ByVal Dados As stuDIGITAL, Optional ByVal EquipamentoID As Integer = 0) As ResultadoGravacaoDigital
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoDigital = ChecaDados(DB, Dados, 0)
        If resultado <> ResultadoGravacaoDigital.OK Then Return resultado

        DB.Inicia_Insert("pessoas_digitais")
        InsereCampos(DB, Dados)
        DB.Insere_Campo("criacao_data", Now, TiposCampos.DataHora)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoDigital.RegistroNaoEncontrado

        Dim novoID As Integer = DB.RetornaUltimoID("pessoas_digitais")
        GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & novoID.ToString & " - Pessoa " & Dados.PessoaID.ToString)
        If EquipamentoID > 0 Then AtualizaDataEnvio(novoID, EquipamentoID, Now)
        Return ResultadoGravacaoDigital.OK
    End Function

    Public Function AlterarDigital(ByVal DigitalID As Integer, ByVal Dados As stuDIGITAL, Optional ByVal EquipamentoID As Integer = 0) As ResultadoGravacaoDigital
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim resultado As ResultadoGravacaoDigital = ChecaDados(DB, Dados, DigitalID)
        If resultado <> ResultadoGravacaoDigital.OK Then Return resultado

        DB.Inicia_Update("pessoas_digitais")
        InsereCampos(DB, Dados)
        DB.Insere_Campo("alteracao_data", Now, TiposCampos.DataHora)
        DB.Insere_Where("id", DigitalID, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return ResultadoGravacaoDigital.RegistroNaoEncontrado

        GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & DigitalID.ToString & " - Pessoa " & Dados.PessoaID.ToString)
        ' O template mudou: os equipamentos que tinham o antigo precisam do novo.
        ApagaDatasEnvio(DB, DigitalID)
        If EquipamentoID > 0 Then AtualizaDataEnvio(DigitalID, EquipamentoID, Now)
        Return ResultadoGravacaoDigital.OK
    End Function

    Public Sub ExcluirDigital(ByVal DigitalID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("pessoas_digitais")
        DB.Insere_Where("id", DigitalID, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            ApagaDatasEnvio(DB, DigitalID)
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & DigitalID.ToString)
        End If
    End Sub

    ''' <summary>Exclui a biometria pelo código do template (o id externo de um serviço de faces).</summary>
    Public Sub ExcluirDigital(ByVal TemplateCodigo As String)
        Dim digitalID As Integer = RetornaID(TemplateCodigo)
        If digitalID > 0 Then ExcluirDigital(digitalID)
    End Sub

    Public Function LocalizarDigital(ByVal DigitalID As Integer, ByRef Dados As stuDIGITAL) As Boolean
        Using dt As DataTable = PesSeleciona(Cria_Database(minhaSESSAO), "select * from pessoas_digitais where id = @p0", DigitalID)
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.ID = CInt(linha("id"))
            Dados.PessoaID = PesInteiroDe(linha("pessoa_id"))
            Dados.Dedo = CType(PesInteiroDe(linha("dedo")), TiposDeDedos)
            Dados.TipoBiometria = CType(PesInteiroDe(linha("tipo_biometria")), ScannersDigitais.TiposBiometrias)
            Dados.Template = If(IsDBNull(linha("template")), Nothing, CType(linha("template"), Byte()))
            Dados.TemplateCodigo = PesTexto(linha("template_codigo"))
            Dados.TemplateQualidade = PesInteiroDe(linha("template_qualidade"))
            Dados.MatriculaDigital = PesTexto(linha("matricula_digital"))
            Dados.Master = Not IsDBNull(linha("master")) AndAlso CBool(linha("master"))
            Dados.Panico = Not IsDBNull(linha("panico")) AndAlso CBool(linha("panico"))
            Dados.ControleReg = New ControleDeRegistro
            If Not IsDBNull(linha("criacao_data")) Then Dados.ControleReg.CriacaoData = CDate(linha("criacao_data"))
            If Not IsDBNull(linha("alteracao_data")) Then Dados.ControleReg.AlteracaoData = CDate(linha("alteracao_data"))
            Return True
        End Using
    End Function

    ''' <summary>Id da biometria com esse código de template; 0 quando não há.</summary>
    Public Function RetornaID(ByVal TemplateCodigo As String) As Integer
        If String.IsNullOrEmpty(TemplateCodigo) Then Return 0
        Return PesInteiro(Cria_Database(minhaSESSAO), "select id from pessoas_digitais where template_codigo = @p0 order by id", TemplateCodigo)
    End Function

    ''' <summary>Id da biometria da pessoa nesse dedo e tipo de leitor; 0 quando não há.</summary>
    Public Function RetornaID(ByVal PessoaID As Integer, ByVal Dedo As TiposDeDedos, ByVal TipoBiometria As ScannersDigitais.TiposBiometrias) As Integer
        Return PesInteiro(Cria_Database(minhaSESSAO), "select id from pessoas_digitais where pessoa_id = @p0 and dedo = @p1 and tipo_biometria = @p2 order by id", PessoaID, CInt(Dedo), CInt(TipoBiometria))
    End Function

    ''' <summary>A matrícula das biometrias segue o n° identificador da pessoa quando ele muda.</summary>
    Public Sub AlterarNumeroTemplates(ByVal PessoaID As Integer, ByVal Numero As String)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Update("pessoas_digitais")
        DB.Insere_Campo("matricula_digital", Numero, TiposCampos.Texto)
        DB.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>
    ''' Grava quando a biometria foi enviada ao equipamento; Data = Nothing apaga o envio (a
    ''' biometria saiu do equipamento e será enviada de novo).
    ''' </summary>
    Public Sub AtualizaDataEnvio(ByVal DigitalID As Integer, ByVal EquipamentoID As Integer, ByVal Data As Date)
        If DigitalID <= 0 Then Exit Sub
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("pessoas_digitais_envios")
        DB.Insere_Where("digital_id", DigitalID, TiposCampos.Inteiro)
        DB.Insere_Where("equipamento_id", EquipamentoID, TiposCampos.Inteiro)
        DB.Atualiza()
        If Data = Nothing Then Exit Sub

        DB.Inicia_Insert("pessoas_digitais_envios")
        DB.Insere_Campo("digital_id", DigitalID, TiposCampos.Inteiro)
        DB.Insere_Campo("equipamento_id", EquipamentoID, TiposCampos.Inteiro)
        DB.Insere_Campo("data_envio", Data, TiposCampos.DataHora)
        DB.Atualiza()
    End Sub

    ''' <summary>Equipamentos que receberam a biometria e quando (grade da tela de digitais).</summary>
    Public Function RetornaDatasEnvio(ByVal DigitalID As Integer) As DataTable
        Return PesSeleciona(Cria_Database(minhaSESSAO),
                            "select e.codigo, e.descricao as equipamento, d.data_envio from pessoas_digitais_envios d left join equipamentos e on e.id = d.equipamento_id where d.digital_id = @p0 order by d.data_envio desc",
                            DigitalID)
    End Function

    Private Sub ApagaDatasEnvio(ByVal DB As IDBConnection, ByVal DigitalID As Integer)
        DB.Inicia_Delete("pessoas_digitais_envios")
        DB.Insere_Where("digital_id", DigitalID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuDIGITAL)
        DB.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        DB.Insere_Campo("dedo", CInt(Dados.Dedo), TiposCampos.Inteiro)
        DB.Insere_Campo("tipo_biometria", CInt(Dados.TipoBiometria), TiposCampos.Inteiro)
        DB.Insere_Campo("template", Dados.Template, TiposCampos.Blob)
        DB.Insere_Campo("template_codigo", Dados.TemplateCodigo, TiposCampos.Texto)
        DB.Insere_Campo("template_qualidade", Dados.TemplateQualidade, TiposCampos.Inteiro)
        DB.Insere_Campo("matricula_digital", Dados.MatriculaDigital, TiposCampos.Texto)
        DB.Insere_Campo("master", Dados.Master, TiposCampos.Logico)
        DB.Insere_Campo("panico", Dados.Panico, TiposCampos.Logico)
        DB.Insere_Campo("data", Today, TiposCampos.Data)
    End Sub

    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stuDIGITAL, ByVal DigitalID As Integer) As ResultadoGravacaoDigital
        Dados.MatriculaDigital = If(Dados.MatriculaDigital, "").Trim
        Dados.TemplateCodigo = If(Dados.TemplateCodigo, "").Trim
        If Dados.MatriculaDigital.Length = 0 Then Return ResultadoGravacaoDigital.MatriculaNaoPreenchida
        If DB.AntiSQLIn(Dados.MatriculaDigital) Then Return ResultadoGravacaoDigital.MatriculaComCaracaterInvalido
        If DB.AntiSQLIn(Dados.TemplateCodigo) Then Return ResultadoGravacaoDigital.TemplateCodigoComCaracterInvalido
        If Not PesExiste(DB, "select id from pessoas where id = @p0", Dados.PessoaID) Then Return ResultadoGravacaoDigital.RegistroNaoEncontrado

        ' Um dedo por pessoa e tipo de leitor; um código de template por biometria.
        If PesExiste(DB, "select id from pessoas_digitais where pessoa_id = @p0 and dedo = @p1 and tipo_biometria = @p2 and id <> @p3", Dados.PessoaID, CInt(Dados.Dedo), CInt(Dados.TipoBiometria), DigitalID) Then
            Return ResultadoGravacaoDigital.DigitalJaExiste
        End If
        If Dados.TemplateCodigo.Length > 0 AndAlso PesExiste(DB, "select id from pessoas_digitais where template_codigo = @p0 and id <> @p1", Dados.TemplateCodigo, DigitalID) Then
            Return ResultadoGravacaoDigital.DigitalJaExiste
        End If
        Return ResultadoGravacaoDigital.OK
    End Function

End Class
