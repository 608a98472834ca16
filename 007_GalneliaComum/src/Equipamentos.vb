Imports Galnelia.DBA

''' <summary>
''' Cadastro de equipamentos (tabela equipamentos): leitura, gravação e consultas usadas pela
''' comunicação online/offline e pelas telas.
''' </summary>
Public Class Equipamentos

    ''' <summary>
    ''' Every query and write in this class opens its database through Cria_Database with this
    ''' session.
    ''' </summary>
    Private minhaSESSAO As Sessao

    ''' <summary>
    ''' This enum is stored as an integer in ignorar_registro. LocalizarEquipamento casts the column
    ''' back without a range check, so a stored 7 comes back as an unnamed value 7.
    ''' </summary>
    Public Enum TiposIgnorarRegistro As Byte
        Nenhum = 0
        Entrada = 1
        Saida = 2
        Desativado = 3
    End Enum

    ''' <summary>Os números que a tela de equipamentos (SalvarDados) lê.</summary>
    Public Enum ResultadoGravacaoEquipamento
        ''' <summary>
        ''' The gaps (2, 5 to 8, and others) are deliberate, because the equipment screen reads
        ''' these exact numbers. Renumbering a member changes what the screen reports.
        ''' </summary>
        Sucesso = 0
        CodigoVazio = 1
        DescricaoVazia = 3
        DescricaoJaExiste = 4
        IPVazio = 9
        IPJaExiste = 10
        RegistroNaoLocalizado = 17
        LimiteEquipamentosAtingido = 19
    End Enum

    ''' <summary>Tipos de equipamento como os nomeiam as telas, nos ids de TipoEquipamento.</summary>
    Public Enum Tipos As Integer
        ''' <summary>
        ''' Each member equals the matching TipoEquipamento id, so CInt of a member is exactly the
        ''' number kept in the tipo column.
        ''' </summary>
        HenryPrime = TipoEquipamento.Primme
        SecMCANet = TipoEquipamento.SecMCANet
        DigiconMCANet = TipoEquipamento.DigiconMCANet
        MCANetMatrix = TipoEquipamento.MCANetMatrix
        TrixXTM = TipoEquipamento.TrixXTM
        TrixZK3 = TipoEquipamento.TrixZK3
        ControlIdIDSecure = TipoEquipamento.ControlIdIDSecure
        ControlIdIDAccess = TipoEquipamento.ControliDiDAccess
        ControlIdIDFlex = TipoEquipamento.ControliDiDFlex
        ControlIdIDBlock = TipoEquipamento.ControliDiDBlock
        DimepMadises = TipoEquipamento.DimepMadises
        ZigPush = TipoEquipamento.ZigPush
        ZkTecoPush = TipoEquipamento.ZkTecoPush
        Neokoros = TipoEquipamento.Neokoros
    End Enum

    ''' <summary>
    ''' stuEQUIPAMENTO is a value type, so LocalizarEquipamento fills it through ByRef. A copy
    ''' passed ByVal, as in IncluirEquipamento, is only read. Integer.MinValue (Short.MinValue for
    ''' PortaCOM) in the nullable numeric fields stands for a null column.
    ''' </summary>
    <Serializable>
    <Runtime.Serialization.DataContract>
    Public Structure stuEQUIPAMENTO
        ''' <summary>Tipos de equipamento tratados à parte pela comunicação online.</summary>
        Public Enum tiposEQUIPAMENTOS As Integer
            ' O Primme (17): a comunicação online guarda os dele em objPRIMME e libera por eles.
            HenryMicroAcessoPrimme = TipoEquipamento.Primme
            Catraca_Tempo_Real_ZK_TS_1000 = TipoEquipamento.Catraca_Tempo_Real_ZK_TS_1000
            Catraca_Tempo_Real_ZK_TS_2000 = TipoEquipamento.Catraca_Tempo_Real_ZK_TS_2000
            CatracasMecanicas_I = TipoEquipamento.CatracasMecanicas_I
            CatracasMecanicas_II = TipoEquipamento.CatracasMecanicas_II
            Catraca_Tecnibra_Tecpass = TipoEquipamento.Catraca_Tecnibra_Tecpass
        End Enum

        <Runtime.Serialization.DataMember> Public ID As Integer
        <Runtime.Serialization.DataMember> Public Codigo As String
        <Runtime.Serialization.DataMember> Public Descricao As String
        <Runtime.Serialization.DataMember> Public Tipo As Integer
        <Runtime.Serialization.DataMember> Public Online As Boolean
        <Runtime.Serialization.DataMember> Public ComunicarServidor As Boolean
        <Runtime.Serialization.DataMember> Public Desativado As Boolean
        <Runtime.Serialization.DataMember> Public Velocidade As Integer
        <Runtime.Serialization.DataMember> Public PortaCOM As Short
        <Runtime.Serialization.DataMember> Public TipoComunicacao As TipoComunicacao
        <Runtime.Serialization.DataMember> Public IP As String
        <Runtime.Serialization.DataMember> Public TempoAcionamento As Integer
        <Runtime.Serialization.DataMember> Public Catraca As Boolean
        <Runtime.Serialization.DataMember> Public IgnorarRegistro As TiposIgnorarRegistro
        <Runtime.Serialization.DataMember> Public LadoAutomatico As Boolean
        <Runtime.Serialization.DataMember> Public ControlarGiro As Boolean
        <Runtime.Serialization.DataMember> Public SolicitarSenha As Boolean
        <Runtime.Serialization.DataMember> Public Config As String
        <Runtime.Serialization.DataMember> Public VersaoEpron As Integer
        <Runtime.Serialization.DataMember> Public TempoMsg As Integer
        <Runtime.Serialization.DataMember> Public AmbienteID As Integer
        <Runtime.Serialization.DataMember> Public CameraID As Integer
        <Runtime.Serialization.DataMember> Public ProcessoConectadoID As Integer
        <Runtime.Serialization.DataMember> Public ProcessoDesconectadoID As Integer
        <Runtime.Serialization.DataMember> Public ProcessoLiberadoID As Integer
        <Runtime.Serialization.DataMember> Public ProcessoNegadoID As Integer
        <Runtime.Serialization.DataMember> Public ControlarTicketsEstacionamento As Boolean
        <Runtime.Serialization.DataMember> Public TipoVeiculoId As Integer
        <Runtime.Serialization.DataMember> Public ExigirPrimeiroAcessoEntrada As Boolean
        ''' <summary>
        ''' UsarFechamentoAcessos, ControlarUrna, ControleReg and ControladorID are not mapped by
        ''' LocalizarEquipamento or InsereCampos. After a load they hold defaults, and a save does
        ''' not write them.
        ''' </summary>
        <Runtime.Serialization.DataMember> Public UsarFechamentoAcessos As String
        <Runtime.Serialization.DataMember> Public ControlarUrna As Boolean
        <Runtime.Serialization.DataMember> Public ControleReg As ControleDeRegistro
        <Runtime.Serialization.DataMember> Public ControladorID As Integer
    End Structure

    Public Sub New(ByVal Sessao As Sessao)
        minhaSESSAO = Sessao
    End Sub

    ''' <summary>
    ''' The method returns False and leaves Registro as it was when no row has the id. Otherwise it
    ''' replaces Registro entirely with the row's values.
    ''' </summary>
    Public Function LocalizarEquipamento(ByVal ID As Integer, ByRef Registro As stuEQUIPAMENTO) As Boolean
        Dim db = Cria_Database(minhaSESSAO)
        db.PreparaSelectComando("select * from equipamentos where id = @id")
        db.Insere_Parametro("@id", ID, TiposCampos.Int32Type)
        Dim tabela = db.RetornaSelectComando()
        If tabela.Rows.Count = 0 Then Return False

        Dim linha = tabela.Rows(0)
        Registro = New stuEQUIPAMENTO
        With Registro
            .ID = CInt(linha("id"))
            .Codigo = Texto(linha("codigo"))
            .Descricao = Texto(linha("descricao"))
            ' An unparseable or null tipo becomes 0, which matches no TipoEquipamento listed here.
            .Tipo = Numero(linha("tipo"), 0)
            .Online = Logico(linha("on_line"))
            .ComunicarServidor = Logico(linha("comunicar_servidor"))
            .Desativado = Logico(linha("desativado"))
            ' A null velocidade becomes Integer.MinValue, and NumeroOuNulo in InsereCampos turns
            ' that back into null, so the round trip keeps the column empty.
            .Velocidade = Numero(linha("velocidade"), Integer.MinValue)
            ' Numero returns an Integer, and CShort narrows it. A stored porta_com outside
            ' -32768..32767, such as 40000, raises an OverflowException here.
            .PortaCOM = CShort(Numero(linha("porta_com"), Short.MinValue))
            ' A null tipo_com becomes TipoComunicacao 0.
            .TipoComunicacao = CType(Numero(linha("tipo_com"), 0), TipoComunicacao)
            .IP = Texto(linha("ip"))
            .TempoAcionamento = Numero(linha("tempo_acionamento"), Integer.MinValue)
            .Catraca = Logico(linha("catraca"))
            .IgnorarRegistro = CType(Numero(linha("ignorar_registro"), 0), TiposIgnorarRegistro)
            .LadoAutomatico = Logico(linha("lado_automatico"))
            .ControlarGiro = Logico(linha("controlar_giro"))
            .SolicitarSenha = Logico(linha("solicita_senha"))
            .Config = Texto(linha("config"))
            .VersaoEpron = Numero(linha("versao_epron"), Integer.MinValue)
            ' tempo_msg, camera_id and the processo ids default to 0 rather than Integer.MinValue.
            ' A null column therefore comes back as 0 and is saved as 0, not as null.
            .TempoMsg = Numero(linha("tempo_msg"), 0)
            .AmbienteID = Numero(linha("ambiente_id"), Integer.MinValue)
            .CameraID = Numero(linha("camera_id"), 0)
            .ProcessoConectadoID = Numero(linha("processo_id_conectado"), 0)
            .ProcessoDesconectadoID = Numero(linha("processo_id_desconectado"), 0)
            .ProcessoLiberadoID = Numero(linha("processo_id_liberado"), 0)
            .ProcessoNegadoID = Numero(linha("processo_id_negado"), 0)
            .ControlarTicketsEstacionamento = Logico(linha("controlar_tickets"))
            .TipoVeiculoId = Numero(linha("tipo_veiculo_id"), 0)
            .ExigirPrimeiroAcessoEntrada = Logico(linha("exigir_primeiro_acesso"))
        End With
        Return True
    End Function

    ''' <summary>
    ''' Checa_Dados receives ID 0 so the new row is counted toward the equipment limit. The new id
    ''' is not returned; callers find it with RetornaID on the description.
    ''' </summary>
    Public Function IncluirEquipamento(ByVal Registro As stuEQUIPAMENTO) As ResultadoGravacaoEquipamento
        Dim resultado = Checa_Dados(Registro, 0)
        If resultado <> ResultadoGravacaoEquipamento.Sucesso Then Return resultado
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("equipamentos")
        InsereCampos(db, Registro)
        db.Atualiza()
        Return ResultadoGravacaoEquipamento.Sucesso
    End Function

    ''' <summary>
    ''' Atualiza returns the number of rows changed. 0 means no equipment has this id, which is only
    ''' reported after all the checks have passed.
    ''' </summary>
    Public Function AlterarEquipamento(ByVal ID As Integer, ByVal Registro As stuEQUIPAMENTO) As ResultadoGravacaoEquipamento
        Dim resultado = Checa_Dados(Registro, ID)
        If resultado <> ResultadoGravacaoEquipamento.Sucesso Then Return resultado
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Update("equipamentos")
        InsereCampos(db, Registro)
        db.Insere_Where("id", ID, TiposCampos.Int32Type)
        If db.Atualiza() = 0 Then Return ResultadoGravacaoEquipamento.RegistroNaoLocalizado
        Return ResultadoGravacaoEquipamento.Sucesso
    End Function

    ''' <summary>
    ''' Limite do registro (equipamentos e estações, como Estacoes.Checa_Dados), código e descrição
    ''' preenchidos, descrição sem repetir em outro equipamento; na comunicação que usa o IP (Tcp/Ip,
    ''' ou o telefone no modem), IP preenchido e sem repetir.
    ''' </summary>
    Private Function Checa_Dados(ByVal Registro As stuEQUIPAMENTO, ByVal ID As Integer) As ResultadoGravacaoEquipamento
        ' SistemaNEquips is the count already in use. An insert adds one before comparing. For
        ' example, with NEquipamentos 5 and 5 in use, an insert gives 6 > 5 and is refused, while
        ' an edit compares 5 and passes. An edit is refused only when the count already exceeds
        ' the limit.
        Dim configs = New RegistroSistema(minhaSESSAO).RetornaConfigsDLL(True)
        If ID = 0 Then configs.SistemaNEquips += 1
        If configs.SistemaNEquips > configs.NEquipamentos Then Return ResultadoGravacaoEquipamento.LimiteEquipamentosAtingido
        If String.IsNullOrWhiteSpace(Registro.Codigo) Then Return ResultadoGravacaoEquipamento.CodigoVazio
        If String.IsNullOrWhiteSpace(Registro.Descricao) Then Return ResultadoGravacaoEquipamento.DescricaoVazia
        ' RetornaID yields 0 for a free description, so the check passes when the description is
        ' free or belongs to this same record. For example, editing id 7 with a description held
        ' by id 7 passes, while one held by id 3 returns DescricaoJaExiste. For an insert, ID is
        ' 0, so any existing owner rejects it.
        If Not {0, ID}.Contains(RetornaID(Registro.Descricao)) Then Return ResultadoGravacaoEquipamento.DescricaoJaExiste
        ' The IP field is required and must be unique only for TCP and Modem. Other communication
        ' types may leave it blank or repeat it.
        If Registro.TipoComunicacao = TipoComunicacao.TCP OrElse Registro.TipoComunicacao = TipoComunicacao.Modem Then
            If String.IsNullOrWhiteSpace(Registro.IP) Then Return ResultadoGravacaoEquipamento.IPVazio
            ' No match reads as 0 through Numero, using the same {0, ID} rule as the description
            ' check.
            If Not {0, ID}.Contains(Numero(Campo("select id from equipamentos where ip = @valor", Registro.IP, TiposCampos.StringType), 0)) Then Return ResultadoGravacaoEquipamento.IPJaExiste
        End If
        Return ResultadoGravacaoEquipamento.Sucesso
    End Function

    ''' <summary>Exclui o equipamento e as consistências dele; False quando ele não existe.</summary>
    Public Function ExcluirEquipamento(ByVal ID As Integer) As Boolean
        ' The equipment's consistency rows, where it is equipamento_id, are deleted first, even
        ' when the equipment itself turns out not to exist. Rows naming it as another equipment's
        ' consistencia_id are left in place.
        ApagaConsistencia(ID)
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("equipamentos")
        db.Insere_Where("id", ID, TiposCampos.Int32Type)
        Return db.Atualiza() > 0
    End Function

    ''' <summary>
    ''' Both insert and update use this method, so a column added here is written by both. The id
    ''' column is never set here; an update locates the row through Insere_Where.
    ''' </summary>
    Private Sub InsereCampos(db As IDBConnection, r As stuEQUIPAMENTO)
        db.Insere_Campo("codigo", r.Codigo, TiposCampos.StringType)
        db.Insere_Campo("descricao", r.Descricao, TiposCampos.StringType)
        db.Insere_Campo("tipo", r.Tipo, TiposCampos.Int32Type)
        db.Insere_Campo("on_line", r.Online, TiposCampos.Logico)
        db.Insere_Campo("comunicar_servidor", r.ComunicarServidor, TiposCampos.Logico)
        db.Insere_Campo("desativado", r.Desativado, TiposCampos.Logico)
        db.Insere_Campo("velocidade", NumeroOuNulo(r.Velocidade), TiposCampos.Int32Type)
        ' PortaCOM is first widened to Integer, with Short.MinValue mapped to Integer.MinValue so
        ' that NumeroOuNulo recognises the null marker. Without this, -32768 would be stored.
        db.Insere_Campo("porta_com", NumeroOuNulo(If(r.PortaCOM = Short.MinValue, Integer.MinValue, CInt(r.PortaCOM))), TiposCampos.Int32Type)
        db.Insere_Campo("tipo_com", CInt(r.TipoComunicacao), TiposCampos.Int32Type)
        db.Insere_Campo("ip", r.IP, TiposCampos.StringType)
        db.Insere_Campo("tempo_acionamento", NumeroOuNulo(r.TempoAcionamento), TiposCampos.Int32Type)
        db.Insere_Campo("catraca", r.Catraca, TiposCampos.Logico)
        db.Insere_Campo("ignorar_registro", CInt(r.IgnorarRegistro), TiposCampos.Int32Type)
        db.Insere_Campo("lado_automatico", r.LadoAutomatico, TiposCampos.Logico)
        db.Insere_Campo("controlar_giro", r.ControlarGiro, TiposCampos.Logico)
        db.Insere_Campo("solicita_senha", r.SolicitarSenha, TiposCampos.Logico)
        db.Insere_Campo("config", r.Config, TiposCampos.StringType)
        ' versao_epron and ambiente_id apply the same Integer.MinValue-to-null rule inline, rather
        ' than calling NumeroOuNulo.
        db.Insere_Campo("versao_epron", If(r.VersaoEpron = Integer.MinValue, CObj(DBNull.Value), r.VersaoEpron), TiposCampos.Int32Type)
        db.Insere_Campo("tempo_msg", NumeroOuNulo(r.TempoMsg), TiposCampos.Int32Type)
        db.Insere_Campo("ambiente_id", If(r.AmbienteID = Integer.MinValue, CObj(DBNull.Value), r.AmbienteID), TiposCampos.Int32Type)
        ' camera_id and tipo_veiculo_id are written as they are, so 0 is stored as 0 and never as
        ' null.
        db.Insere_Campo("camera_id", r.CameraID, TiposCampos.Int32Type)
        db.Insere_Campo("processo_id_conectado", NumeroOuNulo(r.ProcessoConectadoID), TiposCampos.Int32Type)
        db.Insere_Campo("processo_id_desconectado", NumeroOuNulo(r.ProcessoDesconectadoID), TiposCampos.Int32Type)
        db.Insere_Campo("processo_id_liberado", NumeroOuNulo(r.ProcessoLiberadoID), TiposCampos.Int32Type)
        db.Insere_Campo("processo_id_negado", NumeroOuNulo(r.ProcessoNegadoID), TiposCampos.Int32Type)
        db.Insere_Campo("controlar_tickets", r.ControlarTicketsEstacionamento, TiposCampos.Logico)
        db.Insere_Campo("tipo_veiculo_id", r.TipoVeiculoId, TiposCampos.Int32Type)
        db.Insere_Campo("exigir_primeiro_acesso", r.ExigirPrimeiroAcessoEntrada, TiposCampos.Logico)
    End Sub

    ''' <summary>Id do equipamento com essa descrição; 0 quando não há.</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        ' When no equipment has the description, Campo gives Nothing and Numero turns it into 0.
        ' Checa_Dados relies on that 0 as "free".
        Return CInt(Numero(Campo("select id from equipamentos where descricao = @valor", Descricao, TiposCampos.StringType), 0))
    End Function

    Public Function RetornaDescricao(ByVal ID As Integer) As String
        ' The result is "" when the id does not exist or its description is null.
        Return Texto(Campo("select descricao from equipamentos where id = @valor", ID, TiposCampos.Int32Type))
    End Function

    Public Function RetornaConfig(ByVal ID As Integer) As String
        Return Texto(Campo("select config from equipamentos where id = @valor", ID, TiposCampos.Int32Type))
    End Function

    Public Sub SalvaConfig(ByVal ID As Integer, ByVal Config As String)
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Update("equipamentos")
        db.Insere_Campo("config", Config, TiposCampos.StringType)
        db.Insere_Where("id", ID, TiposCampos.Int32Type)
        db.Atualiza()
    End Sub

    Public Function EstaDesativado(ByVal ID As Integer) As Boolean
        ' The result is False when the id does not exist or the column is null.
        Return Logico(Campo("select desativado from equipamentos where id = @valor", ID, TiposCampos.Int32Type))
    End Function

    Public Function ECatraca(ByVal ID As Integer) As Boolean
        Return Logico(Campo("select catraca from equipamentos where id = @valor", ID, TiposCampos.Int32Type))
    End Function

    Public Function RetornaAmbienteId(ByVal ID As Integer) As Integer
        Return Numero(Campo("select ambiente_id from equipamentos where id = @valor", ID, TiposCampos.Int32Type), 0)
    End Function

    Public Function RetornarTipoVeiculoID(ByVal ID As Integer) As Integer
        Return Numero(Campo("select tipo_veiculo_id from equipamentos where id = @valor", ID, TiposCampos.Int32Type), 0)
    End Function

    Public Function RetornarModeloEquipamento(ByVal ID As Integer) As Integer
        Return Numero(Campo("select tipo from equipamentos where id = @valor", ID, TiposCampos.Int32Type), 0)
    End Function

    ''' <summary>Há algum equipamento cadastrado do tipo informado?</summary>
    Public Function TemTipoCadastrado(ByVal Tipo As Integer) As Boolean
        ' Campo returns Nothing when no row matches, so any matching row with a non-null id counts
        ' as registered.
        Return Campo("select id from equipamentos where tipo = @valor", Tipo, TiposCampos.Int32Type) IsNot Nothing
    End Function

    ''' <summary>Equipamentos cujos acessos contam junto com os deste, como lista SQL "(1,2)"; "" quando não há.</summary>
    Public Function RetornaConsistencias(ByVal ID As Integer) As String
        ' For example, consistencia_id rows 3 and 5 give "(3,5)", ready for an SQL in clause.
        ' Callers must test for "" before building the clause.
        Dim db = Cria_Database(minhaSESSAO)
        db.PreparaSelectComando("select consistencia_id from equipamentos_consistencia where equipamento_id = @id")
        db.Insere_Parametro("@id", ID, TiposCampos.Int32Type)
        Dim ids = db.RetornaSelectComando().Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToList
        Return If(ids.Count = 0, "", "(" & String.Join(",", ids) & ")")
    End Function

    ''' <summary>
    ''' Nothing here checks for an existing pair, so calling this twice for the same pair inserts it
    ''' twice, unless the database refuses it.
    ''' </summary>
    Public Sub IncluiConsistencia(ByVal EquipamentoID As Integer, ByVal ConsistenciaID As Integer)
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("equipamentos_consistencia")
        db.Insere_Campo("equipamento_id", EquipamentoID, TiposCampos.Int32Type)
        db.Insere_Campo("consistencia_id", ConsistenciaID, TiposCampos.Int32Type)
        db.Atualiza()
    End Sub

    Public Sub ApagaConsistencia(ByVal EquipamentoID As Integer)
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("equipamentos_consistencia")
        db.Insere_Where("equipamento_id", EquipamentoID, TiposCampos.Int32Type)
        db.Atualiza()
    End Sub

    ''' <summary>
    ''' Marca (Comunicando True) ou desmarca o equipamento como em comunicação, na tabela
    ''' equipamentos_comunicando, para que dois processos não falem com ele ao mesmo tempo. Marcar
    ''' devolve False quando ele já está marcado. Desmarcar o id 0 (Nothing) libera todos.
    ''' </summary>
    Public Function MarcaComunicando(ByVal ID As Integer, Optional ByVal Comunicando As Boolean = False) As Boolean
        Dim db = Cria_Database(minhaSESSAO)
        ' Unmarking always returns True, whether or not a row was deleted.
        If Not Comunicando Then
            db.Inicia_Delete("equipamentos_comunicando")
            ' With ID 0 no Where is added, so the delete clears every row in
            ' equipamentos_comunicando.
            If ID <> 0 Then db.Insere_Where("equipamento_id", ID, TiposCampos.Int32Type)
            db.Atualiza()
            Return True
        End If
        ' The existence check and the insert are two separate commands. Between them another
        ' process can mark the same equipment, which the Catch below absorbs.
        db.PreparaSelectComando("select equipamento_id from equipamentos_comunicando where equipamento_id = @id")
        db.Insere_Parametro("@id", ID, TiposCampos.Int32Type)
        If db.RetornaSelectComando().Rows.Count > 0 Then Return False
        ' Any exception from the insert returns False, not only a key clash, so a connection
        ' failure also looks like "already being used".
        Try
            db = Cria_Database(minhaSESSAO)
            db.Inicia_Insert("equipamentos_comunicando")
            db.Insere_Campo("equipamento_id", ID, TiposCampos.Int32Type)
            ' data_hora records the local clock at the moment of marking.
            db.Insere_Campo("data_hora", Now, TiposCampos.DataHora)
            db.Atualiza()
            Return True
        Catch ex As Exception
            ' Outro processo marcou entre a consulta e a inclusão (chave primária).
            Return False
        End Try
    End Function

    ''' <summary>Biometria do modelo do equipamento (o tipo dos templates que ele aceita).</summary>
    Public Function RetornaTipoBiometria(ByVal ID As Integer) As ScannersDigitais.TiposBiometrias
        ' This makes two lookups: the equipment's tipo through RetornarModeloEquipamento, then the
        ' biometric type that ListaEquipamentosDisponiveis gives for that model. An unknown id
        ' passes model 0.
        Return New ListaEquipamentosDisponiveis(minhaSESSAO).RetornaTipoBiometria(RetornarModeloEquipamento(ID))
    End Function

    ''' <summary>
    ''' O equipamento precisa ser desconectado à mão depois de uma comunicação: um Henry de
    ''' firmware 7 ligado por TCP/IP, que fica com a conexão (o cartucho) presa.
    ''' </summary>
    Public Function RequerDesconectar(ByVal Tipo As Integer, ByVal VersaoEpron As Integer, ByVal TipoCom As Integer) As Boolean
        ' All three conditions must hold. The brand comparison ignores case, so "HENRY" also
        ' matches.
        Return New ListaEquipamentosDisponiveis(minhaSESSAO).RetornaMarca(Tipo).Equals("Henry", StringComparison.OrdinalIgnoreCase) AndAlso
               VersaoEpron = 7 AndAlso TipoCom = TipoComunicacao.TCP
    End Function

    Private Function Campo(sql As String, valor As Object, tipo As TiposCampos) As Object
        Dim db = Cria_Database(minhaSESSAO)
        db.PreparaSelectComando(sql)
        db.Insere_Parametro("@valor", valor, tipo)
        Dim tabela = db.RetornaSelectComando()
        If tabela.Rows.Count = 0 OrElse IsDBNull(tabela.Rows(0)(0)) Then Return Nothing
        Return tabela.Rows(0)(0)
    End Function

    ''' <summary>
    ''' Nothing and DBNull both become "", so callers never receive Nothing from this helper.
    ''' </summary>
    Private Shared Function Texto(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return ""
        Return valor.ToString
    End Function

    ''' <summary>
    ''' The value goes through ToString and Integer.TryParse. For example, 12 or "12" gives 12,
    ''' while 1.5, True, or a number beyond the Int32 range gives padrao.
    ''' </summary>
    Private Shared Function Numero(valor As Object, padrao As Integer) As Integer
        Dim resultado As Integer
        If valor Is Nothing OrElse IsDBNull(valor) OrElse Not Integer.TryParse(valor.ToString, resultado) Then Return padrao
        Return resultado
    End Function

    ''' <summary>
    ''' Nothing and DBNull give False, and other values go to Convert.ToBoolean. A nonzero number
    ''' gives True, while a string such as "1" throws a FormatException.
    ''' </summary>
    Private Shared Function Logico(valor As Object) As Boolean
        If valor Is Nothing OrElse IsDBNull(valor) Then Return False
        Return Convert.ToBoolean(valor)
    End Function

    ''' <summary>
    ''' Integer.MinValue is the in-memory marker for an empty column, and it is written as DBNull.
    ''' Any other value, 0 included, is written as it is.
    ''' </summary>
    Private Shared Function NumeroOuNulo(valor As Integer) As Object
        If valor = Integer.MinValue Then Return DBNull.Value
        Return valor
    End Function

End Class
