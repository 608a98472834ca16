' Converts a ControliD device configuration between the DadosConfiguracao object and a
' backslash-separated string stored with the equipment. It also prepares the USB synchronization
' file saved in equipamentos.config_ext and maps people, cards and provisional numbers between the
' pessoas table and device ids. CarregarConfiguracoes must run first, because it sets
' m_dadosEquipamento and m_configuracao, which the string parser, URL builder, reader check and
' USB save all read. The USB file is a run of sections: table name line, header line,
' comma-separated rows and a closing blank line. Saving filters those sections and leaves
' "<table>" placeholders that GerarSecaoArquivoSincronizacaoUsb later replaces with freshly
' generated rows.
Imports System.Dynamic
Imports System.Net.WebRequestMethods
Imports System.Web
Imports Newtonsoft.Json
Imports QRCoder
Imports Galnelia.DBA

Partial Public Class ControliD
    Implements IEquipamentoOffline, IEquipamentoComunicacaoUsb

#Region "Interface IEquipamentoComunicacaoUsb"

    ''' <summary>
    ''' Rewrites the exported file section by section and stores the result for this equipment. Some
    ''' sections are copied as they are, some are filtered row by row, some are replaced by a
    ''' placeholder, and some are dropped, all without loading the whole file into memory.
    ''' </summary>
    Public Sub SalvarArquivoSincronizacaoUsb(dadosEquipamento As Equipamentos.stuEQUIPAMENTO, caminhoArquivo As String) Implements IEquipamentoComunicacaoUsb.SalvarArquivoSincronizacaoUsb

        ' Must come first: it sets m_dadosEquipamento, whose ID selects the row updated at the
        ' end.
        CarregarConfiguracoes(dadosEquipamento)

        ' As tabelas que não serão removidas do arquivo enviado pelo software
        ' para o iDAccess, quando o arquivo for gerado pelo próprio iDAccess
        Dim tabelasMantidasComTemplate = {"time_zones", "time_spans", "users", "cards",
            "templates", "access_rules", "access_rule_time_zones", "portal_access_rules",
            "user_access_rules", "user_groups"}

        ' Sections in this list are dropped entirely, including their closing blank line, so no
        ' trace of them reaches the stored text.
        Dim tabelasRemovidas = {"_visitors", "c_users", "c_visits", "user_types",
            "access_rule_validations", "area_access_rules", "group_access_rules"}

        Dim arquivoNovo As New Text.StringBuilder()
        ' Holds the id of the last row in the actions section, which is not necessarily the
        ' largest id. Stays 0 if that section is absent, in which case every device_actions row is
        ' dropped.
        Dim ultimoId = 0

        ' Se o arquivo possuir os dados no formato do banco de dados do iDAccess,
        ' Removemos as tabelas que não são possíveis ser importadas pelo iDCloud devido à API.

        Using sr = New IO.StreamReader(caminhoArquivo)
            ' Each pass starts on a section name or a blank separator. The inner loops consume a
            ' whole section and leave linha on its closing blank line, or on Nothing at end of
            ' file, which then falls through to be appended as the separator.
            While Not sr.EndOfStream
                Dim linha = sr.ReadLine()

                ' Obtendo o último id dos eventos
                If linha = "actions" Then
                    arquivoNovo.AppendLine(linha)

                    ' Pula o cabeçalho para obter o último id
                    arquivoNovo.AppendLine(sr.ReadLine())

                    linha = sr.ReadLine()
                    While Not String.IsNullOrEmpty(linha)
                        arquivoNovo.AppendLine(linha)
                        ' The first comma field is the id. With rows "7,..." and then "12,...",
                        ' ultimoId ends at 12.
                        ultimoId = CInt(linha.Split(",")(0))

                        linha = sr.ReadLine()
                    End While
                End If

                ' Removendo a relação entre os dispositivos e os eventos caso o id
                ' do evento da relação não esteja no arquivo de importação
                If linha = "device_actions" Then
                    arquivoNovo.AppendLine(linha)
                    arquivoNovo.AppendLine(sr.ReadLine())

                    linha = sr.ReadLine()
                    While Not String.IsNullOrEmpty(linha)
                        ' Caso a relação possua o mesmo id_action do iDAccess, seja pela alteração pelo software
                        ' ou por ter sido exportado antes no iDAccess, adicionamos no arquivo. Caso seja de um Evento
                        ' novo, o mesmo é desconsiderado
                        Dim idActionRelacao = CInt(linha.Split(",")(1))

                        ' The second comma field is id_action. With ultimoId = 12, a row "3,12" is
                        ' kept and a row "3,15" is skipped.
                        If idActionRelacao <= ultimoId Then arquivoNovo.AppendLine(linha)

                        linha = sr.ReadLine()
                    End While
                End If

                ' Removendo dados que o iDCloud ainda não suporta a importação do arquivo
                ' Durante o teste, informações de horário, acessos e usuários da área comum
                ' foram removidos.

                ' A fim de evitar conflitos de sincronizações entre o Rep e Software, que exportam os dados
                ' com um id diferente para o mesmo registro, removemos esses dados que possuem problemas com o vínculo.
                ' Para esses dados que começam com os nomes listados em "tabelasMantidasComTemplate",
                ' fazemos com que os dados da seção não sejam adicionados.

                If tabelasMantidasComTemplate.Contains(linha) Then
                    ' Only the "<name>" marker is written. The section's header and rows are
                    ' skipped, and the blank line reached afterwards is appended below, so a
                    ' separator still follows the marker.
                    arquivoNovo.AppendLine(
                        $"<{linha}>"
                    )
                    While Not String.IsNullOrEmpty(linha)
                        linha = sr.ReadLine()
                    End While
                End If

                If tabelasRemovidas.Contains(linha) Then
                    While Not String.IsNullOrEmpty(linha)
                        linha = sr.ReadLine()
                    End While
                    ' Skips the final append so the blank line ending the removed section is not
                    ' written.
                    Continue While
                End If

                ' Copies everything not handled above: names and rows of other sections, and the
                ' blank separators left by the inner loops.
                arquivoNovo.AppendLine(linha)
            End While
        End Using

        ' Removendo o último \r\n da string
        arquivoNovo.Remove(arquivoNovo.Length - 2, 2)

        ' The trailing line break was already trimmed, so config_ext ends on the last data line.
        Dim database = Cria_Database(m_sessao)
        database.Inicia_Update("equipamentos")
        database.Insere_Campo("config_ext", arquivoNovo.ToString(), TiposCampos.StringType)
        database.Insere_Where("id", m_dadosEquipamento.ID, TiposCampos.Int32Type, "=")
        database.Atualiza()

    End Sub

    ''' <summary>
    ''' Returns the text stored by SalvarArquivoSincronizacaoUsb for the given equipment, or Nothing
    ''' when there is no row or config_ext is null.
    ''' </summary>
    Public Function RetornarArquivoSincronizacaoUsb(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) As String Implements IEquipamentoComunicacaoUsb.RetornarArquivoSincronizacaoUsb

        Dim database = Cria_Database(m_sessao)
        database.PreparaSelectComando("select config_ext from equipamentos where id = @id", 0)
        database.Insere_Parametro("@id", dadosEquipamento.ID, TiposCampos.Int32Type)
        Using dataTable = database.RetornaSelectComando()
            If dataTable.Rows.Count > 0 AndAlso Not IsDBNull(dataTable.Rows(0)("config_ext")) Then
                Return dataTable.Rows(0)("config_ext").ToString()
            Else
                Return Nothing
            End If
        End Using

    End Function

#End Region

#Region "Métodos Geradores do Arquivo de Configurações"

    ''' <summary>
    ''' Builds one section (name, comma-joined header, one comma-joined line per row) and
    ''' substitutes it for the "&lt;nomeTabela&gt;" marker. For example, "cards", {"id","value"} and
    ''' {{"1","123"}} yield "cards\r\nid,value\r\n1,123" in place of "&lt;cards&gt;". The final line
    ''' break is trimmed because the blank line already following the marker in the template closes
    ''' the section. If the marker is absent, the template is returned unchanged.
    ''' </summary>
    Private Function GerarSecaoArquivoSincronizacaoUsb(template As String,
                                                       nomeTabela As String,
                                                       nomesColunas As IEnumerable(Of String),
                                                       valores As IEnumerable(Of IEnumerable(Of String))) As String

        Dim newLine As String = ""
        Dim secao = New System.Text.StringBuilder()
        secao.AppendLine(nomeTabela)
        secao.AppendLine(String.Join(",", nomesColunas))

        For Each linha In valores
            newLine = String.Join(",", linha)
            secao.AppendLine(newLine)
        Next

        ' Removendo os dois últimos caracteres de nova linha
        secao.Remove(secao.Length - 2, 2)

        Return template.Replace(
            $"<{nomeTabela}>",
            secao.ToString()
        )

    End Function

