' Decides, for an equipment id, whether that equipment talks through the server for a given brand,
' and imports punch records from a text file written by an external program configured for each
' equipment model. RecebeDadosCadModelos reads the model row, builds and runs that program's
' command line and waits for it, then parses the file's fixed-width fields into date, time, badge,
' equipment, direction and function. Each accepted line goes both to an ArquivoDeBatidas instance
' and to a list handed to ProcessaRegistrosOffline. The file is then deleted and the batch file
' saved.
Imports Galnelia.Comum
Imports Galnelia.Comum.modPUBLICO

Partial Public Class ComunicacaoOffline
    Implements IDisposable

    ''' <summary>
    ''' Declared WithEvents so methods of this class can handle these device objects' events with
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents objINBIO As Galnelia.Comum.ZkInBio
    Private WithEvents objNEOKOROS As Galnelia.Comum.NeokorosSdk
    Private WithEvents objBIONETLITE As Galnelia.Comum.BioLiteNet
    Private WithEvents objZIGLOCK As Galnelia.Comum.ZigLock
    Private WithEvents objAxis1001 As Galnelia.Comum.AxisA1001
    Private WithEvents objCHECK_IN As Galnelia.Comum.CheckIn
    Private WithEvents objBIOMTECH As Galnelia.Comum.Biomtech
    Private WithEvents objGERENCIADOR_INNERS As Galnelia.Comum.GerenciadorInners
    Private WithEvents objGERENCIADOR_CONTROL_ID As Galnelia.Comum.GerenciadorControliD
    Private WithEvents objGERENCIADOR_ZKPUSH As Galnelia.Comum.GerenciadorZKPush

    ''' <summary>
    ''' Each Eh... helper follows the same pattern: load the equipment by id into stuE with
    ''' LocalizarEquipamento, then require ComunicarServidor plus a model-specific test. This one
    ''' also compares the brand from RetornaMarca, uppercased, with HENRY.
    ''' </summary>
    Private Function EhHenry7xOu8xComunicarServidor(ByVal idEquipamento As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim MinhaLista As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(idEquipamento, stuE)
        ' Passes only for VersaoEpron 7 or 0, so a Henry unit with ComunicarServidor set and
        ' VersaoEpron 8 returns False.
        If stuE.ComunicarServidor AndAlso MinhaLista.RetornaMarca(stuE.Tipo, False, False).ToUpper.Equals("HENRY") AndAlso ((stuE.VersaoEpron = 7) Or (stuE.VersaoEpron = 0)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function EhBioliteNetComuncarServidor(ByVal idEquipamento As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim MinhaLista As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(idEquipamento, stuE)
        ' Brand must equal SUPREMA after ToUpper, so any letter case stored for the brand matches.
        If stuE.ComunicarServidor AndAlso MinhaLista.RetornaMarca(stuE.Tipo, False, False).ToUpper.Equals("SUPREMA") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function EhZiglockComuncarServidor(ByVal idEquipamento As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim MinhaLista As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(idEquipamento, stuE)
        If stuE.ComunicarServidor AndAlso MinhaLista.RetornaMarca(stuE.Tipo, False, False).ToUpper.Equals("RW") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function EhDimepMadisBioIpComunicarServidor(ByVal idEquipamento As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim MinhaLista As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(idEquipamento, stuE)
        ' Tests the model type ids 27 and 35 directly instead of a brand name.
        If stuE.ComunicarServidor AndAlso ((stuE.Tipo = 27) Or (stuE.Tipo = 35)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function EhZKComunicarServidor(ByVal idEquipamento As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim MinhaLista As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(idEquipamento, stuE)
        If stuE.ComunicarServidor AndAlso MinhaLista.RetornaMarca(stuE.Tipo, False, False).ToUpper.Equals("ZK") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function EhControliDComunicarPeloServidor(ByVal equipamentoId As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim listaEquipamentos As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(equipamentoId, stuE)
        ' The brand text must be exactly CONTROL ID with the space, compared after ToUpper.
        If stuE.ComunicarServidor AndAlso listaEquipamentos.RetornaMarca(stuE.Tipo, False, False).ToUpper.Equals("CONTROL ID") Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function EhTopDataComunicarServidor(ByVal idEquipamento As Integer) As Boolean
        Dim objEP As Galnelia.Comum.Equipamentos = New Galnelia.Comum.Equipamentos(minhaSESSAO)
        Dim stuE As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO = New Galnelia.Comum.Equipamentos.stuEQUIPAMENTO
        Dim MinhaLista As Galnelia.Comum.ListaEquipamentosDisponiveis = New Galnelia.Comum.ListaEquipamentosDisponiveis(minhaSESSAO, False)

        objEP.LocalizarEquipamento(idEquipamento, stuE)
        If stuE.ComunicarServidor AndAlso MinhaLista.RetornaMarca(stuE.Tipo, False, False).ToUpper.Equals("TOPDATA") Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Busca registros em modelos que trabalham com arquivos.
    Private Function RecebeDadosCadModelos(ByRef stEQUIP As Galnelia.Comum.Equipamentos.stuEQUIPAMENTO, Optional ByRef dtREJEITADOS As DataTableRejeitados = Nothing, Optional ByVal ViaAgendamento As Boolean = False) As stuRESPOSTA_OFFLINE

        ' Collects only the lines that pass the date and time checks, and its count becomes
        ' RegistrosProcessados.
        Dim objDADOS As List(Of Galnelia.Comum.stuDADOSOFFLINE)
        objDADOS = New List(Of Galnelia.Comum.stuDADOSOFFLINE)

        Dim dtMODELOS As DataTable

        Dim objCON As Galnelia.Comum.Consultas
        objCON = New Galnelia.Comum.Consultas(minhaSESSAO)

        Dim stuOFF As Galnelia.Comum.stuDADOSOFFLINE
        stuOFF = New Galnelia.Comum.stuDADOSOFFLINE

        ' Receives each accepted record via InsereRegistro and is written out by SalvarArquivo at
        ' the very end of the method.
        Dim objARQUIVO_BATIDAS As New Galnelia.Comum.ArquivoDeBatidas(minhaSESSAO)

        Dim rsRegistro As DataRow

        Dim Programa As String = ""
        Dim caminho As String = ""

        Dim dadosEXE As String = ""
        Dim s As Integer
        Dim dadosCaminho As String

        Dim Cracha As String
        Dim Data As String
        Dim Hora As String
        Dim SentidoLeitura As String
        ' Holds the rec_sentido_palavra_sai word; a line whose direction field equals it is
        ' recorded as an exit.
        Dim SentidoEntrada As String = ""
        Dim FormatoDATA As String = ""

        Dim sr As IO.StreamReader
        Dim linha As String

        ' Obtém dados do modelo.
        dtMODELOS = objCON.RetornaTabela("select * from equipamentos_modelos where id = " & stEQUIP.Tipo.ToString, 0, False)
        ' The model row must exist and define both the program and the output file name; otherwise
        ' the result carries a configuration message with ErroComunicacao False, no program runs,
        ' and only the final save and dispose happen.
        If dtMODELOS.Rows.Count = 0 OrElse IsDBNull(dtMODELOS.Rows(0)("prg_rec_dados")) OrElse IsDBNull(dtMODELOS.Rows(0)("rec_nome_arquivo")) Then
            ' Modelo não possui dados necessários configurados.
            RecebeDadosCadModelos.ErroComunicacao = False
            RecebeDadosCadModelos.MensagemErro = minhaSESSAO.TraduzPalavra("Falha na configuração do modelo")
        Else
            rsRegistro = dtMODELOS.Rows(0)

            'logo iremos montar o nome do nosso executável
            If CBool(rsRegistro.Item("buscar_diretorio_sistema")) Then
                Programa = minhaSESSAO.CaminhoApp
                caminho = minhaSESSAO.CaminhoApp
            End If

            Programa &= rsRegistro.Item("prg_rec_dados").ToString
            caminho &= rsRegistro.Item("rec_nome_arquivo").ToString

            If Not IsDBNull(rsRegistro.Item("rec_sentido_palavra_sai")) Then
                SentidoEntrada = rsRegistro.Item("rec_sentido_palavra_sai").ToString
            End If

            ' Monta formato (ordem) da data.
            If Not IsDBNull(rsRegistro.Item("formato_data")) Then
                FormatoDATA = rsRegistro.Item("formato_data").ToString.ToLower
                ' Lowercasing and mapping y to a lets a stored format such as ddMMyyyy become
                ' ddmmaaaa, matching the d, m and a letters searched when each line's date is
                ' rebuilt.
                FormatoDATA = FormatoDATA.Replace("y", "a")
            End If

            '*******************************************************
            'descobre se tem o /N
            '*******************************************************
            If Programa.Contains(" /N") Then Programa = Programa.Replace(" /N", " " & stEQUIP.Codigo)

            '*******************************************************
            'tira os parametros para depois acrescentar ao final da linha de comando
            '*******************************************************
            s = Programa.IndexOf(".exe", StringComparison.CurrentCultureIgnoreCase)
            ' Splits the command after .exe: for Programa "C:\App\coleta.exe 5 /x", where the "
            ' /N" marker has already become the equipment code 5, s ends just past .exe, dadosEXE
            ' becomes " 5 /x" and Programa "C:\App\coleta.exe", so only the executable path is
            ' quoted later.
            If s <> -1 Then
                s += 4
                dadosEXE = Programa.Substring(s)
                Programa = Programa.Substring(0, s).Trim
            End If

            ' Scheduled runs append /coleta after any configured parameters; Shell then runs the
            ' quoted command with Wait True, so the file check below happens only after the
            ' program exits.
            If ViaAgendamento Then dadosEXE &= " /coleta"

            'adiciona aspas para evitar erro de caminho com pastas com espaço
            dadosCaminho = """" & Programa & """" & dadosEXE

            '*******************************************************
            'executa o programa e aguarda o fim
            '*******************************************************
            Shell(dadosCaminho, AppWinStyle.NormalFocus, True)


            '*******************************************************
            'verifica a existencia do arquivo TXT que deve ficar do lado do exe
            '*******************************************************
            If Not IO.File.Exists(caminho) Then
                ' Arquivo não gerado ou não existe
                RecebeDadosCadModelos.ErroComunicacao = True
                ' A missing output file sets ErroComunicacao True and puts the expected path in
                ' the message.
                RecebeDadosCadModelos.MensagemErro = minhaSESSAO.TraduzPalavra("Arquivo não encontrado") & ": " & caminho
            Else
                sr = New IO.StreamReader(caminho)
                ' The Finally closes the reader even if a conversion in the loop throws, though
                ' such an exception still leaves the method.
                Try

                Do While Not sr.EndOfStream

                    linha = sr.ReadLine

                    Data = ""
                    Hora = ""
                    Cracha = ""
                    Dim EquipCodigo As String = ""
                    ' Defaults to 255 when the model has no function field or the line is too
                    ' short for it.
                    Dim funcao As String = "255"
                    SentidoLeitura = ""

                    ' Leitor.
                    Try
                        ' Column starts in the model table count from 1, hence the -1:
                        ' rec_cracha_ini 5 with rec_cracha_tam 10 takes characters 5 to 14. A
                        ' short line or missing setting leaves the field empty instead of stopping
                        ' the loop, and the other field reads below follow the same rule.
                        Cracha = linha.Substring(CInt(rsRegistro.Item("rec_cracha_ini")) - 1, CInt(rsRegistro.Item("rec_cracha_tam"))).Trim
                    Catch ex As Exception
                    End Try

                    ' Data
                    Try
                        Data = linha.Substring(CInt(rsRegistro.Item("rec_data_ini")) - 1, CInt(rsRegistro.Item("rec_data_tam"))).Trim
                    Catch ex As Exception
                    End Try

                    ' Hora
                    Try
                        Hora = linha.Substring(CInt(rsRegistro.Item("rec_hora_ini")) - 1, CInt(rsRegistro.Item("rec_hora_tam"))).Trim
                    Catch ex As Exception
                    End Try

                    ' Equipamento
                    Try
                        ' When this field names a code found in the equipamentos table, that
                        ' equipment replaces the one being collected on the record.
                        EquipCodigo = linha.Substring(CInt(rsRegistro.Item("rec_equip_ini")) - 1, CInt(rsRegistro.Item("rec_equip_tam"))).Trim
                        EquipCodigo = TiraZerosEsquerda(EquipCodigo)
                    Catch ex As Exception
                    End Try

                    ' Sentido.
                    Try
                        SentidoLeitura = linha.Substring(CInt(rsRegistro.Item("rec_sentido_ini")) - 1, CInt(rsRegistro.Item("rec_sentido_tam"))).Trim
                    Catch ex As Exception
                    End Try

                    ' Funcao.
                    Try
                        funcao = linha.Substring(CInt(rsRegistro.Item("rec_funcao_ini")) - 1, CInt(rsRegistro.Item("rec_funcao_tam"))).Trim
                    Catch ex As Exception
                    End Try

                    ' Formata data batida.
                    If FormatoDATA.Length <> 0 Then
                        Try
                            Dim d1, d2, m1, m2, a1, a2 As Integer
                            d1 = FormatoDATA.IndexOf("d"c)
                            d2 = FormatoDATA.LastIndexOf("d"c)
                            m1 = FormatoDATA.IndexOf("m"c)
                            m2 = FormatoDATA.LastIndexOf("m"c)
                            a1 = FormatoDATA.IndexOf("a"c)
                            a2 = FormatoDATA.LastIndexOf("a"c)

                            ' Letter positions in the format double as positions in the raw date:
                            ' for ddmmaaaa, day is Data(0,2), month Data(2,2) and year Data(4,4),
                            ' always rejoined as day/month/year. If the raw date is too short,
                            ' Data stays unchanged and IsDate decides below.
                            Data = Data.Substring(d1, d2 - d1 + 1) & "/" & Data.Substring(m1, m2 - m1 + 1) & "/" & Data.Substring(a1, a2 - a1 + 1)
                        Catch ex As Exception
                        End Try
                    End If

                    ' 0830 becomes 08:30:00, and 08:30 (length 5) also gives 08:30:00 because the
                    ' last two characters are the minutes. 083015 becomes 08:30:15. Other lengths
                    ' pass through unchanged.
                    If Hora.Length >= 4 And Hora.Length <= 5 Then
                        Hora = Hora.Substring(0, 2) & ":" & Hora.Substring(Hora.Length - 2, 2) & ":00"
                    ElseIf Hora.Length = 6 Then
                        Hora = Hora.Substring(0, 2) & ":" & Hora.Substring(2, 2) & ":" & Hora.Substring(4, 2)
                    End If

                    ' Lines whose date or time does not parse are skipped without being counted or
                    ' reported.
                    Dim INVALIDO As Boolean = False
                    If Not IsDate(Data) Then INVALIDO = True
                    If Not IsDate(Hora) Then INVALIDO = True

                    If INVALIDO = False Then

                        ' CDate reads the day/month/year text using the current culture.
                        stuOFF.Data = CDate(Data)
                        ' If funcao is not numeric, TryParse leaves Funcao at 0.
                        Integer.TryParse(funcao, stuOFF.Funcao)
                        stuOFF.Hora = Hora
                        stuOFF.EquipamentoCodigo = stEQUIP.Codigo
                        stuOFF.EquipamentoID = stEQUIP.ID

                        'pode ser que a classe de importação como a do sapient tem equipamento na posição do crachá garantindo maior qualidade de informação
                        Dim dtTEMP As DataTable = objCON.RetornaTabela("select id from equipamentos where codigo = '" & EquipCodigo.Replace("'", "''") & "'", 0, False)
                        ' The colon and line continuation keep both assignments inside the
                        ' single-line If, and Rows.Count is true for any nonzero count, so ID and
                        ' code change together only on a match.
                        If dtTEMP.Rows.Count Then stuOFF.EquipamentoID = CInt(dtTEMP.Rows(0).Item(0)) : _
                                                  stuOFF.EquipamentoCodigo = EquipCodigo
                        dtTEMP.Dispose()

                        ' FUNCIONÁRIOS *****************
                        stuOFF.Matricula = Cracha

                        'define o tipo de registro
                        stuOFF.TipoRegistro = TiposRegistroAcesso.Entrada
                        ' Exit needs both words non-empty and equal ignoring case: with
                        ' rec_sentido_palavra_sai S and a line holding s, the record becomes
                        ' Saida; otherwise it stays Entrada.
                        If SentidoLeitura.Length <> 0 And SentidoEntrada.Length <> 0 AndAlso SentidoLeitura.Equals(SentidoEntrada, StringComparison.CurrentCultureIgnoreCase) Then
                            stuOFF.TipoRegistro = TiposRegistroAcesso.Saida
                        End If

                        stuOFF.Negado = False
                        stuOFF.Confirmado = True

                        ' Integer.Parse needs a numeric equipment code and CByte a function from 0
                        ' to 255; either failure ends the import with an exception, so the file is
                        ' neither processed nor deleted.
                        objARQUIVO_BATIDAS.InsereRegistro(stuOFF.Matricula, stuOFF.Data, stuOFF.Hora, stuOFF.TipoRegistro = TiposRegistroAcesso.Saida, Integer.Parse(stuOFF.EquipamentoCodigo), CByte(stuOFF.Funcao), False, False, True, 0, 0)
                        ' The same record goes to the batch file and to the list for
                        ' ProcessaRegistrosOffline.
                        objDADOS.Add(stuOFF)
                    End If

                Loop

                Finally
                sr.Close()
                sr.Dispose()
                End Try

                '*******************************************************
                'montamos o objeto de retorno com os valores recebidos do arquivo
                '*******************************************************
                RecebeDadosCadModelos.ErroComunicacao = False
                RecebeDadosCadModelos.MensagemErro = ""
                ' Counts accepted lines only, not every line read from the file.
                RecebeDadosCadModelos.RegistrosProcessados = objDADOS.Count

                ' Receives dtREJEITADOS as passed by the caller, which may be Nothing when the
                ' optional argument is omitted.
                ProcessaRegistrosOffline(objDADOS, dtREJEITADOS)

                objDADOS = Nothing

                Try
                    ' Deleting the file keeps a later run from reading these lines again; failures
                    ' to delete are ignored.
                    System.IO.File.Delete(caminho)
                Catch ex As Exception
                End Try
            End If
        End If

        ' Runs on every path that reaches here, including a configuration failure and a missing
        ' file.
        objARQUIVO_BATIDAS.SalvarArquivo()
        dtMODELOS.Dispose()

    End Function

End Class
