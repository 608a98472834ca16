Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Processos (tabelas processos e processos_itens): sequências de ações que o servidor online
''' executa quando um equipamento conecta ou desconecta, um acesso é liberado ou negado, um sensor
''' muda ou um botão é pressionado. Cada item tem um número, uma ação (TiposAcoes), a configuração
''' da ação e o número do próximo item (e do próximo alternativo, nas verificações).
''' </summary>
Public Class Processos

    Private Const LOG_INCLUSAO_PROCESSO As Integer = 723
    Private Const LOG_ALTERACAO_PROCESSO As Integer = 724
    ''' <summary>Limite de passos de uma execução, para um processo que volta a um item já feito.</summary>
    Private Const MAXIMO_PASSOS As Integer = 100

    Private minhaSESSAO As Sessao

    ''' <summary>Texto a mostrar em pop-up nos clientes conectados ao servidor online.</summary>
    Public Event AdicionarProcessoMensagemPopup(ByVal texto As String)

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' Ações dos itens. Configuração: AcionarRele "idEquipEspecial;tempo1;tempo2;..." (segundos);
    ''' LiberarAcesso "idEquipamento;mensagem" (id vazio ou 0 = o equipamento que disparou);
    ''' Aguardar "segundos"; AVISO_REGISTROS (acompanhamento de acessos) e RelogioVirtual
    ''' (visualizador de acessos) o texto do pop-up; VerificarHorario "HH:mm;HH:mm" — dentro da
    ''' faixa segue o próximo, fora dela o próximo alternativo.
    ''' </summary>
    Public Enum TiposAcoes
        AcionarRele = 1
        LiberarAcesso = 2
        Aguardar = 3
        AVISO_REGISTROS = 4
        RelogioVirtual = 5
        VerificarHorario = 6
    End Enum

    Public Structure stuPROCESSO
        Public ID As Integer
        Public Descricao As String
    End Structure

    Public Structure stuITEM_PROCESSO
        Public ProcessoID As Integer
        Public Numero As Integer
        Public Tipo As TiposAcoes
        Public Config As String
        ''' <summary>Número do próximo item; vazio ou 0 encerra.</summary>
        Public Proximo As String
        Public ProximoAlternativo As String
    End Structure

#Region "Cadastro"

    Public Function IncluirProcesso(ByVal Dados As stuPROCESSO) As Boolean
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Insert("processos")
        minhaDB.Insere_Campo("descricao", If(Dados.Descricao, "").Trim, TiposCampos.Texto)
        If minhaDB.Atualiza() > 0 Then
            Comum.modPUBLICO.GeraLog(minhaSESSAO, LOG_INCLUSAO_PROCESSO, "ID " & RetornaID(Dados.Descricao).ToString)
            Return True
        End If
        Return False
    End Function

    Public Function AlterarProcesso(ByVal ID As Integer, ByVal Dados As stuPROCESSO) As Boolean
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Update("processos")
        minhaDB.Insere_Campo("descricao", If(Dados.Descricao, "").Trim, TiposCampos.Texto)
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        If minhaDB.Atualiza() > 0 Then
            Comum.modPUBLICO.GeraLog(minhaSESSAO, LOG_ALTERACAO_PROCESSO, "ID " & ID.ToString)
            Return True
        End If
        Return False
    End Function

    ''' <summary>Exclui o processo e os seus itens.</summary>
    Public Function ExcluirProcesso(ByVal ID As Integer) As Boolean
        ApagarItensProcesso(ID)
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Delete("processos")
        minhaDB.Insere_Where("id", ID, TiposCampos.Inteiro)
        Return minhaDB.Atualiza() > 0
    End Function

    ''' <summary>Id do processo com esta descrição (0 quando não há).</summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.PreparaSelectComando("select id from processos where descricao = @descricao")
        minhaDB.Insere_Parametro("@descricao", If(Descricao, "").Trim, TiposCampos.Texto)
        Using tabela As DataTable = minhaDB.RetornaSelectComando()
            If tabela.Rows.Count = 0 Then Return 0
            Return CInt(tabela.Rows(0)("id"))
        End Using
    End Function

    Public Sub ApagarItensProcesso(ByVal ProcessoID As Integer)
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Delete("processos_itens")
        minhaDB.Insere_Where("processo_id", ProcessoID, TiposCampos.Inteiro)
        minhaDB.Atualiza()
    End Sub

    Public Sub IncluiItensProcesso(ByVal Item As stuITEM_PROCESSO)
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.Inicia_Insert("processos_itens")
        minhaDB.Insere_Campo("processo_id", Item.ProcessoID, TiposCampos.Inteiro)
        minhaDB.Insere_Campo("numero", Item.Numero, TiposCampos.Inteiro)
        minhaDB.Insere_Campo("tipo", CInt(Item.Tipo), TiposCampos.Inteiro)
        minhaDB.Insere_Campo("config", If(Item.Config, ""), TiposCampos.Texto)
        minhaDB.Insere_Campo("proximo", If(Item.Proximo, ""), TiposCampos.Texto)
        minhaDB.Insere_Campo("proximo_alt", If(Item.ProximoAlternativo, ""), TiposCampos.Texto)
        minhaDB.Atualiza()
    End Sub

#End Region

