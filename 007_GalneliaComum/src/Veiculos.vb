Imports Galnelia.DBA

''' <summary>
''' Veículos (placa única) e suas ligações com pessoas (pessoas_veiculos). As ligações são
''' devolvidas como lista SQL "(1, 2)", que as telas usam direto depois de "in".
''' </summary>
Public Class Veiculos

    ''' <summary>
    ''' These are the log codes passed to GeraLog, and they are used only after Atualiza reports a
    ''' written row.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 613
    Private Const LOG_ALTERACAO As Integer = 614

    ''' <summary>
    ''' This session is given to every Cria_Database call. ChecaDados also reads the current user's
    ''' ID from it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuVEICULO
        Public ID As Integer
        Public Placa As String
        Public TipoVeiculoID As Integer
        Public Marca As String
        Public Modelo As String
        Public Cor As String
        Public Obs As String
    End Structure

    ''' <summary>
    ''' ChecaDados produces values 1 to 7 and 9. Value 8 is returned when Atualiza reports no row
    ''' written.
    ''' </summary>
    Public Enum ResultadoGravacaoVeiculo
        OK = 0
        PreenchaCampoOBrigatorio = 1
        CampoPlacaInvalido = 2
        CampoMarcaInvalido = 3
        CampoModeloInvalido = 4
        CampoCorInvalido = 5
        CampoObservacoesInvalido = 6
        CamposRepetidos = 7
        RegistroNaoEncontrado = 8
        UsuarioNaoEncontrado = 9
    End Enum

    ''' <summary>
    ''' VeiculoID 0 is passed so that every existing row takes part in the duplicate-plate check.
    ''' ChecaDados takes Dados ByRef, so the plate inserted is the trimmed, upper-cased one.
    ''' </summary>
    Public Function IncluirVeiculo(ByVal Dados As stuVEICULO) As ResultadoGravacaoVeiculo
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        Dim resultado As ResultadoGravacaoVeiculo = ChecaDados(Dados, DB, 0)
        If resultado <> ResultadoGravacaoVeiculo.OK Then Return resultado

        DB.Inicia_Insert("veiculos")
        InsereCampos(DB, Dados)
        If DB.Atualiza() > 0 Then
            ' The insert does not hand back the new id, so it is looked up by plate for the log
            ' text. ChecaDados has already rejected plates that other rows use. For example, "
            ' abc1d23 " is stored as "ABC1D23", which RetornaID then finds.
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Placa).ToString)
            Return ResultadoGravacaoVeiculo.OK
        End If
        Return ResultadoGravacaoVeiculo.RegistroNaoEncontrado
    End Function

    Public Function AlterarVeiculo(ByVal VeiculoID As Integer, ByVal Dados As stuVEICULO) As ResultadoGravacaoVeiculo
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Passing the vehicle's own id keeps it out of the duplicate check, so saving it with its
        ' unchanged plate does not return CamposRepetidos.
        Dim resultado As ResultadoGravacaoVeiculo = ChecaDados(Dados, DB, VeiculoID)
        If resultado <> ResultadoGravacaoVeiculo.OK Then Return resultado

        DB.Inicia_Update("veiculos")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", VeiculoID, TiposCampos.Inteiro)
        ' If no row has this id, Atualiza returns 0, and RegistroNaoEncontrado is returned without
        ' a log entry.
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & VeiculoID.ToString)
            Return ResultadoGravacaoVeiculo.OK
        End If
        Return ResultadoGravacaoVeiculo.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Fields are set one by one, so on False, Dados keeps its earlier values.
    ''' </summary>
    Public Function LocalizarVeiculo(ByVal VeiculoID As Integer, ByRef Dados As stuVEICULO) As Boolean
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from veiculos where id = @p0", VeiculoID)
            If dt.Rows.Count = 0 Then Return False
            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Placa = TextoDe(.Item("placa"))
                ' A NULL type maps back to 0, which is the same value InsereCampos turns into
                ' NULL.
                Dados.TipoVeiculoID = If(IsDBNull(.Item("tipo_veiculo_id")), 0, CInt(.Item("tipo_veiculo_id")))
                Dados.Marca = TextoDe(.Item("marca"))
                Dados.Modelo = TextoDe(.Item("modelo"))
                Dados.Cor = TextoDe(.Item("cor"))
                Dados.Obs = TextoDe(.Item("obs"))
            End With
        End Using
        Return True
    End Function

    ''' <summary>Id do veículo da placa (sem diferença de maiúsculas); 0 quando não há.</summary>
    Public Function RetornaID(ByVal Placa As String) As Integer
        ' The plate is normalized as ChecaDados does it and the column is upper-cased in SQL, so
        ' "abc1d23" and " ABC1D23" find the same row. A Nothing plate is searched as an empty
        ' string.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from veiculos where upper(placa) = @p0", If(Placa, "").Trim.ToUpper)
    End Function

