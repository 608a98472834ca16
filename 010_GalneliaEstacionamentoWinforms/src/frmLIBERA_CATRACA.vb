' Implements a form for manually releasing gate equipment: it lists the equipment that supports
' manual release, lets the operator check items, pick a direction, mode (single access, continuous
' release, or cancel continuous release) and optionally a person, then sends one release command
' per distinct equipment id. On load the lists are filled; on submit the selection is validated,
' calls to LiberarAcesso run asynchronously through a delegate, and the UI thread polls a shared
' counter guarded by a lock until every checked entry is accounted for. Results are then
' summarised in a single message.
Imports Galnelia.Comum
Imports Galnelia.Comum.LiberacoesManuais


Public Class frmLIBERA_CATRACA
    ''' <summary>
    ''' Holds the selected person id; zero means no person, and it is read by the validation in
    ''' btnLIBERAR_Click and by every LiberarAcesso call.
    ''' </summary>
    Private m_pessoaId As Integer
    ''' <summary>
    ''' Used only to check whether the chosen person may be released; LiberarAcesso creates its own
    ''' instance per call.
    ''' </summary>
    Private m_liberacao As New LiberacoesManuais(DLLSessao)

    Public Property PessoaId As Integer
        Get
            Return m_pessoaId
        End Get
        Set(value As Integer)
            m_pessoaId = value
        End Set
    End Property

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub frmLIBERA_CATRACA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        System.GC.Collect()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("liberarcatracascancelas.html")
    End Sub

    Private Sub frmLIBERA_CATRACA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
    End Sub

    Private Sub AjustaTela()

        DLLSessao.TraduzTela(Me, ToolTip1)
        lblTITULO.Text = DLLSessao.TraduzPalavra("Liberar Equipamentos")
        Me.Text = lblTITULO.Text
        ' Places the "processing" panel in the middle of the form so it is centred when
        ' btnLIBERAR_Click shows it.
        CentralizaObjeto(Me.pnlPROCESSANDO, Me)

    End Sub

    Private Sub EncheCombos()
        Dim listaEquipamentos As New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim DT As New DataTable
        Dim equipamentosDisponiveis = listaEquipamentos.RetornarListaEquipamentosDisponiveisLiberacaoManual()

        ' With no eligible equipment the list is still bound (empty) but the release button stays
        ' disabled.
        If equipamentosDisponiveis.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não há equipamentos cadastrados com suporte para esta opção."), MsgBoxStyle.Exclamation)
            btnLIBERAR.Enabled = False
        End If

        lstEQUIPAMENTOS.DataSource = equipamentosDisponiveis
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"

        With DT
            ' The ids 0, 1 and 2 match the row positions, which btnLIBERAR_Click relies on when it
            ' converts SelectedIndex into a direction.
            .Columns.Add("id", GetType(Byte))
            .Columns.Add("descricao", GetType(String))
            .Rows.Add(0, DLLSessao.TraduzPalavra("Ambos os lados"))
            .Rows.Add(1, DLLSessao.TraduzPalavra("Entrada"))
            .Rows.Add(2, DLLSessao.TraduzPalavra("Saída"))

        End With

        With cboSENTIDO_LIBERACAO_CATRACAS
            .DataSource = DT
            .DisplayMember = "descricao"
            .ValueMember = "id"
            ' Defaults to "both sides".
            .SelectedIndex = 0
        End With


    End Sub

    Private Sub btnLIBERAR_Click(sender As System.Object, e As System.EventArgs) Handles btnLIBERAR.Click

        If lstEQUIPAMENTOS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Nenhum equipamento foi selecionado"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' A person is required only when the checkbox is ticked; m_pessoaId is 0 after clearing or
        ' an empty search.
        If chkINDICAR_PESSOA.Checked AndAlso m_pessoaId <= 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim listaEquipamentos As New ListaEquipamentosDisponiveis(DLLSessao, False)

        Dim mensagem As String = ""
        Dim erros As Integer = 0
        Dim totalDeEquipamentos As Integer
        Dim contadorErroLiberacaoContinua As Integer = 0
        Dim bloqueio As New Object
        ' Uses the combo's index rather than its value; because the rows were added as 0, 1, 2,
        ' index 2 becomes direction value 2 ("Saída").
        Dim sentidoLiberacao As LiberacoesManuais.SentidoLiberacao = CType(CByte(cboSENTIDO_LIBERACAO_CATRACAS.SelectedIndex), LiberacoesManuais.SentidoLiberacao)

        ' An empty string from either check means it passed; the direction check runs only if the
        ' person check passed, so at most one message is shown.
        mensagem = m_liberacao.ConsultarLiberacaoPessoa(m_pessoaId)
        Dim equipamentosChecked = lstEQUIPAMENTOS.CheckedItems.Cast(Of ListaEquipamentosDisponiveis.EquipamentoLiberacaoManual)()

        If mensagem = String.Empty Then
            mensagem = listaEquipamentos.VerificarEquipamentosSemSuporteASentido(equipamentosChecked, sentidoLiberacao)
        End If

        If mensagem <> String.Empty Then
            MsgBox(mensagem, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        pnlPROCESSANDO.Visible = True
        btnLIBERAR.Enabled = False

        ' Equipment without continuous-release support is only reported here; it is still sent a
        ' command below and its result is counted like any other.
        If rbtLIBERA_CONTINUO.Checked Or rbtCANCELA_LIBERA_CONTINUO.Checked Then
            For Each equipamentoChecked In equipamentosChecked
                If Not equipamentoChecked.LiberacaoContinua Then
                    contadorErroLiberacaoContinua += 1
                    ' Only the first ten names are listed; each is prefixed with a line break and
                    ' followed by ", ".
                    If contadorErroLiberacaoContinua <= 10 Then
                        mensagem &= vbCrLf & equipamentoChecked.Descricao & ", "
                    End If
                End If
            Next

            If contadorErroLiberacaoContinua > 0 Then
                If mensagem <> "" Then
                    ' Drops the trailing ", " of the last name, e.g. "\r\nA, \r\nB, " becomes
                    ' "\r\nA, \r\nB".
                    mensagem = mensagem.Substring(0, mensagem.Length - 2)
                End If
                If contadorErroLiberacaoContinua > 10 Then
                    mensagem &= vbCrLf & DLLSessao.TraduzPalavra("Há mais equipamentos porém estes foram omitidos desta lista")
                End If
                MsgBox(DLLSessao.TraduzPalavra("Os seguintes equipamentos não permitem liberação contínua") & ": " & mensagem, MsgBoxStyle.Exclamation)
            End If
        End If
        ' The accumulators are reset so they collect only the outcomes of the asynchronous calls.
        mensagem = ""
        erros = 0
        totalDeEquipamentos = 0

        ' m_pessoaId is saved here and written back after all calls have been dispatched.
        Dim pessoaId As Integer = Me.m_pessoaId

        ' Checked entries sharing an equipment id become one group, so each id gets a single
        ' command; the group carries its peripheral numbers greater than zero and the description
        ' of every entry.
        Dim equipamentosAgrupados = equipamentosChecked.GroupBy(Function(x) x.Id).ToDictionary(
            Function(x) x.Key,
            Function(x) New With {.Perifericos = (From equipamento In x
                                                 Where equipamento.Periferico > 0
                                                 Select equipamento.Periferico),
                                  .Descricoes = From equipamento In x
                                                Select equipamento.Descricao})

        ' Equals the number of checked entries, since each entry contributes one description; the
        ' wait loop below ends when the callbacks have added up to this total.
        Dim quantidadeMarcada As Integer = equipamentosAgrupados.Sum(Function(x) x.Value.Descricoes.Count())

        For Each equipamentoAgrupado In equipamentosAgrupados

            ' BeginInvoke on the delegate runs LiberarAcesso on a thread-pool thread; the
            ' descriptions are passed as the async state so the callback can report them.
            Dim dlg As New dlgLiberarAcesso(AddressOf LiberarAcesso)

            dlg.BeginInvoke(equipamentoAgrupado.Key, sentidoLiberacao, equipamentoAgrupado.Value.Perifericos, Sub(asyncResult)
                                                                                                                  ' EndInvoke returns the Boolean from LiberarAcesso
                                                                                                                  ' for this group.
                                                                                                                  Dim lambdaResultado As Boolean = dlg.EndInvoke(asyncResult)
                                                                                                                  Dim lambdaDescricoes As IEnumerable(Of String) = CType(asyncResult.AsyncState, IEnumerable(Of String))

                                                                                                                  ' Callbacks for different groups can run
                                                                                                                  ' concurrently, so the shared counters and message
                                                                                                                  ' are updated only under this lock.
                                                                                                                  SyncLock bloqueio
                                                                                                                  If lambdaResultado = False Then
                                                                                                                      ' A failed command counts every entry in its group
                                                                                                                      ' as an error, e.g. an id checked twice adds two
                                                                                                                      ' errors.
                                                                                                                      For Each lambdaDescricao In lambdaDescricoes
                                                                                                                          erros += 1
                                                                                                                          If erros <= 10 Then
                                                                                                                              mensagem &= vbCrLf & lambdaDescricao & ", "
                                                                                                                          End If
                                                                                                                      Next

                                                                                                                  End If

                                                                                                                  ' Counts descriptions, one per checked entry, so the
                                                                                                                  ' sum over all groups equals quantidadeMarcada.
                                                                                                                  totalDeEquipamentos += lambdaDescricoes.Count()
                                                                                                                  End SyncLock

                                                                                                              End Sub, equipamentoAgrupado.Value.Descricoes)

        Next

        m_pessoaId = pessoaId

        ' Waits on the UI thread by pumping messages every 100 ms until every group's callback has
        ' added its count.
        While Not totalDeEquipamentos = quantidadeMarcada
            Application.DoEvents()
            Threading.Thread.Sleep(100)

        End While

        If mensagem <> "" Then
            mensagem = mensagem.Substring(0, mensagem.Length - 2)
        End If

        ' Appends the "more omitted" note when errors passed the ten-name limit used in the
        ' callback.
        If erros > 10 Then
            mensagem &= vbCrLf & DLLSessao.TraduzPalavra("Há mais equipamentos porém estes foram omitidos desta lista")
        End If

        ' Skips the result message when every checked entry was already reported as lacking
        ' continuous release; in single-access mode that counter stays 0, and at least one item is
        ' checked, so the message is always shown.
        If Not contadorErroLiberacaoContinua = quantidadeMarcada Then

            If rbtLIBERA_UM_ACESSO.Checked Then
                If mensagem = "" Then
                    MsgBox(DLLSessao.TraduzPalavra("Acesso liberado com sucesso"), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível liberar o acesso nos seguintes equipamentos") & ": " & mensagem, MsgBoxStyle.Exclamation)
                End If

            ElseIf rbtLIBERA_CONTINUO.Checked Then

                If mensagem = "" Then
                    MsgBox(DLLSessao.TraduzPalavra("Acesso contínuo liberado com sucesso"), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível liberar o acesso contínuo nos seguintes equipamentos") & ": " & mensagem, MsgBoxStyle.Exclamation)
                End If

            Else

                If mensagem = "" Then
                    MsgBox(DLLSessao.TraduzPalavra("Acesso contínuo cancelado com sucesso"), MsgBoxStyle.Information)
                Else
                    MsgBox(DLLSessao.TraduzPalavra("Não foi possível cancelar o acesso contínuo nos seguintes equipamentos") & ": " & mensagem, MsgBoxStyle.Exclamation)
                End If

            End If

        End If

        pnlPROCESSANDO.Visible = False
        btnLIBERAR.Enabled = True

    End Sub

    ''' <summary>
    ''' Signature matching LiberarAcesso so it can be started with BeginInvoke/EndInvoke.
    ''' </summary>
    Private Delegate Function dlgLiberarAcesso(ByVal equipamentoId As Integer, sentidoLiberacao As LiberacoesManuais.SentidoLiberacao, perifericos As IEnumerable(Of Integer)) As Boolean

    ''' <summary>
    ''' Sends one command for a single equipment id and, on success, records the manual release and
    ''' writes a log entry; returns False on a rejected command or on any exception.
    ''' </summary>
    Private Function LiberarAcesso(ByVal equipamentoId As Integer, sentidoLiberacao As LiberacoesManuais.SentidoLiberacao, perifericos As IEnumerable(Of Integer)) As Boolean

        Dim resultado As Boolean = False
        Dim dadosLiberacao As New DadosLiberacoesManuais
        Dim liberacao As New LiberacoesManuais(DLLSessao)

        ' Stores today's date and the current time of day as separate values.
        dadosLiberacao.Data = CDate(Now.Date.ToShortDateString)
        dadosLiberacao.Hora = CDate(Now.ToString("HH:mm:ss"))
        dadosLiberacao.UsuarioId = DLLSessao.DadosUsuario.ID
        dadosLiberacao.EquipamentoId = equipamentoId
        dadosLiberacao.PessoaId = m_pessoaId
        dadosLiberacao.Sentido = sentidoLiberacao

        Try
            Dim comunicaEquipamentos As New Estacionamento.ComunicacaoOffline(DLLSessao)
            ' Opens the online channel with a 30-second timeout; the inner Finally closes it
            ' whether the command succeeds, fails or throws.
            Dim wcfServicoOnline = comunicaEquipamentos.AbrirCanalComunicacaoOnline(0, TimeSpan.FromSeconds(30))
            Try

            If rbtLIBERA_UM_ACESSO.Checked Then

                Dim respostaOnline As New stuRESPOSTA_ONLINE
                ' Defaults to both sides; only the Entrada and Saída directions override it.
                respostaOnline.Liberacao = TiposRespostaOnline.AmbosOsLados

                Select Case sentidoLiberacao
                    Case SentidoLiberacao.Entrada
                        respostaOnline.Liberacao = TiposRespostaOnline.Entrada
                    Case SentidoLiberacao.Saída
                        respostaOnline.Liberacao = TiposRespostaOnline.Saída
                End Select

                resultado = wcfServicoOnline.LiberarAcessoPessoa(equipamentoId, m_pessoaId, respostaOnline, perifericos)

                ' The release is recorded and logged only when the equipment reports success.
                If resultado Then

                    'Liberação manual
                    dadosLiberacao.TipoLiberacao = TipoLiberacao.Acesso

                    'Incluir liberação
                    liberacao.IncluirLiberacaoManual(dadosLiberacao)

                    modPUBLICO.GeraLog(DLLSessao, 76, "ID " & CStr(equipamentoId))
                End If

            ElseIf rbtLIBERA_CONTINUO.Checked Then

                resultado = wcfServicoOnline.LiberarAcessoContinuo(equipamentoId)
                If resultado Then
                    'Liberação manual
                    dadosLiberacao.TipoLiberacao = TipoLiberacao.LiberacaoContinua

                    'Incluir liberação
                    liberacao.IncluirLiberacaoManual(dadosLiberacao)

                    modPUBLICO.GeraLog(DLLSessao, 213, "ID " & CStr(equipamentoId))
                End If

            Else
                resultado = wcfServicoOnline.CancelarAcessoContinuo(equipamentoId)
                If resultado Then
                    'Liberação manual
                    dadosLiberacao.TipoLiberacao = TipoLiberacao.CancelarLiberacaoContinua

                    'Incluir liberação
                    liberacao.IncluirLiberacaoManual(dadosLiberacao)

                    modPUBLICO.GeraLog(DLLSessao, 214, "ID " & CStr(equipamentoId))
                End If
            End If

            Finally
                comunicaEquipamentos.FecharCanalComunicacaoOnline()
            End Try

        Catch ex As Exception

            ' Exceptions from opening the channel, sending the command or recording the result are
            ' logged and reported to the caller as a failure.
            GravaErro(ex)
            Return False

        End Try

        Return resultado

    End Function

    Private Sub btnMARCAR_Click(sender As System.Object, e As System.EventArgs) Handles btnMARCAR.Click
        With lstEQUIPAMENTOS
            For Contador = 0 To .Items.Count - 1
                ' Each item is selected before being checked, and every SetItemChecked raises
                ' ItemCheck, which updates the mode buttons.
                .SelectedIndex = Contador
                .SetItemChecked(.SelectedIndex, True)
            Next
            ' Clears the selection once all items have been processed.
            .SelectedIndex = -1
            .Focus()
        End With

    End Sub

    Private Sub btnDESMARCAR_Click(sender As System.Object, e As System.EventArgs) Handles btnDESMARCAR.Click
        With lstEQUIPAMENTOS
            For Contador = 0 To .Items.Count - 1
                .SelectedIndex = Contador
                .SetItemChecked(.SelectedIndex, False)
            Next
            .SelectedIndex = -1
            .Focus()
        End With

    End Sub

    Private Sub btnPESSOA_LIMPAR_Click(sender As Object, e As EventArgs) Handles btnPESSOA_LIMPAR.Click
        ' Nothing resets the Integer to 0, the "no person" value checked by btnLIBERAR_Click.
        m_pessoaId = Nothing
        txtPESSOA.Text = String.Empty
        txtPESSOA.Enabled = False
    End Sub

    Private Sub chkINDICAR_PESSOA_CheckedChanged(sender As Object, e As EventArgs) Handles chkINDICAR_PESSOA.CheckedChanged
        btnBUSCA.Enabled = chkINDICAR_PESSOA.Checked
        btnPESSOA_LIMPAR.Enabled = chkINDICAR_PESSOA.Checked
        If Not chkINDICAR_PESSOA.Checked Then
            ' Unticking the box also clears any chosen person, so no person id reaches the release
            ' call.
            btnPESSOA_LIMPAR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnBUSCA_Click(sender As Object, e As EventArgs) Handles btnBUSCA.Click
        ' If the search returns 0, CarregarPessoa leaves the text box unchanged while the id is
        ' cleared.
        m_pessoaId = AbrePessoasProcura(0, False)
        CarregarPessoa()
    End Sub

    Private Sub CarregarPessoa()
        Dim pessoas As New Estacionamento.Pessoas(DLLSessao)

        If m_pessoaId <> 0 Then
            txtPESSOA.Text = pessoas.RetornaNome(m_pessoaId)
        End If

    End Sub

    ''' <summary>
    ''' Shared by all three mode buttons: the continuous modes force no person and direction "both
    ''' sides" (index 0).
    ''' </summary>
    Private Sub rbtLIBERA_UM_ACESSO_CheckedChanged(sender As Object, e As EventArgs) Handles rbtLIBERA_UM_ACESSO.CheckedChanged, rbtCANCELA_LIBERA_CONTINUO.CheckedChanged, rbtLIBERA_CONTINUO.CheckedChanged
        If Not rbtLIBERA_UM_ACESSO.Checked Then
            chkINDICAR_PESSOA.Enabled = False
            chkINDICAR_PESSOA.Checked = False
            chkINDICAR_PESSOA_CheckedChanged(Nothing, Nothing)

            With cboSENTIDO_LIBERACAO_CATRACAS
                .Enabled = False
                .SelectedIndex = 0
            End With
        Else
            chkINDICAR_PESSOA.Enabled = True
            cboSENTIDO_LIBERACAO_CATRACAS.Enabled = True
        End If
    End Sub

    Private Sub frmLIBERA_CATRACA_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' A preset person puts the form into a fixed state for that person with mode selection
        ' disabled.
        If PessoaId > 0 Then
            CarregarPessoa()
            rbtCANCELA_LIBERA_CONTINUO.Enabled = False
            rbtLIBERA_UM_ACESSO.Enabled = False
            rbtLIBERA_CONTINUO.Enabled = False
            chkINDICAR_PESSOA.Enabled = False
            ' Setting Checked raises CheckedChanged, which enables the search and clear buttons;
            ' they are disabled on the next lines, so this order must be kept.
            chkINDICAR_PESSOA.Checked = True
            btnBUSCA.Enabled = False
            btnPESSOA_LIMPAR.Enabled = False


        End If
    End Sub

    Private Sub lstEQUIPAMENTOS_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstEQUIPAMENTOS.ItemCheck

        ' ItemCheck fires before the check state changes, so the pending change from e.NewValue is
        ' applied to a copy of the checked items.
        Dim listaDeEquipamentos = lstEQUIPAMENTOS.CheckedItems.
            Cast(Of ListaEquipamentosDisponiveis.EquipamentoLiberacaoManual).ToList()
        Dim equipamentoAtual As ListaEquipamentosDisponiveis.EquipamentoLiberacaoManual = CType(lstEQUIPAMENTOS.Items(e.Index), ListaEquipamentosDisponiveis.EquipamentoLiberacaoManual)

        If e.NewValue = CheckState.Unchecked Then
            listaDeEquipamentos.Remove(equipamentoAtual)
        Else
            listaDeEquipamentos.Add(equipamentoAtual)
        End If

        ' True only when at least one item is checked and none of them supports continuous
        ' release; an empty selection leaves the continuous modes enabled.
        Dim todosSuportamLiberacaoContinua As Boolean = listaDeEquipamentos.Count > 0 AndAlso listaDeEquipamentos.All(Function(x) Not x.LiberacaoContinua)

        rbtLIBERA_CONTINUO.Enabled = Not todosSuportamLiberacaoContinua
        rbtCANCELA_LIBERA_CONTINUO.Enabled = Not todosSuportamLiberacaoContinua

        ' Forces single-access mode when the continuous modes become unavailable, which in turn
        ' runs the mode handler.
        If todosSuportamLiberacaoContinua Then
            rbtLIBERA_UM_ACESSO.Checked = True
        End If

    End Sub

End Class
