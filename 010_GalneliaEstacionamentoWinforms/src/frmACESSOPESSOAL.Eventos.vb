' Event handlers and helpers of a form that lists one person's access records for a date range,
' prints them, and lets the user add, change or delete single records. Printing builds a subtitle
' from the filters, runs the report query on a worker thread while the form thread keeps pumping
' messages, then builds a Stimulsoft report back on the form thread. The record panel shares state
' through pnlREGISTRO.Tag: it holds the record id while editing and Nothing for a new record, and
' every successful save or delete reloads the grid with CarregarDados. A single calendar control,
' mc, serves three date fields, and its Tag says which field gets the picked date.
Imports Galnelia.Estacionamento

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

#Region " Imprimir "

    ''' <summary>
    ''' Disables the OK button and shows the processing panel first, because the wait loop below
    ''' calls DoEvents and a second click could otherwise start another print while one is running.
    ''' </summary>
    Private Sub ProcessarImpressao()

        CentralizaObjeto(pnlPROCESSANDO, Me)
        btnIMP_OK.Enabled = False
        pnlPROCESSANDO.Visible = True
        pnlPROCESSANDO.BringToFront()
        ' Lets the processing panel paint before the filter reading and the thread start.
        System.Windows.Forms.Application.DoEvents()

        ' Stays 0 when "all people" is checked, and RunImpr treats pessoaId 0 as every person.
        Dim auxCODIGO As Integer

        ' The filters are read here on the form's thread and handed whole to the worker thread.
        Dim filtros As ExportacaoAcessos.FiltrosExportacao = RetornaFiltrosRelatorio()

        If Not chkIMP_TODOS.Checked Then
            auxCODIGO = CInt(cboNOME.SelectedValue)
        End If

        ' The subtitle has the shape "De: start até end - Empresa: name - ...", with each active
        ' filter added as " - caption: value".
        Dim auxTexto As New System.Text.StringBuilder

        auxTexto.Append(DLLSessao.TraduzPalavra("De") & ": ")
        auxTexto.Append(mskDATA_INI.Text)
        auxTexto.Append(" " & DLLSessao.TraduzPalavra("até").ToLower & " ")
        auxTexto.Append(mskDATA_FIM.Text)
        ' When an extra list of person ids is in the filters, the subtitle shows only the date
        ' range and the other filter parts are left out.
        If filtros.ListaAdicionalPessoasId.Length = 0 Then
            ' A selected value of 0 is the no-filter entry, so only a real company or
            ' classification is named.
            If CInt(cboEMPRESA.SelectedValue) <> 0 Then
                auxTexto.Append(" - " & DLLSessao.TraduzPalavra("Empresa") & ": ")
                auxTexto.Append(cboEMPRESA.Text)
            End If
            If CInt(cboCLASSIF.SelectedValue) <> 0 Then
                auxTexto.Append(" - " & DLLSessao.TraduzPalavra("Classificação") & ": ")
                auxTexto.Append(cboCLASSIF.Text)
            End If
            ' The time window is shown only when both boxes parse as times; if one is filled and
            ' the other is not, nothing is added.
            If IsDate(mskHORA_INI.Text) And IsDate(mskHORA_FIM.Text) Then
                auxTexto.Append(" - " & DLLSessao.TraduzPalavra("Hora entre") & ": ")
                auxTexto.Append(mskHORA_INI.Text)
                auxTexto.Append(" e ")
                auxTexto.Append(mskHORA_FIM.Text)
            End If

            ' Index 0 means every type of record, so it adds nothing; indexes 1 to 3 add denied,
            ' entries or exits.
            Select Case cboTIPOREGISTRO.SelectedIndex
                Case 1
                    auxTexto.Append(" - " & DLLSessao.TraduzPalavra("Somente Negados"))
                Case 2
                    auxTexto.Append(" - " & DLLSessao.TraduzPalavra("Somente Entradas"))
                Case 3
                    auxTexto.Append(" - " & DLLSessao.TraduzPalavra("Somente Saídas"))
            End Select

            ' Index 0 of each extra filter combo is the no-filter entry, and the label next to the
            ' combo gives the caption.
            If cboFILTRO1.SelectedIndex > 0 Then
                auxTexto.Append(" - ")
                auxTexto.Append(lblFILTRO1.Text)
                auxTexto.Append(": ")
                auxTexto.Append(cboFILTRO1.Text)
            End If

            If cboFILTRO2.SelectedIndex > 0 Then
                auxTexto.Append(" - ")
                auxTexto.Append(lblFILTRO2.Text)
                auxTexto.Append(": ")
                auxTexto.Append(cboFILTRO2.Text)
            End If

            If cboFILTRO3.SelectedIndex > 0 Then
                auxTexto.Append(" - ")
                auxTexto.Append(lblFILTRO3.Text)
                auxTexto.Append(": ")
                auxTexto.Append(cboFILTRO3.Text)
            End If

            If cboFILTRO4.SelectedIndex > 0 Then
                auxTexto.Append(" - ")
                auxTexto.Append(lblFILTRO4.Text)
                auxTexto.Append(": ")
                auxTexto.Append(cboFILTRO4.Text)
            End If

            If cboFILTRO5.SelectedIndex > 0 Then
                auxTexto.Append(" - ")
                auxTexto.Append(lblFILTRO5.Text)
                auxTexto.Append(": ")
                auxTexto.Append(cboFILTRO5.Text)
            End If
        End If

        ' The UI thread polls every 50 ms and calls DoEvents. This is also what lets the worker's
        ' Me.Invoke run, because Invoke waits for the form thread to handle its message. A plain
        ' blocking join would deadlock, and the button is only re-enabled after the worker,
        ' including its Invoke, has finished.
        Dim auxThread As New System.Threading.Thread(Sub() RunImpr(filtros, auxCODIGO, auxTexto.ToString))
        auxThread.Start()
        While auxThread.IsAlive
            System.Threading.Thread.Sleep(50)
            System.Windows.Forms.Application.DoEvents()
        End While

        btnIMP_OK.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs on the print thread: computes the rows for one person (or all, pessoaId 0) with the
    ''' screen's filters, then shows the listing or the attendance report on the form's thread.
    ''' </summary>
    Private Sub RunImpr(ByVal filtros As ExportacaoAcessos.FiltrosExportacao, ByVal pessoaId As Integer, ByVal subtitulo As String)
        ' Builds the rows for the chosen person, or for all of them with id 0, using the same
        ' filter fields, plus the attendance flag that changes how the query is shaped.
        Dim relatorios As New Relatorios(DLLSessao)
        Dim dados As Relatorios.stuRELATORIO
        With filtros
            dados = relatorios.DtAcessosPessoal(.DataInicio, .DataFim, pessoaId, .HoraInicio, .HoraFim, .TipoRegistro, .Equipamentos, optREL_PRESENCA.Checked,
                                                .SomentePrimeiraEUltima, .MostrarDiasEmBranco, .EmpresaId, .ClassificacaoId, .Filtro1Id, .Filtro2Id,
                                                .Filtro3Id, .Filtro4Id, .Filtro5Id, .ListaAdicionalPessoasId)
        End With
        Dim presenca As Boolean = optREL_PRESENCA.Checked
        ' In attendance mode the listing rows are turned into the attendance layout by a second
        ' pass over the same result.
        If presenca Then dados = relatorios.DtAcessosPessoalRelPresenca(dados)

        ' The report object and its window are built on the form's thread; the worker thread
        ' blocks here until this delegate returns.
        Me.Invoke(Sub()
                      Dim relatorio As New Stimulsoft.Report.StiReport
                      ' Picks the embedded layout that matches the mode: attendance or plain
                      ' listing.
                      relatorio.Load(If(presenca, My.Resources.rel_acessos_pessoa_presencas, My.Resources.rel_acessos_pessoa_listagem))
                      ' The layout expects its data under the name "datatable". Synchronize
                      ' updates the dictionary before the "subtitulo" variable is set.
                      relatorio.RegData("datatable", dados.DataTable)
                      relatorio.Dictionary.Synchronize()
                      relatorio.Dictionary.Variables("subtitulo").Value = subtitulo
                      ' The last argument is True when the session reports an unregistered system,
                      ' and the logo comes from the query result.
                      Comum.modPUBLICO.ConfiguraRelatorio(relatorio, dados.Logo, DLLSessao.CaminhoApp, My.Application.Info.Title, Not DLLSessao.EhSistemaRegistrado)
                      Comum.modPUBLICO.TraduzRelatorio(relatorio, DLLSessao)
                      relatorio.Show()
                  End Sub)
    End Sub

