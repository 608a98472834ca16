Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Galnelia.DBA

''' <summary>
''' Relatórios personalizados (tabelas rel_personalizados e rel_personalizados_parametros): um
''' nome, um comando select com parâmetros @nome e o layout do relatório (.mrt), que o gerador de
''' relatórios lê com a fonte de dados "FonteDeDados".
''' </summary>
Public Class RelatoriosPersonalizados

    Private Const LOG_INCLUSAO_REL_PERSONALIZADO As Integer = 720
    Private Const LOG_ALTERACAO_REL_PERSONALIZADO As Integer = 721
    Private Const LOG_EXCLUSAO_REL_PERSONALIZADO As Integer = 722

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Enum ResultadoGravacaoRelatorioPersonalizado
        Sucesso = 0
        Gravado = 0
        NomeNaoPreenchido = 1
        NomeInvalido = 2
        NomeExistente = 3
        CodigoSqlNaoPreenchido = 4
        MrtNaoPreenchido = 5
        RegistroNaoEncontrado = 6
    End Enum

    Public Class DadosRelatorioPersonalizado
        Public Property Id As Integer
        Public Property Nome As String
        ''' <summary>O layout (.mrt) como foi lido do arquivo.</summary>
        Public Property ArquivoMrt As Byte()
        Public Property DadosSql As DadosSql
    End Class

    ''' <summary>Um parâmetro @Nome do comando e o tipo do valor que o usuário informa.</summary>
    Public Class Parametro
        Public Property Nome As String
        Public Property Tipo As TiposCampos
    End Class

    ''' <summary>O comando select do relatório e os parâmetros achados nele.</summary>
    Public Class DadosSql
        Private ReadOnly minhaSESSAO As Sessao

        Public ReadOnly Property ComandoSql As String = ""
        Public ReadOnly Property Parametros As New List(Of Parametro)

        Public Sub New(ByVal DLLSessao As Sessao)
            minhaSESSAO = DLLSessao
        End Sub

        ''' <summary>
        ''' Aceita o comando e refaz a lista de parâmetros (os já conhecidos mantêm o tipo; os novos
        ''' são Texto). Devolve "" quando aceito, senão a mensagem do motivo. Só um select (ou
        ''' with ... select) é aceito.
        ''' </summary>
        Public Function InformarComandoSql(ByVal Comando As String) As String
            Dim texto As String = If(Comando, "").Trim
            If texto = "" Then
                Return minhaSESSAO.TraduzPalavra("Preencha o") & " " & minhaSESSAO.TraduzPalavra("Comando SQL") & " " & minhaSESSAO.TraduzPalavra("corretamente")
            End If

            Dim semFinal As String = texto.TrimEnd(";"c).Trim
            If Not Regex.IsMatch(semFinal, "^(select|with)\b", RegexOptions.IgnoreCase) OrElse semFinal.Contains(";") OrElse
               Regex.IsMatch(semFinal, "\b(insert|update|delete|drop|alter|create|truncate|grant|revoke)\b", RegexOptions.IgnoreCase) Then
                Return minhaSESSAO.TraduzPalavra("O comando SQL deve ser uma única consulta (select)")
            End If

            Dim novos As New List(Of Parametro)
            For Each achado As Match In Regex.Matches(semFinal, "@([A-Za-z_][A-Za-z0-9_]*)")
                Dim nome As String = achado.Groups(1).Value
                If novos.Exists(Function(p) String.Equals(p.Nome, nome, StringComparison.OrdinalIgnoreCase)) Then Continue For
                Dim anterior = Parametros.Find(Function(p) String.Equals(p.Nome, nome, StringComparison.OrdinalIgnoreCase))
                novos.Add(New Parametro With {.Nome = nome, .Tipo = If(anterior Is Nothing, TiposCampos.Texto, anterior.Tipo)})
            Next

            _ComandoSql = semFinal
            Parametros.Clear()
            Parametros.AddRange(novos)
            Return String.Empty
        End Function

        Public Sub DefinirTipoParametro(ByVal Nome As String, ByVal Tipo As TiposCampos)
            Dim parametro = Parametros.Find(Function(p) String.Equals(p.Nome, Nome, StringComparison.OrdinalIgnoreCase))
            If parametro IsNot Nothing Then parametro.Tipo = Tipo
        End Sub
    End Class

    ''' <summary>
    ''' Inclui (Id 0) ou altera o relatório e regrava os seus parâmetros. Depois de incluir, Dados.Id
    ''' recebe o id novo.
    ''' </summary>
    Public Function Salvar(ByVal Dados As DadosRelatorioPersonalizado) As ResultadoGravacaoRelatorioPersonalizado
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)

        Dados.Nome = If(Dados.Nome, "").Trim
        If Dados.Nome = "" Then Return ResultadoGravacaoRelatorioPersonalizado.NomeNaoPreenchido
        If minhaDB.AntiSQLIn(Dados.Nome) Then Return ResultadoGravacaoRelatorioPersonalizado.NomeInvalido
        Dim outroId As Integer = RetornarId(Dados.Nome)
        If outroId <> 0 AndAlso outroId <> Dados.Id Then Return ResultadoGravacaoRelatorioPersonalizado.NomeExistente
        If Dados.DadosSql Is Nothing OrElse String.IsNullOrEmpty(Dados.DadosSql.ComandoSql) Then Return ResultadoGravacaoRelatorioPersonalizado.CodigoSqlNaoPreenchido
        If Dados.ArquivoMrt Is Nothing OrElse Dados.ArquivoMrt.Length = 0 Then Return ResultadoGravacaoRelatorioPersonalizado.MrtNaoPreenchido

        If Dados.Id = 0 Then
            minhaDB.Inicia_Insert("rel_personalizados")
        Else
            minhaDB.Inicia_Update("rel_personalizados")
            minhaDB.Insere_Where("id", Dados.Id, TiposCampos.Inteiro)
        End If
        minhaDB.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        minhaDB.Insere_Campo("sql", Dados.DadosSql.ComandoSql, TiposCampos.Texto)
        minhaDB.Insere_Campo("arquivo_mrt", Dados.ArquivoMrt, TiposCampos.Blob)
        If minhaDB.Atualiza() = 0 Then Return ResultadoGravacaoRelatorioPersonalizado.RegistroNaoEncontrado

        If Dados.Id = 0 Then
            Dados.Id = RetornarId(Dados.Nome)
            modPUBLICO.GeraLog(minhaSESSAO, LOG_INCLUSAO_REL_PERSONALIZADO, "ID " & Dados.Id.ToString)
        Else
            modPUBLICO.GeraLog(minhaSESSAO, LOG_ALTERACAO_REL_PERSONALIZADO, "ID " & Dados.Id.ToString)
        End If

        minhaDB.Inicia_Delete("rel_personalizados_parametros")
        minhaDB.Insere_Where("rel_personalizado_id", Dados.Id, TiposCampos.Inteiro)
        minhaDB.Atualiza()
        For Each parametro In Dados.DadosSql.Parametros
            minhaDB.Inicia_Insert("rel_personalizados_parametros")
            minhaDB.Insere_Campo("rel_personalizado_id", Dados.Id, TiposCampos.Inteiro)
            minhaDB.Insere_Campo("nome", parametro.Nome, TiposCampos.Texto)
            minhaDB.Insere_Campo("tipo", CInt(parametro.Tipo), TiposCampos.Inteiro)
            minhaDB.Atualiza()
        Next

        Return ResultadoGravacaoRelatorioPersonalizado.Sucesso
    End Function

    ''' <summary>Carrega o relatório em Dados (que já traz um DadosSql); False quando não existe.</summary>
    Public Function Localizar(ByVal Id As Integer, ByVal Dados As DadosRelatorioPersonalizado) As Boolean
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.PreparaSelectComando("select id, nome, sql, arquivo_mrt from rel_personalizados where id = @id")
        minhaDB.Insere_Parametro("@id", Id, TiposCampos.Inteiro)
        Using tabela As DataTable = minhaDB.RetornaSelectComando()
            If tabela.Rows.Count = 0 Then Return False
            Dim linha As DataRow = tabela.Rows(0)
            Dados.Id = CInt(linha("id"))
            Dados.Nome = linha("nome").ToString
            Dados.ArquivoMrt = If(IsDBNull(linha("arquivo_mrt")), Nothing, CType(linha("arquivo_mrt"), Byte()))
            If Dados.DadosSql Is Nothing Then Dados.DadosSql = New DadosSql(minhaSESSAO)
            Dados.DadosSql.InformarComandoSql(linha("sql").ToString)
        End Using

        minhaDB.PreparaSelectComando("select nome, tipo from rel_personalizados_parametros where rel_personalizado_id = @id")
        minhaDB.Insere_Parametro("@id", Id, TiposCampos.Inteiro)
        Using parametros As DataTable = minhaDB.RetornaSelectComando()
            For Each linha As DataRow In parametros.Rows
                Dados.DadosSql.DefinirTipoParametro(linha("nome").ToString, CType(CInt(linha("tipo")), TiposCampos))
            Next
        End Using
        Return True
    End Function

    ''' <summary>Id do relatório com este nome, sem diferença de maiúsculas (0 quando não há).</summary>
    Public Function RetornarId(ByVal Nome As String) As Integer
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.PreparaSelectComando("select id from rel_personalizados where lower(nome) = lower(@nome)")
        minhaDB.Insere_Parametro("@nome", If(Nome, "").Trim, TiposCampos.Texto)
        Using tabela As DataTable = minhaDB.RetornaSelectComando()
            If tabela.Rows.Count = 0 Then Return 0
            Return CInt(tabela.Rows(0)("id"))
        End Using
    End Function

    Public Function Excluir(ByVal Id As Integer) As Boolean
        Dim minhaDB As IDBConnection = modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Delete("rel_personalizados_parametros")
        minhaDB.Insere_Where("rel_personalizado_id", Id, TiposCampos.Inteiro)
        minhaDB.Atualiza()
        minhaDB.Inicia_Delete("rel_personalizados")
        minhaDB.Insere_Where("id", Id, TiposCampos.Inteiro)
        If minhaDB.Atualiza() > 0 Then
            modPUBLICO.GeraLog(minhaSESSAO, LOG_EXCLUSAO_REL_PERSONALIZADO, "ID " & Id.ToString)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Troca o layout do relatório pelo de um arquivo .mrt escolhido pelo usuário (o editor de
    ''' layouts é do gerador de relatórios, que não faz parte do sistema). Devolve "" quando o
    ''' layout foi trocado ou a escolha cancelada, senão a mensagem do erro.
    ''' </summary>
    Public Function EditarMrt(ByVal Dados As DadosRelatorioPersonalizado) As String
        Using dialogo As New OpenFileDialog
            dialogo.Title = minhaSESSAO.TraduzPalavra("Layout do relatório")
            dialogo.Filter = minhaSESSAO.TraduzPalavra("Layout do relatório") & " (*.mrt)|*.mrt|" & minhaSESSAO.TraduzPalavra("Todos os arquivos") & "|*.*"
            If dialogo.ShowDialog() <> DialogResult.OK Then Return String.Empty
            Try
                Dim conteudo As Byte() = File.ReadAllBytes(dialogo.FileName)
                If conteudo.Length = 0 Then Return minhaSESSAO.TraduzPalavra("O arquivo está vazio")
                Dados.ArquivoMrt = conteudo
                Return String.Empty
            Catch ex As Exception
                modPUBLICO.GravaErro(minhaSESSAO, ex)
                Return ex.Message
            End Try
        End Using
    End Function

End Class
