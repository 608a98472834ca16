' Keeps the fingerprint templates held by the biometric readers in step with the pessoas_digitais
' table, matches a scanned template to a person, runs configured processes after an access
' decision or a board sensor change, and builds entry tickets. The two loaders keep their progress
' in class fields between calls. Each pass loads only rows with an id above the last one seen.
' When there are none, it compares a database count with its own running total, and on a mismatch
' it clears the readers and reloads from zero. Loader failures raise GerouException and restart
' the online service, while the sensor and ticket routines log the error and return.
Imports Kernel7x
Imports System.Text
Imports System.Threading
Imports Galnelia.Comum
Imports System.ServiceModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Public Class ComunicacaoOnline
    Implements IWCFServicoOnline

#Region "Declaraçoes"

#End Region

#Region "Digitais"

    ''' <summary>
    ''' Pushes Tecnibra templates to every Tecnibra terminal that has online biometry switched on,
    ''' using IHMDigUltimoId and IHMDigTotalBanco to remember progress between calls.
    ''' </summary>
    Private Sub CarregarDigitaisTecnibra()

        Dim mConsultas As New Consultas(minhaSESSAO)
        Dim objSQL As New StringBuilder

        Dim tembiom As Boolean = False
        Dim cont As Integer = 0

        ' Rebuilt on each call, so a terminal whose BiometriaOnline is changed to Nenhuma simply
        ' stops receiving templates from the next pass.
        Dim SerialTecnibraIHM As New List(Of TecnibraTCAIHM)

        'tdf 1754 deixei as informacoes separadas, pois a instrucao sql estava ficando grande demais e isso causava erro nos bancos oracle
        Try
            For Each ctec As TecnibraTCAIHM In objTEC
                If ctec.ParametrosConfiguracao.BiometriaOnline = TecnibraTCAIHM.tBiometriaOnline.Nenhuma Then
                    Continue For
                End If
                SerialTecnibraIHM.Add(ctec)
            Next

            ' This FROM/WHERE tail is shared by the existence check, the count and the load query,
            ' so all three see the same set of rows. The left join with the p.estado IS NULL test
            ' keeps template rows that have no matching person row.
            objSQL.Append("from pessoas_digitais d ")
            objSQL.Append("left join pessoas p on d.pessoa_id = p.id ")
            objSQL.Append("where (p.estado IS NULL OR p.estado <> ")
            objSQL.Append(EstadosPessoas.Inativo)
            objSQL.Append(") and d.tipo_biometria = ")
            objSQL.Append(TipoBiometria.Tecnibra)

            ' Any row above the last loaded id means an incremental load. No row is cleared and
            ' the counters are kept.
            If mConsultas.TemRegistros("select d.id " & objSQL.ToString & " and d.id > " & IHMDigUltimoId, 0) Then
                tembiom = True
            Else
                ' A DBNull count is treated as 0, so an empty set compares against
                ' IHMDigTotalBanco as zero.
                Using dt As DataTable = mConsultas.RetornaTabela("select count(d.id) as c " & objSQL.ToString, 0, False)
                    cont = If(dt.Rows(0)("c") Is DBNull.Value, 0, CInt(dt.Rows(0)("c")))
                End Using
                ' Example: 120 rows were loaded and two are deleted, so the count is 118 and there
                ' are no new ids. The counts differ, so every enabled terminal is cleared, both
                ' counters reset, and all 118 rows reload below. If the count equals the total,
                ' nothing is sent.
                If cont <> IHMDigTotalBanco Then
                    For Each ctec As TecnibraTCAIHM In SerialTecnibraIHM
                        ctec.BioOn_LimpaTemplates()
                    Next
                    tembiom = True
                    IHMDigUltimoId = 0
                    IHMDigTotalBanco = 0
                End If
            End If

            If tembiom Then
                ' Ordered by id so that IHMDigUltimoId ends at the highest id sent. Each row goes
                ' to every enabled terminal before moving on.
                Using Dt_Biom As DataTable = mConsultas.RetornaTabela("select d.id, d.matricula_digital, d.template " & objSQL.ToString & " and d.id > " & IHMDigUltimoId & " order by d.id", 0, False)
                    For Each dr As DataRow In Dt_Biom.Rows
                        For Each ctec As TecnibraTCAIHM In SerialTecnibraIHM
                            ctec.BioOn_CarregaTemplate(dr("matricula_digital").ToString, dr("template"))
                        Next
                        ' The counters advance per row, so if a terminal call throws partway, the
                        ' rows already handled are not sent again on the next pass.
                        IHMDigUltimoId = dr("id")
                        ' This counts rows sent, not rows the terminals accepted. It must keep
                        ' matching the database count, or the next idle pass triggers a full
                        ' reload.
                        IHMDigTotalBanco += 1
                    Next
                End Using
            End If

        Catch ex As Exception
            ' The error is reported and then the whole online service is restarted, not just this
            ' sync.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try

    End Sub

    ''' <summary>
    ''' Works like the Tecnibra sync, but also reloads rows whose alteracao_data is later than the
    ''' last pass. Dig_Total_Banco counts new rows read and Dig_Total_Carregada counts rows the
    ''' kernel accepted.
    ''' </summary>
    Private Sub CarregarDigitaisHenry7x()
        Dim Dt_Biom As DataTable
        Dim template As String
        Dim TemplateExtenso As Byte()
        Dim obj7x As Hamster

        Dim mConsultas As New Consultas(minhaSESSAO)
        Dim cont As Integer
        Dim P As Integer
        Dim indice As Integer
        Dim tentativa As Integer
        Dim codigoErro As Integer
        Dim carregoudigital As Boolean
        Dim QtdeACarregarDigitaisBanco As Boolean
        Dim ch_excedeu As Boolean
        Dim comandos As String
        Dim SQLDigitais As New StringBuilder

        'tdf 1558 mudanças a partir deste ponto 

        Try
            With SQLDigitais
                .Append(" FROM pessoas_digitais d")
                .Append(" LEFT JOIN pessoas p ON p.id = d.pessoa_id")
                .Append(" WHERE (p.estado IS NULL OR p.estado <> ").Append(EstadosPessoas.Inativo).Append(") ")
                ' Rows with no tipo_biometria are treated as Henry templates and are loaded here.
                .Append(" and (d.tipo_biometria is null or d.tipo_biometria in (").Append(TipoBiometria.HenryOficial).Append(", ") _
                    .Append(TipoBiometria.HenryAlternativo).Append(")) ")
            End With

            comandos = "SELECT d.id " & SQLDigitais.ToString & " AND (d.id > " & Dig_UltimoID.ToString

            ' On the first pass, or after a reset, Dig_UltimaAlteracao is MinValue and only the id
            ' filter applies. Later passes also pick up rows edited since the previous load.
            If Dig_UltimaAlteracao > DateTime.MinValue Then
                comandos &= " OR d.alteracao_data > " & mConsultas.DataSQL(Dig_UltimaAlteracao)
            End If
            comandos &= ")"

            If mConsultas.TemRegistros(comandos, 0) Then
                QtdeACarregarDigitaisBanco = True
            Else
                ' The count spans the whole set. An edited row does not change it, which is why
                ' edits are caught by the alteracao_data filter instead.
                cont = CInt(mConsultas.RetornaTabela("select count(d.id) " & SQLDigitais.ToString, 0, False).Rows(0)(0))

                If cont <> Dig_Total_Banco Then
                    ' Empties the kernel's template store and resets all four counters. Clearing
                    ' Dig_UltimaAlteracao drops the date filter, so the next query returns every
                    ' row.
                    mKernel.Bio_DropTemplates()
                    QtdeACarregarDigitaisBanco = True
                    Dig_UltimoID = 0
                    Dig_Total_Banco = 0
                    Dig_Total_Carregada = 0
                    Dig_UltimaAlteracao = DateTime.MinValue
                End If
            End If

            If QtdeACarregarDigitaisBanco Then

                Dim Bio7x As New System.Text.StringBuilder
                obj7x = New Hamster
                Dim idInicial As Long = Dig_UltimoID
                Dim novas As Integer = 0

                comandos = "SELECT d.matricula_digital, d.template, d.master, d.id " & SQLDigitais.ToString & " and (d.ID > " & Dig_UltimoID.ToString
                ' Comparing a Date with Nothing compares it with Date's default,
                ' DateTime.MinValue, so this is the same test as the existence check above.
                If Dig_UltimaAlteracao > Nothing Then
                    comandos &= " OR d.alteracao_data > " & mConsultas.DataSQL(Dig_UltimaAlteracao)
                End If
                comandos &= ")"
                ' Captured before the query runs, so a row changed while the query and the load
                ' are running is picked up again on the next pass.
                Dim inicioConsulta As Date = Now
                Dt_Biom = mConsultas.RetornaTabela(comandos, 0, False)


                ' This query has no ORDER BY, so Dig_UltimoID is raised by comparing each row's id
                ' rather than by taking the last row.
                For P = 0 To (Dt_Biom.Rows.Count - 1)

                    TemplateExtenso = Dt_Biom.Rows(P).Item("template")

                    Bio7x.Length = 0

                    ' Each byte becomes one character through Chr, so the string is as long as the
                    ' stored byte array.
                    For indice = 0 To TemplateExtenso.Length - 1
                        Bio7x.Append(Chr(TemplateExtenso(indice)))
                    Next

                    template = Bio7x.ToString

                    Try
                        ' The template string, together with the row's matricula_digital and
                        ' master values, goes through obj7x's default member, and its result is
                        ' what the kernel receives.
                        template = obj7x(template, Dt_Biom.Rows(P).Item("matricula_digital"), Dt_Biom.Rows(P).Item("master"))
                        carregoudigital = False
                        ' Up to three attempts. A sleep of 100 ms follows every failed attempt,
                        ' the third included, so a row that never loads costs about 300 ms.
                        For tentativa = 1 To 3
                            carregoudigital = mKernel.Bio_CarregaTemplate(template)
                            If carregoudigital Then
                                Exit For
                            Else
                                Threading.Thread.Sleep(100)
                            End If
                        Next
                        If Not carregoudigital Then

                            ' The error code read is the one left by the last failed attempt.
                            codigoErro = mKernel.KernelLastError
                            Select Case codigoErro
                                ' Exceeding the key limit only sets a flag. One summary with both
                                ' totals is raised after the loop instead of one event per row.
                                Case CARD7X_ERRO_BIO_KEY_OVERLIMIT
                                    ch_excedeu = True

                                Case CARD7X_ERRO_INVALID_TEMPLATE
                                    RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Houve um erro ao carregar digitais da pessoa", False, False) & ": " & Dt_Biom.Rows(P).Item("matricula_digital").ToString))

                                Case Else
                                    Dim EErro As New Exception(minhaSESSAO.TraduzPalavra("Houve um erro ao carregar template", False, False) _
                                        & ": " & mKernel.ErrorDescription(codigoErro) & vbCrLf _
                                        & minhaSESSAO.TraduzPalavra("Pessoa", False, False) & ": " & Dt_Biom.Rows(P).Item("matricula_digital").ToString)

                                    RaiseEvent GerouException(EErro)
                            End Select
                        Else
                            ' Only accepted templates count toward Dig_Total_Carregada, so the gap
                            ' between the two totals is the number of rejected rows.
                            Dig_Total_Carregada += 1
                        End If

                    Catch ex As Exception
                        ' The per-row catch keeps one bad row from ending the loop. Its id still
                        ' advances below, so it is retried only after a full reload or another
                        ' change to alteracao_data.
                        RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Erro inesperado ao carregar digitais da pessoa", False, False) & ": " & Dt_Biom.Rows(P).Item("matricula_digital").ToString))
                    End Try

                    ' Example: idInicial is 50 and the rows have ids 40 (an edited row), 51 and
                    ' 52. Then novas is 2 and Dig_UltimoID becomes 52. Reloaded edits add nothing
                    ' to Dig_Total_Banco, which keeps it comparable with the database count.
                    If CLng(Dt_Biom.Rows(P).Item("id")) > idInicial Then novas += 1
                    If CLng(Dt_Biom.Rows(P).Item("id")) > Dig_UltimoID Then Dig_UltimoID = Dt_Biom.Rows(P).Item("id")

                Next


                ' The timestamp is taken just before the load query. The next pass filters alteracao_data
                ' against this time.
                Dig_UltimaAlteracao = inicioConsulta
                Dig_Total_Banco += novas
                Dt_Biom.Dispose()
                obj7x = Nothing

            End If

            ' The message carries both totals, so the operator can see how many rows the kernel
            ' refused.
            If ch_excedeu Then

                RaiseEvent GerouException(New Exception(minhaSESSAO.TraduzPalavra("Chave de biometria excedeu o limite", False, False) _
                    & " (" & minhaSESSAO.TraduzPalavra("Banco", False, False) & ": " & Dig_Total_Banco.ToString _
                    & " - " & minhaSESSAO.TraduzPalavra("Carregadas", False, False) & ":" & Dig_Total_Carregada.ToString & ")"))
            End If
        Catch ex As Exception
            ' Errors outside the per-row handler, such as query failures, reach here and restart
            ' the online service.
            RaiseEvent GerouException(ex)
            ReiniciarServicoOnline()
        End Try


    End Sub

#Region "Henry7x"

    ''' <summary>
    ''' Returns the matricula for a scanned template, or an empty string when the matcher returns
    ''' Nothing. The Hamster path searches the kernel store filled by CarregarDigitaisHenry7x, using
    ''' the same byte-to-Chr conversion. The Galnelia and Tecnibra paths receive the raw template
    ''' data.
    ''' </summary>
    Private Function ProcuraPessoaTemplate(ByVal DadosTemplate As ScannersDigitais.TemplateScanner, ByVal tipoDigital As ScannersDigitais.TiposBiometrias) As String
        Dim Resposta As String
        Dim stbTemplate As New StringBuilder
        Dim MatriculaPessoa As String

        stbTemplate.Length = 0

        For i As Integer = 0 To DadosTemplate.Template.Length - 1
            stbTemplate.Append(Chr(DadosTemplate.Template(i)))
        Next

        If (tipoDigital = ScannersDigitais.TiposBiometrias.Hamster7x Or tipoDigital = ScannersDigitais.TiposBiometrias.HamsterQ7x) Then
            MatriculaPessoa = mKernel.Bio_ProcuraTemplate("", stbTemplate.ToString)
        ElseIf (tipoDigital = ScannersDigitais.TiposBiometrias.Galnelia) Then
            MatriculaPessoa = objSECBIO.Match(DadosTemplate)
        ElseIf (tipoDigital = ScannersDigitais.TiposBiometrias.Tecnibra) Then
            ' Only the first entry in objTEC is searched.
            MatriculaPessoa = objTEC(0).BioOn_ProcuraTemplate(DadosTemplate.Template, "")
        Else
            ' Any other biometry type yields "0" here without any matcher being called.
            MatriculaPessoa = "0"
        End If

        If IsNothing(MatriculaPessoa) Then
            Resposta = ""
        Else
            Resposta = TiraZerosEsquerda(MatriculaPessoa)
        End If

        Return Resposta

    End Function

    ''' <summary>
    ''' Runs the processes tied to the person, the equipment and up to five filters. The denied set
    ''' is chosen when Acesso.Liberacao is Negada, and the released set for any other value. A new
    ''' Processos instance is stored in the shared m_processos field on every call.
    ''' </summary>
    Private Sub VerificaProcesso(ByRef Acesso As stuRESPOSTA_ONLINE _
        , ByVal ProcessoPessoaLiberada As Object _
        , ByVal ProcessoPessoaNegada As Object _
        , ByVal ProcessoEquipLiberado As Object _
        , ByVal ProcessoEquipNegado As Object _
        , ByVal PessoaID As Integer _
        , ByVal Filtro1ID As Object _
        , ByVal Filtro2ID As Object _
        , ByVal Filtro3ID As Object _
        , ByVal Filtro4ID As Object _
        , ByVal Filtro5ID As Object)

        m_processos = New Processos(minhaSESSAO)

        Dim FiltroD As New Filtro1(minhaSESSAO)
        Dim DadosFiltro1 As New Filtro1.stuFILTRO1

        Dim FiltroE As New Filtro2(minhaSESSAO)
        Dim DadosFiltro2 As New Filtro2.stuFILTRO2

        Dim FiltroG As New Filtro3(minhaSESSAO)
        Dim DadosFiltro3 As New Filtro3.stuFILTRO3

        Dim FiltroH As New Filtro4(minhaSESSAO)
        Dim DadosFiltro4 As New Filtro4.stuFILTRO4

        Dim FiltroI As New Filtro5(minhaSESSAO)
        Dim DadosFiltro5 As New Filtro5.stuFILTRO5

        ' When a filter id is DBNull, its structure keeps its default values. Its process ids then
        ' stay at zero and fail the > 0 checks below, so nothing runs for that filter.
        If Filtro1ID Is DBNull.Value = False Then
            FiltroD.LocalizarFiltro1(Filtro1ID, DadosFiltro1)
        End If
        If Filtro2ID Is DBNull.Value = False Then
            FiltroE.LocalizarFiltro2(Filtro2ID, DadosFiltro2)
        End If
        If Filtro3ID Is DBNull.Value = False Then
            FiltroG.LocalizarFiltro3(Filtro3ID, DadosFiltro3)
        End If
        If Filtro4ID Is DBNull.Value = False Then
            FiltroH.LocalizarFiltro4(Filtro4ID, DadosFiltro4)
        End If
        If Filtro5ID Is DBNull.Value = False Then
            FiltroI.LocalizarFiltro5(Filtro5ID, DadosFiltro5)
        End If

        ' The order is fixed: person process, equipment process, then filters 1 to 5. Each one
        ' runs only when it is set.
        If Acesso.Liberacao = TiposRespostaOnline.Negada Then
            If IsDBNull(ProcessoPessoaNegada) = False Then m_processos.ExecutaProcesso(ProcessoPessoaNegada, PessoaID, Me, 0)
            If IsDBNull(ProcessoEquipNegado) = False Then m_processos.ExecutaProcesso(ProcessoEquipNegado, PessoaID, Me, 0)

            If DadosFiltro1.ProcessoNegadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro1.ProcessoNegadoID, PessoaID, Me, 0)
            If DadosFiltro2.ProcessoNegadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro2.ProcessoNegadoID, PessoaID, Me, 0)
            If DadosFiltro3.ProcessoNegadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro3.ProcessoNegadoID, PessoaID, Me, 0)
            If DadosFiltro4.ProcessoNegadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro4.ProcessoNegadoID, PessoaID, Me, 0)
            If DadosFiltro5.ProcessoNegadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro5.ProcessoNegadoID, PessoaID, Me, 0)
        Else
            If IsDBNull(ProcessoPessoaLiberada) = False Then m_processos.ExecutaProcesso(ProcessoPessoaLiberada, PessoaID, Me, 0)
            If IsDBNull(ProcessoEquipLiberado) = False Then m_processos.ExecutaProcesso(ProcessoEquipLiberado, PessoaID, Me, 0)

            If DadosFiltro1.ProcessoLiberadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro1.ProcessoLiberadoID, PessoaID, Me, 0)
            If DadosFiltro2.ProcessoLiberadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro2.ProcessoLiberadoID, PessoaID, Me, 0)
            If DadosFiltro3.ProcessoLiberadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro3.ProcessoLiberadoID, PessoaID, Me, 0)
            If DadosFiltro4.ProcessoLiberadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro4.ProcessoLiberadoID, PessoaID, Me, 0)
            If DadosFiltro5.ProcessoLiberadoID > 0 Then m_processos.ExecutaProcesso(DadosFiltro5.ProcessoLiberadoID, PessoaID, Me, 0)
        End If
    End Sub

