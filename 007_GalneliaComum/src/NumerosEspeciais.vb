Imports Galnelia.DBA

''' <summary>
''' Números especiais: números de cartão reservados, que os equipamentos liberam sem pessoa
''' cadastrada (tabela numeros_especiais, chave = o número). N° reduzido é um apelido opcional
''' e único do número.
''' </summary>
Public Class NumerosEspeciais

    ''' <summary>
    ''' Operation-log codes for insert, change and delete. LocalizarNumEspecial also searches the
    ''' log table by the first two codes to rebuild creation and change data.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 424
    Private Const LOG_ALTERACAO As Integer = 425
    Private Const LOG_EXCLUSAO As Integer = 426

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Outcome of insert and change. The validation codes come from ChecaDados, in the order it
    ''' checks them.
    ''' </summary>
    Public Enum ResultadoGravacaoNumEspecial
        OK = 0
        Erro_PreenchimentoCampoNumero = 1
        Erro_NumeroJaCadastrado = 2
        Erro_Caracteres_NUMERO = 3
        Erro_RegistroNaoEncontrado = 4
        Erro_UsuarioNaoEncontrado = 5
        Erro_Caracteres_OBS = 6
        Erro_NumeroReduzidoJaExistente = 7
    End Enum

    Public Enum ResultadoExclusaoNumEspecial
        OK = 0
        NumeroEmPessoas = 1
        RegistroNaoEncontrado = 2
        UsuarioNaoEncontrado = 3
    End Enum

    ''' <summary>
    ''' One numeros_especiais row, held as text. ControleReg is filled only by LocalizarNumEspecial,
    ''' from the operation log.
    ''' </summary>
    Public Structure stuNUMESPECIAL
        Public Numero As String
        Public Obs As String
        Public NReduzido As String
        Public ControleReg As ControleDeRegistro
    End Structure

    Public Function IncluirNumEspecial(ByVal Dados As stuNUMESPECIAL) As ResultadoGravacaoNumEspecial
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.NumerosEspeciais, RestricoesCadastros.TiposAcao.Incluir) Then Return ResultadoGravacaoNumEspecial.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' Passing Nothing as the current number marks an insert, which makes ChecaDados reject a
        ' number already in the table.
        Dim resultado As ResultadoGravacaoNumEspecial = ChecaDados(DB, Dados, Nothing)
        If resultado <> ResultadoGravacaoNumEspecial.OK Then Return resultado

        DB.Inicia_Insert("numeros_especiais")
        ' ChecaDados has already rewritten Numero as the parsed integer's text, so " 0042 "
        ' becomes "42". CInt cannot fail here, and the log complement uses the same normalized
        ' form.
        DB.Insere_Campo("numero", CInt(Dados.Numero), TiposCampos.Inteiro)
        DB.Insere_Campo("obs", Dados.Obs, TiposCampos.Texto)
        ' A blank reduced number is stored as NULL rather than "". This lets many numbers have
        ' none, while ChecaDados keeps the non-blank ones unique.
        DB.Insere_Campo("n_reduzido", If(String.IsNullOrEmpty(Dados.NReduzido), Nothing, Dados.NReduzido), TiposCampos.Texto)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_INCLUSAO, "Nº " & Dados.Numero)
            Return ResultadoGravacaoNumEspecial.OK
        End If
        Return ResultadoGravacaoNumEspecial.Erro_RegistroNaoEncontrado
    End Function

    ''' <summary>Altera obs e n° reduzido do número; o número em si não muda.</summary>
    Public Function AlterarNumEspecial(ByVal Numero As String, ByVal Dados As stuNUMESPECIAL) As ResultadoGravacaoNumEspecial
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.NumerosEspeciais, RestricoesCadastros.TiposAcao.Alterar) Then Return ResultadoGravacaoNumEspecial.OK

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The key parameter replaces whatever number Dados carries, so the change can only touch
        ' the obs and reduced number of that row.
        Dados.Numero = Numero
        ' A non-Nothing current number skips the already-registered check, because the row being
        ' changed is expected to exist.
        Dim resultado As ResultadoGravacaoNumEspecial = ChecaDados(DB, Dados, Numero)
        If resultado <> ResultadoGravacaoNumEspecial.OK Then Return resultado

        DB.Inicia_Update("numeros_especiais")
        DB.Insere_Campo("obs", Dados.Obs, TiposCampos.Texto)
        DB.Insere_Campo("n_reduzido", If(String.IsNullOrEmpty(Dados.NReduzido), Nothing, Dados.NReduzido), TiposCampos.Texto)
        DB.Insere_Where("numero", CInt(Dados.Numero), TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_ALTERACAO, "Nº " & Numero)
            Return ResultadoGravacaoNumEspecial.OK
        End If
        Return ResultadoGravacaoNumEspecial.Erro_RegistroNaoEncontrado
    End Function

    ''' <summary>Recusa o número que uma pessoa usa como n° identificador ou provisório.</summary>
    Public Function ExcluirNumEspecial(ByVal Numero As String) As ResultadoExclusaoNumEspecial
        If New RestricoesCadastros(minhaSESSAO).VerificaRestricaoCadastro(minhaSESSAO.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.NumerosEspeciais, RestricoesCadastros.TiposAcao.Excluir) Then Return ResultadoExclusaoNumEspecial.OK
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoNumEspecial.UsuarioNaoEncontrado

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        ' The number text as given is compared against both the identifier and the provisional
        ' columns of pessoas; any match blocks the deletion.
        If PesExiste(DB, "select id from pessoas where n_identificador = @p0 or n_provisorio = @p0", Numero) Then Return ResultadoExclusaoNumEspecial.NumeroEmPessoas

        Dim valor As Integer
        ' The table key is an integer, so text that does not parse cannot match any row and is
        ' reported as not found.
        If Not Integer.TryParse(If(Numero, "").Trim, valor) Then Return ResultadoExclusaoNumEspecial.RegistroNaoEncontrado
        DB.Inicia_Delete("numeros_especiais")
        DB.Insere_Where("numero", valor, TiposCampos.Inteiro)
        If DB.Atualiza() > 0 Then
            GeraLog(minhaSESSAO, LOG_EXCLUSAO, "Nº " & Numero)
            Return ResultadoExclusaoNumEspecial.OK
        End If
        Return ResultadoExclusaoNumEspecial.RegistroNaoEncontrado
    End Function

    ''' <summary>
    ''' Carrega o número; a criação e a última alteração vêm do log de operações (códigos de
    ''' inclusão e alteração deste cadastro), pois a tabela não as guarda.
    ''' </summary>
    Public Function LocalizarNumEspecial(ByVal Numero As String, ByRef Dados As stuNUMESPECIAL) As Boolean
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim valor As Integer
        If Not Integer.TryParse(If(Numero, "").Trim, valor) Then Return False
        ' The lookup uses the parsed value, so " 42" and "042" both find row 42. Dados is changed
        ' only when the row exists.
        Using dt As DataTable = PesSeleciona(DB, "select numero, obs, n_reduzido from numeros_especiais where numero = @p0", valor)
            If dt.Rows.Count = 0 Then Return False
            Dados.Numero = PesTexto(dt.Rows(0)("numero"))
            Dados.Obs = PesTexto(dt.Rows(0)("obs"))
            Dados.NReduzido = PesTexto(dt.Rows(0)("n_reduzido"))
        End Using

        Dados.ControleReg = New ControleDeRegistro
        ' Entries are matched by code and by the complement "Nº " plus the number as read from the
        ' table. Ordering by id means a later entry overwrites an earlier one, so the alteration
        ' fields end up holding the most recent change. With no entries, ControleReg stays at its
        ' defaults.
        Using log As DataTable = PesSeleciona(DB, "select codigo, usuario_id, data_hora from log where (codigo = @p0 or codigo = @p1) and complemento = @p2 order by id", LOG_INCLUSAO, LOG_ALTERACAO, "Nº " & Dados.Numero)
            For Each linha As DataRow In log.Rows
                If CInt(linha("codigo")) = LOG_INCLUSAO Then
                    Dados.ControleReg.CriacaoIDUsuario = PesInteiroDe(linha("usuario_id"))
                    Dados.ControleReg.CriacaoData = CDate(linha("data_hora"))
                Else
                    Dados.ControleReg.AlteracaoIDUsuario = PesInteiroDe(linha("usuario_id"))
                    Dados.ControleReg.AlteracaoData = CDate(linha("data_hora"))
                End If
            Next
        End Using
        Return True
    End Function

    Private Function ChecaDados(ByVal DB As IDBConnection, ByRef Dados As stuNUMESPECIAL, ByVal NumeroAtual As String) As ResultadoGravacaoNumEspecial
        ' Nothing and surrounding spaces are normalized first, so the saved values and the checks
        ' below work on trimmed, non-null text.
        Dados.Numero = If(Dados.Numero, "").Trim
        Dados.Obs = If(Dados.Obs, "").Trim
        Dados.NReduzido = If(Dados.NReduzido, "").Trim

        If Dados.Numero.Length = 0 Then Return ResultadoGravacaoNumEspecial.Erro_PreenchimentoCampoNumero
        ' numeros_especiais.numero é inteiro: só dígitos cabem nele.
        Dim valor As Integer
        ' Negative numbers are rejected. Invalid characters in the reduced number are also
        ' reported with this same code.
        If Not Integer.TryParse(Dados.Numero, valor) OrElse valor < 0 OrElse DB.AntiSQLIn(Dados.NReduzido) Then Return ResultadoGravacaoNumEspecial.Erro_Caracteres_NUMERO
        Dados.Numero = valor.ToString
        If DB.AntiSQLIn(Dados.Obs) Then Return ResultadoGravacaoNumEspecial.Erro_Caracteres_OBS
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoNumEspecial.Erro_UsuarioNaoEncontrado

        ' Only inserts check for a duplicate number.
        If NumeroAtual Is Nothing AndAlso PesExiste(DB, "select numero from numeros_especiais where numero = @p0", valor) Then
            Return ResultadoGravacaoNumEspecial.Erro_NumeroJaCadastrado
        End If
        ' The row's own number is excluded, so saving a number again with its current reduced
        ' number does not conflict with itself.
        If Dados.NReduzido.Length > 0 AndAlso PesExiste(DB, "select numero from numeros_especiais where n_reduzido = @p0 and numero <> @p1", Dados.NReduzido, valor) Then
            Return ResultadoGravacaoNumEspecial.Erro_NumeroReduzidoJaExistente
        End If
        Return ResultadoGravacaoNumEspecial.OK
    End Function

End Class
