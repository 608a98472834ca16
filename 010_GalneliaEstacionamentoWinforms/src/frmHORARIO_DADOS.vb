' Edits one schedule: a name plus a list of time-range items held in the in-memory table dtITENS
' and shown in dgvGRADE. Carrega_dados fills the name and dtITENS from the database. It relies on
' Ajusta_Tela, run from Load, having already created the dtITENS columns, so the form must be
' loaded before it is called. The item panel pnlHORARIOS opens from btnADICIONAR with Tag -1 or
' from a grid double-click with Tag set to the row position, and btnOK writes the panel back into
' dtITENS as a new row or over the tagged row. btnCONCLUIR saves the header, deletes every stored
' item of the schedule together with its device links, then inserts each dtITENS row and its
' devices again.
Imports System.Text
Imports Galnelia.ControlsNet
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.Estacionamento.HorariosItens
Public Class frmHORARIO_DADOS

    ''' <summary>
    ''' Id of the schedule being edited, where 0 means a new one. Carrega_dados sets it after a
    ''' successful lookup, and btnCONCLUIR sets it after an insert by looking the id up through the
    ''' saved name.
    ''' </summary>
    Public xID_HORARIO As Integer

    ''' <summary>
    ''' Working copy of the items. Column "estrutura" holds the stuHORARIOITENS that is actually
    ''' saved, "dias" and "n_acessos" are display text only, and "itens_equipamentos" holds a
    ''' String() of device ids or no value. Columns are added in Ajusta_Tela.
    ''' </summary>
    Private dtITENS As New DataTable

    ''' <summary>
    ''' Loads schedule xID into the form. If LocalizarHorario returns False, xID_HORARIO, the grid
    ''' and the fields stay as they were and only the cursor is toggled.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim clsHorarios As New Horarios(DLLSessao)

        Dim stuHorarios As New Horarios.stuHORARIO
        Dim clsConsulta As New Consultas(DLLSessao)
        Dim TabelaItens As New DataTable
        Dim clsHorarioitens As New HorariosItens(DLLSessao)
        Dim stuHorariosItens As New HorariosItens.stuHORARIOITENS
        Dim clsUsuarios As New Usuarios(DLLSessao)

        If clsHorarios.LocalizarHorario(xID, stuHorarios) Then

            xID_HORARIO = xID

            'Carrega_Dados
            txtNOME.Text = stuHorarios.Nome

            Dim Linha As DataRow
            ' Clears earlier rows so that calling the method again does not duplicate items.
            dtITENS.Rows.Clear()
            ' Items come back ordered by start time, so the grid order and the 1-based "index"
            ' numbering follow inicio.
            TabelaItens = clsConsulta.RetornaTabela("SELECT ID, HORARIO_ID, SEG, TER, QUA, QUI, SEX, SAB, DOM, FER," & _
                                                    "INICIO, FIM, LIMITE_ACESSOS, TIPO_LIMITE, LIBERAR " & _
                                                    "FROM HORARIOS_ITENS WHERE HORARIO_ID = " & xID_HORARIO.ToString _
                                                    & " order by inicio")

            Dim Dias As New Text.StringBuilder
            For Each TabelaItensRow As DataRow In TabelaItens.Rows

                ' The same stuHorariosItens variable is filled again on every pass; fields that
                ' are not assigned below keep whatever the previous row set.
                stuHorariosItens.HorarioID = Me.xID_HORARIO
                stuHorariosItens.Inicio = TabelaItensRow("inicio").ToString
                stuHorariosItens.Fim = TabelaItensRow("fim").ToString
                ' A null limite_acessos turns into an empty string through ToString and is stored
                ' as 0, which is shown as "Livre" further down.
                If TabelaItensRow("limite_acessos").ToString <> "" Then
                    stuHorariosItens.LimiteAcessos = TabelaItensRow("limite_acessos")
                Else
                    stuHorariosItens.LimiteAcessos = 0
                End If

                ' Maps stored codes 0 to 3 onto the enum. Any other code leaves TipoLimite as the
                ' previous row left it.
                Select Case Val(TabelaItensRow("tipo_limite"))

                    Case 0
                        stuHorariosItens.TipoLimite = Comum.TipoLimiteItemHorario.PorDia
                    Case 1
                        stuHorariosItens.TipoLimite = Comum.TipoLimiteItemHorario.PorSemana
                    Case 2
                        stuHorariosItens.TipoLimite = Comum.TipoLimiteItemHorario.PorMes
                    Case 3
                        stuHorariosItens.TipoLimite = Comum.TipoLimiteItemHorario.PorDiasSemana

                End Select

                ' Empties the builder so each row's day list starts fresh.
                Dias.Remove(0, Dias.Length)
                ' These day columns must be non-null, because CType of DBNull to Boolean throws
                ' InvalidCastException.
                stuHorariosItens.Segunda = CType(TabelaItensRow("seg"), Boolean)
                stuHorariosItens.Terca = CType(TabelaItensRow("ter"), Boolean)
                stuHorariosItens.Quarta = CType(TabelaItensRow("qua"), Boolean)
                stuHorariosItens.Quinta = CType(TabelaItensRow("qui"), Boolean)
                stuHorariosItens.Sexta = CType(TabelaItensRow("sex"), Boolean)
                stuHorariosItens.Sabado = CType(TabelaItensRow("sab"), Boolean)
                stuHorariosItens.Domingo = CType(TabelaItensRow("dom"), Boolean)
                stuHorariosItens.Feriado = CType(TabelaItensRow("fer"), Boolean)

                ' Each set flag appends its abbreviation, passed through TraduzPalavra, followed
                ' by a comma.
                If stuHorariosItens.Segunda Then Dias.Append(DLLSessao.TraduzPalavra("Seg") & ",")
                If stuHorariosItens.Terca Then Dias.Append(DLLSessao.TraduzPalavra("Ter") & ",")
                If stuHorariosItens.Quarta Then Dias.Append(DLLSessao.TraduzPalavra("Qua") & ",")
                If stuHorariosItens.Quinta Then Dias.Append(DLLSessao.TraduzPalavra("Qui") & ",")
                If stuHorariosItens.Sexta Then Dias.Append(DLLSessao.TraduzPalavra("Sex") & ",")
                If stuHorariosItens.Sabado Then Dias.Append(DLLSessao.TraduzPalavra("Sáb") & ",")
                If stuHorariosItens.Domingo Then Dias.Append(DLLSessao.TraduzPalavra("Dom") & ",")
                If stuHorariosItens.Feriado Then Dias.Append(DLLSessao.TraduzPalavra("Fer") & ",")

                ' A nonzero Integer converts to True, so the trailing comma is dropped only when
                ' something was appended. For example, Seg and Sex give "Seg,Sex," and then
                ' "Seg,Sex"; with no day set the text stays empty.
                If Dias.Length Then Dias.Remove(Dias.Length - 1, 1)

                Dim DiasSemana As String = ""
                ' A nonzero limit becomes the count plus its unit, e.g. 3 with PorSemana gives "3
                ' por semana"; a limit of 0 gives "Livre".
                If stuHorariosItens.LimiteAcessos Then

                    Select Case stuHorariosItens.TipoLimite
                        Case Comum.TipoLimiteItemHorario.PorDia
                            DiasSemana = stuHorariosItens.LimiteAcessos & " " & DLLSessao.TraduzPalavra("por dia")
                        Case Comum.TipoLimiteItemHorario.PorSemana
                            DiasSemana = stuHorariosItens.LimiteAcessos & " " & DLLSessao.TraduzPalavra("por semana")
                        Case Comum.TipoLimiteItemHorario.PorMes
                            DiasSemana = stuHorariosItens.LimiteAcessos & " " & DLLSessao.TraduzPalavra("por mês")
                        Case Comum.TipoLimiteItemHorario.PorDiasSemana
                            DiasSemana = stuHorariosItens.LimiteAcessos & " " & DLLSessao.TraduzPalavra("dia(s) por semana")
                    End Select

                Else
                    DiasSemana = DLLSessao.TraduzPalavra("Livre")

                End If

                ' Strips parentheses and spaces from the device link text before splitting it on
                ' commas, so a value shaped like "(4, 7)" becomes "4,7" and then {"4","7"}.
                Dim equipamentos As String = clsHorarioitens.RetornaLigacoesEquipamentos(CInt(TabelaItensRow("id"))).
                                                             Replace("(", "").Replace(")", "").Replace(" ", "")
                Dim eqpsArray As String() = Nothing
                ' With no linked devices eqpsArray stays Nothing. Later readers check the cell for
                ' DBNull before casting it to String().
                If Not String.IsNullOrEmpty(equipamentos) Then eqpsArray = equipamentos.Split(",")

                ' A null liberar falls back to TipoLiberar.AmbosLados.
                If Not TabelaItensRow("liberar") Is DBNull.Value Then
                    stuHorariosItens.Liberar = CType(TabelaItensRow("liberar"), Short)
                Else
                    stuHorariosItens.Liberar = TipoLiberar.AmbosLados
                End If

                Linha = dtITENS.NewRow
                ' "index" is a 1-based key in load order. The grid keeps it in hidden column 0,
                ' and edit and delete use it to find the dtITENS row.
                Linha("index") = dtITENS.Rows.Count + 1
                Linha("inicio") = stuHorariosItens.Inicio
                Linha("fim") = stuHorariosItens.Fim
                Linha("dias") = Dias.ToString
                Linha("n_acessos") = DiasSemana
                ' The whole structure is kept in the row; btnCONCLUIR saves it later, and a
                ' double-click reads it back into the panel.
                Linha("estrutura") = stuHorariosItens
                Linha("itens_equipamentos") = eqpsArray

                dtITENS.Rows.Add(Linha)

            Next

            ' Shows the creating user's name and the creation time in day/month/year 24-hour
            ' format.
            txtINCLUIDO.Text = clsUsuarios.RetornaNome(stuHorarios.ControleReg.CriacaoIDUsuario) & " - " & _
                               stuHorarios.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")

            ' A nonzero alteration user id counts as True; a 0 id leaves txtALTERADO untouched.
            If stuHorarios.ControleReg.AlteracaoIDUsuario Then
                txtALTERADO.Text = clsUsuarios.RetornaNome(stuHorarios.ControleReg.AlteracaoIDUsuario) & " - " & _
                                   stuHorarios.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            pnlUSUARIOS.Visible = True
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            txtNOME.Focus()

            ' Disables saving when VerificaRestricaoCadastro reports a restriction on the Alterar
            ' action of the Horarios screen for the logged-in user.
            Dim clsRestricoes As New RestricoesCadastros(DLLSessao)
            btnCONCLUIR.Enabled = Not clsRestricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                                              RestricoesCadastros.TiposTelasCadastro.Horarios,
                                                                              RestricoesCadastros.TiposAcao.Alterar)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Releases the item table when the form closes and requests a garbage collection.
    ''' </summary>
    Private Sub frmHORARIO_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        dtITENS.Dispose()
        GC.Collect()
    End Sub

    Private Sub frmHORARIO_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Ajusta_Tela()
    End Sub

    ''' <summary>
    ''' Prepares the form once on Load. It must run before Carrega_dados, because that method writes
    ''' to dtITENS columns created here.
    ''' </summary>
    Private Sub Ajusta_Tela()
        DLLSessao.TraduzTela(Me, ToolTipHorario_Dados, )

        Top = 30
        Left = 110
        pnlITENS_EQUIPAMENTOS.Location = New Point(10, 10)

        With dtITENS

            ' Column order matters: dgvGRADE generates its columns from this table and the setup
            ' below addresses them by position 0 to 6.
            .Columns.Add("index", GetType(Int32))
            .Columns.Add("Inicio", GetType(String))
            .Columns.Add("Fim", GetType(String))
            .Columns.Add("Dias", GetType(String))
            .Columns.Add("n_acessos", GetType(String))
            .Columns.Add("estrutura", GetType(Galnelia.Estacionamento.HorariosItens.stuHORARIOITENS))
            .Columns.Add("itens_equipamentos", GetType(Object))
        End With

        With dgvGRADE
            ' Position 0 (index), 5 (estrutura) and 6 (itens_equipamentos) are hidden, so only
            ' start, end, days and access limit are visible.
            .DataSource = dtITENS
            .Columns(0).Visible = False
            .Columns(1).Width = 60
            .Columns(1).HeaderText = "Início"
            .Columns(2).Width = 60
            .Columns(2).HeaderText = "Fim"
            .Columns(3).Width = 280
            .Columns(3).HeaderText = "Dias"
            .Columns(4).Width = 180
            .Columns(4).HeaderText = "Limite de Acessos"
            .Columns(5).Visible = False
            .Columns(6).Visible = False
        End With

        ' The item order has to match TipoLimiteItemHorario values 0 to 3. btnOK maps
        ' SelectedIndex to the enum, and the double-click sets SelectedIndex straight from
        ' TipoLimite.
        With cboLIMITE
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("por dia", True))
            .Items.Add(DLLSessao.TraduzPalavra("por semana", True))
            .Items.Add(DLLSessao.TraduzPalavra("por mês", True))
            .Items.Add(DLLSessao.TraduzPalavra("dia(s) por semana", True))
            .EndUpdate()
        End With

        ' The SelectedIndex of this list is stored directly as Liberar, and the double-click sets
        ' it back from Liberar, so the order defines the stored values.
        With cboLIBERAR
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Ambos Lados"))
            .Items.Add(DLLSessao.TraduzPalavra("Entrada"))
            .Items.Add(DLLSessao.TraduzPalavra("Saída"))
            .EndUpdate()
            .SelectedIndex = 0
        End With

        Dim Consulta As New Consultas(DLLSessao)
        ' Fills the device checklist. Its "id" value is what ends up in itens_equipamentos and is
        ' matched again when an item is reopened.
        lstITENS_EQUIPAMENTOS.DataSource = Consulta.RetornaTabela("select id, codigo + ' - ' + descricao as descricao " &
                                                                  "from equipamentos order by codigo")
        lstITENS_EQUIPAMENTOS.DisplayMember = "descricao"
        lstITENS_EQUIPAMENTOS.ValueMember = "id"

        ' Centers both panels once at startup; afterwards the Resize handler keeps them centered.
        frmHORARIO_DADOS_Resize(Nothing, Nothing)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Horários")
        DLLSessao.TraduzGrid(dgvGRADE)

        lblSTATUS.Left = Label1.Left + Label1.Width + 8
        Label10.Text = "(0= " & DLLSessao.TraduzPalavra("livre") & ")"

        ' Replaces each day text in place with its TraduzPalavra result. Positions 0 to 7 stand
        ' for Segunda through Feriado in btnOK and in the double-click.
        For i As Integer = 0 To lstSEMANA.Items.Count - 1
            lstSEMANA.Items(i) = DLLSessao.TraduzPalavra(lstSEMANA.Items(i).ToString)
        Next

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the whole schedule. The header goes first, and its result decides whether the items
    ''' are written at all.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If Not Testa_Senha(Usuarios.TipoSenha.cadastro) Then Exit Sub

        ' A schedule needs at least one time range before anything is written.
        If dtITENS.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Informe ao menos uma faixa de horário"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim CL_HORARIOS As New Horarios(DLLSessao)
        Dim STU_HORARIOS As New Horarios.stuHORARIO
        Dim CLS_HORARIOITENS As New HorariosItens(DLLSessao)
        Dim STU_HORARIOITENS As New HorariosItens.stuHORARIOITENS
        Dim clsConsulta As New Consultas(DLLSessao)

        ' Only the name is placed in the header structure for IncluirHorario or AlterarHorario.
        STU_HORARIOS.Nome = txtNOME.Text
        btnCONCLUIR.Enabled = False

        Dim resultado As Horarios.ResultadoGravacaoHorario

        ' A 0 id means the schedule is inserted; otherwise the existing record is updated.
        If xID_HORARIO = 0 Then
            resultado = CL_HORARIOS.IncluirHorario(STU_HORARIOS)
        Else
            resultado = CL_HORARIOS.AlterarHorario(xID_HORARIO, STU_HORARIOS)
        End If

        btnCONCLUIR.Enabled = True

        ' Each listed failure shows a message and stops before any item is touched. Any other
        ' result goes on to save the items.
        Select Case resultado

            Case Horarios.ResultadoGravacaoHorario.CaracteresInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & "Nome' " & _
                                DLLSessao.TraduzPalavra("contém caracteres inválidos") & ControlChars.Cr & _
                                MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNOME.Focus()
                Exit Sub

            Case Horarios.ResultadoGravacaoHorario.ExisteHorario
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um horário cadastrado com este nome"), _
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNOME.Focus()
                Exit Sub

            Case Horarios.ResultadoGravacaoHorario.NomeNaoInformado
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("nome"), _
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNOME.Focus()
                Exit Sub

            Case Horarios.ResultadoGravacaoHorario.RegistroNaoExiste
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado"), _
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            Case Horarios.ResultadoGravacaoHorario.UsuarioNaoExiste
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado"), _
                                DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

        End Select

        '*** Incluir ou Alterar Itens
        If Me.xID_HORARIO = 0 Then Me.xID_HORARIO = CL_HORARIOS.RetornaID(STU_HORARIOS.Nome)

        ' Keeps the button disabled while the items are rewritten; every validation failure below
        ' turns it back on.
        btnCONCLUIR.Enabled = False

        ' Device links are deleted first, while the item ids can still be found by horario_id.
        ' After ExcluirItemHorarioGrupo runs, that query would no longer find them.
        Using Tabela As DataTable = clsConsulta.RetornaTabela("select id from horarios_itens where horario_id = " &
                                                               Me.xID_HORARIO)
            For Each Linha As DataRow In Tabela.Rows
                CLS_HORARIOITENS.ApagaItensEquipamentos(CInt(Linha("id")))
            Next
        End Using

        CLS_HORARIOITENS.ExcluirItemHorarioGrupo(Me.xID_HORARIO)

        ' Inserts the grid items in dtITENS order. On a failure, the items already inserted in
        ' earlier passes stay saved, and AvisoInconsistencia reopens the failing row for editing.
        For pos As Integer = 0 To dtITENS.Rows.Count - 1
            STU_HORARIOITENS = dtITENS.Rows(pos)("estrutura")
            STU_HORARIOITENS.HorarioID = Me.xID_HORARIO
            ' Each item gets its loop position, starting at 0, as its ID.
            STU_HORARIOITENS.ID = pos

            Select Case CLS_HORARIOITENS.IncluirItemHorario(STU_HORARIOITENS)

                Case HorariosItens.ResultadoGravacaoItensHorario.CaracteresInvalidos
                    MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & "Fim' " & _
                                    DLLSessao.TraduzPalavra("contém caracteres inválidos") & ControlChars.Cr & _
                                    MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    AvisoInconsistencia(pos, mskFIM)
                    btnCONCLUIR.Enabled = True
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.CamposObrigatorioNaoInformado_4
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & _
                                    DLLSessao.TraduzPalavra("Fim") & "'", _
                                    DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    AvisoInconsistencia(pos, mskFIM)
                    btnCONCLUIR.Enabled = True
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.ErroAoGravarRegistro_7
                    MessageBox.Show(DLLSessao.TraduzPalavra("Não foi possível salvar o registro"),
                          DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.CaracteresInvalidos_1
                    MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & DLLSessao.TraduzPalavra("Início") & "' " & _
                                    DLLSessao.TraduzPalavra("contém caracteres inválidos") & ControlChars.Cr & _
                                    MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    AvisoInconsistencia(pos, mskINICIO)
                    btnCONCLUIR.Enabled = True
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.CamposObrigatorioNaoInformado_2
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & _
                                    DLLSessao.TraduzPalavra("Início"), _
                                    DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    AvisoInconsistencia(pos, mskINICIO)
                    btnCONCLUIR.Enabled = True
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.ValidaHora_5
                    MessageBox.Show(DLLSessao.TraduzPalavra("A hora final deve ser maior que a hora inicial"), _
                        DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    AvisoInconsistencia(pos, mskINICIO)
                    btnCONCLUIR.Enabled = True
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.RegistroNaoExiste_8
                    MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado"), _
                        DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.UsuarioNaoExiste_9
                    MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado"), _
                        DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub

                Case HorariosItens.ResultadoGravacaoItensHorario.OK

                    ' Takes the highest ID among this schedule's items as the item just inserted,
                    ' and uses it to attach that item's devices.
                    clsConsulta.PreparaSelectComando("select id from horarios_itens where horario_id = @horario_id order by id desc", 1)
                    clsConsulta.Insere_Parametro("@horario_id", Me.xID_HORARIO, DBA.TiposCampos.Inteiro)
                    Dim idItem As Integer = clsConsulta.RetornaSelectComando().Rows(0)("id")

                    Dim itensEqps() As String = Nothing
                    ' The cell is cast to String() only when it holds a value; a null cell means
                    ' the item has no device restriction.
                    If Not dtITENS.Rows(pos)("itens_equipamentos") Is DBNull.Value Then _
                       itensEqps = CType(dtITENS.Rows(pos)("itens_equipamentos"), String())

                    If itensEqps IsNot Nothing Then
                        For Each eqpID As String In itensEqps
                            ' Each id string came from the device list's "id" column, so
                            ' Integer.Parse expects plain digits.
                            CLS_HORARIOITENS.IncluiItensEquipamentos(idItem, Integer.Parse(eqpID))
                        Next
                    End If

            End Select
        Next

        ' Refreshes the parent list through frmHORARIO and closes only after every item was
        ' inserted.
        btnCONCLUIR.Enabled = True
        frmHORARIO.Atualiza_Grade()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Hides both the item editor and the device panel without applying any change.
    ''' </summary>
    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        pnlHORARIOS.Visible = False
        pnlITENS_EQUIPAMENTOS.Visible = False
    End Sub

    ''' <summary>
    ''' Checks the item panel before btnOK uses it. It shows a message, focuses the offending field
    ''' where one is named, and returns False on the first problem it finds.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        If Not IsDate(mskINICIO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o") & " " & DLLSessao.TraduzPalavra("Início") & " " & _
                   DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            mskINICIO.Focus()
            Return False
        End If

        If Not IsDate(mskFIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o") & " " & DLLSessao.TraduzPalavra("Fim") & " " & _
                   DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            mskFIM.Focus()
            Return False
        End If

        ' Equal start and end times pass this check; only a start later than the end is refused.
        If CDate(mskINICIO.Text) > CDate(mskFIM.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("A Hora Inicial deve ser menor que a Hora Final"), MsgBoxStyle.Exclamation)
            Return False
        End If

        ' Only the days-per-week type validates the number. An empty text returns True at once,
        ' and numbers 0 to 7 pass, e.g. "5" passes and "8" is refused. For the other types any
        ' text passes, and btnOK then leaves LimiteAcessos at 0 unless the text is numeric.
        If cboLIMITE.SelectedIndex = 3 Then 'Dia(s) por semana

            If Not IsNumeric(txtN_ACESSOS.Text) Then
                If txtN_ACESSOS.Text.Equals("") Then Return True
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & lblNAcessos.Text & " " & _
                       DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
                txtN_ACESSOS.Focus()
                Return False
            Else
                If (CInt(txtN_ACESSOS.Text) < 0) Or (CInt(txtN_ACESSOS.Text) > 7) Then
                    MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & lblNAcessos.Text & " " & _
                           DLLSessao.TraduzPalavra("deve ser entre 1 e 7"), MsgBoxStyle.Exclamation)
                    txtN_ACESSOS.Focus()
                    Return False
                End If
            End If

        End If

        Return True

    End Function
    ''' <summary>
    ''' Turns the panel contents into a structure, display strings and device ids, then appends them
    ''' to dtITENS or overwrites the row being edited.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not ConsisteDados() Then Exit Sub

        Dim i As Integer
        Dim String_Dias As New Text.StringBuilder
        Dim STU_HORARIOITENS As New HorariosItens.stuHORARIOITENS

        If IsDate(mskINICIO.Text) Then STU_HORARIOITENS.Inicio = mskINICIO.Text
        If IsDate(mskFIM.Text) Then STU_HORARIOITENS.Fim = mskFIM.Text
        ' Non-numeric text leaves the limit at 0. A numeric value outside the Int16 range makes
        ' CType throw OverflowException.
        If IsNumeric(txtN_ACESSOS.Text) Then STU_HORARIOITENS.LimiteAcessos = CType(txtN_ACESSOS.Text, Int16)

        ' SelectedIndex -1 leaves TipoLimite at its default; limpa_tela always sets index 0.
        Select Case cboLIMITE.SelectedIndex
            Case 0
                STU_HORARIOITENS.TipoLimite = TipoLimiteItemHorario.PorDia
            Case 1
                STU_HORARIOITENS.TipoLimite = TipoLimiteItemHorario.PorSemana
            Case 2
                STU_HORARIOITENS.TipoLimite = TipoLimiteItemHorario.PorMes
            Case 3
                STU_HORARIOITENS.TipoLimite = TipoLimiteItemHorario.PorDiasSemana
        End Select

        STU_HORARIOITENS.Segunda = lstSEMANA.GetItemChecked(0)
        STU_HORARIOITENS.Terca = lstSEMANA.GetItemChecked(1)
        STU_HORARIOITENS.Quarta = lstSEMANA.GetItemChecked(2)
        STU_HORARIOITENS.Quinta = lstSEMANA.GetItemChecked(3)
        STU_HORARIOITENS.Sexta = lstSEMANA.GetItemChecked(4)
        STU_HORARIOITENS.Sabado = lstSEMANA.GetItemChecked(5)
        STU_HORARIOITENS.Domingo = lstSEMANA.GetItemChecked(6)
        STU_HORARIOITENS.Feriado = lstSEMANA.GetItemChecked(7)

        ' Selects each checked day to read its text, then joins the first three characters of
        ' those texts with commas. The stored flags above are read by position, not by text.
        For i = 0 To 7
            If lstSEMANA.GetItemChecked(i) Then
                lstSEMANA.SelectedIndex = i
                String_Dias.Append(lstSEMANA.SelectedItem.ToString.Substring(0, 3))
                String_Dias.Append(",")
            End If
        Next
        If String_Dias.Length Then String_Dias.Remove(String_Dias.Length - 1, 1)
        ' Drops the temporary selection used for reading the texts.
        lstSEMANA.SelectedIndex = -1

        Dim numAcess As String
        ' A nonzero limit is shown with the combo's current text, e.g. 5 with "por semana"
        ' selected gives "5 por semana".
        If STU_HORARIOITENS.LimiteAcessos Then
            numAcess = STU_HORARIOITENS.LimiteAcessos.ToString & " " _
                       & cboLIMITE.SelectedItem.ToString
        Else
            numAcess = DLLSessao.TraduzPalavra("Livre")
        End If

        Dim idEqps As New StringBuilder
        Dim itensEqps() As String = Nothing
        ' Builds a comma list of the checked device ids and splits it again. For example, checked
        ' ids 3 and 9 give "3,9" and then {"3","9"}; with nothing checked itensEqps stays Nothing.
        For index As Integer = 0 To lstITENS_EQUIPAMENTOS.CheckedItems.Count - 1
            ' A nonzero index is True, so a comma goes before every id except the first one.
            If index Then idEqps.Append(","c)
            idEqps.Append(DirectCast(lstITENS_EQUIPAMENTOS.CheckedItems(index), DataRowView)("id").ToString)
        Next
        If idEqps.Length Then itensEqps = idEqps.ToString.Split(",")

        ' Stores the position in cboLIBERAR as the release mode.
        STU_HORARIOITENS.Liberar = CType(cboLIBERAR.SelectedIndex, Short)

        ' Tag -1 marks add mode. Any other Tag is the dtITENS position set by the double-click,
        ' and a Tag of Nothing also takes the Else branch, where CInt(Nothing) gives 0.
        If Not IsNothing(pnlHORARIOS.Tag) AndAlso CInt(pnlHORARIOS.Tag) = -1 Then

            Dim Linha = dtITENS.NewRow

            ' Uses MAX+1 rather than the row count so that indexes stay unique after deletions.
            ' For example, with indexes 1, 2 and 4 left the next is 5; in an empty table MAX
            ' returns DBNull and the first index is 1.
            Dim maxIndex As Object = dtITENS.Compute("MAX([index])", "")
            Linha("index") = If(IsDBNull(maxIndex), 0, CInt(maxIndex)) + 1
            Linha("inicio") = STU_HORARIOITENS.Inicio
            Linha("fim") = STU_HORARIOITENS.Fim
            Linha("dias") = String_Dias.ToString
            Linha("n_acessos") = numAcess
            Linha("estrutura") = STU_HORARIOITENS
            Linha("itens_equipamentos") = itensEqps

            dtITENS.Rows.Add(Linha)

        Else

            ' Overwrites every field of the edited row except its index, so the grid position key
            ' stays the same.
            With dtITENS.Rows(CInt(pnlHORARIOS.Tag))
                .Item("inicio") = STU_HORARIOITENS.Inicio
                .Item("fim") = STU_HORARIOITENS.Fim
                .Item("dias") = String_Dias.ToString
                .Item("n_acessos") = numAcess
                .Item("estrutura") = STU_HORARIOITENS
                .Item("itens_equipamentos") = itensEqps
            End With

        End If

        dgvGRADE.Refresh()

        pnlHORARIOS.Visible = False
        btnADICIONAR.Focus()
    End Sub

    ''' <summary>
    ''' Opens the panel in add mode with cleared fields.
    ''' </summary>
    Private Sub btnADICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADICIONAR.Click

        ' Unchecking the box runs its CheckedChanged handler, which clears the device checks and
        ' disables the list. limpa_tela itself leaves cboLIBERAR and the devices as they were.
        chkITENS_INFORMAR_EQUIPAMENTOS.Checked = False

        pnlHORARIOS.Tag = -1

        limpa_tela()
        pnlHORARIOS.Visible = True
        mskINICIO.Focus()

    End Sub

    ''' <summary>
    ''' Resets the time, limit, limit type and day checks of the item panel.
    ''' </summary>
    Private Sub limpa_tela()

        Dim i As Integer

        mskINICIO.Clear()
        mskFIM.Clear()
        txtN_ACESSOS.Text = ""
        cboLIMITE.SelectedIndex = 0

        For i = 0 To lstSEMANA.Items.Count - 1
            lstSEMANA.SetItemChecked(i, False)
        Next

    End Sub

    ''' <summary>
    ''' Opens the panel to edit the current grid row. It reads CurrentRow instead of e because
    ''' btnALTERAR and AvisoInconsistencia call it with Nothing arguments.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        limpa_tela()

        ' Turns the hidden index in column 0 into the dtITENS position. btnOK later uses that
        ' position, through pnlHORARIOS.Tag, to choose the row it overwrites.
        Dim xPos As Integer = Procura_Item_Datatable(dtITENS, "index", dgvGRADE.CurrentRow.Cells(0).Value)
        pnlHORARIOS.Tag = xPos

        Dim stuHorarioItens As HorariosItens.stuHORARIOITENS = dtITENS.Rows(xPos)("estrutura")

        mskINICIO.Text = stuHorarioItens.Inicio
        mskFIM.Text = stuHorarioItens.Fim
        txtN_ACESSOS.Text = stuHorarioItens.LimiteAcessos.ToString
        ' Casts the enum straight to a list position, which relies on the cboLIMITE order set up
        ' in Ajusta_Tela.
        cboLIMITE.SelectedIndex = stuHorarioItens.TipoLimite
        lstSEMANA.SetItemChecked(0, stuHorarioItens.Segunda)
        lstSEMANA.SetItemChecked(1, stuHorarioItens.Terca)
        lstSEMANA.SetItemChecked(2, stuHorarioItens.Quarta)
        lstSEMANA.SetItemChecked(3, stuHorarioItens.Quinta)
        lstSEMANA.SetItemChecked(4, stuHorarioItens.Sexta)
        lstSEMANA.SetItemChecked(5, stuHorarioItens.Sabado)
        lstSEMANA.SetItemChecked(6, stuHorarioItens.Domingo)
        lstSEMANA.SetItemChecked(7, stuHorarioItens.Feriado)

        cboLIBERAR.SelectedIndex = stuHorarioItens.Liberar


        Dim itensEqps() As String = Nothing
        If Not dtITENS.Rows(xPos)("itens_equipamentos") Is DBNull.Value Then _
                   itensEqps = CType(dtITENS.Rows(xPos)("itens_equipamentos"), String())

        ' Clears every device check, then checks each stored id whose list "id" text matches;
        ' stored ids that are no longer in the list are skipped.
        MarcarEquipamentos(False)

        If Not itensEqps Is Nothing Then

            ' Sets the box before checking the items. Setting it to False after checking them
            ' would run the handler that clears all the checks.
            chkITENS_INFORMAR_EQUIPAMENTOS.Checked = True

            For Each itens As String In itensEqps
                For index As Integer = 0 To lstITENS_EQUIPAMENTOS.Items.Count - 1
                    If DirectCast(lstITENS_EQUIPAMENTOS.Items(index), DataRowView)("id").ToString = itens Then
                        lstITENS_EQUIPAMENTOS.SetItemChecked(index, True)
                        Exit For
                    End If
                Next
            Next

        Else
            chkITENS_INFORMAR_EQUIPAMENTOS.Checked = False

        End If

        pnlHORARIOS.Visible = True
        mskINICIO.Focus()

    End Sub

    ''' <summary>
    ''' Removes the highlight left on the day list when focus leaves it.
    ''' </summary>
    Private Sub lstSEMANA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSEMANA.LostFocus
        lstSEMANA.SelectedIndex = -1
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Selects only the row whose column 0 (the index value) equals id, makes it the current row,
    ''' and deselects all the others.
    ''' </summary>
    Private Sub PosicionaGrid(ByRef xGrid As DataGridView, ByVal id As Integer)

        For i As Integer = 0 To xGrid.Rows.Count - 1
            If CInt(xGrid.Item(0, i).Value) = id Then
                ' Uses column 1 because column 0 is hidden, and setting CurrentCell to a hidden
                ' cell throws InvalidOperationException.
                xGrid.CurrentCell = xGrid.Item(1, i)
                xGrid.Rows(i).Selected = True
            Else
                xGrid.Rows(i).Selected = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes the dtITENS row that matches the current grid row's index. The remaining rows keep
    ''' their indexes, and btnOK's MAX+1 handles the gap.
    ''' </summary>
    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub
        Dim posi As Integer = procura_item_datatable(dtITENS, "index", dgvGRADE.CurrentRow.Cells(0).Value)
        dtITENS.Rows.RemoveAt(posi)

    End Sub

    ''' <summary>
    ''' Checks every day, including Feriado, and then clears the selection.
    ''' </summary>
    Private Sub btnMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR.Click
        Dim i As Integer
        For i = 0 To lstSEMANA.Items.Count - 1
            lstSEMANA.SelectedIndex = i
            lstSEMANA.SetItemChecked(lstSEMANA.SelectedIndex, True)
        Next
        lstSEMANA.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Unchecks every day and then clears the selection.
    ''' </summary>
    Private Sub btnDESMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR.Click
        Dim i As Integer
        For i = 0 To lstSEMANA.Items.Count - 1
            lstSEMANA.SelectedIndex = i
            lstSEMANA.SetItemChecked(lstSEMANA.SelectedIndex, False)
        Next
        lstSEMANA.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Shows the day controls and rebuilds each grid row's day text from its stored structure,
    ''' using the same fixed abbreviations as Carrega_dados.
    ''' </summary>
    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        lstSEMANA.Visible = False
        btnMARCAR.Visible = False
        btnDESMARCAR.Visible = False

        lstSEMANA.Visible = True
        btnMARCAR.Visible = True
        btnDESMARCAR.Visible = True

        dgvGRADE.Columns(3).Width = 280
        dgvGRADE.Columns("ciclo").Visible = False

        Dim Horarios_itens As HorariosItens.stuHORARIOITENS

        Dim SEM As New StringBuilder

        For Each LINHA As DataGridViewRow In dgvGRADE.Rows

            Horarios_itens = DirectCast(LINHA.Cells("estrutura").Value, HorariosItens.stuHORARIOITENS)
            ' Setting Length to 0 empties the builder before each row.
            SEM.Length = 0
            If Horarios_itens.Segunda Then SEM.Append(DLLSessao.TraduzPalavra("Seg") & ",")
            If Horarios_itens.Terca Then SEM.Append(DLLSessao.TraduzPalavra("Ter") & ",")
            If Horarios_itens.Quarta Then SEM.Append(DLLSessao.TraduzPalavra("Qua") & ",")
            If Horarios_itens.Quinta Then SEM.Append(DLLSessao.TraduzPalavra("Qui") & ",")
            If Horarios_itens.Sexta Then SEM.Append(DLLSessao.TraduzPalavra("Sex") & ",")
            If Horarios_itens.Sabado Then SEM.Append(DLLSessao.TraduzPalavra("Sab") & ",")
            If Horarios_itens.Domingo Then SEM.Append(DLLSessao.TraduzPalavra("Dom") & ",")
            If Horarios_itens.Feriado Then SEM.Append(DLLSessao.TraduzPalavra("Fer") & ",")
            If SEM.Length Then SEM.Remove(SEM.Length - 1, 1)
            LINHA.Cells("dias").Value = SEM.ToString

        Next

    End Sub

    Private Sub btnITENS_EQUIPAMENTOS_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnITENS_EQUIPAMENTOS_FECHAR.Click

        pnlITENS_EQUIPAMENTOS.Visible = False

    End Sub

    ''' <summary>
    ''' Shows the device panel above the item panel so the devices can be picked for the item being
    ''' edited.
    ''' </summary>
    Private Sub lnkITENS_EQUIPAMENTOS_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) _
        Handles lnkITENS_EQUIPAMENTOS.LinkClicked

        pnlITENS_EQUIPAMENTOS.Visible = True
        pnlITENS_EQUIPAMENTOS.BringToFront()
    End Sub

    ''' <summary>
    ''' Sets the check state of every device in the list to marcar.
    ''' </summary>
    Private Sub MarcarEquipamentos(marcar As Boolean)
        For index As Integer = 0 To lstITENS_EQUIPAMENTOS.Items.Count - 1
            lstITENS_EQUIPAMENTOS.SetItemChecked(index, marcar)
        Next
    End Sub

    Private Sub btnITENS_EQUIPAMENTOS_MARCAR_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnITENS_EQUIPAMENTOS_MARCAR.Click

        ' Checking all the devices only works while the box has enabled the list.
        If Not lstITENS_EQUIPAMENTOS.Enabled Then Exit Sub

        MarcarEquipamentos(True)

    End Sub

    Private Sub btnITENS_EQUIPAMENTOS_DESMARCAR_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnITENS_EQUIPAMENTOS_DESMARCAR.Click

        MarcarEquipamentos(False)

    End Sub

    ''' <summary>
    ''' Turning the option off unchecks every device, so btnOK stores no device ids and the item
    ''' keeps no device restriction.
    ''' </summary>
    Private Sub chkITENS_INFORMAR_EQUIPAMENTOS_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles chkITENS_INFORMAR_EQUIPAMENTOS.CheckedChanged

        If chkITENS_INFORMAR_EQUIPAMENTOS.Checked Then
            lstITENS_EQUIPAMENTOS.Enabled = True
        Else
            MarcarEquipamentos(False)
            lstITENS_EQUIPAMENTOS.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps both floating panels centered whenever the form is resized.
    ''' </summary>
    Private Sub frmHORARIO_DADOS_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        CentralizaObjeto(pnlHORARIOS, Me)
        CentralizaObjeto(pnlITENS_EQUIPAMENTOS, Me)
    End Sub

    ''' <summary>
    ''' Enables the device link only for a nonzero whole number. For example, "3" enables it, while
    ''' empty or non-numeric text makes TryParse leave 0 and disables it.
    ''' </summary>
    Private Sub txtN_ACESSOS_TextChanged(sender As System.Object, e As System.EventArgs) _
            Handles txtN_ACESSOS.TextChanged
        Dim limiteAcessos As Integer
        Integer.TryParse(txtN_ACESSOS.Text, limiteAcessos)
        lnkITENS_EQUIPAMENTOS.Enabled = (limiteAcessos <> 0)
    End Sub

    ''' <summary>
    ''' After a failed item insert, selects that item's grid row, reopens it in the editor and
    ''' focuses control c. Any exception raised along the way is caught and ignored, leaving the
    ''' form as it is.
    ''' </summary>
    Private Sub AvisoInconsistencia(ByVal Linha As Integer, ByVal c As Control)

        Try

            PosicionaGrid(dgvGRADE, CInt(dtITENS.Rows(Linha)("index")))
            btnALTERAR_Click(Nothing, Nothing)
            c.Focus()
            btnCONCLUIR.Enabled = True

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The number field counts days for the days-per-week type and accesses for every other type.
    ''' </summary>
    Private Sub cboLIMITE_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboLIMITE.SelectedIndexChanged

        If cboLIMITE.SelectedIndex = 3 Then 'Dias por semana
            lblNAcessos.Text = "Nº de Dias"
        Else
            lblNAcessos.Text = "Nº de Acessos"
        End If

    End Sub

    ''' <summary>
    ''' Opens the specific help page through DLLSessao.
    ''' </summary>
    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("horrios.html")
    End Sub

End Class