#End Region

#Region "Métodos da Interface"

    ''' <summary>
    ''' Loads the equipment data and parsed configuration into fields and derives the model, server
    ''' address and reader directions used by the other methods. m_dadosEquipamento is assigned
    ''' before ConverterConfiguracao runs because the parser reads its Catraca, ID and IP.
    ''' </summary>
    Public Sub CarregarConfiguracoes(dadosEquipamento As Equipamentos.stuEQUIPAMENTO) Implements IEquipamentoBase.CarregarConfiguracoes

        m_dadosEquipamento = dadosEquipamento
        m_configuracao = ConverterConfiguracao(dadosEquipamento.Config)

        ' Precedence: a turnstile is always iDBlock, then the device type decides, and only
        ' otherwise does the model stored in the configuration apply.
        If (m_dadosEquipamento.Catraca) Then
            Modelo = ModeloControliD.iDBlock
        ElseIf m_dadosEquipamento.Tipo = TiposDispositivos.iDAccessNano Then
            Modelo = ModeloControliD.iDFlex
        ElseIf m_dadosEquipamento.Tipo = TiposDispositivos.iDAccessX Then
            Modelo = ModeloControliD.iDBox
        ElseIf m_dadosEquipamento.Tipo = TiposDispositivos.iDUHF Then
            Modelo = ModeloControliD.iDUHF
        Else
            Modelo = m_configuracao.EquipamentoModelo
        End If

        ' Matches "TRUE" in any letter case. Any other value turns the Wiegand mask off, which
        ' makes BuscarPessoas use the person id as the matricula.
        m_usarMascaraWiegand = (m_sessao.LerConfig("MascaraWiegand").ToUpper().Equals("TRUE"))

        m_ipServidor = m_sessao.LerConfig("IPServidorOnline")
        If m_ipServidor = "" OrElse m_ipServidor.ToLower().StartsWith("localhost") OrElse m_ipServidor.StartsWith("127.0.0.1") Then
            m_ipServidor = RetornaIPLocal()
        ElseIf m_ipServidor.Contains(":") Then
            m_ipServidor = m_ipServidor.Substring(0, m_ipServidor.IndexOf(":"))
        End If

        ' The port stays a string and falls back to "9991" when the setting is blank.
        m_portaServidor = m_sessao.LerConfig(CONFIG_PortaServidorOnlineControliD)
        If String.IsNullOrWhiteSpace(m_portaServidor) Then
            m_portaServidor = "9991"
        End If

        UsarNumeroProvisorio = m_configuracao.UsarNumeroProvisorio
        LocalIdentificacao = m_configuracao.LocalIdentification
        SentidoLeitoraCartao = m_configuracao.TipoRespostaAcessoCartao
        SentidoLeitoraTeclado = m_configuracao.TipoRespostaAcessoTeclado
        SentidoLeitoraBiometria = m_configuracao.TipoRespostaAcessoBiometria

    End Sub

    ''' <summary>
    ''' Serializes the configuration as fixed-position lines joined by backslashes, so the position
    ''' of each value is its meaning. The empty AppendLine calls keep unused positions in place, and
    ''' the string parser reads the same indexes. Leitoras must hold at least four entries.
    ''' </summary>
    Public Function ConverterConfiguracao(config As DadosConfiguracao) As String Implements IEquipamentoBase.ConverterConfiguracao

        Dim sb = New System.Text.StringBuilder()

        ' Position 0 is always empty, so real values start at index 1 after splitting.
        sb.AppendLine()
        sb.AppendLine(config.PortaWeb.ToString())
        sb.AppendLine(config.MascaraRede)
        sb.AppendLine(config.Gateway)
        sb.AppendLine(config.Usuario)
        sb.AppendLine(config.Senha)
        sb.AppendLine(config.UltimoRegistroOffline.ToString())
        sb.AppendLine(config.UsarNumeroProvisorio.ToString())

        ' Blocos não utilizado, mas que devem permanecer no arquivo
        sb.AppendLine()
        sb.AppendLine()

        ' Positions 10 and 11 hold the turnstile arm settings. Unrecognised values are written as
        ' AmbosLadosControlados and SENTIDO_HORARIO, so both positions are always filled.
        Select Case config.ControleGiroBraco
            Case DadosAcesso.ControleGiroBracoCatraca.EntradaLiberada
                sb.AppendLine(ENTRADA_LIBERADA)
            Case DadosAcesso.ControleGiroBracoCatraca.SaidaLiberada
                sb.AppendLine(SAIDA_LIBERADA)
            Case DadosAcesso.ControleGiroBracoCatraca.AmbosLadosControlados
                sb.AppendLine(AMBOS_LADOS_CONTROLADOS)
            Case DadosAcesso.ControleGiroBracoCatraca.AmbosLadosLiberados
                sb.AppendLine(AMBOS_LADOS_LIBERADOS)
            Case Else
                sb.AppendLine(AMBOS_LADOS_CONTROLADOS)
        End Select

        Select Case config.SentidoGiroBraco
            Case DadosAcesso.SentidoGiroBracoCatraca.Horario
                sb.AppendLine(SENTIDO_HORARIO)
            Case DadosAcesso.SentidoGiroBracoCatraca.AntiHorario
                sb.AppendLine(SENTIDO_ANTI_HORARIO)
            Case Else
                sb.AppendLine(SENTIDO_HORARIO)
        End Select

        sb.AppendLine()
        ' Reader directions are written as their numeric enum values at positions 13 (biometrics),
        ' 14 (card) and 15 (keypad).
        sb.AppendLine(Convert.ToInt16(config.TipoRespostaAcessoBiometria).ToString())
        sb.AppendLine(Convert.ToInt16(config.TipoRespostaAcessoCartao).ToString())
        sb.AppendLine(Convert.ToInt16(config.TipoRespostaAcessoTeclado).ToString())
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine()

        ' A senha do controle remoto não é enviada para a ControliD,
        ' pois ela é igual a senha master do equipamento

        ' O RO_RELE não foi utilizado pois os relés são controlados
        ' internamente na ControliD

        sb.AppendLine(config.Leitoras(0).Offline.ReleAtivada.ToString())
        sb.AppendLine(config.Leitoras(0).Offline.ReleTimeout.ToString())

        ' Blocos não utilizado, mas que devem permanecer no arquivo
        sb.AppendLine(config.Leitoras(1).Offline.ReleAtivada.ToString())
        sb.AppendLine(config.Leitoras(1).Offline.ReleTimeout.ToString())
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine()

        sb.AppendLine(Convert.ToInt16(config.LocalIdentification).ToString())
        sb.AppendLine(config.SenhaMaster)
        sb.AppendLine(Convert.ToInt16(CInt(config.ModoMifare)).ToString())
        sb.AppendLine(config.DesativarICMP.ToString())

        ' Positions 31 to 34 hold the full text of each reader. The parser distinguishes this from
        ' the older relay-only layout by looking for a comma.
        sb.AppendLine(config.Leitoras(0).ToString())
        sb.AppendLine(config.Leitoras(1).ToString())

        sb.AppendLine(config.Leitoras(2).ToString())
        sb.AppendLine(config.Leitoras(3).ToString())

        sb.AppendLine(Convert.ToInt16(config.TipoRespostaAcessoLeitoraExterna).ToString())

        sb.AppendLine(Convert.ToInt16(config.EquipamentoModelo).ToString())

        ' Every line break becomes "\". Because the last AppendLine also adds one, the string ends
        ' with "\", and splitting it gives 38 elements, the last one empty.
        Return sb.ToString().Replace(Environment.NewLine, "\")

    End Function

    ''' <summary>
    ''' Parses the backslash string back into DadosConfiguracao, reading the positions written by
    ''' the other overload. A null or blank string returns a fresh object with default values. Later
    ''' fields are optional so that shorter strings written by older layouts still load.
    ''' </summary>
    Public Function ConverterConfiguracao(config As String) As DadosConfiguracao Implements IEquipamentoBase.ConverterConfiguracao

        Dim equipamentoConfig = New DadosConfiguracao

        If String.IsNullOrWhiteSpace(config) Then
            Return equipamentoConfig
        End If

        ' Indexes match the writer: 1 web port, 2 mask, 3 gateway, 4 user, 5 password, 6 last
        ' offline record, 7 provisional number flag. Fields 1 to 28 are read without a length
        ' check, so the string must contain at least those positions.
        Dim dadosConfiguracao = config.Split("\"c)
        equipamentoConfig.PortaWeb = Convert.ToInt32(dadosConfiguracao(1))
        equipamentoConfig.MascaraRede = dadosConfiguracao(2)
        equipamentoConfig.Gateway = dadosConfiguracao(3)
        equipamentoConfig.Usuario = dadosConfiguracao(4)
        equipamentoConfig.Senha = dadosConfiguracao(5)
        equipamentoConfig.UltimoRegistroOffline = Convert.ToInt64(dadosConfiguracao(6))
        equipamentoConfig.UsarNumeroProvisorio = Convert.ToBoolean(dadosConfiguracao(7))

        'Bloco 10 e 11 só enviar se a requisição para o formato de catraca
        If m_dadosEquipamento.Catraca Then
            ' Only read for turnstiles. Text matching none of the constants leaves the default
            ' value of the new object.
            Select Case dadosConfiguracao(10)
                Case ENTRADA_LIBERADA
                    equipamentoConfig.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.EntradaLiberada
                Case SAIDA_LIBERADA
                    equipamentoConfig.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.SaidaLiberada
                Case AMBOS_LADOS_CONTROLADOS
                    equipamentoConfig.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.AmbosLadosControlados
                Case AMBOS_LADOS_LIBERADOS
                    equipamentoConfig.ControleGiroBraco = DadosAcesso.ControleGiroBracoCatraca.AmbosLadosLiberados
            End Select

            Select Case dadosConfiguracao(11)
                Case SENTIDO_ANTI_HORARIO
                    equipamentoConfig.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.AntiHorario
                Case SENTIDO_HORARIO
                    equipamentoConfig.SentidoGiroBraco = DadosAcesso.SentidoGiroBracoCatraca.Horario
            End Select
        End If

        equipamentoConfig.TipoRespostaAcessoBiometria = CType(Convert.ToByte(dadosConfiguracao(13)), DadosAcesso.SentidoLeitora)
        equipamentoConfig.TipoRespostaAcessoCartao = CType(Convert.ToByte(dadosConfiguracao(14)), DadosAcesso.SentidoLeitora)
        equipamentoConfig.TipoRespostaAcessoTeclado = CType(Convert.ToByte(dadosConfiguracao(15)), DadosAcesso.SentidoLeitora)

        equipamentoConfig.Leitoras(0).Offline.ReleAtivada = Convert.ToBoolean(dadosConfiguracao(19))
        equipamentoConfig.Leitoras(0).Offline.ReleTimeout = Convert.ToInt32(dadosConfiguracao(20))
        equipamentoConfig.Leitoras(1).Offline.ReleAtivada = Convert.ToBoolean(dadosConfiguracao(21))
        equipamentoConfig.Leitoras(1).Offline.ReleTimeout = Convert.ToInt32(dadosConfiguracao(22))

        equipamentoConfig.LocalIdentification = CType(Convert.ToByte(dadosConfiguracao(27)), DadosAcesso.LocalIdentification)
        If Not String.IsNullOrWhiteSpace(dadosConfiguracao(28)) Then equipamentoConfig.SenhaMaster = dadosConfiguracao(28)
        ' The length checks count the empty element after the trailing "\". For a full string of
        ' 38 elements, Length > 37 still admits index 36, and a string that stops at the ICMP flag
        ' (index 30) has 32 elements and passes the check at 332.
        If dadosConfiguracao.Length > 30 AndAlso Not String.IsNullOrWhiteSpace(dadosConfiguracao(29)) Then equipamentoConfig.ModoMifare = CType(Convert.ToInt32(dadosConfiguracao(29)), ModoMifare)
        If dadosConfiguracao.Length > 31 AndAlso Not String.IsNullOrWhiteSpace(dadosConfiguracao(30)) Then equipamentoConfig.DesativarICMP = Convert.ToBoolean(dadosConfiguracao(30))

        If dadosConfiguracao.Length > 32 AndAlso Not String.IsNullOrWhiteSpace(dadosConfiguracao(31)) Then
            ' A comma means positions 31 to 34 are complete serialized readers. Without one, they
            ' are the older relay flag and timeout for readers 2 and 3, and the rest of each
            ' reader is rebuilt from the equipment and global settings.
            If dadosConfiguracao(31).Contains(",") Then
                equipamentoConfig.Leitoras(0) = Leitora.Carregar(dadosConfiguracao(31))
                equipamentoConfig.Leitoras(1) = Leitora.Carregar(dadosConfiguracao(32))
                equipamentoConfig.Leitoras(2) = Leitora.Carregar(dadosConfiguracao(33))
                equipamentoConfig.Leitoras(3) = Leitora.Carregar(dadosConfiguracao(34))
            Else
                equipamentoConfig.Leitoras(2).Offline.ReleAtivada = Convert.ToBoolean(dadosConfiguracao(31))
                equipamentoConfig.Leitoras(2).Offline.ReleTimeout = Convert.ToInt32(dadosConfiguracao(32))
                equipamentoConfig.Leitoras(3).Offline.ReleAtivada = Convert.ToBoolean(dadosConfiguracao(33))
                equipamentoConfig.Leitoras(3).Offline.ReleTimeout = Convert.ToInt32(dadosConfiguracao(34))

                equipamentoConfig.Leitoras(0).EquipamentoId = m_dadosEquipamento.ID
                equipamentoConfig.Leitoras(1).EquipamentoId = m_dadosEquipamento.ID
                equipamentoConfig.Leitoras(2).EquipamentoId = m_dadosEquipamento.ID
                equipamentoConfig.Leitoras(3).EquipamentoId = m_dadosEquipamento.ID

                equipamentoConfig.Leitoras(0).ModoMifare = equipamentoConfig.ModoMifare
                equipamentoConfig.Leitoras(1).ModoMifare = equipamentoConfig.ModoMifare
                equipamentoConfig.Leitoras(2).ModoMifare = equipamentoConfig.ModoMifare
                equipamentoConfig.Leitoras(3).ModoMifare = equipamentoConfig.ModoMifare

                ' In the older layout, reader 0 takes the keypad direction, 1 the card direction,
                ' 2 the biometric direction, and reader 3 starts blocked.
                equipamentoConfig.Leitoras(0).Online.Sentido = equipamentoConfig.TipoRespostaAcessoTeclado
                equipamentoConfig.Leitoras(1).Online.Sentido = equipamentoConfig.TipoRespostaAcessoCartao
                equipamentoConfig.Leitoras(2).Online.Sentido = equipamentoConfig.TipoRespostaAcessoBiometria
                equipamentoConfig.Leitoras(3).Online.Sentido = DadosAcesso.SentidoLeitora.Bloqueado
            End If
        End If

        ' The external reader direction and the model are taken only when present, so older
        ' strings keep the defaults of DadosConfiguracao.
        If dadosConfiguracao.Length > 36 AndAlso Not String.IsNullOrWhiteSpace(dadosConfiguracao(35)) Then equipamentoConfig.TipoRespostaAcessoLeitoraExterna = CType(Convert.ToByte(dadosConfiguracao(35)), DadosAcesso.SentidoLeitora)
        If dadosConfiguracao.Length > 37 AndAlso Not String.IsNullOrWhiteSpace(dadosConfiguracao(36)) Then equipamentoConfig.EquipamentoModelo = CType(Convert.ToByte(dadosConfiguracao(36)), ModeloControliD)

        equipamentoConfig.IpEquipamento = m_dadosEquipamento.IP

        Return equipamentoConfig

    End Function

    ''' <summary>
    ''' Splits a numeric card code into its high and low 32-bit parts written as "high,low". For
    ''' example, 4294967301 gives floor(4294967301 / 4294967296) = 1 and remainder 5, so "1,5";
    ''' 123456 gives "0,123456". The high part must fit in an Integer.
    ''' </summary>
    Public Function CriarNumeroComVirgula(codigoCartao As String) As String Implements IEquipamentoOffline.CriarNumeroComVirgula

        Dim numeroDecimal As Double = Convert.ToDouble(codigoCartao)
        Dim limite As Double = Math.Pow(2, 32)

        Dim parteInteiro As Integer = Convert.ToInt32(Math.Floor(numeroDecimal / limite))

        Dim parteDecimal As Double = numeroDecimal - (parteInteiro * limite)

        Return String.Format("{0},{1}", parteInteiro, parteDecimal)

    End Function

    ''' <summary>
    ''' A reader counts as disabled when its online direction is Bloqueado. idLeitora is a direct
    ''' zero-based index into m_configuracao.Leitoras.
    ''' </summary>
    Public Function LeitoraEstaDesativada(idLeitora As Integer) As Boolean Implements IEquipamentoOffline.LeitoraEstaDesativada

        Return m_configuracao.Leitoras(idLeitora).Online.Sentido = DadosAcesso.SentidoLeitora.Bloqueado

    End Function

    ''' <summary>
    ''' Adds every offline record to one ArquivoDeBatidas, marking exits where TipoRegistro is
    ''' Saida, and saves once after the loop so a single file holds all of them.
    ''' </summary>
    Private Sub GravarArquivoBatidas(registrosOffline As List(Of stuDADOSOFFLINE))

        Dim arquivoBatidas As ArquivoDeBatidas

        arquivoBatidas = New ArquivoDeBatidas(m_sessao)

        For Each registro In registrosOffline
            arquivoBatidas.InsereRegistro(registro.Matricula, registro.Data, registro.Hora, registro.TipoRegistro = TiposRegistroAcesso.Saida,
                                          registro.EquipamentoID, Convert.ToByte(registro.Funcao), registro.Master, registro.Negado, registro.Confirmado,
                                          registro.TipoPeriferico, TiposEventoRegsOffline.Nenhum)
        Next

        arquivoBatidas.SalvarArquivo()

    End Sub

    Private Function CriarUrlRequisicao(requisicao As String) As String

        Return $"http://{m_configuracao.IpEquipamento}:{m_configuracao.PortaWeb}/{requisicao}" &
                 $"?session={m_sessaoEquipamento}"

    End Function

    ''' <summary>
    ''' Translates a device user id into the number shown as matricula.
    ''' </summary>
    Private Function BuscarMatricula(userId As Long, tipoPeriferico As TiposPerifericos) As String

        ' The provisional number is looked up for Mifare readers always, and for proximity readers
        ' only when UsarNumeroProvisorio is on. Any other case, a missing person or a null
        ' n_provisorio returns the user id as text.
        If (UsarNumeroProvisorio AndAlso tipoPeriferico = TiposPerifericos.Proximidade) OrElse
            tipoPeriferico = TiposPerifericos.Mifare Then

            Dim consultas = New Consultas(m_sessao)

            Using database As DataTable = consultas.RetornaTabela($"SELECT n_provisorio FROM pessoas WHERE n_identificador = '{userId}'", 0, False)
                If database.Rows.Count > 0 AndAlso Not IsDBNull(database.Rows(0)(0)) Then
                    Return database.Rows(0)(0).ToString()
                End If
            End Using

        End If

        Return userId.ToString()

    End Function

    ''' <summary>
    ''' Looks the person up by primary key and prefers n_provisorio, then n_identificador. When
    ''' neither exists, or there is no row, the id itself is returned as text.
    ''' </summary>
    Private Function BuscarMatricula(pessoaId As Long) As String

        Dim consultas = New Consultas(m_sessao)

        Using database As DataTable = consultas.RetornaTabela($"SELECT n_provisorio, n_identificador FROM pessoas WHERE id = {pessoaId}", 0, False)

            If database.Rows.Count > 0 AndAlso Not IsDBNull(database.Rows(0)(0)) Then
                Return database.Rows(0)(0).ToString()
            ElseIf database.Rows.Count > 0 AndAlso Not IsDBNull(database.Rows(0)(1)) Then
                Return database.Rows(0)(1).ToString()
            End If

        End Using

        Return pessoaId.ToString()

    End Function

    ''' <summary>
    ''' Maps an identifier back to the person's primary key as text. When no row matches, the input
    ''' is returned unchanged, including Nothing.
    ''' </summary>
    Private Function BuscarPessoaId(matricula As String) As String

        Dim consultas = New Consultas(m_sessao)

        ' Single quotes are doubled so the value stays inside the SQL literal, and Nothing is
        ' searched as an empty string.
        Using database As DataTable = consultas.RetornaTabela($"SELECT id FROM pessoas WHERE n_identificador = '{If(matricula, "").Replace("'", "''")}'", 0, False)

            If database.Rows.Count > 0 AndAlso Not IsDBNull(database.Rows(0)("id")) Then
                Return database.Rows(0)(0).ToString()
            End If

        End Using

        Return matricula

    End Function

    ''' <summary>
    ''' Loads the people to send to the device, applying the filters given. Passing
    ''' numerosIdentificadores limits the load to those identifiers and skips the special numbers.
    ''' Any invalid identifier aborts the whole load with a ControliDException.
    ''' </summary>
    Private Function BuscarPessoas(somenteSemDigital As Boolean, ignorarBloqueados As Boolean, enviarInadimplentesBloqueado As Boolean, Optional numerosIdentificadores As List(Of String) = Nothing) As List(Of Pessoa)

        Dim consultas As New Consultas(m_sessao)
        Dim sql As New Text.StringBuilder()
        Dim pessoas As New List(Of Pessoa)
        Dim matricula As Long

        sql.Append("SELECT id, nome, horario_id, validade_data_ini, validade_hora_ini, ")
        sql.Append("validade_data_fim, validade_hora_fim, estado, n_identificador, n_provisorio, ")
        If EhAcademia(m_sessao) Then
            sql.Append("senha_acesso as senha")
        Else
            sql.Append("senha")
        End If
        ' A person qualifies with an identifier, or also with only a provisional number when
        ' UsarNumeroProvisorio is on. The parentheses keep that OR apart from the AND filters
        ' added later.
        sql.Append(" FROM pessoas WHERE (n_identificador IS NOT NULL")

        If UsarNumeroProvisorio Then
            sql.Append(" OR ")
            sql.Append("n_provisorio IS NOT NULL ")
        End If

        sql.Append(")")

        ' The identifiers are split by DividirLista with size 1000, and each group becomes its own
        ' IN clause. With three groups the text is " AND (n_identificador IN (...) OR
        ' n_identificador IN (...) OR n_identificador IN (...))". An empty list adds no condition.
        If numerosIdentificadores IsNot Nothing Then
            Dim partesNumerosIdentificadores As List(Of List(Of String)) = modPUBLICO.DividirLista(numerosIdentificadores, 1000)
            Dim verificador As String

            For i = 0 To partesNumerosIdentificadores.Count - 1

                If i = 0 Then
                    verificador = "AND ("
                Else
                    verificador = "OR"
                End If

                sql.Append($" {verificador} n_identificador IN ('{String.Join("','", partesNumerosIdentificadores(i).Select(Function(numero) If(numero, "").Replace("'", "''")))}')")

            Next

            If partesNumerosIdentificadores.Count > 0 Then
                sql.Append(")")
            End If

        End If

        If somenteSemDigital Then
            sql.Append($" AND sem_digital = {consultas.BooleanSQL(True)}")
        End If

        ' Blocked people are left out only on request, but people blocked remotely are always left
        ' out.
        If ignorarBloqueados Then
            sql.Append(" AND estado <> ")
            sql.Append(Convert.ToByte(TipoEstadoPessoa.Bloqueado))
        End If

        sql.Append($" AND estado <> {Convert.ToByte(TipoEstadoPessoa.BloqueadoRemotamente)}")

        sql.Append(" ORDER BY nome")

        Using dados As DataTable = consultas.RetornaTabela(sql.ToString(), 0, False)
            ' Financially blocked people are marked Bloqueado in the loaded rows rather than
            ' removed. They are still sent, with a blocked state, unless the SQL had already left
            ' them out.
            If enviarInadimplentesBloqueado Then
                Dim pessoasBloqueadas As List(Of DataRow) = modPUBLICO.BuscarListaPessoasBloqueadoFinanceiro(dados, m_sessao)

                For Each linhaPessoa In pessoasBloqueadas
                    linhaPessoa("estado") = TipoEstadoPessoa.Bloqueado
                Next

            End If

            For Each linha As DataRow In dados.Rows

                ' An identifier longer than 12 characters stops the load. So does a provisional
                ' number without an identifier, which the OR in the WHERE clause can let through.
                If linha("n_identificador").ToString().Length > 12 Then
                    Throw New ControliDException(String.Format(m_sessao.TraduzPalavra("O campo N° Identificador deve possuir no máximo {0} dígitos", False, False), "12"))
                End If

                If String.IsNullOrWhiteSpace(linha("n_identificador").ToString()) AndAlso Not String.IsNullOrWhiteSpace(linha("n_provisorio").ToString()) Then
                    Throw New ControliDException(m_sessao.TraduzPalavra("O campo N° Identificador deve ser preenchido", False, False))
                End If

                ' With the Wiegand mask on, every row is used and Matricula is the person id.
                ' Without it, rows whose identifier does not parse as a Long are skipped.
                If m_usarMascaraWiegand OrElse Long.TryParse(linha("n_identificador").ToString(), matricula) Then
                    Dim pessoa As New Pessoa() With {
                        .Id = Convert.ToInt32(linha("id")),
                        .HorarioId = Convert.ToInt64(linha("horario_id")),
                        .Matricula = If(m_usarMascaraWiegand, Convert.ToInt64(linha("id")), matricula),
                        .Nome = linha("nome").ToString(),
                        .Senha = linha("senha").ToString(),
                        .Estado = CType(Convert.ToByte(linha("estado")), TipoEstadoPessoa)
                    }

                    If Not IsDBNull(linha("validade_data_ini")) Then pessoa.ValidadeDataInicio = Convert.ToDateTime(linha("validade_data_ini"))
                    If Not IsDBNull(linha("validade_hora_ini")) Then pessoa.ValidadeHoraInicio = linha("validade_hora_ini").ToString()
                    If Not IsDBNull(linha("validade_data_fim")) Then pessoa.ValidadeDataFim = Convert.ToDateTime(linha("validade_data_fim"))
                    If Not IsDBNull(linha("validade_hora_fim")) Then pessoa.ValidadeHoraFim = linha("validade_hora_fim").ToString()

                    If UsarNumeroProvisorio AndAlso Not IsDBNull(linha("n_provisorio")) Then
                        ' Leading zeros are trimmed from the card, so "000123" becomes "123". The
                        ' provisional number wins when it is enabled and not null.
                        pessoa.Cartao = linha("n_provisorio").ToString.TrimStart("0"c)
                    Else
                        pessoa.Cartao = linha("n_identificador").ToString.TrimStart("0"c)
                    End If

                    pessoas.Add(pessoa)
                End If

            Next
        End Using

        ' Special numbers are added only on a full load, never when a specific identifier list was
        ' requested.
        If IsNothing(numerosIdentificadores) Then
            Dim numerosEspeciais As List(Of Pessoa) = BuscarPessoasNumerosEspeciais(pessoas)

            pessoas = pessoas.Concat(numerosEspeciais).ToList()
        End If

        ' Runs on the combined list, so the special-number entries are passed to
        ' AssociarPessoasNiveis too.
        AssociarPessoasNiveis(pessoas)

        Return pessoas

    End Function

    ''' <summary>
    ''' Turns each numeric entry of numeros_especiais into a placeholder person with free state,
    ''' empty name and password, HORARIO_LIVRE as schedule and the number as both matricula and
    ''' card.
    ''' </summary>
    Private Function BuscarPessoasNumerosEspeciais(listaPessoas As List(Of Pessoa)) As List(Of Pessoa)

        Dim consultas As New Consultas(m_sessao)
        Dim pessoasReservadas As New List(Of Pessoa)
        Dim matricula As Long

        Using dados As DataTable = consultas.RetornaTabela("SELECT numero FROM numeros_especiais", 0, False)

            For Each linha As DataRow In dados.Rows
                Dim pessoa As New Pessoa

                ' Non-numeric entries and numbers already used as a matricula in listaPessoas are
                ' skipped, so a real person is never shadowed.
                If Long.TryParse(linha.Item("numero").ToString, matricula) AndAlso
                    Not listaPessoas.Any(Function(x) x.Matricula = matricula) Then

                    pessoa.Matricula = matricula
                    pessoa.Estado = TipoEstadoPessoa.Livre
                    pessoa.Nome = String.Empty
                    pessoa.Senha = String.Empty
                    pessoa.HorarioId = HORARIO_LIVRE

                    pessoa.Cartao = matricula.ToString()
                    pessoasReservadas.Add(pessoa)
                End If

            Next
        End Using

        Return pessoasReservadas

    End Function

#End Region

End Class