#Region "LIGAÇÕES COM PESSOAS"
    ''' <summary>
    ''' Adds one link row per call and does not look for an existing pair first.
    ''' </summary>
    Public Sub IncluiVeiculosPessoas(ByVal VeiculoID As Integer, ByVal PessoaID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("pessoas_veiculos")
        DB.Insere_Campo("veiculo_id", VeiculoID, TiposCampos.Inteiro)
        DB.Insere_Campo("pessoa_id", PessoaID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>Sem PessoaID apaga todas as ligações do veículo.</summary>
    Public Sub ApagaVeiculosPessoas(ByVal VeiculoID As Integer, Optional ByVal PessoaID As Integer = 0)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("pessoas_veiculos")
        DB.Insere_Where("veiculo_id", VeiculoID, TiposCampos.Inteiro)
        ' Without the pessoa_id filter, every link of the vehicle is deleted. For example, (5)
        ' removes all links of vehicle 5, while (5, 3) removes only the link to person 3.
        If PessoaID <> 0 Then DB.Insere_Where("pessoa_id", PessoaID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>Pessoas ligadas ao veículo, como "(3, 7)"; vazio quando não há.</summary>
    Public Function RetornaLigacoesPessoas(ByVal VeiculoID As Integer) As String
        ' The order by fixes the id order in the text, so persons 7 and 3 always come back with 3
        ' first.
        Return RetornaListaIdsComParametros(Cria_Database(minhaSESSAO), "select pessoa_id from pessoas_veiculos where veiculo_id = @p0 order by pessoa_id", VeiculoID)
    End Function

    ''' <summary>Veículos ligados à pessoa, como "(3, 7)"; vazio quando não há.</summary>
    Public Function RetornaLigacoesVeiculos(ByVal PessoaID As Integer) As String
        Return RetornaListaIdsComParametros(Cria_Database(minhaSESSAO), "select veiculo_id from pessoas_veiculos where pessoa_id = @p0 order by veiculo_id", PessoaID)
    End Function
#End Region

#Region "PRIVADO"
    ''' <summary>
    ''' Insert and update write the same columns, so an update overwrites every optional column too.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuVEICULO)
        DB.Insere_Campo("placa", Dados.Placa, TiposCampos.Texto)
        ' CObj gives both branches of If the type Object, since DBNull and Integer share no other
        ' type. A TipoVeiculoID of 0 becomes NULL.
        DB.Insere_Campo("tipo_veiculo_id", If(Dados.TipoVeiculoID = 0, DBNull.Value, CObj(Dados.TipoVeiculoID)), TiposCampos.Inteiro)
        DB.Insere_Campo("marca", TextoOuNulo(Dados.Marca), TiposCampos.Texto)
        DB.Insere_Campo("modelo", TextoOuNulo(Dados.Modelo), TiposCampos.Texto)
        DB.Insere_Campo("cor", TextoOuNulo(Dados.Cor), TiposCampos.Texto)
        DB.Insere_Campo("obs", TextoOuNulo(Dados.Obs), TiposCampos.Texto)
    End Sub

    ''' <summary>A placa é gravada sem espaços nas pontas e em maiúsculas.</summary>
    Private Function ChecaDados(ByRef Dados As stuVEICULO, ByVal DB As IDBConnection, ByVal VeiculoID As Integer) As ResultadoGravacaoVeiculo
        ' Normalizing before any check means the duplicate query and the written row use the same
        ' form. It also means a plate made only of spaces counts as empty.
        Dados.Placa = If(Dados.Placa, "").Trim.ToUpper

        If Dados.Placa = "" Then Return ResultadoGravacaoVeiculo.PreenchaCampoOBrigatorio
        ' The plate is the only required field. Each text field then goes through AntiSQLIn in
        ' turn, and the first one that fails picks the result.
        If DB.AntiSQLIn(Dados.Placa) Then Return ResultadoGravacaoVeiculo.CampoPlacaInvalido
        If DB.AntiSQLIn(Dados.Marca) Then Return ResultadoGravacaoVeiculo.CampoMarcaInvalido
        If DB.AntiSQLIn(Dados.Modelo) Then Return ResultadoGravacaoVeiculo.CampoModeloInvalido
        If DB.AntiSQLIn(Dados.Cor) Then Return ResultadoGravacaoVeiculo.CampoCorInvalido
        If DB.AntiSQLIn(Dados.Obs) Then Return ResultadoGravacaoVeiculo.CampoObservacoesInvalido
        ' This runs after the field checks, so invalid data is reported before a missing user.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoVeiculo.UsuarioNaoEncontrado

        ' On insert VeiculoID is 0, so any row with the same upper-cased plate counts as a repeat.
        ' On update the vehicle itself is left out.
        If ExisteComParametros(DB, "select id from veiculos where upper(placa) = @p0 and id <> @p1", Dados.Placa, VeiculoID) Then
            Return ResultadoGravacaoVeiculo.CamposRepetidos
        End If

        Return ResultadoGravacaoVeiculo.OK
    End Function
#End Region

End Class