#End Region

#End Region

#Region "Placa Henry"

    ''' <summary>
    ''' A board sensor event is handed to a new thread, so the handler returns at once and the
    ''' process runs independently of the board's callback.
    ''' </summary>
    Private Sub mHPlaca_MudouEstadoSensor(ByVal Placa As HenryPControladora, ByVal NumSensor As Integer, ByVal NovoEstado As Boolean)

        Dim objThread As Threading.Thread

        Dim Parametros As New sTHREAD_PLACA_HENRY
        Parametros.Placa = Placa
        Parametros.NumeroSensor = NumSensor
        Parametros.Estado = NovoEstado

        objThread = New Threading.Thread(AddressOf EstadoSensor)
        objThread.Start(Parametros)

    End Sub

    ''' <summary>
    ''' Maps sensor 1, 2 or 3 and its new state to the process configured on the board. Any other
    ''' sensor number leaves Processo at 0.
    ''' </summary>
    Private Sub EstadoSensor(ByVal Parametro As Object)

        Dim Parametros As sTHREAD_PLACA_HENRY
        Dim Processo As Int32

        Try
            Parametros = CType(Parametro, sTHREAD_PLACA_HENRY)

            Select Case Parametros.NumeroSensor
                Case 1
                    If Parametros.Estado Then
                        Processo = Parametros.Placa.ConfigPlaca.Sensor1ProcessoAtivar
                    Else
                        Processo = Parametros.Placa.ConfigPlaca.Sensor1ProcessoDesativar
                    End If
                Case 2
                    If Parametros.Estado Then
                        Processo = Parametros.Placa.ConfigPlaca.Sensor2ProcessoAtivar
                    Else
                        Processo = Parametros.Placa.ConfigPlaca.Sensor2ProcessoDesativar
                    End If
                Case 3
                    If Parametros.Estado Then
                        Processo = Parametros.Placa.ConfigPlaca.Sensor3ProcessoAtivar
                    Else
                        Processo = Parametros.Placa.ConfigPlaca.Sensor3ProcessoDesativar
                    End If
            End Select

            ' The Integer is converted to Boolean, so any non-zero process id runs, and 0 means no
            ' process is configured.
            If Processo Then
                m_processos = New Processos(minhaSESSAO)
                m_processos.ExecutaProcesso(Processo, Me)
            End If

        Catch ex As Exception
            ' This runs on its own thread, so errors are written to the log rather than raised to
            ' a caller.
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Returns "" for DBNull, and otherwise keeps the last 16 characters. For example,
    ''' "12345678901234567890" becomes "5678901234567890".
    ''' </summary>
    Private Function FormataNFolhaDisplay(ByVal xFolha) As String

        Dim FolhaT As String

        If xFolha Is DBNull.Value Then
            FolhaT = ""
        Else
            If xFolha.ToString.Length > 16 Then xFolha = xFolha.ToString.Substring(xFolha.ToString.Length - 16)
            FolhaT = xFolha.ToString
        End If

        Return FolhaT
    End Function

    ''' <summary>
    ''' Returns a list with at most one level: the person's nivel_id, and only when that level has
    ''' an item for the equipment. The list is empty when the person row is missing, the level is
    ''' null, or no item links the level to the equipment.
    ''' </summary>
    Private Function RetornaListaNiveisPessoaEquipamento(ByVal PessoaID As Integer, ByVal EquipamentoID As Integer) As List(Of Integer)

        Dim niveis As New List(Of Integer)
        Dim mConsultas As New Consultas(minhaSESSAO)

        Using dt As DataTable = mConsultas.RetornaTabela("select nivel_id from pessoas where id = " & PessoaID.ToString, 0, False)
            If dt.Rows.Count > 0 AndAlso dt.Rows(0)("nivel_id") IsNot DBNull.Value Then

                If mConsultas.TemRegistros("select id from niveis_itens where nivel_id = " & dt.Rows(0)("nivel_id").ToString() & " and equipamento_id = " & EquipamentoID.ToString(), 0) Then
                    niveis.Add(dt.Rows(0)("nivel_id"))
                End If

            End If
        End Using

        Return niveis

    End Function

    ''' <summary>
    ''' Builds an entry ticket and its printer lines for an equipment. A full environment and any
    ''' exception both return a display message with no print lines and DadosTicket set to Nothing,
    ''' so callers can tell that no ticket was issued.
    ''' </summary>
    Private Function CriaNovoTicketOnline(ByVal EquipamentoID As Integer, ByVal tipoTicket As TicketsLayouts.TipoTicket) As sDADOS_TICKET_ONLINE

        Dim retorno As New sDADOS_TICKET_ONLINE

        Dim mTickets As New Tickets(minhaSESSAO, False)
        Dim TTicket As Tickets.stuTICKET
        Dim mEquipamentos As New Equipamentos(minhaSESSAO)
        Dim log_rg As New EventosRegistros(minhaSESSAO, False)
        Dim ambienteid As Integer


        Try
            Dim TipoVeiculoID As Integer = New Equipamentos(minhaSESSAO).RetornarTipoVeiculoID(EquipamentoID)
            ambienteid = mEquipamentos.RetornaAmbienteId(EquipamentoID)

            If ambienteid > 0 Then
                ' ProcessarAmbiente returning False is handled as a full environment. The ticket
                ' is not created and the message is logged to both the event register and the
                ' communication log.
                If ProcessarAmbiente(ambienteid, 0, False, True) = False Then
                    ' The row filter stays set on the shared dtMSG_ONLINE view. If no
                    ' MSG_Amb_Lotado row exists, indexing row 0 throws and the catch below returns
                    ' the generic failure message instead.
                    dtMSG_ONLINE.DefaultView.RowFilter = "nome = 'MSG_Amb_Lotado'"
                    Dim msg_temporaria As String = dtMSG_ONLINE.DefaultView(0)("valor").ToString
                    log_rg.IncluirRegistro(retorno.DadosTicket.NIdentificador, msg_temporaria, Now, EquipamentoID)
                    log_comu.SalvarLinha(TipoPacoteRegistro.Informacao, "AMBIENTE LOTADO " & ambienteid.ToString)
                    retorno.MensagemDisplay = msg_temporaria
                    retorno.LinhasImpressora = New List(Of String)
                    retorno.DadosTicket = Nothing
                    Return retorno
                End If
            End If

            ' The ticket is created before the layout is looked up, so a failure in building the
            ' layout leaves a created ticket while the caller still receives DadosTicket as
            ' Nothing.
            TTicket = mTickets.CriarTicketEntrada(EquipamentoID, "", TipoVeiculoID, False)

            retorno.DadosTicket = TTicket

            retorno.MensagemDisplay = "    Emitindo         Ticket     "

            Dim layout As New TicketsLayouts(minhaSESSAO)
            Dim layoutTicket = layout.BuscarLayoutTicket(tipoTicket)

            ' The printer lines are built from the new ticket's data, using the items and type of
            ' the layout chosen by tipoTicket.
            Dim linhasImpressao As List(Of String) = layout.MontarTextoItens(retorno.DadosTicket, layoutTicket.Itens, layoutTicket.Tipo)

            retorno.LinhasImpressora = linhasImpressao
        Catch ex As Exception
            Comum.modPUBLICO.GravaErro(minhaSESSAO, ex)

            retorno.MensagemDisplay = "Nao foi possivel  gerar ticket  "
            retorno.LinhasImpressora = New List(Of String)
            retorno.DadosTicket = Nothing
        End Try

        Return retorno

    End Function

End Class
