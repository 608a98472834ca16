' Decides and records access through controlled equipment for the online communication service,
' and runs the timers that keep the devices connected and loaded. TestaHorario and
' ProcessarAmbiente decide whether a person may pass: TestaHorario checks schedule windows and
' access limits, and ProcessarAmbiente checks and updates occupancy. GravaGiro then records the
' rotation that actually happened, using the pending event stored in arrCONFIGS for that device.
' lstEQUIPAMENTOS and arrCONFIGS are read at the same index for the same device, and UltimoAcesso
' set by GravaGiro drives when tmrREGS_OFF collects offline records. Exceptions in the device
' paths raise GerouException and call ReiniciarServicoOnline, which also stops the fingerprint
' timer.
Imports Galnelia.Comum
Imports Galnelia.Comum.Equipamentos
Imports System
Imports System.IO.Ports
Imports System.Threading
Imports System.Timers
Imports System.ServiceModel
Imports Galnelia.Comum.Serial

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

    ''' <summary>
    ''' Returns whether the person may pass, and updates the stored occupancy counters as a side
    ''' effect when the move is allowed. Counts are kept per company linked to the ambient and for
    ''' the ambient as a whole; people of companies not linked to it share whatever capacity the
    ''' linked companies do not reserve.
    ''' </summary>
    Private Function ProcessarAmbiente(ambienteId As Integer, empresaId As Integer, saida As Boolean, acessoTicket As Boolean) As Boolean

        Dim objAmb As New Ambientes(minhaSESSAO)
        Dim objCons As New Consultas(minhaSESSAO)

        Dim qtdAtualAmbiente As Integer = 0

        Dim qtdAtualEmpresa As Integer = 0
        Dim lotacaoEmpresa As Integer = 0
        Dim qtdOutrasEmpresas As Integer = 0

        Dim empresaEncontrada As Boolean = False
        Dim lotacaoAtualOutrasEmpresas As Integer = 0
        Dim lotacaoMaximaOutrasEmpresas As Integer = 0
        Dim qtdAtualOutrasEmpresas As Integer = 0

        Dim ambiente As New Ambientes.stuAMBIENTE
        Dim acessoPermitido As Boolean = True

        objAmb.LocalizarAmbiente(ambienteId, ambiente)

        ' An ID of 0 after the lookup means no ambient was found, so access is allowed and nothing
        ' is counted; tickets skip counting when the ambient does not control outside people.
        If ambiente.ID = 0 OrElse (acessoTicket AndAlso ambiente.NaoControlarPessoasDeOutrasEmpresas) Then
            Return True
        End If

        qtdAtualAmbiente = ambiente.QuantidadeAtual

        Using dtEmpresas As DataTable = objAmb.RetornaEmpresas(ambiente.ID)
            Dim totalEmpresas As Integer = dtEmpresas.Rows.Count

            ' Stops at the person's company, so the sums below cover only rows before it; they are
            ' used only when the company is not linked, in which case they cover every row.
            For Each dr As DataRow In dtEmpresas.Rows
                If CInt(dr("empresa_id")) = empresaId Then
                    empresaEncontrada = True
                    lotacaoEmpresa = dr("lotacao_maxima")
                    qtdAtualEmpresa = dr("quantidade_atual")
                    Exit For
                End If

                lotacaoAtualOutrasEmpresas = lotacaoAtualOutrasEmpresas + CInt(dr("lotacao_maxima"))
                qtdAtualOutrasEmpresas = qtdAtualOutrasEmpresas + CInt(dr("quantidade_atual"))
            Next
        End Using

        If empresaEncontrada Then

            If saida Then
                If qtdAtualEmpresa > 0 Then
                    objAmb.AlterarQuantidadeAtualEmpresa(ambiente.ID, empresaId, qtdAtualEmpresa - 1)
                    objAmb.SalvaQuantidadeAtual(ambiente.ID, qtdAtualAmbiente - 1)
                End If
            Else
                ' An entry is refused if either the company quota or the ambient total is full;
                ' when allowed, the company counter and the ambient counter both go up by one.
                If qtdAtualEmpresa >= lotacaoEmpresa OrElse qtdAtualAmbiente >= ambiente.LotacaoMaxima Then
                    acessoPermitido = False
                Else
                    objAmb.AlterarQuantidadeAtualEmpresa(ambiente.ID, empresaId, qtdAtualEmpresa + 1)
                    objAmb.SalvaQuantidadeAtual(ambiente.ID, qtdAtualAmbiente + 1)
                End If
            End If

        Else

            ' Capacity left for unlinked companies. For example, a maximum of 100 with linked
            ' quotas 30 and 40 leaves 30; a current total of 50 with linked counts 20 and 15 gives
            ' 15 outsiders, and 15 < 30 lets the entry through with the total saved as 51.
            lotacaoMaximaOutrasEmpresas = ambiente.LotacaoMaxima - lotacaoAtualOutrasEmpresas

            qtdOutrasEmpresas = ambiente.QuantidadeAtual - qtdAtualOutrasEmpresas

            If saida Then
                ' An exit lowers the total only when outsiders are counted and at least one is
                ' inside, so the counter does not go below the linked companies' share.
                If qtdOutrasEmpresas > 0 AndAlso Not ambiente.NaoControlarPessoasDeOutrasEmpresas Then
                    objAmb.SalvaQuantidadeAtual(ambiente.ID, qtdAtualAmbiente - 1)
                End If
            Else
                ' When outsiders are not controlled, entry is allowed without changing any
                ' counter.
                If ambiente.NaoControlarPessoasDeOutrasEmpresas Then
                ElseIf qtdOutrasEmpresas >= lotacaoMaximaOutrasEmpresas Then
                    acessoPermitido = False
                Else
                    objAmb.SalvaQuantidadeAtual(ambiente.ID, qtdAtualAmbiente + 1)
                End If
            End If

        End If

        Return acessoPermitido
    End Function

    ''' <summary>
    ''' Treats a matricula as a ticket when it has exactly 12 characters, starts with "1" and ends
    ''' with "9", for example "100000000009".
    ''' </summary>
    Private Function EhTicket(matricula As String) As Boolean
        If matricula.Length = 12 AndAlso (matricula.StartsWith("1") And matricula.EndsWith("9")) Then
            Return True
        End If

        Return False
    End Function



    ''' <summary>
    ''' Called from the catch blocks of the device paths. Setting tmrDIGITAIS to Nothing makes
    ''' tmrDIGITAIS_Elapsed skip re-enabling it after a failed load.
    ''' </summary>
    Private Sub ReiniciarServicoOnline()
        If Me.tmrDIGITAIS IsNot Nothing Then

            Me.tmrDIGITAIS.Stop()
            Me.tmrDIGITAIS.Dispose()
            Me.tmrDIGITAIS = Nothing

        End If

        'Se por acaso estiver como administrador tem que abrir outro UAC pro usuario
        If Process.GetProcessesByName("reconectar_online").Length = 0 Then
            ' Starts the executable from the application folder minimized and does not wait for
            ' it; the process-name check keeps a second copy from being launched.
            Shell(minhaSESSAO.CaminhoApp & "reconectar_online.exe", AppWinStyle.MinimizedFocus, False, -1)
        End If
    End Sub

    ''' <summary>
    ''' Fills RespostaOnline with the decision for the schedule IDHorario at DataHora on equipment
    ''' IDEquipamento. The answer starts as a denial and is changed to Prossiga only when a schedule
    ''' item covers the current time; limits and direction rules can turn it back into a denial.
    ''' </summary>
    Private Sub TestaHorario(IDHorario As Integer, IDPessoa As Integer, DataHora As DateTime, IDEquipamento As Integer, Funcao As Byte, Saida As Boolean, ByRef RespostaOnline As stuRESPOSTA_ONLINE)
        Dim objCons As New Consultas(minhaSESSAO)
        Dim cmd As String = ""
        Dim dataTestar As DateTime
        Dim i As Integer
        Dim objHI As New HorariosItens(minhaSESSAO)

        Try
            RespostaOnline.Liberacao = TiposRespostaOnline.NaoAcessaEste
            ' Sets the row filter on the shared message table's default view and reads the first
            ' matching row, so the MSG_Fora_Horario row must exist.
            dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Fora_Horario'"
            RespostaOnline.Mensagem = dtMSG_ONLINE.DefaultView.Item(0)("valor").ToString()

            ' A function code other than 255 replaces IDHorario with the schedule tied to that
            ' person and function, when one is found.
            If Funcao <> 255 Then
                Using dt As DataTable = objCons.RetornaTabela("select phf.horario_id from pessoas_hor_funcoes phf, equipamentos_funcoes f where phf.pessoa_id = " & IDPessoa.ToString & " and f.id = phf.funcao_id and f.codigo = " & Funcao.ToString, 0, False)
                    If dt.Rows.Count > 0 Then
                        IDHorario = dt.Rows(0)("horario_id")
                    End If
                End Using
            End If

            ' Only items whose weekday column for the date is true are read. They are ordered by
            ' start time, so the earliest window that contains the current time is the one used.
            cmd = "SELECT HORARIOS_ITENS.* from horarios,horarios_itens WHERE horarios_itens.horario_id =  horarios.id AND horarios.id = " & IDHorario & " AND " & Horario_semana(DataHora.Date, minhaSESSAO) & " = " & objCons.BooleanSQL(True) & " order by INICIO"


            Dim dt1 As DataTable = objCons.RetornaTabela(cmd, 0, False)

            For i = 0 To (dt1.Rows.Count - 1)
                ' Both window bounds are inclusive, compared as Minutos values of the "HH:mm"
                ' time.
                If (Minutos(dt1.Rows(i).Item("Inicio")) <= Minutos(DataHora.ToString("HH:mm"))) AndAlso (Minutos(dt1.Rows(i).Item("fim")) >= Minutos(DataHora.ToString("HH:mm"))) Then
                    RespostaOnline.Liberacao = TiposRespostaOnline.Prossiga
                    RespostaOnline.Mensagem = ""

                    Dim ligacoes As String = objHI.RetornaLigacoesEquipamentos(dt1.Rows(i).Item("id"))
                    Dim liberado As Boolean = True

                    ' A non-empty link list such as "(3, 7)" limits the item to those devices. The
                    ' parsed IDs decide liberado, and the same text then becomes an
                    ' "equipamento_id in" filter so the limit counts only events on the linked
                    ' devices.
                    If Not String.IsNullOrEmpty(ligacoes) Then
                        liberado = False

                        Dim equipamentos As String() = ligacoes.Replace("(", "").Replace(")", "").Replace(" ", "").Split(","c)
                        For Each equipamento In equipamentos
                            If IDEquipamento = Integer.Parse(equipamento) Then
                                liberado = True
                                Exit For
                            End If
                        Next
                        ligacoes = " and equipamento_id in " & ligacoes
                    End If

                    ' liberado gates only the access-limit check below; a null or zero
                    ' limite_acessos means the item has no limit.
                    If liberado AndAlso dt1.Rows(i).Item("limite_acessos") IsNot DBNull.Value AndAlso CInt(dt1.Rows(i).Item("limite_acessos")) <> 0 Then
                        Select Case CType(dt1.Rows(i).Item("tipo_limite"), TipoLimiteItemHorario)
                            Case TipoLimiteItemHorario.DIARIO
                                ' Counts today's events for the person whose hora, in seconds,
                                ' falls within the item's window. TicketSituacao events are
                                ' excluded.
                                cmd = "SELECT count(id) FROM eventos_registros where tipo <> " & CInt(EventosRegistrosEstacionamento.TipoRegistro.TicketSituacao).ToString & " and pessoa_id = " & IDPessoa & " and data = " & objCons.DataSQL(DataHora.Date) & " and hora >= " & Segundos(dt1.Rows(i).Item("inicio")) & " and hora <= " & Segundos(dt1.Rows(i).Item("fim")) & ligacoes

                            Case TipoLimiteItemHorario.SEMANAL
                                ' Weekday returns 1 for Sunday, so the week starts on Monday: on
                                ' Sunday it goes back 6 days, and on Wednesday (Weekday 4) it goes
                                ' back 2 days.
                                If Weekday(DataHora) = 1 Then
                                    dataTestar = DataHora.Date.AddDays(-6) 'domingo
                                Else
                                    dataTestar = DataHora.Date.AddDays(-1 * (Weekday(DataHora) - 2))
                                End If
                                cmd = "SELECT count(id) FROM eventos_registros where tipo <> " & CInt(EventosRegistrosEstacionamento.TipoRegistro.TicketSituacao).ToString & " and pessoa_id = " & IDPessoa & " and (data BETWEEN " & objCons.DataSQL(dataTestar.Date) & " AND " & objCons.DataSQL(DataHora.Date) & ") and hora >= " & Segundos(dt1.Rows(i).Item("inicio")) & " and hora <= " & Segundos(dt1.Rows(i).Item("fim")) & ligacoes

                            Case TipoLimiteItemHorario.MENSAL
                                ' Goes back Day - 1 days to reach the first of the month; on the
                                ' 15th it goes back 14 days.
                                dataTestar = DataHora.Date.AddDays(-1 * DataHora.Day + 1)
                                cmd = "SELECT count(id) FROM eventos_registros where tipo <> " & CInt(EventosRegistrosEstacionamento.TipoRegistro.TicketSituacao).ToString & " and pessoa_id = " & IDPessoa & " and (data BETWEEN " & objCons.DataSQL(dataTestar.Date) & " AND " & objCons.DataSQL(DataHora.Date) & ") and hora >= " & Segundos(dt1.Rows(i).Item("inicio")) & " and hora <= " & Segundos(dt1.Rows(i).Item("fim")) & ligacoes

                            Case TipoLimiteItemHorario.INTERVALO_DIAS
                                If Weekday(DataHora) = 1 Then
                                    dataTestar = DataHora.Date.AddDays(-6) 'domingo
                                Else
                                    dataTestar = DataHora.Date.AddDays(-1 * (Weekday(DataHora) - 2))
                                End If
                                ' This type counts distinct days with events from Monday up to
                                ' yesterday, so today does not count toward the limit.
                                cmd = "(SELECT distinct data FROM eventos_registros where tipo <> " & CInt(EventosRegistrosEstacionamento.TipoRegistro.TicketSituacao).ToString & " and pessoa_id = " & IDPessoa & " and (data BETWEEN " & objCons.DataSQL(dataTestar.Date) & " AND " & objCons.DataSQL(DataHora.Date.AddDays(-1)) & ") and hora >= " & Segundos(dt1.Rows(i).Item("inicio")) & " and hora <= " & Segundos(dt1.Rows(i).Item("fim")) & ligacoes & ")"
                                cmd = "select count(x.data) from " & cmd & " x"

                        End Select

                        Dim dtLimite As DataTable = objCons.RetornaTabela(cmd, 0, False)
                        ' The count is compared with >=, so a limit of 3 denies the fourth access
                        ' in the period.
                        If CInt(dtLimite.Rows(0).Item(0)) >= CInt(dt1.Rows(i).Item("limite_acessos")) Then
                            RespostaOnline.Liberacao = TiposRespostaOnline.NaoAcessaEste
                            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Acesso_Limit")
                            RespostaOnline.TipoAcessoNegado = TipoAcessoNegado.LimiteAcessos
                        End If
                        dtLimite.Dispose()
                    End If

                    ' liberar 1 allows only entries and 2 allows only exits. The check runs after
                    ' the limit check, so it overrides both Prossiga and the limit message.
                    If dt1.Rows(i).Item("liberar") IsNot DBNull.Value AndAlso CInt(dt1.Rows(i).Item("liberar")) > 0 Then

                        If CInt(dt1.Rows(i).Item("liberar")) = 1 And Saida Then
                            'Àrea Restrita - Acesso apenas por Entrada
                            RespostaOnline.Liberacao = TiposRespostaOnline.NaoAcessaEste
                            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Saida_Neg")
                            RespostaOnline.TipoAcessoNegado = TipoAcessoNegado.SaidaNaoAutorizada
                        ElseIf CInt(dt1.Rows(i).Item("liberar")) = 2 And Not Saida Then
                            'Área Restrita - Acesso apenas por Saída
                            RespostaOnline.Liberacao = TiposRespostaOnline.NaoAcessaEste
                            RespostaOnline.Mensagem = RetornarMensagemDisplay("MSG_Entrada_Neg")
                            RespostaOnline.TipoAcessoNegado = TipoAcessoNegado.EntradaNaoAutorizada
                        End If
                    End If

                    ' Only the first matching window decides the answer.
                    Exit For

                End If
            Next

            dt1.Dispose()
        Catch ex As Exception
            ' If an exception occurs, RespostaOnline keeps whatever was set before it, which after
            ' the first line is a denial.
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try

    End Sub

    ''' <summary>
    ''' Records the rotation of a device by completing the pending event kept in its arrCONFIGS
    ''' entry. Lado "E" or "S" sets the direction; any other value except "N" keeps the pending type
    ''' and description.
    ''' </summary>
    Private Sub GravaGiro(IDEquipamento As Integer, Optional Lado As Char = " "c, Optional Matricula As String = "", Optional EquipamentoVirtualID As Integer = 0)
        Try

            Dim ind_equip As Integer
            Dim objConsultas As New Consultas(minhaSESSAO)
            Dim objEventosRegistros As New EventosRegistrosEstacionamento(minhaSESSAO, True)
            Dim EventoRegistro As New EventosRegistrosEstacionamento.stuREGISTRO
            Dim objEquipamentos As New Equipamentos(minhaSESSAO)
            Dim Equipamento As New Equipamentos.stuEQUIPAMENTO
            Dim objPessoas As New Pessoas(minhaSESSAO)
            Dim objAmbientes As New Ambientes(minhaSESSAO)

            Dim dt As DataTable
            Dim LotMaxima, QtdAtual As Integer

            ' Stamping UltimoAcesso happens before any early exit, so even a "N" call delays
            ' offline collection for this device.
            For ind_equip = 0 To (Me.lstEQUIPAMENTOS.Count - 1)
                If IDEquipamento = Me.lstEQUIPAMENTOS.Item(ind_equip).ID Then
                    Me.arrCONFIGS(ind_equip).UltimoAcesso = Now
                    EventoRegistro = Me.arrCONFIGS(ind_equip).EstruturaEventosRegistros
                    Exit For
                End If
            Next

            If Lado = "N"c Then Exit Sub

            ' A For loop that finds no match leaves ind_equip equal to Count, which marks an
            ' unknown device.
            If ind_equip = Me.lstEQUIPAMENTOS.Count Then
                Exit Sub
            End If

            ' A PessoaID of 0 means no access was authorised and stored for this device, so there
            ' is nothing to record.
            If EventoRegistro.PessoaID = 0 Then
                Exit Sub
            End If

            Dim iTraco As Integer
            'Esse bloco troca a descrição "Entrada" para "Saída" e vice versa das cadastradas no Mediador do rep-5_ta
            If Not String.IsNullOrEmpty(EventoRegistro.Descricao) Then
                iTraco = EventoRegistro.Descricao.IndexOf("-"c)
            Else
                iTraco = 0
            End If

            If Lado = "E"c Then

                If iTraco > 0 Then '1 caracter descartado, que é o traço - usado para definir a descricao de enTRADA - sAIDA
                    ' Keeps the text from one character before the dash. For example, "Saída -
                    ' Portão" has its dash at index 6, so Substring(5) gives " - Portão" and the
                    ' result is "Entrada - Portão".
                    EventoRegistro.Descricao = minhaSESSAO.TraduzPalavra("Entrada", False, False) & EventoRegistro.Descricao.Substring(iTraco - 1)
                Else
                    EventoRegistro.Descricao = minhaSESSAO.TraduzPalavra("Entrada", False, False)
                End If

                EventoRegistro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada

            ElseIf Lado = "S"c Then

                If iTraco > 0 Then '1 caracter descartado, que é o traço - usado para definir a descricao de enTRADA - sAIDA
                    EventoRegistro.Descricao = minhaSESSAO.TraduzPalavra("Saída", False, False) & EventoRegistro.Descricao.Substring(iTraco - 1)
                Else
                    EventoRegistro.Descricao = minhaSESSAO.TraduzPalavra("Saída", False, False)
                End If

                EventoRegistro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida

            End If

            objEquipamentos.LocalizarEquipamento(IDEquipamento, Equipamento)

            ' The event is written only for devices that control rotation or run Digicon firmware;
            ' other devices still update the direction flag and the ambient counters below.
            If (Me.lstEQUIPAMENTOS(ind_equip).ControlarGiro = True) OrElse (ListaEquipamentosDisponiveis.EhFirmwareDigicon(Equipamento)) Then

                EventoRegistro.Data = Now.Date
                EventoRegistro.EquipamentoID = IDEquipamento
                ' Hora is seconds since midnight, truncated; 14:30:05 gives 52205.
                EventoRegistro.Hora = CInt(Fix(Now.TimeOfDay.TotalSeconds))

                Matricula = TiraZerosEsquerda(Matricula)


                If Not String.IsNullOrEmpty(Matricula) Then
                    ' A given matricula replaces the stored PessoaID. The lookup tries
                    ' NIdentificador and then NProvisorio, and if both fail the PessoaID becomes
                    ' 0.
                    EventoRegistro.PessoaID = objPessoas.RetornaID(Pessoas.CamposPesquisa.NIdentificador, Matricula)

                    If EventoRegistro.PessoaID = 0 Then
                        EventoRegistro.PessoaID = objPessoas.RetornaID(Pessoas.CamposPesquisa.NProvisorio, Matricula)
                    End If
                End If


                Dim finalizacao As Integer


                Dim podeRegistrarAcesso As Boolean = True


                ' The tolerance is read only when configured. The duplicate check uses the
                ' physical device ID, because the virtual ID is applied afterwards.
                If Not String.IsNullOrWhiteSpace(minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas")) Then
                    finalizacao = minhaSESSAO.LerConfig("ToleranciaBatidasDuplicadas")
                    If objEventosRegistros.EhAcessoDuplicado(IDEquipamento, Matricula, Date.Now, EventoRegistro.PessoaID, finalizacao) Then
                        podeRegistrarAcesso = False
                    End If
                End If

                If EquipamentoVirtualID > 0 Then
                    EventoRegistro.EquipamentoID = EquipamentoVirtualID
                End If

                If podeRegistrarAcesso Then
                    objEventosRegistros.IncluirRegistro(EventoRegistro)
                End If

                ' The pending event is cleared even when it was skipped as a duplicate, so a later
                ' rotation cannot record it again.
                Me.arrCONFIGS(ind_equip).EstruturaEventosRegistros = New EventosRegistrosEstacionamento.stuREGISTRO()

            End If

            ' Stores whether this access was an entry, for devices that pick the direction
            ' automatically.
            If Me.lstEQUIPAMENTOS(ind_equip).LadoAutomatico Then
                objPessoas.SalvaUltimoAcessoEntrada(EventoRegistro.PessoaID, EventoRegistro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada)
            End If


            ' Keeps the device's ambient counter in step. A null quantidade_atual counts as 0; an
            ' exit never goes below 0, and an entry adds one only when lotacao_maxima is set and
            ' not yet reached.
            If Me.lstEQUIPAMENTOS.Item(ind_equip).AmbienteID <> 0 Then
                dt = objConsultas.RetornaTabela("select lotacao_maxima, quantidade_atual from ambientes where id = " & Me.lstEQUIPAMENTOS.Item(ind_equip).AmbienteID, 0, False)

                If dt.Rows.Count <> 0 Then

                    QtdAtual = 0

                    If Not IsDBNull(dt.Rows(0)("quantidade_atual")) Then QtdAtual = dt.Rows(0)("quantidade_atual")


                    If EventoRegistro.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoSaida Then

                        If QtdAtual <> 0 Then
                            objAmbientes.SalvaQuantidadeAtual(Me.lstEQUIPAMENTOS.Item(ind_equip).AmbienteID, QtdAtual - 1)
                        End If

                    Else 'Entrada

                        If Not IsDBNull(dt.Rows(0)("lotacao_maxima")) Then
                            LotMaxima = dt.Rows(0)("lotacao_maxima")

                            If QtdAtual < LotMaxima Then
                                objAmbientes.SalvaQuantidadeAtual(Me.lstEQUIPAMENTOS.Item(ind_equip).AmbienteID, QtdAtual + 1)
                            End If

                        End If

                    End If
                End If

                dt.Dispose()
            End If

        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    Private Sub tmrDIGITAIS_Elapsed(sender As Object, e As ElapsedEventArgs) Handles tmrDIGITAIS.Elapsed
        ' Disabled during the load so that ticks do not overlap. The null check matters because a
        ' failed load calls ReiniciarServicoOnline, which sets the timer to Nothing.
        Me.tmrDIGITAIS.Enabled = False
        CarregarDigitais()
        If Me.tmrDIGITAIS IsNot Nothing Then
            Me.tmrDIGITAIS.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Reconnects TCP devices that have stayed disconnected after a connection attempt for two
    ''' consecutive ticks. A connected device, or one that has not yet tried to connect, resets its
    ''' counter.
    ''' </summary>
    Private Sub tmrTESTA_CONEXAO_Elapsed(sender As Object, e As ElapsedEventArgs) Handles tmrTESTA_CONEXAO.Elapsed
        Me.tmrTESTA_CONEXAO.Enabled = False

        Try
            Dim i As Integer
            Dim reconectar As Boolean

            For i = 0 To Me.arrCONFIGS.Length - 1
                reconectar = False

                ' Only devices with an H7x index that are not on RS-485 are checked; arrCONFIGS(i)
                ' and lstEQUIPAMENTOS(i) refer to the same device.
                If Me.arrCONFIGS(i).H7xIndice >= 0 And Not Me.arrCONFIGS(i).H7xConfig.Serial485 Then
                    If Not Me.arrCONFIGS(i).Conectado And Me.arrCONFIGS(i).TentouConectar Then
                        Me.arrCONFIGS(i).NumTesteReconexao += 1

                        If Me.arrCONFIGS(i).NumTesteReconexao >= 2 Then
                            reconectar = True
                        End If
                    ElseIf Me.arrCONFIGS(i).NumTesteReconexao <> 0 Then
                        Me.arrCONFIGS(i).NumTesteReconexao = 0
                    End If

                    If reconectar Then
                        log_comu.SalvarLinha(TipoPacoteRegistro.Informacao, minhaSESSAO.TraduzPalavra("RECONEXÃO AUTOMÁTICA", False, False).ToUpper() & " - " & minhaSESSAO.TraduzPalavra("Equipamento", False, False) & " ID:" & Me.lstEQUIPAMENTOS(i).ID.ToString("00000"))
                        Me.arrCONFIGS(i).NumTesteReconexao = 0
                        ' Finalizar runs before Iniciar, so the device is restarted by its ID from
                        ' a closed state.
                        Finalizar(Me.lstEQUIPAMENTOS(i).ID)
                        Iniciar(Me.lstEQUIPAMENTOS(i).ID)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors here are only logged, without restarting the service; the timer is re-enabled
            ' afterwards.
            GravaErro(minhaSESSAO, ex)
        End Try

        If Me.tmrTESTA_CONEXAO IsNot Nothing Then
            Me.tmrTESTA_CONEXAO.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts offline record collection for connected devices that are flagged for it and have had
    ''' no access for more than 3 minutes.
    ''' </summary>
    Private Sub tmrREGS_OFF_Elapsed(sender As Object, e As ElapsedEventArgs) Handles tmrREGS_OFF.Elapsed
        Me.tmrREGS_OFF.Enabled = False

        Dim i As Integer

        For i = 0 To Me.arrCONFIGS.Length - 1
            If Me.arrCONFIGS(i).ColetarRegsOffline And Me.arrCONFIGS(i).Conectado Then
                If Now.Subtract(Me.arrCONFIGS(i).UltimoAcesso).TotalMinutes > 3 Then
                    ' Clearing the flag before starting the thread means each flagged device is
                    ' dispatched only once.
                    Me.arrCONFIGS(i).ColetarRegsOffline = False

                    If Me.lstEQUIPAMENTOS(i).Tipo = TipoEquipamento.Primme Then
                        ' Copies i to a variable declared inside the loop, because the lambda
                        ' captures the variable itself and would otherwise see a later value of i.
                        Dim indice As Integer = i
                        Dim thrEquipamento As New Thread(Sub() Me.ProcessaRegistroOff(indice))
                        thrEquipamento.Start()
                    Else
                        ' Passes the index as the thread's start parameter, so this call has no
                        ' captured-variable issue.
                        Dim thrRegistros As New Thread(AddressOf ProcessaRegistroOff)
                        thrRegistros.Start(i)
                    End If
                End If
            End If
        Next

        If Me.tmrREGS_OFF IsNot Nothing Then
            Me.tmrREGS_OFF.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each enabled biometric family is loaded in turn on the timer thread.
    ''' </summary>
    Private Sub CarregarDigitais()
        If Me.bioOnlineHenry7x Then CarregarDigitaisHenry7x()
        If Me.bioOnlineTecnibraIHM Then CarregarDigitaisTecnibra()
        If Me.bioOnlineProveu Then CarregarDigitaisProveu()
        If Me.bioOnlineVirdi Then CarregarDigitaisVirdi()
    End Sub

    Private Sub CarregarDigitaisProveu()
        Try
            ' A failure raises GerouException and restarts the service, which stops tmrDIGITAIS.
            objPROVEU.CarregarListaDigitais()
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub

    Private Sub CarregarDigitaisVirdi()
        Try
            ' An exception on one device ends the loop, so the devices after it are not loaded in
            ' this pass.
            For i As Integer = 0 To Me.objVirdi.Count - 1
                Me.objVirdi.Item(i).CarregarListaDigitais()
            Next
        Catch ex As Exception
            RaiseEvent GerouException(ex)
            Me.ReiniciarServicoOnline()
        End Try
    End Sub


End Class