#End Region

#Region " Limpar "

    ''' <summary>
    ''' Returns the ids of rows in dataTablePessoas whose AdManual is True. A null AdManual counts
    ''' as False, and an empty array comes back when no row qualifies.
    ''' </summary>
    Private Function MontarListaPessoasAdManual() As Integer()
        Dim aux As New List(Of Integer)

        For Each r As DataRow In dataTablePessoas.Rows
            If Not IsDBNull(r("AdManual")) AndAlso CBool(r("AdManual")) Then
                aux.Add(CInt(r("id")))
            End If
        Next

        Return aux.ToArray
    End Function

#End Region

#Region " Filtros Enchentes "

    ''' <summary>
    ''' Resets every filter on the panel except the date range, and unchecks all equipment.
    ''' </summary>
    Private Sub LimparValoresFiltros()

        cboEMPRESA.SelectedIndex = 0
        cboCLASSIF.SelectedIndex = 0
        mskHORA_INI.Clear()
        mskHORA_FIM.Clear()
        cboTIPOREGISTRO.SelectedIndex = 0
        ' Calls the uncheck-all handler directly; it does not use sender or e, so passing Nothing
        ' is fine.
        btnDESMARCAR_Click(Nothing, Nothing)

        ' Each extra filter combo is reset only when its label has text; a combo with an empty
        ' label is left as it is.
        If lblFILTRO1.Text <> "" Then cboFILTRO1.SelectedIndex = 0
        If lblFILTRO2.Text <> "" Then cboFILTRO2.SelectedIndex = 0
        If lblFILTRO3.Text <> "" Then cboFILTRO3.SelectedIndex = 0
        If lblFILTRO4.Text <> "" Then cboFILTRO4.SelectedIndex = 0
        If lblFILTRO5.Text <> "" Then cboFILTRO5.SelectedIndex = 0

    End Sub

#End Region

#Region " REGISTRO "

    ''' <summary>
    ''' When pnlREGISTRO.Tag holds an id, the stored record is loaded first, so fields this panel
    ''' does not set keep their saved values. Later the Tag also chooses between alter and include.
    ''' </summary>
    Private Sub ProcessarInclusaoRegistro()
        Dim class_Registro As New EventosRegistrosEstacionamento(DLLSessao, False)
        Dim stuRegistro As New EventosRegistrosEstacionamento.stuREGISTRO
        Dim resultado As EventosRegistrosEstacionamento.ResultadoGravacaoRegistro
        Dim Consulta As New Comum.Consultas(DLLSessao)
        Dim classPessoa As New Pessoas(DLLSessao)
        Dim Msg As String = ""
        Dim NIdentificador As String

        If Not IsNothing(pnlREGISTRO.Tag) Then
            class_Registro.LocalizarRegistro(CInt(pnlREGISTRO.Tag), stuRegistro)
        End If

        ' Checks time, date, person and equipment in that order, and stops at the first bad field
        ' with a message.
        If Not IsDate(mskHORA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), MsgBoxStyle.Exclamation)
            mskHORA.Focus()
            Exit Sub
        ElseIf Not IsDate(mskDATA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data corretamente"), MsgBoxStyle.Exclamation)
            mskDATA.Focus()
            Exit Sub
        ElseIf cboNOME.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha uma pessoa corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf cboEQUIPAMENTO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o equipamento corretamente"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        stuRegistro.PessoaID = CInt(cboNOME.SelectedValue)
        If IsDate(mskDATA.Text) Then stuRegistro.Data = CDate(mskDATA.Text)
        ' The time is stored in the form made by Comum.modPUBLICO.Segundos; CarregarDadosRegistro
        ' turns it back into text with HoraSegundos.
        If IsDate(mskHORA.Text) Then stuRegistro.Hora = Comum.modPUBLICO.Segundos(mskHORA.Text)
        stuRegistro.Descricao = txtDESC.Text

        If cboEQUIPAMENTO.SelectedIndex <> -1 Then
            stuRegistro.EquipamentoID = CInt(cboEQUIPAMENTO.SelectedValue)
        Else
            stuRegistro.EquipamentoID = Nothing
        End If

        ' The combo index starts at 0 but TipoRegistro values start at 1, so index 0 becomes 1 and
        ' index 1 becomes 2. CarregarDadosRegistro subtracts 1 to reverse this.
        stuRegistro.Tipo = CType(cboTIPOREGISTROPANELREGISTRO.SelectedIndex + 1, EventosRegistrosEstacionamento.TipoRegistro)
        NIdentificador = classPessoa.RetornarNIdentificador(CInt(cboNOME.SelectedValue))
        stuRegistro.NIdentificador = NIdentificador

        ' The password check runs after the record is built and before anything is written; a
        ' refusal leaves without a message here.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Inclusao) Then Exit Sub

        If IsNothing(pnlREGISTRO.Tag) Then
            resultado = class_Registro.IncluirRegistro(stuRegistro)
        Else
            resultado = class_Registro.AlterarRegistro(CInt(pnlREGISTRO.Tag), stuRegistro)
        End If

        ' Each failure the save layer reports is turned into a translated message, and some also
        ' move focus to the field at fault.
        Select Case resultado
            Case EventosRegistrosEstacionamento.ResultadoGravacaoRegistro.DataVazia
                Msg = DLLSessao.TraduzPalavra("Preencha a data corretamente")
                mskDATA.Focus()
            Case EventosRegistrosEstacionamento.ResultadoGravacaoRegistro.HoraVazia
                Msg = DLLSessao.TraduzPalavra("Preencha a hora corretamente")
                mskHORA.Focus()
            Case EventosRegistrosEstacionamento.ResultadoGravacaoRegistro.RegistroNaoEncontrado
                Msg = DLLSessao.TraduzPalavra("Registro não Encontrado")
            Case EventosRegistrosEstacionamento.ResultadoGravacaoRegistro.DescricaoCaracsInvalidos
                Msg = DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & modPRINCIPAL.MsgCaracteresInvalidos()
                txtDESC.Focus()
            Case EventosRegistrosEstacionamento.ResultadoGravacaoRegistro.UsuarioNaoEncontrado
                Msg = DLLSessao.TraduzPalavra("Usuário não Encontrado")
        End Select

        ' On failure the panel stays open, so the user can correct the entry and save again.
        If resultado <> EventosRegistrosEstacionamento.ResultadoGravacaoRegistro.OK Then
            MsgBox(Msg, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' On success the grid is reloaded before the panel is hidden.
        CarregarDados(False)
        pnlREGISTRO.Visible = False

    End Sub

    ''' <summary>
    ''' Deleting needs a current grid row, then the delete password, then a Yes in the confirmation
    ''' box, in that order.
    ''' </summary>
    Private Sub ProcessarExclusaoRegistro()

        If dgvGRADE.Rows.Count = 0 Or IsNothing(dgvGRADE.CurrentRow) Then
            Beep()
            Exit Sub
        ElseIf Not Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) Then
            Exit Sub
        End If

        If MessageBox.Show(DLLSessao.TraduzPalavra("Tem certeza que deseja excluir o registro selecionado") & "?", DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim class_Registro As New EventosRegistrosEstacionamento(DLLSessao, False)
        Dim resultado As EventosRegistrosEstacionamento.ResultadoExclusaoRegistro

        ' Cell 0 of the grid row holds the record id, the same one CarregarDadosRegistro puts into
        ' pnlREGISTRO.Tag.
        resultado = class_Registro.ExcluirRegistro(CInt(dgvGRADE.CurrentRow.Cells(0).Value))

        Select Case resultado
            Case EventosRegistrosEstacionamento.ResultadoExclusaoRegistro.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case EventosRegistrosEstacionamento.ResultadoExclusaoRegistro.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' The grid is reloaded whatever the result, so a record already gone disappears from the
        ' list too.
        CarregarDados(False)

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Stores the selected record's id in pnlREGISTRO.Tag, so the next save alters this record, and
    ''' fills the panel from the stored record. Fields are enabled before loading and disabled again
    ''' for non-administrators. The type combo is not in AjustarCamposRegistro, so it stays editable
    ''' for everyone.
    ''' </summary>
    Private Sub CarregarDadosRegistro()

        If IsNothing(dgvGRADE.CurrentRow) Then Exit Sub

        AjustarCamposRegistro(True)

        Dim class_Registro As New EventosRegistrosEstacionamento(DLLSessao, False)
        Dim stuRegistro As New EventosRegistrosEstacionamento.stuREGISTRO

        pnlREGISTRO.Tag = CInt(dgvGRADE.CurrentRow.Cells(0).Value)
        class_Registro.LocalizarRegistro(CInt(pnlREGISTRO.Tag), stuRegistro)
        ' Uses the same dd/MM/yyyy text format that mc_DateSelected writes into the date boxes.
        mskDATA.Text = stuRegistro.Data.ToString("dd/MM/yyyy")
        mskHORA.Text = Comum.modPUBLICO.HoraSegundos(stuRegistro.Hora)
        ' The equipment is found in the combo by its id as text.
        Procura_Item_Combo(cboEQUIPAMENTO, stuRegistro.EquipamentoID.ToString)
        txtDESC.Text = stuRegistro.Descricao
        cboTIPOREGISTROPANELREGISTRO.SelectedIndex = stuRegistro.Tipo - 1

        If Not DLLSessao.DadosUsuario.Administrador Then AjustarCamposRegistro(False)
        pnlREGISTRO.Visible = True
        mskDATA.Focus()

    End Sub

    ''' <summary>
    ''' Turns the record panel's date, time, equipment, description, calendar button and reason
    ''' fields on or off together.
    ''' </summary>
    Private Sub AjustarCamposRegistro(ByVal habilitar As Boolean)
        mskDATA.Enabled = habilitar
        mskHORA.Enabled = habilitar
        cboEQUIPAMENTO.Enabled = habilitar
        txtDESC.Enabled = habilitar
        btnDATA.Enabled = habilitar
        cboMOTIVO.Enabled = habilitar
    End Sub

#End Region

#Region " Eventos "

    Private Sub frmACESSOPESSOAL_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The start date gets focus each time the form is activated, not only the first time.
        mskDATA_INI.Focus()
    End Sub

    Private Sub frmACESSOPESSOAL_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Defines the ID, Nome and AdManual columns before anything else runs, because the rows
        ' added later and MontarListaPessoasAdManual read them by name.
        With dataTablePessoas
            .Columns.Add("ID", GetType(Integer))
            .Columns.Add("Nome", GetType(String))
            .Columns.Add("AdManual", GetType(Boolean))
        End With

        DLLSessao.TraduzTela(Me, ToolTip)
        AjustarTela()
        EncherCombos()

    End Sub

    ''' <summary>
    ''' Selects the person chosen in the search window. If that person is not in the name combo yet,
    ''' they are added through IncluiPessoa with the flag True and the search is repeated.
    ''' </summary>
    Private Sub btnPROCURAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPROCURAR.Click
        Dim Codigo As Integer
        Dim classPessoa As New Pessoas(DLLSessao)

        Codigo = AbrePessoasProcura(0, False)

        ' For an Integer, Nothing equals 0, so this leaves when the search returns 0.
        If Codigo = Nothing Then Exit Sub

        Procura_Item_Combo(cboNOME, Codigo.ToString)

        If cboNOME.SelectedIndex = -1 Then

            cboNOME.Enabled = True

            Dim nome As String = classPessoa.RetornaNome(Codigo)
            IncluiPessoa(nome, Codigo, True)

            Procura_Item_Combo(cboNOME, Codigo.ToString)

        End If

    End Sub

    Private Sub lnkCONSULTA_CADASTRO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONSULTA_CADASTRO.LinkClicked
        ' Without a selected person there is no id to open the person form with.
        If cboNOME.SelectedIndex = -1 Then Exit Sub
        Abre_Form(frmPESSOA_DADOS)
        Call frmPESSOA_DADOS.Carrega_dados(CInt(cboNOME.SelectedValue))
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        pnlFILTROS.Visible = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        AplicarFiltros()
    End Sub

    Private Sub btnFILTRAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFILTRAR.Click
        pnlFILTROS.BringToFront()
        CentralizaObjeto(pnlFILTROS, Me)
        pnlFILTROS.Visible = True
        cboEMPRESA.Focus()
    End Sub

    Private Sub btnATUALIZAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnATUALIZAR.Click
        ' The refresh button is off while the grid reloads, so it cannot be pressed twice.
        btnATUALIZAR.Enabled = False
        CarregarDados(False)
        btnATUALIZAR.Enabled = True
    End Sub

    Private Sub btnDATA_INI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_INI.Click

        ' Each calendar button places the shared calendar next to itself, starts it on the field's
        ' current date when that date is valid, and writes the target name into mc.Tag.
        mc.BringToFront()
        mc.Left = btnDATA_INI.Left
        mc.Top = btnDATA_INI.Top

        If IsDate(mskDATA_INI.Text) Then mc.SetDate(CDate(mskDATA_INI.Text))

        mc.Visible = True
        mc.Tag = "ini"

    End Sub

    Private Sub btnDATA_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATA_FIM.Click

        mc.BringToFront()
        ' Moves the calendar half its width left of the button; with a width of 200 it starts 100
        ' px left of the button.
        mc.Left = btnDATA_FIM.Left - mc.Width \ 2
        mc.Top = btnDATA_FIM.Top

        If IsDate(mskDATA_FIM.Text) Then mc.SetDate(CDate(mskDATA_FIM.Text))

        mc.Visible = True
        mc.Tag = "fim"

    End Sub

    ''' <summary>
    ''' Sends the picked date to the field named by the Tag that a date button set, in dd/MM/yyyy
    ''' form, and then hides the calendar.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected

        Select Case mc.Tag.ToString

            Case "ini" : mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim" : mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "data" : mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")

        End Select

        mc.Visible = False
    End Sub

    ''' <summary>
    ''' Keeps four panels centred with integer division; a form 800 wide and a panel 300 wide give
    ''' Left = 400 - 150 = 250.
    ''' </summary>
    Private Sub frmACESSOPESSOAL_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SecPANEL1.Refresh()
        pnlVAZIO.Left = Me.Width \ 2 - pnlVAZIO.Width \ 2
        pnlVAZIO.Top = Me.Height \ 2 - pnlVAZIO.Height \ 2
        pnlREGISTRO.Left = Me.Width \ 2 - pnlREGISTRO.Width \ 2
        pnlREGISTRO.Top = Me.Height \ 2 - pnlREGISTRO.Height \ 2
        pnlIMPRIMIR.Left = Me.Width \ 2 - pnlIMPRIMIR.Width \ 2
        pnlIMPRIMIR.Top = Me.Height \ 2 - pnlIMPRIMIR.Height \ 2
        pnlARQUIVO.Left = Me.Width \ 2 - pnlARQUIVO.Width \ 2
        pnlARQUIVO.Top = Me.Height \ 2 - pnlARQUIVO.Height \ 2
    End Sub

    Private Sub btnDATA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDATA.Click
        mc.BringToFront()
        ' btnDATA sits inside pnlREGISTRO, so the panel's position is added to place the calendar
        ' in the same coordinates as the other date buttons use.
        mc.Left = pnlREGISTRO.Left + btnDATA.Left - mc.Width \ 2
        mc.Top = pnlREGISTRO.Top + btnDATA.Top

        If IsDate(mskDATA.Text) Then mc.SetDate(CDate(mskDATA.Text))

        mc.Visible = True
        mc.Tag = "data"

    End Sub

    Private Sub dgvGRADE_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvGRADE.ColumnHeaderMouseClick
        ' Cells are repainted after a header click, since the click can reorder the grid rows.
        PintarCelulas()
    End Sub

    Private Sub dgvGRADE_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvGRADE.DoubleClick
        CarregarDadosRegistro()
    End Sub

    Private Sub cboNOME_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNOME.SelectedIndexChanged

        ' While cboNOME.Tag is set, selection changes are ignored, so the photo and the grid are
        ' not reloaded.
        If Not cboNOME.Tag Is Nothing Then Exit Sub

        If cboNOME.SelectedIndex = -1 Then
            Exit Sub
        End If

        CarregarFoto()
        CarregarDados(True)

    End Sub

