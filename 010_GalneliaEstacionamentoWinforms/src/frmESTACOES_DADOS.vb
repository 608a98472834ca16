' Edits a single station record. Carrega_dados fills the controls from Estacoes and from the
' stored equipment liberations. btnCONCLUIR_Click validates the environment, asks for the
' password, inserts or alters the station and then rewrites its liberations. xID_ESTACAO links the
' two paths, with zero meaning a new station. EncherListaEquipamentos builds the device list from
' online, supported equipment, turning ZK devices with ports into one entry per port; checked
' entries are saved as an equipment id plus a pipe-joined port list, the same format Carrega_dados
' splits to restore the checks.
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Text

Public Class frmESTACOES_DADOS
    ''' <summary>
    ''' Id of the station being edited. It stays 0 for a new record and is set only when
    ''' Carrega_dados finds the station; btnCONCLUIR_Click reads it to choose between IncluirEstacao
    ''' and AlterarEstacao.
    ''' </summary>
    Public xID_ESTACAO As Integer

    Public Sub Carrega_dados(ByVal xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim oEstacao = New Estacoes(DLLSessao)
        Dim stuESTACAO = New Estacoes.stuESTACAO
        Dim oUsuario = New Usuarios(DLLSessao)

        ' When the lookup fails, nothing below runs: every field keeps its default and xID_ESTACAO
        ' is left unchanged, so a later save behaves as it would without this call.
        If oEstacao.LocalizarEstacao(xID, stuESTACAO) Then
            Me.xID_ESTACAO = xID
            txtNOME.Text = stuESTACAO.Nome
            ' Entries and cash control are assigned before discounts and entry payment. Their
            ' CheckedChanged handlers may disable and uncheck those dependent boxes, and the later
            ' assignments then write the stored values back.
            chkPERMITE_ENTRADAS.Checked = stuESTACAO.PermiteEntrada
            chkPERMITE_SAIDAS.Checked = stuESTACAO.PermiteSaida
            chkCONTROLA_CAIXA.Checked = stuESTACAO.ControlaCaixa
            chkPERMITE_DESCONTOS.Checked = stuESTACAO.PermiteDescontos
            chkEXIGIR_PAGAMENTO_ENTRADA.Checked = stuESTACAO.ExigirPagamentoEntrada
            chkPERMITE_LIBERACOES_MANUAIS.Checked = stuESTACAO.PermiteLiberacoesManuais
            ' Manual ticket number is set before reuse, because unchecking it in its handler
            ' clears reuse; assigning reuse afterwards keeps the stored value.
            chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Checked = stuESTACAO.PreencherNumeroTicketManualmente
            chkPERMITIR_REUTILIZAR_NUMERO.Checked = stuESTACAO.PermitirReutilizarNumeroIdentificador
            txtENDERECO.Text = stuESTACAO.Endereco
            txtBAIRRO.Text = stuESTACAO.Bairro
            txtCIDADE.Text = stuESTACAO.Cidade
            mskCEP.Text = stuESTACAO.CEP
            txtUF.Text = stuESTACAO.UF
            txtFONE.Text = stuESTACAO.Telefone
            txtFAX.Text = stuESTACAO.Fax
            txtOBS.Text = stuESTACAO.Obs
            txtRESPONSAVEL.Text = stuESTACAO.Responsavel

            ' A stored fine greater than zero is the only thing that checks the fine box. Checking
            ' it runs its handler, which enables the value field before the amount is written. A
            ' zero fine leaves the box unchecked and the field disabled.
            If stuESTACAO.ValorReimpressao > 0.0 Then
                chkCOBRAR_MULTA_REIMPRESSAO.Checked = True
                txtVALOR_MULTA.Text = AcertaSeparador(stuESTACAO.ValorReimpressao)
            Else
                txtVALOR_MULTA.Enabled = False
            End If

            ' The environment id is passed as text; the combo must already be bound by
            ' EncherCombos, run from the Load handler, for an item to be found.
            Procura_Item_Combo(cboAMBIENTE, stuESTACAO.AmbienteID.ToString())

            ' Creation is always shown. An alteration, last login or last movement is shown only
            ' when its user or ticket id is non-zero, so fields for records never altered stay
            ' blank.
            txtINCLUIDO.Text = oUsuario.RetornaNome(stuESTACAO.ControleReg.CriacaoIDUsuario) & " - " & stuESTACAO.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            If stuESTACAO.ControleReg.AlteracaoIDUsuario <> 0 Then txtALTERADO.Text = oUsuario.RetornaNome(stuESTACAO.ControleReg.AlteracaoIDUsuario) & " - " & stuESTACAO.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            If stuESTACAO.UltimoLoginUsuarioID <> 0 Then txtULTIMO_LOGIN.Text = oUsuario.RetornaNome(stuESTACAO.UltimoLoginUsuarioID) & " - " & stuESTACAO.UltimoLoginData.ToString("dd/MM/yyyy HH:mm:ss")
            If stuESTACAO.UltimoTicketMovimentadoID <> 0 Then txtULTIMO_TICKET.Text = stuESTACAO.UltimoTicketMovimentadoID.ToString() & " - " & stuESTACAO.UltimoTicketMovimentadoData.ToString("dd/MM/yyyy HH:mm:ss")
            ' The panel with creation and alteration info is shown only on edit, never for a new
            ' station.
            pnlUSUARIOS.Visible = True

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            txtNOME.Focus()

            Dim oRestricoesCadastros = New RestricoesCadastros(DLLSessao)
            ' A restriction for the current user on altering stations disables the save button.
            ' The form still loads and displays the data.
            btnCONCLUIR.Enabled = Not oRestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Estacoes, RestricoesCadastros.TiposAcao.Alterar)

            Dim oConsultas = New Consultas(DLLSessao)
            ' Descriptions are built as code plus " - " plus description, the same text
            ' EncherListaEquipamentos shows, so FindStringExact below can match them. Only active,
            ' online equipment is read here, and the station id is formatted straight into the SQL
            ' text.
            Dim oDt = oConsultas.RetornaTabela(String.Format("SELECT liberacao.estacao_id, liberacao.equipamento_id, codigo + ' - ' + descricao as descricao, liberacao.perifericos
                                FROM estacoes_liberacao_equipamento liberacao
                                JOIN equipamentos ON equipamentos.id = equipamento_id
                                WHERE estacao_id = {0} 
                                AND equipamentos.desativado = {1} 
                                AND equipamentos.on_line = {2}", xID, oConsultas.BooleanSQL(False), oConsultas.BooleanSQL(True)), 0, False)

            ' Any stored liberation turns the option on, also one of a device left out above, so
            ' that saving keeps it.
            oConsultas.PreparaSelectComando("SELECT equipamento_id FROM estacoes_liberacao_equipamento WHERE estacao_id = @id", 1)
            oConsultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)
            If oConsultas.RetornaSelectComando().Rows.Count() <> 0 Then
                chkLiberarAcessoPagamento.Checked = True
            End If

            ' The list has to be bound before the loop below can look up entries to check. Binding
            ' it here also sets DataSource, so the link handler won't rebuild it and lose these
            ' checks.
            EncherListaEquipamentos()

            ' perifericos holds port numbers joined by "|". For example, "1|3" on "01 - Gate"
            ' checks "01 - Gate - Porta 1" and "01 - Gate - Porta 3". An empty value matches the
            ' plain description. Entries not present in the filtered list return -1 and are
            ' skipped.
            For index = 0 To oDt.Rows.Count - 1

                Dim descricao = oDt.Rows(index)("descricao").ToString()
                Dim perifericos = oDt.Rows(index)("perifericos").ToString()

                If Not String.IsNullOrEmpty(perifericos) Then
                    Dim portas = perifericos.Split("|"c)
                    For Each porta In portas
                        Dim posicao = lstEQUIPAMENTOS.FindStringExact($"{descricao} - Porta {porta}")
                        If posicao >= 0 Then lstEQUIPAMENTOS.SetItemChecked(posicao, True)
                    Next
                Else
                    Dim posicao = lstEQUIPAMENTOS.FindStringExact(descricao)
                    If posicao >= 0 Then lstEQUIPAMENTOS.SetItemChecked(posicao, True)
                End If
            Next

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub frmESTACOES_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Forces a garbage collection once the form has closed.
        GC.Collect()
    End Sub

    Private Sub frmESTACOES_DADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Layout and translation run before the environment combo is filled, so the "Nenhum"
        ' placeholder added there is translated through the same session.
        AjustarTela()
        EncherCombos()
    End Sub

    Private Sub AjustarTela()
        'POSICIONAR
        Me.Top = 30
        Me.Left = 110

        'TRADUZIR TELA
        DLLSessao.TraduzTela(Me, ToolTipEstacoes_Dados)
        Me.Text &= " " & DLLSessao.TraduzPalavra("Estações")
        ' Places the status label 8 pixels to the right of Label1, using Label1's size after
        ' translation has been applied.
        lblSTATUS.Left = Label1.Width + Label1.Left + 8

        ' When this flag is set, the entry and exit captions are replaced after the screen
        ' translation, so the translated defaults are overwritten.
        If ESPECIAL_MODO_BILHETERIA Then
            chkPERMITE_ENTRADAS.Text = DLLSessao.TraduzPalavra("Permite criar ingressos para entradas")
            chkPERMITE_SAIDAS.Text = DLLSessao.TraduzPalavra("Permite registrar saída de ingressos")
        End If

        If DLLSessao.Idioma <> Traducao.Idiomas.PortuguesBrasil Then
            ' Outside Brazilian Portuguese, LimparMascaraCep returns a control that replaces the
            ' CEP field. That changes the text btnCONCLUIR_Click compares against the empty mask.
            mskCEP = LimparMascaraCep(mskCEP)
        End If

        Dim oRegSistema = New RegistroSistema(DLLSessao)

        ' The reprint fine controls are made visible only when this resource check passes.
        ' Otherwise they stay as laid out in the designer, and the fine value is not read on save
        ' unless its box is checked.
        If oRegSistema.TestarControleRecursos("2018/06") Then
            chkCOBRAR_MULTA_REIMPRESSAO.Visible = True
            txtVALOR_MULTA.Visible = True
            lblValorMulta.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the data table behind lstEQUIPAMENTOS. It reads active equipment, drops offline and
    ''' unsupported devices, and replaces ZK devices that have ports with one row per port. The id
    ''' column is the list value, so port rows of one device share an id.
    ''' </summary>
    Private Sub EncherListaEquipamentos()
        Dim oConsultas = New Consultas(DLLSessao)
        Dim stbComando = New StringBuilder()
        Dim listaEquipamentosDisponiveis = New ListaEquipamentosDisponiveis(DLLSessao, False)
        Dim marcasComLiberacao = listaEquipamentosDisponiveis.RetornarListaMarcasComLiberacao()
        ' A device is kept only if its brand is in this list or in the brands returned with
        ' liberation support. Within that, it must be a turnstile, a Linha8x type, or a brand from
        ' this list.
        Dim marcasSemSuporte = New List(Of String) From {"DIGICON", "TECNIBRA", "ZK", "TOPDATA", "TRIX"}

        ' The constant periferico column gives every row a port slot: base rows carry an empty
        ' string, and port rows added below carry their port number.
        stbComando.Append("select id, codigo + ' - ' + descricao as descricao, tipo, catraca, on_line, config, cast('' as nvarchar) periferico from equipamentos")
        stbComando.Append(" where desativado = " & oConsultas.BooleanSQL(False))

        Dim oUsuarios = New Usuarios(DLLSessao)
        Dim filtroEmpresas = oUsuarios.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)
        ' The restriction text is appended as is after "id in", so it must already be a SQL value
        ' list. An empty result means no restriction.
        If Not String.IsNullOrEmpty(filtroEmpresas) Then
            stbComando.Append(" and id in ")
            stbComando.Append(filtroEmpresas)
        End If

        stbComando.Append(" order by codigo")

        Dim oDt As DataTable = oConsultas.RetornaTabela(stbComando.ToString, 0, False)

        ' The loop walks backwards so RemoveAt never shifts a row not yet visited. Port rows
        ' appended during the loop sit above the current index and are never revisited, so they
        ' survive.
        For index = oDt.Rows.Count - 1 To 0 Step -1
            If Not CBool(oDt.Rows(index)("on_line")) Then
                oDt.Rows.RemoveAt(index)
            Else
                Dim tipoEquipamento As Integer = CInt(oDt.Rows(index)("tipo"))
                Dim marcaEquipamento As String = listaEquipamentosDisponiveis.RetornaMarca(tipoEquipamento, False, False).ToUpper()
                Dim ehCatraca = CBool(oDt.Rows(index)("catraca"))
                Dim deveRemover As Boolean = True

                ' Trace: a brand only in marcasComLiberacao that is neither a turnstile nor
                ' Linha8x keeps deveRemover True and is dropped. A brand in marcasSemSuporte is
                ' always kept, whatever its type.
                If (marcasSemSuporte.Contains(marcaEquipamento) OrElse marcasComLiberacao.Contains(marcaEquipamento)) Then
                    If ehCatraca Then
                        deveRemover = False
                    Else
                        'Catraca linha 8x
                        If listaEquipamentosDisponiveis.EhLinha8x(tipoEquipamento) Then
                            deveRemover = False
                        Else
                            'Liberação de portas
                            If marcasSemSuporte.Contains(marcaEquipamento) Then
                                deveRemover = False
                            End If
                        End If
                    End If
                End If

                ' A ZK device reads its port count from config. With two ports it appends "X -
                ' Porta 1" and "X - Porta 2" with the same id, then removes the base row, so only
                ' port rows can be checked.
                If marcaEquipamento = "ZK" Then
                    Dim perifericos As Object = oDt.Rows(index)("config")
                    Dim descricao As String = oDt.Rows(index)("descricao").ToString()
                    Dim equipamentoId = oDt.Rows(index)("id")

                    Dim dadosConfiguracoesJson = New ZkInBio(DLLSessao).RetornaConfig(perifericos.ToString())
                    If dadosConfiguracoesJson.QuantidadePortas <> 0 Then
                        For i = 1 To dadosConfiguracoesJson.QuantidadePortas
                            Dim descricaoComPorta = $"{descricao} - Porta {i}"
                            ' Values follow the column order of the query: id, descricao, tipo,
                            ' catraca, on_line, config, periferico. The integer port becomes the
                            ' nvarchar text later joined with "|".
                            oDt.Rows.Add(equipamentoId, descricaoComPorta, tipoEquipamento, ehCatraca, True, perifericos, i)
                        Next
                        deveRemover = True
                    End If
                End If

                If deveRemover Then oDt.Rows.RemoveAt(index)
            End If
        Next

        ' The warning does not stop binding; an empty table is still assigned, which marks the
        ' list as filled for the link handler.
        If oDt.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Não há equipamentos cadastrados com suporte para esta opção."),
                    MsgBoxStyle.Exclamation)
        End If

        lstEQUIPAMENTOS.DataSource = oDt
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"
    End Sub

    ''' <summary>
    ''' Binds the environment combo with a leading placeholder row of id 0, selected by default.
    ''' That makes 0 the AmbienteID saved for a station without an environment.
    ''' </summary>
    Private Sub EncherCombos()
        Dim oConsultas = New Consultas(DLLSessao)
        Dim dtComboAmbiente As DataTable = oConsultas.RetornaTabela("SELECT id, descricao FROM ambientes ORDER BY descricao", 0, False)
        Dim drWork As DataRow

        drWork = dtComboAmbiente.NewRow()
        drWork("id") = 0
        drWork("descricao") = "<" & DLLSessao.TraduzPalavra("Nenhum") & ">"
        dtComboAmbiente.Rows.InsertAt(drWork, 0)

        With cboAMBIENTE
            .DataSource = dtComboAmbiente
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Resolves typed text to an item. Empty text falls back to the placeholder at index 0. Any
    ''' other text must match an item exactly, ignoring case, or the save is refused with the combo
    ''' focused.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        If cboAMBIENTE.Text = String.Empty Then
            cboAMBIENTE.SelectedIndex = 0
        Else
            cboAMBIENTE.SelectedIndex = cboAMBIENTE.FindStringExact(cboAMBIENTE.Text)

            If cboAMBIENTE.SelectedIndex = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente um ambiente"), MsgBoxStyle.Exclamation)
                cboAMBIENTE.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Entry payment can only be required when the station controls cash and allows entries; both
    ''' checkbox handlers below use this test.
    ''' </summary>
    Private Function DeveHabilitarPagamentoEntrada() As Boolean
        Return chkCONTROLA_CAIXA.Checked AndAlso chkPERMITE_ENTRADAS.Checked
    End Function

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not ConsistirDados() Then Exit Sub

        ' The password check runs after the environment check, so a bad environment never prompts
        ' for a password.
        If Not Testa_Senha(Usuarios.TipoSenha.Estacoes) Then Exit Sub

        ' Disabled during the save to stop repeated clicks. Every path that leaves the method
        ' after this point re-enables it first.
        btnCONCLUIR.Enabled = False

        Dim oEstacao = New Estacoes(DLLSessao)
        Dim stuESTACAO = New Estacoes.stuESTACAO

        stuESTACAO.Nome = txtNOME.Text
        stuESTACAO.PermiteEntrada = chkPERMITE_ENTRADAS.Checked
        stuESTACAO.PermiteSaida = chkPERMITE_SAIDAS.Checked
        stuESTACAO.ControlaCaixa = chkCONTROLA_CAIXA.Checked
        stuESTACAO.PermiteDescontos = chkPERMITE_DESCONTOS.Checked
        stuESTACAO.ExigirPagamentoEntrada = chkEXIGIR_PAGAMENTO_ENTRADA.Checked
        stuESTACAO.PermiteLiberacoesManuais = chkPERMITE_LIBERACOES_MANUAIS.Checked
        stuESTACAO.PreencherNumeroTicketManualmente = chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Checked
        stuESTACAO.Endereco = txtENDERECO.Text
        stuESTACAO.Bairro = txtBAIRRO.Text
        stuESTACAO.Cidade = txtCIDADE.Text
        ' The CEP is assigned only when the mask holds more than its bare separator text.
        ' Otherwise the struct keeps its default value.
        If mskCEP.Text <> "     -" Then stuESTACAO.CEP = mskCEP.Text
        stuESTACAO.UF = txtUF.Text
        stuESTACAO.Telefone = txtFONE.Text
        stuESTACAO.Fax = txtFAX.Text
        stuESTACAO.Obs = txtOBS.Text
        stuESTACAO.Responsavel = txtRESPONSAVEL.Text
        stuESTACAO.AmbienteID = CInt(cboAMBIENTE.SelectedValue)
        stuESTACAO.PermitirReutilizarNumeroIdentificador = chkPERMITIR_REUTILIZAR_NUMERO.Checked

        ' The fine is read only when its box is checked and the field has text. IsNumeric and CDbl
        ' follow the current culture. With the box unchecked the struct default is saved, which
        ' Carrega_dados later treats as no fine.
        If chkCOBRAR_MULTA_REIMPRESSAO.Checked AndAlso Not String.IsNullOrEmpty(txtVALOR_MULTA.Text) Then
            If IsNumeric(txtVALOR_MULTA.Text) Then
                stuESTACAO.ValorReimpressao = CDbl(txtVALOR_MULTA.Text)
            Else
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Valor") & " " & DLLSessao.TraduzPalavra("corretamente"),
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtVALOR_MULTA.Focus()
                btnCONCLUIR.Enabled = True
                Exit Sub
            End If
        End If

        Dim oResultado As Estacoes.ResultadoGravacaoEstacao

        ' xID_ESTACAO selects insert or alter. Both return a result code, and the Select below
        ' treats any code not listed as success.
        If xID_ESTACAO = 0 Then
            oResultado = oEstacao.IncluirEstacao(stuESTACAO)
        Else
            oResultado = oEstacao.AlterarEstacao(xID_ESTACAO, stuESTACAO)
        End If

        btnCONCLUIR.Enabled = True

        Select Case oResultado

            Case Estacoes.ResultadoGravacaoEstacao.NomeJaExistente
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe uma") & " " & DLLSessao.TraduzPalavra("estação", True) & " " & DLLSessao.TraduzPalavra("cadastrada com esta descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNOME.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.NomeVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("nome"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNOME.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.NomeCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNOME.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.EnderecoCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Endereço") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtENDERECO.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.BairroCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Bairro") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtBAIRRO.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.CidadeCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cidade") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCIDADE.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.CepCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("CEP") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskCEP.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.UFCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Estado") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtUF.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.TelefoneCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Telefone") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtFONE.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.FaxCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Fax") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtFAX.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.OBSCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Obs") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtOBS.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.ResponsavelCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Responsável") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtRESPONSAVEL.Focus()

            Case Estacoes.ResultadoGravacaoEstacao.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Estacoes.ResultadoGravacaoEstacao.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Estacoes.ResultadoGravacaoEstacao.NenhumaOpcaoAtivada
                MessageBox.Show(DLLSessao.TraduzPalavra("Selecione ao menos uma das opções de permissões para a estação"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Estacoes.ResultadoGravacaoEstacao.LimiteEstacoesAtingido
                MessageBox.Show(DLLSessao.TraduzPalavra("O limite de estações foi atingido"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Case Else

                ' When the struct id is still 0 after saving, the id is looked up by the saved
                ' name, so liberations are attached to the right station.
                If stuESTACAO.ID = 0 Then stuESTACAO.ID = oEstacao.RetornaID(stuESTACAO.Nome)

                ' Liberations are cleared and then rebuilt from the current checks, keeping the
                ' stored ones of devices that are not in the list. With the box
                ' unchecked, the station ends up with none.
                Dim idsVisiveis = New HashSet(Of Integer)(lstEQUIPAMENTOS.Items.Cast(Of DataRowView)().Select(Function(linhaGrid) CInt(linhaGrid("id"))))
                ' Stored liberations must be read before ApagarLiberacaoEstacao deletes them;
                ' reading after would lose the rows of hidden devices.
                Dim oDtLiberacoesSalvas As DataTable = Nothing
                If chkLiberarAcessoPagamento.Checked Then
                    Dim oConsultas = New Consultas(DLLSessao)
                    oConsultas.PreparaSelectComando("SELECT equipamento_id, perifericos FROM estacoes_liberacao_equipamento WHERE estacao_id = @id")
                    oConsultas.Insere_Parametro("@id", stuESTACAO.ID, DBA.TiposCampos.Inteiro)
                    oDtLiberacoesSalvas = oConsultas.RetornaSelectComando()
                End If

                oEstacao.ApagarLiberacaoEstacao(stuESTACAO.ID)

                If chkLiberarAcessoPagamento.Checked Then
                    ' Checked rows are grouped by device id and their ports joined with "|". For
                    ' example, id 7 with "Porta 1" and "Porta 3" checked becomes 7 → "1|3", and a
                    ' device without ports becomes 7 → "", which Carrega_dados reads back as the
                    ' plain description.
                    Dim equipamentosParaIncluir = lstEQUIPAMENTOS.CheckedItems().Cast(Of DataRowView)().GroupBy(Function(linhaGrid) CInt(linhaGrid("id"))).ToDictionary(Function(agrupamento) agrupamento.Key, _
                        Function(agrupamento) New With {.Perifericos = agrupamento _
                                .Where(Function(equipamento) Not IsDBNull(equipamento("periferico"))) _
                                .Select(Function(equipamento) equipamento("periferico")) _
                                .Aggregate(String.Empty, Function(x, y) If(x = String.Empty, y.ToString(), String.Format("{0}|{1}", x, y)))})

                    For Each equipamento In equipamentosParaIncluir
                        Dim equipamentoId = equipamento.Key
                        Dim perifericos = equipamento.Value.Perifericos
                        oEstacao.IncluirLiberacaoEstacao(stuESTACAO.ID, equipamentoId, perifericos)
                    Next

                    If oDtLiberacoesSalvas IsNot Nothing Then
                        ' Only devices missing from the list are copied back with their stored
                        ' ports, so a visible device left unchecked loses its liberation.
                        For Each linhaSalva As DataRow In oDtLiberacoesSalvas.Rows
                            Dim idSalvo = CInt(linhaSalva("equipamento_id"))
                            If Not idsVisiveis.Contains(idSalvo) Then
                                oEstacao.IncluirLiberacaoEstacao(stuESTACAO.ID, idSalvo, linhaSalva("perifericos").ToString())
                            End If
                        Next
                    End If
                End If

                ' The station grid is refreshed only when its form's handle exists, so a grid that
                ' was never opened is not created just to be refreshed.
                If My.Forms.frmESTACOES.IsHandleCreated Then My.Forms.frmESTACOES.Atualiza_Grade()
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Unchecking cash control disables and clears discounts, then rechecks the entry payment rule,
    ''' since it also depends on this box.
    ''' </summary>
    Private Sub chkCONTROLA_CAIXA_CheckedChanged(sender As Object, e As EventArgs) Handles chkCONTROLA_CAIXA.CheckedChanged

        If chkCONTROLA_CAIXA.Checked Then
            chkPERMITE_DESCONTOS.Enabled = True
        Else
            chkPERMITE_DESCONTOS.Enabled = False
            chkPERMITE_DESCONTOS.Checked = False
        End If

        If DeveHabilitarPagamentoEntrada() Then
            chkEXIGIR_PAGAMENTO_ENTRADA.Enabled = True
        Else
            chkEXIGIR_PAGAMENTO_ENTRADA.Enabled = False
            chkEXIGIR_PAGAMENTO_ENTRADA.Checked = False
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("estaes.html")
    End Sub

    ''' <summary>
    ''' Unchecking entries disables and clears entry payment through the shared rule.
    ''' </summary>
    Private Sub chkPERMITE_ENTRADAS_CheckedChanged(sender As Object, e As EventArgs) Handles chkPERMITE_ENTRADAS.CheckedChanged

        If DeveHabilitarPagamentoEntrada() Then
            chkEXIGIR_PAGAMENTO_ENTRADA.Enabled = True
        Else
            chkEXIGIR_PAGAMENTO_ENTRADA.Enabled = False
            chkEXIGIR_PAGAMENTO_ENTRADA.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Number reuse is available only while ticket numbers are entered manually; turning that off
    ''' also clears the reuse check.
    ''' </summary>
    Private Sub chkPREENCHER_NUMERO_TICKET_MANUALMENTE_CheckedChanged(sender As Object, e As EventArgs) Handles chkPREENCHER_NUMERO_TICKET_MANUALMENTE.CheckedChanged

        chkPERMITIR_REUTILIZAR_NUMERO.Enabled = chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Checked

        If chkPREENCHER_NUMERO_TICKET_MANUALMENTE.Checked = False Then
            chkPERMITIR_REUTILIZAR_NUMERO.Checked = False
        End If

    End Sub

    Private Sub chkLiberarAcessoPagamento_CheckedChanged(sender As Object, e As EventArgs) Handles chkLiberarAcessoPagamento.CheckedChanged

        ' The equipment link is enabled only while the option is on. Turning the option off keeps
        ' the list checks, but the save then stores no liberations.
        lnkEQUIPAMENTOS.Enabled = chkLiberarAcessoPagamento.Checked

    End Sub

    Private Sub btnMARCAR_Click(sender As Object, e As EventArgs) Handles btnMARCAR_TODOS.Click

        With lstEQUIPAMENTOS

            ' Each index is selected before it is checked, and the selection is cleared
            ' afterwards, leaving every item checked and none highlighted.
            For cont As Integer = 0 To .Items.Count - 1
                .SelectedIndex = cont
                .SetItemChecked(.SelectedIndex, True)
            Next

            .SelectedIndex = -1
            .Focus()

        End With

    End Sub

    Private Sub btnDESMARCAR_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR.Click

        With lstEQUIPAMENTOS

            ' Unchecks every item, walking the list the same way as the mark-all button.
            For cont As Integer = 0 To .Items.Count - 1
                .SelectedIndex = cont
                .SetItemChecked(.SelectedIndex, False)
            Next

            .SelectedIndex = -1
            .Focus()

        End With

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click

        ' Only hides the panel. The checks stay in lstEQUIPAMENTOS and are read on save.
        pnlEQUIPAMENTOS.Visible = False

    End Sub

    Private Sub lnkEQUIPAMENTOS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkEQUIPAMENTOS.LinkClicked

        'Se já estiver preenchido significa que a lista já foi populada.
        If lstEQUIPAMENTOS.DataSource Is Nothing Then
            EncherListaEquipamentos()
        End If

        pnlEQUIPAMENTOS.BringToFront()
        pnlEQUIPAMENTOS.Visible = True

    End Sub

    Private Sub chkCOBRAR_MULTA_REIMPRESSAO_CheckedChanged(sender As Object, e As EventArgs) Handles chkCOBRAR_MULTA_REIMPRESSAO.CheckedChanged

        If chkCOBRAR_MULTA_REIMPRESSAO.Checked Then
            txtVALOR_MULTA.Enabled = True
        Else
            txtVALOR_MULTA.Enabled = False
            ' Clearing the value means the save skips the fine even if the box is checked again
            ' without typing a new amount.
            txtVALOR_MULTA.Text = Nothing
        End If

    End Sub

    Private Sub txtVALOR_MULTA_LostFocus(sender As Object, e As EventArgs) Handles txtVALOR_MULTA.LostFocus

        ' Only numeric text is passed through AcertaSeparador, the same routine used to show the
        ' stored value. Other text is left for the save check to reject.
        If IsNumeric(txtVALOR_MULTA.Text) Then
            txtVALOR_MULTA.Text = AcertaSeparador(txtVALOR_MULTA.Text)
        End If

    End Sub

End Class
