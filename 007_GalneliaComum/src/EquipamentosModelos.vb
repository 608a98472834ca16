Imports Galnelia.DBA

''' <summary>
''' Modelos genéricos de equipamento por arquivo (tabela equipamentos_modelos, ids acima de 100):
''' os programas que configuram, enviam e coletam os dados e as posições dos campos no arquivo de
''' registros coletado.
''' </summary>
Public Class EquipamentosModelos

    ''' <summary>
    ''' Session handed to every Cria_Database call and to Equipamentos in ExcluirModelo; it is set
    ''' once, in the constructor.
    ''' </summary>
    Private minhaSESSAO As Sessao

    ''' <summary>
    ''' Only AlterarModelo returns RegistroNaoEncontrado, when the update changes zero rows;
    ''' IncluirModelo returns only OK or a ChecaDados result.
    ''' </summary>
    Public Enum ResultadoGravacaoModelo
        OK = 0
        MarcaModeloVazio = 1
        MarcaModeloJaExiste = 2
        RegistroNaoEncontrado = 3
    End Enum

    ''' <summary>
    ''' One row of equipamentos_modelos; MatricualTamanho and EquipamentoIncio map to rec_cracha_tam
    ''' and rec_equip_ini, and every Inicio/Tamanho pair is stored as a plain integer that
    ''' LocalizarModelo reads as 0 when the column is DBNull.
    ''' </summary>
    Public Structure stuMODELO
        Public ID As Integer
        Public Marca As String
        Public Modelo As String
        Public ProgramaConfiguracao As String
        Public ProgramaDigitais As String
        Public ProgramaEnvio As String
        Public ProgramaColeta As String
        Public NomeJanelaColeta As String
        Public BuscaDiretorio As Boolean
        Public NomeArquivoColeta As String
        Public MatriculaInicio As Integer
        Public MatricualTamanho As Integer
        Public DataInicio As Integer
        Public DataTamanho As Integer
        Public HoraInicio As Integer
        Public HoraTamanho As Integer
        Public EquipamentoIncio As Integer
        Public EquipamentoTamanho As Integer
        Public SentidoInicio As Integer
        Public SentidoTamanho As Integer
        Public PalavraSaida As String
        Public FuncaoInicio As Integer
        Public FuncaoTamanho As Integer
        Public DataFormato As String
        Public UsarDigitais As Boolean
    End Structure

    Public Sub New(ByVal Sessao As Sessao)
        minhaSESSAO = Sessao
    End Sub

    ''' <summary>
    ''' Dados is a by-value copy, so the trimming ChecaDados does changes this copy only;
    ''' InsereCampos then writes the trimmed marca and modelo while the caller's structure stays
    ''' untrimmed. Validation runs before the insert connection is created, so an empty or duplicate
    ''' pair writes nothing.
    ''' </summary>
    Public Function IncluirModelo(ByVal Dados As stuMODELO) As ResultadoGravacaoModelo
        Dim resultado = ChecaDados(Dados, 0)
        If resultado <> ResultadoGravacaoModelo.OK Then Return resultado
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Insert("equipamentos_modelos")
        InsereCampos(db, Dados)
        db.Atualiza()
        Return ResultadoGravacaoModelo.OK
    End Function

    ''' <summary>
    ''' Passing ID to ChecaDados lets the record keep its own marca and modelo: a match whose id
    ''' equals ID is not a conflict. The structure's own ID field is never written; only the
    ''' parameter selects the row.
    ''' </summary>
    Public Function AlterarModelo(ByVal ID As Integer, ByVal Dados As stuMODELO) As ResultadoGravacaoModelo
        Dim resultado = ChecaDados(Dados, ID)
        If resultado <> ResultadoGravacaoModelo.OK Then Return resultado
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Update("equipamentos_modelos")
        InsereCampos(db, Dados)
        db.Insere_Where("id", ID, TiposCampos.Int32Type)
        ' Zero affected rows means no row had this id.
        If db.Atualiza() = 0 Then Return ResultadoGravacaoModelo.RegistroNaoEncontrado
        Return ResultadoGravacaoModelo.OK
    End Function

    ''' <summary>Exclui o modelo; False quando algum equipamento ainda usa o modelo ou ele não existe.</summary>
    Public Function ExcluirModelo(ByVal ID As Integer) As Boolean
        ' The Equipamentos check runs before the delete connection exists; when it reports the id
        ' in use the method returns False, the same value as a missing row, so callers cannot tell
        ' the two cases apart.
        If New Equipamentos(minhaSESSAO).TemTipoCadastrado(ID) Then Return False
        Dim db = Cria_Database(minhaSESSAO)
        db.Inicia_Delete("equipamentos_modelos")
        db.Insere_Where("id", ID, TiposCampos.Int32Type)
        Return db.Atualiza() > 0
    End Function

    ''' <summary>
    ''' Dados is replaced only when a row is found; on False it keeps what the caller passed. Text
    ''' columns use ToString, so DBNull becomes ""; position columns go through Numero, so DBNull
    ''' becomes 0; the two flags use Equals(True), so only a boxed Boolean True reads as True and
    ''' DBNull reads as False.
    ''' </summary>
    Public Function LocalizarModelo(ByVal ID As Integer, ByRef Dados As stuMODELO) As Boolean
        Dim db = Cria_Database(minhaSESSAO)
        db.PreparaSelectComando("select * from equipamentos_modelos where id = @id")
        db.Insere_Parametro("@id", ID, TiposCampos.Int32Type)
        ' Using disposes the table on both exits, including the early Return False.
        Using tabela = db.RetornaSelectComando()
            If tabela.Rows.Count = 0 Then Return False
            Dim r = tabela.Rows(0)
            Dados = New stuMODELO With {
                .ID = CInt(r("id")), .Marca = r("marca").ToString, .Modelo = r("modelo").ToString,
                .ProgramaConfiguracao = r("prg_configuracao").ToString, .ProgramaDigitais = r("prg_man_digitais").ToString,
                .ProgramaEnvio = r("prg_env_dados").ToString, .ProgramaColeta = r("prg_rec_dados").ToString,
                .NomeJanelaColeta = r("prg_nome_janela_rec_dados").ToString, .BuscaDiretorio = r("buscar_diretorio_sistema").Equals(True),
                .NomeArquivoColeta = r("rec_nome_arquivo").ToString,
                .MatriculaInicio = Numero(r("rec_cracha_ini")), .MatricualTamanho = Numero(r("rec_cracha_tam")),
                .DataInicio = Numero(r("rec_data_ini")), .DataTamanho = Numero(r("rec_data_tam")),
                .HoraInicio = Numero(r("rec_hora_ini")), .HoraTamanho = Numero(r("rec_hora_tam")),
                .EquipamentoIncio = Numero(r("rec_equip_ini")), .EquipamentoTamanho = Numero(r("rec_equip_tam")),
                .SentidoInicio = Numero(r("rec_sentido_ini")), .SentidoTamanho = Numero(r("rec_sentido_tam")),
                .PalavraSaida = r("rec_sentido_palavra_sai").ToString,
                .FuncaoInicio = Numero(r("rec_funcao_ini")), .FuncaoTamanho = Numero(r("rec_funcao_tam")),
                .DataFormato = r("formato_data").ToString, .UsarDigitais = r("usa_digitais").Equals(True)}
        End Using
        Return True
    End Function

    ''' <summary>Id do modelo dessa marca e modelo; 0 quando não há.</summary>
    Public Function RetornaID(ByVal Marca As String, ByVal Modelo As String) As Integer
        Dim db = Cria_Database(minhaSESSAO)
        ' Marca and modelo are compared exactly as passed; ChecaDados trims them before calling,
        ' other callers must trim themselves.
        db.PreparaSelectComando("select id from equipamentos_modelos where marca = @marca and modelo = @modelo")
        db.Insere_Parametro("@marca", Marca, TiposCampos.StringType)
        db.Insere_Parametro("@modelo", Modelo, TiposCampos.StringType)
        Using tabela = db.RetornaSelectComando()
            ' Only the first matching row is read; 0 means none matched.
            Return If(tabela.Rows.Count = 0, 0, CInt(tabela.Rows(0)("id")))
        End Using
    End Function

    ''' <summary>
    ''' Works ByRef so the trimmed values reach the caller's copy; Nothing becomes "" before Trim.
    ''' Example: Marca " X " and Modelo "A1" become "X" and "A1"; if RetornaID finds id 7, ID 0
    ''' gives MarcaModeloJaExiste while ID 7 gives OK.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuMODELO, ByVal ID As Integer) As ResultadoGravacaoModelo
        Dados.Marca = If(Dados.Marca, "").Trim
        Dados.Modelo = If(Dados.Modelo, "").Trim
        ' A marca or modelo made only of spaces counts as empty after Trim.
        If Dados.Marca = "" OrElse Dados.Modelo = "" Then Return ResultadoGravacaoModelo.MarcaModeloVazio
        Dim outro = RetornaID(Dados.Marca, Dados.Modelo)
        If outro > 0 AndAlso outro <> ID Then Return ResultadoGravacaoModelo.MarcaModeloJaExiste
        Return ResultadoGravacaoModelo.OK
    End Function

    ''' <summary>
    ''' The same column list serves both insert and update, so a column added here must also be read
    ''' in LocalizarModelo.
    ''' </summary>
    Private Shared Sub InsereCampos(ByVal db As IDBConnection, ByVal d As stuMODELO)
        db.Insere_Campo("marca", d.Marca, TiposCampos.StringType)
        db.Insere_Campo("modelo", d.Modelo, TiposCampos.StringType)
        db.Insere_Campo("prg_configuracao", d.ProgramaConfiguracao, TiposCampos.StringType)
        db.Insere_Campo("prg_man_digitais", d.ProgramaDigitais, TiposCampos.StringType)
        db.Insere_Campo("prg_env_dados", d.ProgramaEnvio, TiposCampos.StringType)
        db.Insere_Campo("prg_rec_dados", d.ProgramaColeta, TiposCampos.StringType)
        db.Insere_Campo("prg_nome_janela_rec_dados", d.NomeJanelaColeta, TiposCampos.StringType)
        db.Insere_Campo("buscar_diretorio_sistema", d.BuscaDiretorio, TiposCampos.Logico)
        db.Insere_Campo("rec_nome_arquivo", d.NomeArquivoColeta, TiposCampos.StringType)
        db.Insere_Campo("rec_cracha_ini", d.MatriculaInicio, TiposCampos.Int32Type)
        db.Insere_Campo("rec_cracha_tam", d.MatricualTamanho, TiposCampos.Int32Type)
        db.Insere_Campo("rec_data_ini", d.DataInicio, TiposCampos.Int32Type)
        db.Insere_Campo("rec_data_tam", d.DataTamanho, TiposCampos.Int32Type)
        db.Insere_Campo("rec_hora_ini", d.HoraInicio, TiposCampos.Int32Type)
        db.Insere_Campo("rec_hora_tam", d.HoraTamanho, TiposCampos.Int32Type)
        db.Insere_Campo("rec_equip_ini", d.EquipamentoIncio, TiposCampos.Int32Type)
        db.Insere_Campo("rec_equip_tam", d.EquipamentoTamanho, TiposCampos.Int32Type)
        db.Insere_Campo("rec_sentido_ini", d.SentidoInicio, TiposCampos.Int32Type)
        db.Insere_Campo("rec_sentido_tam", d.SentidoTamanho, TiposCampos.Int32Type)
        db.Insere_Campo("rec_sentido_palavra_sai", d.PalavraSaida, TiposCampos.StringType)
        db.Insere_Campo("rec_funcao_ini", d.FuncaoInicio, TiposCampos.Int32Type)
        db.Insere_Campo("rec_funcao_tam", d.FuncaoTamanho, TiposCampos.Int32Type)
        db.Insere_Campo("formato_data", d.DataFormato, TiposCampos.StringType)
        db.Insere_Campo("usa_digitais", d.UsarDigitais, TiposCampos.Logico)
    End Sub

    Private Shared Function Numero(ByVal valor As Object) As Integer
        ' Any value other than DBNull goes through CInt, which throws if it cannot be converted.
        Return If(valor Is DBNull.Value, 0, CInt(valor))
    End Function

End Class
