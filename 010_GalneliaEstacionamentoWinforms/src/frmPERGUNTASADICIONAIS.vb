Imports Galnelia.Comum

''' <summary>
''' Lists additional questions by group and order, and edits one at a time in a panel that is
''' disabled while idle. AtualizaGrade reloads the grid and the group combo. CarregaDados or Incluir
''' enables the panel; btnCANCELAR clears it and disables it again. Concluir saves according to
''' xID_PERGUNTA, then clears the panel and reloads. Excluir deletes the selected rows after a
''' password and a confirmation, and the Delete key reaches it only while its button is enabled.
''' </summary>
Public Class frmPERGUNTASADICIONAIS

    ''' <summary>
    ''' Id of the question in the editing panel; 0 while a new one is typed, so Concluir inserts.
    ''' </summary>
    Private xID_PERGUNTA As Integer

    Private Sub frmPERGUNTASADICIONAIS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmPERGUNTASADICIONAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, toolTipPerguntas)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Perguntas Adicionais")
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")
    End Sub

    Public Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)

        ' Sorted by group and then by order within the group, which is the order the grid shows.
        dgvGRADE.DataSource = consultas.RetornaTabela("select id, grupo, ordem, descricao from perguntas_adicionais order by grupo, ordem")
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("grupo").HeaderText = "Grupo"
        dgvGRADE.Columns("grupo").Width = 150
        dgvGRADE.Columns("ordem").HeaderText = "Ordem"
        dgvGRADE.Columns("ordem").Width = 60
        dgvGRADE.Columns("descricao").HeaderText = "Pergunta"
        dgvGRADE.Columns("descricao").Width = 300

        ' Header texts are set first, and the grid then goes through TraduzGrid. The quick-search
        ' text is reapplied after every reload.
        DLLSessao.TraduzGrid(dgvGRADE)
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

        ' The groups already used are offered; a new one is typed in the box.
        cboGRUPO.DataSource = consultas.RetornaTabela("select distinct grupo from perguntas_adicionais where grupo is not null order by grupo")
        cboGRUPO.DisplayMember = "grupo"
        ' SelectedIndex -1 leaves the box empty, so a reload does not put the first group into the
        ' panel.
        cboGRUPO.SelectedIndex = -1
    End Sub

    ''' <summary>Loads one question into the editing panel.</summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        ' Called from a double-click or from Alterar, with the id read from the grid's current
        ' row.
        Dim dados As New PerguntasAdicionais.stuPERGUNTA

        ' A question that is not found leaves the panel and xID_PERGUNTA as they were.
        If Not New PerguntasAdicionais(DLLSessao).LocalizarPergunta(xID, dados) Then Exit Sub

        xID_PERGUNTA = xID
        txtDESCRICAO.Text = dados.Descricao
        cboGRUPO.Text = dados.Grupo
        ' Ordem is cut to Maximum, and Tamanho to its whole range, because NumericUpDown throws
        ' when Value falls outside its limits. A stored Tamanho above the maximum shows as the
        ' maximum.
        numORDEM.Value = Math.Min(dados.Ordem, numORDEM.Maximum)
        numTAMANHO.Value = Math.Max(Math.Min(dados.Tamanho, numTAMANHO.Maximum), numTAMANHO.Minimum)
        chkNAO_IMPRIMIR.Checked = dados.NaoImprimir
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        pnlDADOS.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' Clearing through btnCANCELAR resets xID_PERGUNTA to 0, so this save inserts; the panel
        ' is then enabled again.
        btnCANCELAR_Click(Nothing, Nothing)
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Incluir")
        pnlDADOS.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' Back to insert mode with the defaults: order 0, size 50, printing on.
        xID_PERGUNTA = 0
        txtDESCRICAO.Text = ""
        cboGRUPO.Text = ""
        numORDEM.Value = 0
        numTAMANHO.Value = 50
        chkNAO_IMPRIMIR.Checked = False
        pnlDADOS.Enabled = False
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        ' Mono's NumericUpDown drops from Value the first keystroke after it writes the text it already shows ("0" on
        ' Incluir), so the order is taken from the text shown, within the field's limits.
        numORDEM.Value = Math.Min(numORDEM.Maximum, Math.Max(numORDEM.Minimum, CDec(Val(numORDEM.Text))))
        ' Ordem was just read back from its text. Val takes the leading number, so "12" and "12x"
        ' both give 12 and an empty box gives 0, before the clamp to the field's limits.
        Dim perguntas As New PerguntasAdicionais(DLLSessao)
        Dim dados As New PerguntasAdicionais.stuPERGUNTA With {.Descricao = txtDESCRICAO.Text, .Grupo = cboGRUPO.Text, .Ordem = CInt(numORDEM.Value),
                                                              .Tamanho = CInt(numTAMANHO.Value), .NaoImprimir = chkNAO_IMPRIMIR.Checked}
        Dim resultado As PerguntasAdicionais.ResultadoGravacaoPergunta

        ' xID_PERGUNTA is nonzero only after CarregaDados found the question.
        If xID_PERGUNTA = 0 Then
            resultado = perguntas.IncluirPergunta(dados)
        Else
            resultado = perguntas.AlterarPergunta(xID_PERGUNTA, dados)
        End If

        ' Every failure keeps the panel open with the typed data and focus on the description.
        Select Case resultado
            Case PerguntasAdicionais.ResultadoGravacaoPergunta.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Pergunta"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case PerguntasAdicionais.ResultadoGravacaoPergunta.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe uma pergunta cadastrada com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case PerguntasAdicionais.ResultadoGravacaoPergunta.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Pergunta") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case PerguntasAdicionais.ResultadoGravacaoPergunta.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case PerguntasAdicionais.ResultadoGravacaoPergunta.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' Clearing before the reload disables the panel and returns it to insert mode. The
                ' reload also brings a newly typed group into the combo.
                btnCANCELAR_Click(Nothing, Nothing)
                AtualizaGrade()
        End Select
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            ' With a single row, the confirmation names that question's description.
            msg = DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The Exclusao password is asked after the message is built and before the confirmation.
        If Not Testa_Senha(Usuarios.TipoSenha.Exclusao) Then Exit Sub

        ' The answers people gave to the question go with it.
        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        ' The button stays disabled while rows are deleted, and the Delete key handler checks it,
        ' so a second deletion can't start meanwhile.
        Cursor.Current = Cursors.WaitCursor
        btnEXCLUIR.Enabled = False

        Dim perguntas As New PerguntasAdicionais(DLLSessao)

        For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
            ' Deletion stops at the first failure and warns once. Questions deleted before that
            ' stay deleted, and the grid reloads either way.
            Select Case perguntas.ExcluirPergunta(CInt(linha.Cells("id").Value))
                Case PerguntasAdicionais.ResultadoExclusaoPergunta.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
                Case PerguntasAdicionais.ResultadoExclusaoPergunta.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
            End Select
        Next

        AtualizaGrade()
        btnEXCLUIR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key takes the same path as the button, password and confirmation included,
        ' but only while the button is enabled.
        If btnEXCLUIR.Enabled AndAlso e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("perguntasadicionais.html")
    End Sub

End Class
