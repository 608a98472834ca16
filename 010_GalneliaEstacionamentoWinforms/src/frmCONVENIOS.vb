Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Agreements are listed in dgvGRADE and edited one at a time in pnlDADOS. xID_CONVENIO links the
''' two: it holds the row loaded for editing and decides whether Concluir inserts or updates.
''' </summary>
Public Class frmCONVENIOS

    ''' <summary>
    ''' Id of the agreement in the editing panel; 0 while a new one is typed, so Concluir inserts.
    ''' </summary>
    Private xID_CONVENIO As Integer

    Private Sub frmCONVENIOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Asks for a full garbage collection each time the form closes.
        GC.Collect()
    End Sub

    Private Sub frmCONVENIOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The wait cursor covers both setup steps. AjustaTela binds cboTIPO before the grid is
        ' filled, so the panel's combo is ready before any row can be loaded.
        Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, toolTipConvenios)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Convênios")
        ' This runs after TraduzTela, so Label2 is placed against Label1's width once its text has
        ' been translated.
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' The list follows Convenios.TipoConvenio, whose number is what the tipo column stores.
        Dim tipos As New DataTable
        tipos.Columns.Add("id", GetType(Integer))
        tipos.Columns.Add("descricao", GetType(String))
        tipos.Rows.Add(Convenios.TipoConvenio.ValorFixo, DLLSessao.TraduzPalavra("Valor Fixo"))
        tipos.Rows.Add(Convenios.TipoConvenio.Percentual, DLLSessao.TraduzPalavra("Desconto") & " (%)")
        tipos.Rows.Add(Convenios.TipoConvenio.DescontoEmDinheiro, DLLSessao.TraduzPalavra("Desconto em dinheiro"))
        tipos.Rows.Add(Convenios.TipoConvenio.DescontoEmMinutos, DLLSessao.TraduzPalavra("Desconto em minutos"))
        ' DataSource is set before DisplayMember and ValueMember. SelectedValue then returns the
        ' Integer id column, which btnCONCLUIR_Click casts back to the enum.
        cboTIPO.DataSource = tipos
        cboTIPO.DisplayMember = "descricao"
        cboTIPO.ValueMember = "id"
    End Sub

    ''' <summary>
    ''' Rebinds the grid from a fresh query. It is called on load, after a successful save and after
    ''' deletions. The quick-search text is applied again so the new rows still follow the search
    ''' box.
    ''' </summary>
    Public Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)

        dgvGRADE.DataSource = consultas.RetornaTabela("select id, descricao, valor from convenios order by descricao")
        ' The id column is hidden but kept, because dgvGRADE_CellDoubleClick and btnEXCLUIR_Click
        ' read Cells("id") to find the record.
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("descricao").HeaderText = "Descrição"
        dgvGRADE.Columns("descricao").Width = 400
        dgvGRADE.Columns("valor").HeaderText = "Valor"
        dgvGRADE.Columns("valor").Width = 100

        DLLSessao.TraduzGrid(dgvGRADE)
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    ''' <summary>Loads one agreement into the editing panel.</summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Dim dados As New Convenios.DadosConvenio

        ' If no agreement is found, the sub exits and leaves the panel, its fields and
        ' xID_CONVENIO as they were.
        If Not New Convenios(DLLSessao).LocalizarConvenio(xID, dados) Then Exit Sub

        xID_CONVENIO = xID
        txtDESCRICAO.Text = dados.Descricao
        ' The enum is converted to Integer so it matches the Integer id column bound in
        ' AjustaTela.
        cboTIPO.SelectedValue = CInt(dados.Tipo)
        txtVALOR.Text = dados.Valor
        chkEXIGIR_JUSTIFICATIVA.Checked = dados.ExigirJustificativa
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        pnlDADOS.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        ' Cancel is reused to clear the fields and set xID_CONVENIO to 0, so Concluir inserts.
        ' Cancel also disables the panel, so the panel is enabled again after it.
        btnCANCELAR_Click(Nothing, Nothing)
        lblSTATUS.Text = DLLSessao.TraduzPalavra("Incluir")
        pnlDADOS.Enabled = True
        txtDESCRICAO.Focus()
    End Sub

    ''' <summary>
    ''' btnALTERAR_Click also calls this with Nothing arguments. Only CurrentRow is read, so the
    ''' arguments are never used.
    ''' </summary>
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
        xID_CONVENIO = 0
        txtDESCRICAO.Text = ""
        ' Index 0 is the first row added in AjustaTela, so a cleared panel defaults to the
        ' fixed-value type.
        cboTIPO.SelectedIndex = 0
        txtVALOR.Text = ""
        chkEXIGIR_JUSTIFICATIVA.Checked = False
        pnlDADOS.Enabled = False
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' The value is read as a number when a ticket is paid, whatever the type.
        If Not IsNumeric(txtVALOR.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Valor"), MsgBoxStyle.Exclamation)
            txtVALOR.Focus()
            Exit Sub
        End If

        ' The password is asked for only after the value passes the numeric check.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim convenios As New Convenios(DLLSessao)
        ' The combo's Integer value is cast back to TipoConvenio. Valor receives the trimmed text
        ' and is converted implicitly to the field's type.
        Dim dados As New Convenios.DadosConvenio With {.Id = xID_CONVENIO, .Descricao = txtDESCRICAO.Text.Trim, .Tipo = CType(CInt(cboTIPO.SelectedValue), Convenios.TipoConvenio),
                                                      .Valor = txtVALOR.Text.Trim, .ExigirJustificativa = chkEXIGIR_JUSTIFICATIVA.Checked}
        Dim resultado As Convenios.ResultadoGravacaoConvenio

        ' An id of 0 means the panel holds a new agreement. Any other id updates that record.
        If xID_CONVENIO = 0 Then
            resultado = convenios.IncluirConvenio(dados)
        Else
            resultado = convenios.AlterarConvenio(dados)
        End If

        Select Case resultado
            Case Convenios.ResultadoGravacaoConvenio.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Convenios.ResultadoGravacaoConvenio.DescricaoJaExistente
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Convênio") & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Convenios.ResultadoGravacaoConvenio.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Convenios.ResultadoGravacaoConvenio.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            ' Case Else covers success and any result not listed above. Only this branch clears
            ' the panel and reloads the grid. On the listed errors the typed data stays in the
            ' panel for correction.
            Case Else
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
            msg = DLLSessao.TraduzPalavra("Deseja excluir") & " '" & dgvGRADE.SelectedRows(0).Cells("descricao").Value.ToString & "' ?"
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is checked before the confirmation box, so a wrong password ends the action
        ' without asking anything.
        If Not Testa_Senha(Usuarios.TipoSenha.Exclusao) Then Exit Sub

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        ' Disabling the button also blocks the Delete key, because dgvGRADE_KeyDown only acts
        ' while btnEXCLUIR is enabled.
        btnEXCLUIR.Enabled = False

        Dim convenios As New Convenios(DLLSessao)

        ' Rows are deleted one by one. The first listed failure shows its message and stops the
        ' loop, but rows already deleted stay deleted. AtualizaGrade runs afterwards in every
        ' case, so the grid shows what is left.
        For Each linha As DataGridViewRow In dgvGRADE.SelectedRows
            Select Case convenios.ExcluirConvenio(CInt(linha.Cells("id").Value))
                Case Convenios.ResultadoExclusaoConvenio.RegistroEmTickets
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " '" & DLLSessao.TraduzPalavra("Convênio") & "' " & DLLSessao.TraduzPalavra("pois existem") & " '" & DLLSessao.TraduzPalavra("Tickets") & "' " & DLLSessao.TraduzPalavra("associados a ele"), MsgBoxStyle.Exclamation)
                    Exit For
                Case Convenios.ResultadoExclusaoConvenio.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                    Exit For
                Case Convenios.ResultadoExclusaoConvenio.UsuarioNaoEncontrado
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
        ' The Delete key goes through btnEXCLUIR_Click, so it gets the same password and
        ' confirmation steps.
        If btnEXCLUIR.Enabled AndAlso e.KeyCode = Keys.Delete Then btnEXCLUIR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        ' Raised by the search box's own Pesquisa event. It filters the rows already loaded
        ' without querying the database again.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("convenios.html")
    End Sub

End Class