#Region "Execução"

    Public Sub ExecutaProcesso(ByVal ProcessoID As Object, ByVal Comunicacao As ComunicacaoOnline)
        ExecutaProcesso(ProcessoID, 0, Comunicacao, 0)
    End Sub

    Public Sub ExecutaProcesso(ByVal ProcessoID As Object, ByVal Comunicacao As ComunicacaoOnline, ByVal EquipamentoID As Integer)
        ExecutaProcesso(ProcessoID, 0, Comunicacao, EquipamentoID)
    End Sub

    ''' <summary>
    ''' Executa o processo numa thread à parte (as esperas não prendem quem chamou): do item de
    ''' menor número em diante, seguindo o próximo de cada item. ProcessoID nulo ou 0 não faz nada.
    ''' </summary>
    Public Sub ExecutaProcesso(ByVal ProcessoID As Object, ByVal PessoaID As Integer, ByVal Comunicacao As ComunicacaoOnline, ByVal EquipamentoID As Integer)
        If ProcessoID Is Nothing OrElse IsDBNull(ProcessoID) Then Exit Sub
        Dim id As Integer
        If Not Integer.TryParse(ProcessoID.ToString, id) OrElse id = 0 Then Exit Sub

        Dim itens As List(Of stuITEM_PROCESSO) = RetornarItens(id)
        If itens.Count = 0 Then Exit Sub

        Dim execucao As New Thread(Sub() ExecutarItens(itens, Comunicacao, EquipamentoID)) With {.IsBackground = True}
        execucao.Start()
    End Sub

    Private Function RetornarItens(ByVal ProcessoID As Integer) As List(Of stuITEM_PROCESSO)
        Dim itens As New List(Of stuITEM_PROCESSO)
        Dim minhaDB As IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        minhaDB.PreparaSelectComando("select numero, tipo, config, proximo, proximo_alt from processos_itens where processo_id = @id order by numero")
        minhaDB.Insere_Parametro("@id", ProcessoID, TiposCampos.Inteiro)
        Using tabela As DataTable = minhaDB.RetornaSelectComando()
            For Each linha As DataRow In tabela.Rows
                itens.Add(New stuITEM_PROCESSO With {
                    .ProcessoID = ProcessoID,
                    .Numero = If(IsDBNull(linha("numero")), 0, CInt(linha("numero"))),
                    .Tipo = CType(If(IsDBNull(linha("tipo")), 0, CInt(linha("tipo"))), TiposAcoes),
                    .Config = linha("config").ToString,
                    .Proximo = linha("proximo").ToString,
                    .ProximoAlternativo = linha("proximo_alt").ToString})
            Next
        End Using
        Return itens
    End Function

    Private Sub ExecutarItens(ByVal itens As List(Of stuITEM_PROCESSO), ByVal Comunicacao As ComunicacaoOnline, ByVal EquipamentoID As Integer)
        Try
            Dim item As stuITEM_PROCESSO = itens(0)
            For passo As Integer = 1 To MAXIMO_PASSOS
                Dim seguirAlternativo As Boolean = ExecutarItem(item, Comunicacao, EquipamentoID)

                Dim proximo As Integer
                Integer.TryParse(If(seguirAlternativo, item.ProximoAlternativo, item.Proximo), proximo)
                If proximo = 0 Then Exit Sub
                Dim indice As Integer = itens.FindIndex(Function(i) i.Numero = proximo)
                If indice < 0 Then Exit Sub
                item = itens(indice)
            Next
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try
    End Sub

    ''' <summary>Executa um item; True quando o processo segue pelo próximo alternativo.</summary>
    Private Function ExecutarItem(ByVal item As stuITEM_PROCESSO, ByVal Comunicacao As ComunicacaoOnline, ByVal EquipamentoID As Integer) As Boolean
        Dim config As String = If(item.Config, "")
        Dim partes() As String = config.Split(";"c)

        Select Case item.Tipo
            Case TiposAcoes.AcionarRele
                Dim equipEspecial As Integer
                If Comunicacao IsNot Nothing AndAlso Integer.TryParse(partes(0), equipEspecial) Then
                    Comunicacao.EquipEspeciasAcionarRele(equipEspecial, String.Join(";", partes.Skip(1)))
                End If

            Case TiposAcoes.LiberarAcesso
                Dim equipamento As Integer
                If Not Integer.TryParse(partes(0), equipamento) OrElse equipamento = 0 Then equipamento = EquipamentoID
                If Comunicacao IsNot Nothing AndAlso equipamento <> 0 Then
                    Dim resposta As New stuRESPOSTA_ONLINE With {
                        .Liberacao = TiposRespostaOnline.Liberado,
                        .Mensagem = If(partes.Length > 1, String.Join(";", partes.Skip(1)), "")}
                    Comunicacao.LiberarAcesso(equipamento, resposta)
                End If

            Case TiposAcoes.Aguardar
                Dim segundos As Double
                If Double.TryParse(config, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, segundos) AndAlso segundos > 0 Then
                    Thread.Sleep(TimeSpan.FromSeconds(segundos))
                End If

            Case TiposAcoes.AVISO_REGISTROS, TiposAcoes.RelogioVirtual
                If config <> "" Then RaiseEvent AdicionarProcessoMensagemPopup(config)

            Case TiposAcoes.VerificarHorario
                Dim inicio, fim As TimeSpan
                If partes.Length < 2 OrElse Not TimeSpan.TryParse(partes(0), inicio) OrElse Not TimeSpan.TryParse(partes(1), fim) Then Return True
                Dim agora As TimeSpan = Now.TimeOfDay
                ' Uma faixa que passa da meia-noite (22:00;06:00) vale nas duas pontas.
                Dim dentro As Boolean = If(inicio <= fim, agora >= inicio AndAlso agora <= fim, agora >= inicio OrElse agora <= fim)
                Return Not dentro
        End Select

        Return False
    End Function

#End Region

End Class
