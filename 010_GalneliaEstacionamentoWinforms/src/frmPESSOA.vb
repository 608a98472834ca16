' Lists people in a grid, each with their classification and company, and opens the details form
' to add, edit or find them. AtivarFiltroClassificacao can narrow the form to one classification.
' On load, Ajusta_Tela sets titles and button rights, then Atualiza_Grade queries the database.
' Atualiza_Grade binds the table and calls AplicaFiltro, which applies the quick-search text and
' then calls PintaGrade to grey out rows. Both delete paths turn the result of
' Pessoas.ExcluirPessoa into a message through RetornaMensagemErroExclusao and then reload the
' grid.
#Region "Imports"

Imports Galnelia.Comum
Imports Galnelia.Estacionamento

#End Region

Public Class frmPESSOA

    ''' <summary>
    ''' Classification the form is limited to; zero means all classifications. Ajusta_Tela and
    ''' Atualiza_Grade read it during Load, so it has to be set before the form loads to affect the
    ''' title, the button rights and the first query.
    ''' </summary>
    Private xClassifID As Integer = 0

#Region "Form"

    Private Sub frmPESSOAS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmPESSOAS_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        Me.Ajusta_Tela()
        Me.Atualiza_Grade()
        Cursor.Current = Cursors.Default
    End Sub

    Public Sub Ajusta_Tela()
        Me.Top = 10
        Me.Left = 10
        ' Both panels sit at fixed positions and stay hidden until their buttons bring them to the
        ' front.
        pnlEXCLUIR.Location = New Point(12, 111)
        pnlFILTROS.Location = New Point(12, 163)

        DLLSessao.TraduzTela(Me, ToolTipPessoa_Dados, False, False)
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida", False, False)

        Dim RestricoesCadastros As New RestricoesCadastros(DLLSessao)

        ' With a classification, rights are checked against that classification id; otherwise they
        ' are checked against the Pessoas screen. A button is enabled only when
        ' VerificaRestricaoCadastro reports no restriction. btnEXCLUIR.Enabled also controls the
        ' Delete key in dgvGRADE_KeyDown.
        If xClassifID > 0 Then
            btnINCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, xClassifID, RestricoesCadastros.TiposAcao.Incluir)
            btnEXCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, xClassifID, RestricoesCadastros.TiposAcao.Excluir)
        Else
            btnINCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Pessoas, RestricoesCadastros.TiposAcao.Incluir)
            btnEXCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Pessoas, RestricoesCadastros.TiposAcao.Excluir)
        End If

        Me.VerificarClassificacaoTelaPessoas()

        ' Runs after VerificarClassificacaoTelaPessoas, which may replace the title text. A title
        ' at Left 12 with Width 100 puts the subtitle at 120.
        Me.lblSUBTITULO.Left = Me.lblTITULO.Width + Me.lblTITULO.Left + 8
    End Sub

    Private Sub VerificarClassificacaoTelaPessoas()
        If xClassifID > 0 Then
            Dim Classificacoes As New Classificacoes(DLLSessao)
            Dim tituloTela As String = Classificacoes.RetornaDescricao(Me.xClassifID)

            ' Gives each classification screen its own form name, for example frmPES_CLAS5 for
            ' classification 5.
            Me.Name = "frmPES_CLAS" & Me.xClassifID.ToString

            Me.Text = DLLSessao.TraduzPalavra("Cadastro de", False, False) & " " & tituloTela
            Me.lblTITULO.Text = tituloTela & " |"
        Else
            ' Appends to the designer text rather than replacing it.
            Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Pessoas", False, False)
        End If
    End Sub

#End Region

#Region "Grade"

    Public Sub Atualiza_Grade()

        Dim Consultas As New Consultas(DLLSessao)
        Dim SQL As New System.Text.StringBuilder

        dgvGRADE.DataSource = Nothing
        ' The grid code reads these columns by position: 0 ID, 1 identifier, 2 name, 3
        ' classification, 4 company, 5 state. Reordering the select breaks every index below. The
        ' comma joins act as inner joins, so a person without a matching classification or company
        ' row is not listed.
        SQL.Append("SELECT PESSOAS.ID, N_IDENTIFICADOR, PESSOAS.NOME, CLASSIFICACOES.DESCRICAO, EMPRESAS.NOME, PESSOAS.ESTADO ")
        SQL.Append("FROM PESSOAS, CLASSIFICACOES, EMPRESAS ")
        SQL.Append("WHERE PESSOAS.CLASSIFICACAO_ID = CLASSIFICACOES.ID ")
        SQL.Append("AND PESSOAS.EMPRESA_ID = EMPRESAS.ID ")

        ' Unless dismissed people are requested, rows whose state equals the integer value of
        ' Desligado are excluded.
        If chkEXIBIR_DESLIGADOS.Checked = False Then
            SQL.Append("AND PESSOAS.ESTADO <> ")
            SQL.Append(CInt(Comum.TipoEstadoPessoa.Desligado).ToString)
            SQL.Append(" ")
        End If

        Dim Usuarios As New Usuarios(DLLSessao)
        Dim Restricoes As String

        ' The restriction text is appended right after "in", so it has to already be a
        ' parenthesised list. An empty string adds no condition.
        Restricoes = Usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If Restricoes <> "" Then
            SQL.Append(" and pessoas.empresa_id in ")
            SQL.Append(Restricoes)
            SQL.Append(" "c)
        End If

        Restricoes = Usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If Restricoes <> "" Then
            SQL.Append(" and pessoas.classificacao_id in ")
            SQL.Append(Restricoes)
            SQL.Append(" "c)
        End If

        ' Added on top of any user classification restriction, so both conditions must hold.
        If Me.xClassifID <> 0 Then
            SQL.Append("AND PESSOAS.CLASSIFICACAO_ID = ")
            SQL.Append(xClassifID.ToString)
            SQL.Append(" "c)
        End If

        SQL.Append(" ORDER BY PESSOAS.NOME")

        With Me.dgvGRADE
            Dim DT As DataTable = Consultas.RetornaTabela(SQL.ToString, 0, False)

            .DataSource = DT
            ' Exact, case-sensitive comparison with the string True. The column is hidden in the
            ' grid, not in the table, so the column positions below stay the same.
            If DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
                .Columns(1).Visible = False
            End If
            ' ID and state stay in the table but are hidden. Column 0 is the key read by editing
            ' and deleting, and column 5 is read by PintaGrade.
            .Columns(0).Visible = False
            .Columns(1).HeaderText = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
            .Columns(2).HeaderText = "Nome"
            .Columns(3).HeaderText = "Classificação"
            .Columns(4).HeaderText = "Empresa"
            .Columns(1).Width = 125
            .Columns(2).Width = 200
            .Columns(3).Width = 150
            .Columns(4).Width = 150
            .Columns(5).Visible = False
        End With

        ' Reapplies the current quick-search text to the new table, so reloading keeps the user's
        ' search and the row colours.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE, False)

    End Sub

    Private Sub PintaGrade()
        ' Dismissed rows reach the grid only when the checkbox is on, so there is nothing to paint
        ' otherwise. The colour is set per row after each binding.
        If chkEXIBIR_DESLIGADOS.Checked = True Then
            For Each Row As DataGridViewRow In dgvGRADE.Rows
                If CInt(Row.Cells(5).Value) = Comum.TipoEstadoPessoa.Desligado Then
                    Row.DefaultCellStyle.BackColor = System.Drawing.Color.LightGray
                End If
            Next
        End If
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' btnALTERAR_Click calls this handler with Nothing for both arguments. That works because
        ' only CurrentRow is used.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            If xClassifID <> 0 Then
                ' A details form already open for this classification is reused, found by its name
                ' in Application.OpenForms. Otherwise a filtered one is created and opened. The
                ' lookup after the If expects that form to be registered under that same name.
                If VerificaFormAberto("frmPES_CLAS_DADOS" & xClassifID.ToString) = False Then
                    Dim Form As New frmPESSOA_DADOS
                    Form.AtivarFiltroClassif(xClassifID)
                    Abre_Form(Form)
                End If
                CType(Application.OpenForms("frmPES_CLAS_DADOS" & xClassifID.ToString), frmPESSOA_DADOS).Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
            Else
                ' Without a classification, the default instance of frmPESSOA_DADOS is used, so
                ' one shared details form serves every edit.
                Abre_Form(frmPESSOA_DADOS)
                frmPESSOA_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))
            End If
        End If

    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        ' Unlike double-click, a new filtered form is created on every click. Default values are
        ' loaded only after Abre_Form has shown it.
        If xClassifID <> 0 Then
            Dim Form As New frmPESSOA_DADOS
            Form.AtivarFiltroClassif(xClassifID)
            Abre_Form(Form)
            Form.Carrega_Dados_Padroes()
        Else
            Abre_Form(frmPESSOA_DADOS)
            frmPESSOA_DADOS.Carrega_Dados_Padroes()
        End If
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        pnlEXCLUIR.BringToFront()
        pnlEXCLUIR.Visible = True
    End Sub

    ''' <summary>
    ''' Zero selected rows only beeps. One row names the person from column 2, and several rows use
    ''' a generic question. The password is checked before the confirmation. Deletion stops at the
    ''' first failure, so rows already deleted stay deleted, and the grid is reloaded either way
    ''' once confirmed.
    ''' </summary>
    Private Sub ExcluiSelecionados()

        Dim Msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            Msg = DLLSessao.TraduzPalavra("Deseja excluir o", False, False) & " '" & dgvGRADE.SelectedRows(0).Cells(2).Value.ToString & "' ?"
        Else
            Msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False)
        End If

        If Testa_Senha(Usuarios.TipoSenha.Excluir) = False Then Exit Sub

        If MessageBox.Show(Msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then

            Dim Pessoas As New Pessoas(DLLSessao)
            Dim Exception As String

            For Each Row As DataGridViewRow In dgvGRADE.SelectedRows
                Exception = Me.RetornaMensagemErroExclusao(Pessoas.ExcluirPessoa(CInt(Row.Cells(0).Value)))

                If String.IsNullOrEmpty(Exception) = False Then
                    MsgBox(Exception, MsgBoxStyle.Exclamation)
                    Exit For
                End If
            Next

            Me.Atualiza_Grade()
        End If

    End Sub

    Private Sub ExcluiLocalizar()

        Dim ID As Integer

        If xClassifID <> 0 Then
            ID = AbrePessoasProcura(xClassifID, False)
        Else : ID = AbrePessoasProcura(0, False)
        End If
        ' A returned ID of 0 means nothing was chosen in the search dialog.
        If ID = 0 Then Exit Sub

        Dim Pessoas As New Pessoas(DLLSessao)

        If MessageBox.Show("Deseja excluir o '" & Pessoas.RetornaNome(ID) & "' ?", DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then
            Dim Exception As String = Me.RetornaMensagemErroExclusao(Pessoas.ExcluirPessoa(ID))

            If String.IsNullOrEmpty(Exception) = False Then
                MsgBox(Exception, MsgBoxStyle.Exclamation)
            End If

            Me.Atualiza_Grade()
        End If

    End Sub

    ''' <summary>
    ''' Builds the text shown when a delete fails. Dependency cases append a lowercased category and
    ''' the translated "associados a ele" to the shared prefix. For RegistrosEmDigitais, the result
    ''' reads prefix, then "biometrias", then "associados a ele". The not-found cases replace the
    ''' message entirely. A non-OK result with no Case returns only the prefix. OK returns an empty
    ''' string, which callers treat as success.
    ''' </summary>
    Private Function RetornaMensagemErroExclusao(ByVal Retorno As Pessoas.ResultadoExclusaoPessoa) As String

        Dim msg As String = DLLSessao.TraduzPalavra("Não foi possível apagar este cadastro pois existem registros em", False, False) & " "
        Dim msg2 As String = DLLSessao.TraduzPalavra("associados a ele", False, False)

        Select Case Retorno
            Case Pessoas.ResultadoExclusaoPessoa.RegistroNaoEncontrado
                msg = DLLSessao.TraduzPalavra("Registro não encontrado", False, False)
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmMensagens
                msg += (DLLSessao.TraduzPalavra("mensagens específicas", False, False)).ToLower & " " & msg2
            Case Pessoas.ResultadoExclusaoPessoa.UsuarioNaoEncontrado
                msg = DLLSessao.TraduzPalavra("Usuário não encontrado", False, False)
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmEventosImagens
                msg += (DLLSessao.TraduzPalavra("registros de imagens", False, False)).ToLower & " " & msg2
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmAvisosProcessos
                msg += (DLLSessao.TraduzPalavra("avisos de processos", False, False)).ToLower & " " & msg2
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmDigitais
                msg += (DLLSessao.TraduzPalavra("biometrias", False, False)).ToLower & " " & msg2
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmOcorrencias
                msg += (DLLSessao.TraduzPalavra("ocorrências", False, False)).ToLower & " " & msg2
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmVariosNumeros
                msg += (DLLSessao.TraduzPalavra("vários números identificadores", False, False)).ToLower & " " & msg2
            Case Pessoas.ResultadoExclusaoPessoa.RegistrosEmLiberacoesManuais
                msg += (DLLSessao.TraduzPalavra("liberações manuais", False, False)).ToLower & " " & msg2
        End Select

        If Retorno <> Pessoas.ResultadoExclusaoPessoa.OK Then
            Return msg
        Else
            Return ""
        End If

    End Function

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click
        Dim ID As Integer
        If xClassifID <> 0 Then
            ID = AbrePessoasProcura(xClassifID, False)
        Else : ID = AbrePessoasProcura(0, False)
        End If
        ' With a classification, a new filtered details form is opened each time. Without one, the
        ' shared default instance is reused.
        If ID <> 0 Then
            If xClassifID <> 0 Then
                Dim Form As New frmPESSOA_DADOS
                Form.AtivarFiltroClassif(xClassifID)
                Abre_Form(Form)
                Form.Carrega_dados(ID)
            Else
                Abre_Form(frmPESSOA_DADOS)
                frmPESSOA_DADOS.Carrega_dados(ID)
            End If
        End If
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Takes effect only when called before the form loads, or before Atualiza_Grade runs again.
    ''' </summary>
    Public Sub AtivarFiltroClassificacao(ClassificacaoID As Integer)
        xClassifID = ClassificacaoID
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key skips the choice panel and deletes the selected rows directly. The
        ' password check and confirmation in ExcluiSelecionados still apply.
        If btnEXCLUIR.Enabled = True Then
            If e.KeyCode = Keys.Delete Then
                ExcluiSelecionados()
            End If
        End If
    End Sub

    Private Sub btnEXCLUIR_CANCELAR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR_CANCELAR.Click
        pnlEXCLUIR.Visible = False
    End Sub

    Private Sub btnEXCLUIR_OK_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR_OK.Click
        ' Disabled while the dialogs run so a second click cannot start another deletion.
        btnEXCLUIR_OK.Enabled = False

        If optEXCLUIR_LOCALIZAR.Checked = True Then
            ExcluiLocalizar()
        Else
            ExcluiSelecionados()
        End If

        btnEXCLUIR_OK.Enabled = True
        pnlEXCLUIR.Visible = False
    End Sub

#End Region

#Region "Filtro Rápido"

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()
        ' Assumes Atualiza_Grade has already bound a DataTable.
        Dim dt As DataTable = CType(dgvGRADE.DataSource, DataTable)
        ' The cleaned text is kept apart from the search box, so the box keeps what the user typed.
        Dim textoFiltro As String = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)
        ' The raw text decides whether to filter, and an empty box clears the filter.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then
            Dim sql As New System.Text.StringBuilder
            For Each column As DataColumn In dt.Columns
                ' Only string columns are searched. With text "ana" and string columns A and B,
                ' the filter becomes "A like '%ana%' or B like '%ana%'". Column names are inserted
                ' without brackets.
                If column.DataType Is GetType(System.String) Then
                    If sql.Length > 0 Then
                        sql.Append(" or ")
                    End If
                    sql.Append(column.ColumnName & " like '%" & textoFiltro & "%'")
                End If
            Next
            dt.DefaultView.RowFilter = sql.ToString
        Else
            dt.DefaultView.RowFilter = ""
        End If
        ' Rebinding changes which rows are shown, so PintaGrade must run afterwards to colour them
        ' again.
        dgvGRADE.DataSource = dt
        PintaGrade()
    End Sub

#End Region

#Region "Filtro"

    Private Sub btnFILTRO_CANCELAR_Click(sender As Object, e As EventArgs) Handles btnFILTRO_CANCELAR.Click
        pnlFILTROS.Visible = False
    End Sub

    Private Sub btnFILTROS_Click(sender As Object, e As EventArgs) Handles btnFILTROS.Click
        pnlFILTROS.BringToFront()
        pnlFILTROS.Visible = True
    End Sub

    Private Sub btnFILTRO_OK_Click(sender As Object, e As EventArgs) Handles btnFILTRO_OK.Click
        ' Filter choices such as chkEXIBIR_DESLIGADOS are applied in SQL, so OK reloads the whole
        ' grid from the database instead of only refiltering.
        Me.Atualiza_Grade()
        pnlFILTROS.Visible = False
    End Sub

#End Region

#Region "Help"

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

#End Region

End Class
