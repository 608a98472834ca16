''' <summary>
''' Deactivates people who have had no access events for a configured number of days, optionally
''' only within chosen classification ids, and stores those settings through the session's config
''' store. ExecutaLimpeza loads the settings with ReceberConfiguracoes, queries the matching people
''' and, for each one, clears the digital and facial numbers, sets estado to Desligado and records
''' the state change in history, raising Processo for progress. Cancelar sets a flag that the loop
''' checks before each person.
''' </summary>
Public Class LimpezaBanco
    Private minhaSESSAO As Comum.Sessao

    Const MSG_LIMPEZA_DESLIGAR_PESSOAS_DIAS As String = "Desligando pessoas sem acessos..."

    Const CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS As String = "CfgLimpezaDesligarPessoasDias"

    Sub New(ByVal DLLSessao As Comum.Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stCONFIG
        Public DesligarPessoasDias As Integer
        Public ClassificacoesPessoas As List(Of String)
    End Structure

    ''' <summary>
    ''' Classifications are joined with ";" so ReceberConfiguracoes can split them back, e.g.
    ''' {"3","7"} becomes "3;7"; a Nothing or empty list is saved as an empty string.
    ''' </summary>
    Public Sub AlterarConfiguracoes(ByVal configs As stCONFIG)
        minhaSESSAO.SalvarConfig(CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS, configs.DesligarPessoasDias.ToString())

        If configs.ClassificacoesPessoas IsNot Nothing AndAlso configs.ClassificacoesPessoas.Count > 0 Then
            minhaSESSAO.SalvarConfig("LimpezaClassificacoes", String.Join(";", configs.ClassificacoesPessoas.ToArray))
        Else
            minhaSESSAO.SalvarConfig("LimpezaClassificacoes", String.Empty)
        End If
    End Sub

    Public Function ReceberConfiguracoes() As stCONFIG
        Dim configs As New stCONFIG

        ' An unreadable value leaves DesligarPessoasDias at 0, which turns off the deactivation
        ' step in ExecutaLimpeza.
        Integer.TryParse(minhaSESSAO.LerConfig(CFG_LIMPEZA_DESLIGAR_PESSOAS_DIAS), configs.DesligarPessoasDias)

        ' Starts as an empty list so ExecutaLimpeza can read Count even when no classifications
        ' are stored.
        configs.ClassificacoesPessoas = New List(Of String)

        Dim classificacoes = minhaSESSAO.LerConfig("LimpezaClassificacoes")

        If classificacoes.Length > 0 Then
            configs.ClassificacoesPessoas = classificacoes.Split(";"c).ToList
        End If

        Return configs
    End Function

    ''' <summary>
    ''' Shared between ExecutaLimpeza and Cancelar; reset at the start of each run.
    ''' </summary>
    Private cancelado As Boolean

    ''' <summary>
    ''' Raised once with Passo 0 and the row total, then once per person with a 1-based step.
    ''' </summary>
    Public Event Processo(ByVal Mensagem As String, ByVal Passo As Integer, ByVal Total As Integer)

    ''' <summary>
    ''' Returns an empty string on success, otherwise a translated error or cancellation message.
    ''' </summary>
    Public Function ExecutaLimpeza() As String
        Dim Resultado As String = ""
        Dim configs As stCONFIG = ReceberConfiguracoes()

        Dim Consultas As New Comum.Consultas(minhaSESSAO)
        Dim Sql As New Text.StringBuilder
        Dim Database As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
        Dim objPessoas As New Pessoas(minhaSESSAO)

        cancelado = False

        Try
            If cancelado = False Then
                If configs.DesligarPessoasDias > 0 Then
                    ' With 30 days, the cutoff is 30 days before today; it bounds both recent
                    ' accesses and creation date, so people created after the cutoff are never
                    ' picked.
                    Dim dataStr = Consultas.DataSQL(Date.Now.Date.AddDays(configs.DesligarPessoasDias * -1))

                    ' Selects people not already Desligado, with no access on or after the cutoff,
                    ' created before it.
                    Sql.Append("select id, estado from pessoas where estado <> ")
                    Sql.Append(CInt(Comum.TipoEstadoPessoa.Desligado))
                    Sql.Append(" and not id in (")
                    Sql.Append("select p.id from pessoas p, eventos_acessos a where p.id = a.pessoa_id and a.data >= ")
                    Sql.Append(dataStr)
                    Sql.Append(") and criacao_data < ")
                    Sql.Append(dataStr)

                    If configs.ClassificacoesPessoas.Count > 0 Then
                        Dim idsClassificacoes As New List(Of String)
                        For Each classificacao In configs.ClassificacoesPessoas
                            Dim idClassificacao As Integer
                            ' Only entries that parse as integers reach the SQL text.
                            If Integer.TryParse(classificacao, idClassificacao) Then idsClassificacoes.Add(idClassificacao.ToString())
                        Next
                        ' If nothing parsed, "-1" keeps the IN list non-empty instead of dropping
                        ' the filter.
                        If idsClassificacoes.Count = 0 Then idsClassificacoes.Add("-1")

                        Sql.Append(" and pessoas.classificacao_id in (")
                        Sql.Append(String.Join(",", idsClassificacoes))
                        Sql.Append(")")
                    End If

                    Using pessoasDT = Consultas.RetornaTabela(Sql.ToString, 0)
                        RaiseEvent Processo(MSG_LIMPEZA_DESLIGAR_PESSOAS_DIAS, 0, pessoasDT.Rows.Count)

                        For i = 0 To pessoasDT.Rows.Count - 1
                            ' Checked before each person, so a cancel stops the run between
                            ' people; earlier ones stay deactivated.
                            If cancelado Then
                                Exit For
                            End If

                            RaiseEvent Processo(MSG_LIMPEZA_DESLIGAR_PESSOAS_DIAS, i + 1, pessoasDT.Rows.Count)

                            objPessoas.AlterarNumero(CInt(pessoasDT.Rows(i).Item("id")), Comum.TiposNumero.Digital, "")
                            objPessoas.AlterarNumero(CInt(pessoasDT.Rows(i).Item("id")), Comum.TiposNumero.Facial, "")

                            Database.Inicia_Update("pessoas")
                            Database.Insere_Campo("estado", CInt(Comum.TipoEstadoPessoa.Desligado), DBA.TiposCampos.NUMERO)
                            Database.Insere_Where("id", CInt(pessoasDT.Rows(i).Item("id")), DBA.TiposCampos.NUMERO)
                            Database.Atualiza()

                            ' The estado read by the query is passed as the previous state for the
                            ' history record.
                            objPessoas.AtualizarEstadoHistorico(CInt(pessoasDT.Rows(i).Item("id")), CInt(pessoasDT.Rows(i).Item("estado")), Comum.TipoEstadoPessoa.Desligado)
                        Next
                    End Using
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the loop; people already processed are not reverted here.
            Resultado = minhaSESSAO.TraduzPalavra("Houve um erro ao executar a limpeza, consulte o log de erros para maiores detalhes")
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try

        ' The cancellation message replaces any error message.
        If cancelado Then Resultado = minhaSESSAO.TraduzPalavra("Limpeza cancelada")

        Return Resultado
    End Function

    Public Sub Cancelar()
        cancelado = True
    End Sub

End Class
