Imports Galnelia.Comum
Imports System.ServiceModel
Imports Galnelia.Comum.LiberacoesManuais
Imports System.Threading

''' <summary>
''' Window that lists the user's online equipment that supports manual release and sends the chosen
''' command to each marked device through the online service.
''' </summary>
Public Class LiberacoesManuaisWindow

#Region " Eventos dos Objetos "

    ''' <summary>
    ''' Built by PreencherListaEquipamentos during Loaded and bound to lstEQUIPAMENTOS. The
    ''' mark/unmark buttons and ProcessarLiberacoes all work on this same list, so it is Nothing
    ''' until the window has loaded.
    ''' </summary>
    Private _listaEquipamentos As List(Of ItemSelecionavel(Of EquipamentoLiberacao))

    '-------------------------------------------------------------------------------------
    Private Sub frmLIBERACOES_MANUAIS_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Translation and layout run first, then the equipment query fills the list the buttons
        ' depend on.
        Me.AjustarTela()
        Me.CarregarEquipamentos()
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnLIBERAR_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnLIBERAR.Click
        ProcessarLiberacoes()
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnMARCAR_TODOS_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnMARCAR_TODOS.Click
        _listaEquipamentos.SelecionarTodos()
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnDESMARCAR_TODOS_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnDESMARCAR_TODOS.Click
        _listaEquipamentos.DesselecionarTodos()
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub btnAJUDA_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnAJUDA.Click
        _sessao.AbrirAjudaEspecifica("estacao.html")
    End Sub

#End Region

#Region " Métodos Privados "

    '-------------------------------------------------------------------------------------
    Private Sub AjustarTela()
        _sessao.TraduzTela(Me)
        ' The title joins two separately translated words with "/", and the window caption copies
        ' the label's result.
        lblTITULO.Content = _sessao.TraduzPalavra("Liberar Catracas") & "/" & _sessao.TraduzPalavra("Cancelas")
        Me.Title = lblTITULO.Content.ToString
        panelComunicando.Centraliza(Me)
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub ProcessarLiberacoes()

        ' An empty selection stops here, before the communicating panel is shown and before the
        ' Liberar button is disabled.
        If _listaEquipamentos.Marcados.Count = 0 Then
            MsgBox(_sessao.TraduzPalavra("Nenhum equipamento foi selecionado"), MsgBoxStyle.Exclamation)
            Return
        End If

        ' Used only to map each equipment type to its brand name for the continuous-release check.
        Dim equipamentosDisponiveis         As ListaEquipamentosDisponiveis = New ListaEquipamentosDisponiveis(_sessao)

        Dim Falhas                          As Integer
        Dim Mensagem                        As String = ""
        Dim qtdEquipsContinuosNaoLiberados  As Integer = 0
        Dim Processados                     As Integer
        Dim marcaEquipamento                As String = ""
        ' Lock object shared by the asynchronous callbacks that update Falhas, Mensagem and
        ' Processados.
        Dim travaResultados                 As New Object

        panelComunicando.Visibility = Windows.Visibility.Visible
        btnLIBERAR.IsEnabled = False
        ' Only the continuous and cancel-continuous modes check brands. TOPDATA, PROVEU and
        ' TECNIBRA devices are counted and named, but they stay in the marked list and are still
        ' sent the command below.
        If rbtLIBERA_CONTINUO.IsChecked Or rbtCANCELA_LIBERA_CONTINUO.IsChecked Then

            'VERIFICO SE ALGUM EQUIPAMENTO NAO SUPORTA LIBERACAO CONTINUA
            For Each item In _listaEquipamentos.Marcados

                marcaEquipamento = equipamentosDisponiveis.RetornaMarca(item.Item.Tipo).ToUpper

                If marcaEquipamento = "TOPDATA" Or marcaEquipamento = "PROVEU" Or marcaEquipamento = "TECNIBRA" Then
                    qtdEquipsContinuosNaoLiberados += 1
                    If qtdEquipsContinuosNaoLiberados <= 10 Then
                        Mensagem += vbCrLf & item.Item.Descricao & ", "
                    End If
                End If

            Next

            If qtdEquipsContinuosNaoLiberados > 0 Then

                If Mensagem <> "" Then
                    ' Each name was appended with a trailing ", ", so cutting two characters
                    ' removes the last separator. For example, vbCrLf & "A, " & vbCrLf & "B, "
                    ' becomes a list ending in "B".
                    Mensagem = Mensagem.Substring(0, Mensagem.Length - 2)
                End If

                If qtdEquipsContinuosNaoLiberados > 10 Then
                    Mensagem &= vbCrLf & _sessao.TraduzPalavra("Há mais equipamentos porém estes foram omitidos desta lista")
                End If

                MsgBox(_sessao.TraduzPalavra("Os seguintes equipamentos não permitem liberação contínua") & ": " & Mensagem, MsgBoxStyle.Exclamation)

            End If

        End If

        ' The text and counters are reset because the same variables now collect the per-device
        ' results.
        Mensagem = ""
        Falhas = 0
        Processados = 0

        For Each item In _listaEquipamentos.Marcados

            ' Each item gets its own delegate instance, so the callback's EndInvoke pairs with
            ' that item's BeginInvoke. LiberarAcesso runs off the UI thread.
            Dim funcLiberar As New dlgLiberarAcesso(AddressOf Me.LiberarAcesso)

            ' The description is passed as the async state, so the callback can name a failed
            ' device without reaching back into the list.
            funcLiberar.BeginInvoke(item.Item.Id, Sub(iar)

                                                      Dim liberado As Boolean = funcLiberar.EndInvoke(iar)

                                                      ' Callbacks can finish concurrently and in any
                                                      ' order, so failure names appear in completion
                                                      ' order, not in list order. Only the first ten are
                                                      ' kept.
                                                      SyncLock travaResultados
                                                          If Not liberado Then
                                                              Falhas += 1
                                                              If Falhas <= 10 Then
                                                                  Mensagem += vbCrLf & iar.AsyncState.ToString & ", "
                                                              End If
                                                          End If

                                                          Processados += 1
                                                      End SyncLock

                                                  End Sub, item.Item.Descricao)

        Next

        ' The UI thread polls every 100 ms until every callback has counted itself. DoEvents keeps
        ' window messages flowing, which lets the Dispatcher.Invoke calls made inside
        ' LiberarAcesso complete while this loop waits.
        While Thread.VolatileRead(Processados) <> _listaEquipamentos.Marcados.Count
            System.Windows.Forms.Application.DoEvents()
            Thread.Sleep(100)
        End While

        If Mensagem <> "" Then
            Mensagem = Mensagem.Substring(0, Mensagem.Length - 2)
        End If

        If Falhas > 10 Then
            Mensagem += vbCrLf & _sessao.TraduzPalavra("Há mais equipamentos porém estes foram omitidos desta lista")
        End If

        ' If every marked device was one of the brands flagged above, no result box appears. For
        ' example, three marked TOPDATA devices in continuous mode give qtd 3 = count 3, so only
        ' the earlier warning is shown.
        If qtdEquipsContinuosNaoLiberados <> _listaEquipamentos.Marcados.Count Then

            ' The result text depends on the mode. Any collected failure name switches the message
            ' from success to a list of the devices that failed.
            If rbtLIBERA_UM_ACESSO.IsChecked Then

                If Mensagem = "" Then
                    MsgBox(_sessao.TraduzPalavra("Acesso liberado com sucesso"), MsgBoxStyle.Information)
                Else
                    MsgBox(_sessao.TraduzPalavra("Não foi possível liberar o acesso nos seguintes equipamentos") & ": " & Mensagem, MsgBoxStyle.Exclamation)
                End If

            Else

                If rbtLIBERA_CONTINUO.IsChecked Then

                    If Mensagem = "" Then
                        MsgBox(_sessao.TraduzPalavra("Acesso contínuo liberado com sucesso"), MsgBoxStyle.Information)
                    Else
                        MsgBox(_sessao.TraduzPalavra("Não foi possível liberar o acesso contínuo nos seguintes equipamentos") & ": " & Mensagem, MsgBoxStyle.Exclamation)
                    End If

                Else

                    If Mensagem = "" Then
                        MsgBox(_sessao.TraduzPalavra("Acesso contínuo cancelado com sucesso"), MsgBoxStyle.Information)
                    Else
                        MsgBox(_sessao.TraduzPalavra("Não foi possível cancelar o acesso contínuo nos seguintes equipamentos") & ": " & Mensagem, MsgBoxStyle.Exclamation)
                    End If

                End If

            End If

        End If

        ' The panel is hidden and the button re-enabled only after all callbacks have finished.
        panelComunicando.Visibility = Windows.Visibility.Hidden
        btnLIBERAR.IsEnabled = True

    End Sub
    '-------------------------------------------------------------------------------------
    Private Delegate Function dlgLiberarAcesso(ByVal EquipamentoId As Integer) As Boolean
    '-------------------------------------------------------------------------------------
    Private Function LiberarAcesso(ByVal equipamentoId As Integer) As Boolean

        ' Defaults to False, which is returned when no branch sets it.
        Dim liberado As Boolean
        Dim dadosLiberacao As New DadosLiberacoesManuais
        ' Records a manual release only after the service confirms it. A failed call writes no
        ' record.
        Dim liberacoes As New LiberacoesManuais(_sessao)

        ' The date and time are taken here, before the service call, so the record holds the
        ' request time.
        PreencherDadosLiberacao(dadosLiberacao, equipamentoId)

        Dim LiberaUmAcesso As Boolean?, LiberacaoContinua As Boolean?
        ' This method runs on a worker thread, so the radio buttons are read through the
        ' Dispatcher. IsChecked is Boolean?, and a Nothing value makes the If test false, which
        ' falls through to the cancel branch.
        Dispatcher.Invoke(New VoidCallback(Sub()
                                               LiberaUmAcesso = rbtLIBERA_UM_ACESSO.IsChecked
                                               LiberacaoContinua = rbtLIBERA_CONTINUO.IsChecked
                                           End Sub))

        Dim cf As ChannelFactory(Of Galnelia.Comum.IWCFServicoOnline) = Nothing

        Try

            Dim ipServidor As String = ""
            Dim portaServidor As String = ""

            modPUBLICO.RetornaIPePortaServidorOnline(ipServidor, portaServidor, _sessao)
            Dim nb As NetTcpBinding = Me.MontarNetTcpBinding()

            ' A new channel factory is built for every device, using the server address and port
            ' read from the session.
            cf = New ChannelFactory(Of Galnelia.Comum.IWCFServicoOnline)(nb, "net.tcp://" & ipServidor & ":" & portaServidor)
            Dim servicoOnline As Galnelia.Comum.IWCFServicoOnline = cf.CreateChannel()

            If LiberaUmAcesso Then

                Dim requisicao As stuRESPOSTA_ONLINE
                requisicao.Liberacao = TiposRespostaOnline.LiberarAcesso
                ' Each successful branch stores its own TipoLiberacao and writes its own log code
                ' with the equipment ID.
                liberado = servicoOnline.LiberarAcesso(equipamentoId, requisicao)

                If liberado Then
                    dadosLiberacao.TipoLiberacao = TipoLiberacao.LiberadoUm
                    liberacoes.IncluirLiberacaoManual(dadosLiberacao)
                    modPUBLICO.GeraLog(_sessao, 76, "ID " & equipamentoId)
                End If

            ElseIf LiberacaoContinua Then

                liberado = servicoOnline.LiberarAcessoContinuo(equipamentoId)

                If liberado Then
                    dadosLiberacao.TipoLiberacao = TipoLiberacao.Continuo
                    liberacoes.IncluirLiberacaoManual(dadosLiberacao)
                    modPUBLICO.GeraLog(_sessao, 213, "ID " & equipamentoId)
                End If

            Else

                liberado = servicoOnline.CancelarAcessoContinuo(equipamentoId)

                If liberado Then
                    dadosLiberacao.TipoLiberacao = TipoLiberacao.CanceladoContinuo
                    liberacoes.IncluirLiberacaoManual(dadosLiberacao)
                    modPUBLICO.GeraLog(_sessao, 214, "ID " & equipamentoId)
                End If

            End If

            ' The factory is closed normally on success. Any exception, from lookup to logging,
            ' aborts it, records the error and reports False for this device.
            cf.Close()

        Catch ex As Exception

            If cf IsNot Nothing Then cf.Abort()
            modPRINCIPAL.GravaErro(ex)
            Return False

        End Try

        Return liberado

    End Function
    '-------------------------------------------------------------------------------------
    Private Function MontarNetTcpBinding() As NetTcpBinding

        Dim nb As New NetTcpBinding

        ' Transport security is off. Opening the connection gives up after 3 seconds, and sending
        ' or receiving after 30 seconds, which bounds how long the wait loop in
        ' ProcessarLiberacoes can take per device.
        nb.Security.Mode = SecurityMode.None
        nb.OpenTimeout = New TimeSpan(0, 0, 3)
        nb.SendTimeout = New TimeSpan(0, 0, 30)
        nb.ReceiveTimeout = New TimeSpan(0, 0, 30)

        Return nb

    End Function
    '-------------------------------------------------------------------------------------
    Private Sub PreencherDadosLiberacao(ByVal dados As DadosLiberacoesManuais, ByVal equipamentoId As Integer)

        ' The date uses the current culture's short format. The time uses a 24-hour clock, for
        ' example "14:05:09".
        dados.Data = Now.Date.ToShortDateString
        dados.Hora = DateAndTime.Now.ToString("HH:mm:ss")
        dados.UsuarioId = _sessao.DadosUsuario.ID
        dados.EquipamentoId = equipamentoId

    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub CarregarEquipamentos()

        ' Rows are filtered in place before the list is built, so only supported online devices
        ' ever reach the screen.
        Dim tabelaEquipamentos As DataTable = Me.RetornarEquipamentosPermitidosUsuario

        ExcluirEquipamentosNaoSuportados(tabelaEquipamentos)
        PreencherListaEquipamentos(tabelaEquipamentos)

    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub PreencherListaEquipamentos(ByVal tabelaEquipamentos As DataTable)

        _listaEquipamentos = New List(Of ItemSelecionavel(Of EquipamentoLiberacao))

        For Each reg In tabelaEquipamentos.Rows
            Dim equipamento = New EquipamentoLiberacao()
            equipamento.Descricao = reg("descricao").ToString
            ' The query's descricao column already combines codigo and descricao, and tipo is
            ' later mapped to a brand.
            equipamento.Id = CInt(reg("id"))
            equipamento.Tipo = CInt(reg("tipo"))
            _listaEquipamentos.Add(New ItemSelecionavel(Of EquipamentoLiberacao)() With {.Item = equipamento})
        Next

        ' With nothing left after filtering, the user is warned and Liberar is disabled. The empty
        ' list is still bound.
        If _listaEquipamentos.Count = 0 Then
            MsgBox(_sessao.TraduzPalavra("Não há equipamentos cadastrados com suporte para esta opção."), MsgBoxStyle.Exclamation)
            btnLIBERAR.IsEnabled = False
        End If

        lstEQUIPAMENTOS.ItemsSource = _listaEquipamentos

    End Sub
    '-------------------------------------------------------------------------------------
    Private Function RetornarEquipamentosPermitidosUsuario() As DataTable

        Dim c As New Consultas(_sessao)
        Dim sql As New System.Text.StringBuilder
        Dim usuarios As New Usuarios(_sessao)
        Dim restricoes As String

        ' Without restrictions, every equipment row is returned. Filtering by online status and
        ' brand happens afterwards in ExcluirEquipamentosNaoSuportados.
        sql.Append("select id, codigo + ' - ' + descricao as descricao, tipo, catraca, on_line from equipamentos")

        restricoes = usuarios.RetornaRestricoesEquipamentos(_sessao.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(restricoes) Then
            sql.Append(" where id in ")
            ' The restriction text is appended as-is after "in", so it must already be a complete
            ' SQL list expression.
            sql.Append(restricoes)
        End If

        sql.Append(" order by codigo")

        Return c.RetornaTabela(sql.ToString)

    End Function
    '-------------------------------------------------------------------------------------
    Private Sub ExcluirEquipamentosNaoSuportados(ByVal tabelaEquipamentos As DataTable)

        Dim ListaEquip As New ListaEquipamentosDisponiveis(_sessao)
        Dim marcaEquipamento As String
        Dim catraca As Boolean
        Dim marcasPermitidas As New List(Of String)
        Dim marcasCatracasPermitidas As New List(Of String)

        marcasPermitidas.AddRange(New String() {"HENRY", "TOPDATA", "GALNELIA", "TRIX", "PROVEU"})

        marcasCatracasPermitidas.AddRange(New String() {"DIGICON", "TECNIBRA"})

        ' Iterating from the last row lets RemoveAt drop a row without shifting the indices still
        ' to be visited.
        For i = tabelaEquipamentos.Rows.Count - 1 To 0 Step -1

            ' Offline devices are dropped before their brand is looked up.
            If CBool(tabelaEquipamentos.Rows(i).Item("on_line")) = False Then
                tabelaEquipamentos.Rows.RemoveAt(i)
                Continue For
            End If

            marcaEquipamento = ListaEquip.RetornaMarca(CInt(tabelaEquipamentos.Rows(i).Item("tipo"))).ToUpper
            catraca = CBool(tabelaEquipamentos.Rows(i).Item("catraca"))

            ' A row is kept if its brand is DIGICON or TECNIBRA, whatever its catraca flag, or if
            ' it is a catraca of a brand in marcasPermitidas. For example, a HENRY device with
            ' catraca false is removed, and a TECNIBRA with catraca false is kept.
            If (Not (marcasCatracasPermitidas.Contains(marcaEquipamento) OrElse
                (catraca And marcasPermitidas.Contains(marcaEquipamento)))) Then

                tabelaEquipamentos.Rows.RemoveAt(i)
                Continue For

            End If

        Next

    End Sub

#End Region

End Class