#End Region

#Region " Imprimir "

    Private Sub btnIMPRIMIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMPRIMIR.Click
        pnlIMPRIMIR.Visible = True
    End Sub

    Private Sub btnIMP_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMP_FECHAR.Click
        pnlIMPRIMIR.Visible = False
    End Sub

    Private Sub btnIMP_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMP_OK.Click
        ProcessarImpressao()
    End Sub

#End Region

#Region " Limpar "

    Private Sub btnLIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLIMPAR.Click
        LimparValoresFiltros()
    End Sub

#End Region

#Region " Equipamentos "

    ''' <summary>
    ''' Goes through the equipment list, selecting each item and checking it, then clears the
    ''' selection and gives the list focus. btnDESMARCAR does the same but unchecks.
    ''' </summary>
    Private Sub btnMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR.Click
        Dim i As Integer

        With lstEQUIPAMENTOS
            For i = 0 To .Items.Count - 1
                .SelectedIndex = i
                .SetItemChecked(.SelectedIndex, True)
            Next
            .SelectedIndex = -1
            .Focus()
        End With

    End Sub

    Private Sub btnDESMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR.Click
        Dim i As Integer

        With lstEQUIPAMENTOS
            For i = 0 To .Items.Count - 1
                .SelectedIndex = i
                .SetItemChecked(.SelectedIndex, False)
            Next
            .SelectedIndex = -1
            .Focus()
        End With

    End Sub

#End Region

    Private Sub mskDATA_INI_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mskDATA_INI.TextChanged
        ' An invalid start date turns the data off through AtivarDados(False); a valid date does
        ' not turn it back on here.
        If Not IsDate(mskDATA_INI.Text) Then
            AtivarDados(False)
        End If
    End Sub

    Private Sub mskDATA_FIM_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mskDATA_FIM.TextChanged
        If Not IsDate(mskDATA_FIM.Text) Then
            AtivarDados(False)
        End If
    End Sub

    Private Sub optREL_PRESENCA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optREL_PRESENCA.CheckedChanged
        ' The blank-days option applies only to the attendance report; leaving that mode also
        ' unchecks it.
        If optREL_PRESENCA.Checked Then
            chkINCLUIR_DIAS_EM_BRANCO.Enabled = True
        Else
            chkINCLUIR_DIAS_EM_BRANCO.Enabled = False
            chkINCLUIR_DIAS_EM_BRANCO.Checked = False
        End If
    End Sub

    Private Sub lnkINCLUIR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINCLUIR.LinkClicked
        ' Tag Nothing makes the next save include a new record, and type index 1 makes it default
        ' to TipoRegistro 2.
        pnlREGISTRO.Tag = Nothing
        mskDATA.Clear()
        mskHORA.Clear()
        txtDESC.Clear()
        cboEQUIPAMENTO.SelectedIndex = -1
        cboTIPOREGISTROPANELREGISTRO.SelectedIndex = 1
        pnlREGISTRO.Visible = True
        mskDATA.Focus()
    End Sub

    Private Sub lnkALTERAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALTERAR.LinkClicked
        CarregarDadosRegistro()
    End Sub

    Private Sub lnkEXCLUIR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEXCLUIR.LinkClicked
        ProcessarExclusaoRegistro()
    End Sub

End Class
