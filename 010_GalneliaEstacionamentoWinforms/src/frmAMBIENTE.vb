''' <summary>
''' Lists the records of the ambientes table in a grid and lets the user filter them by quick
''' search, add one, open one for editing, and delete the selected ones. On load the form sizes
''' itself from the main form, translates its texts and applies per-user restrictions to the add and
''' delete buttons, then fills the grid. Every reload of the grid applies the current quick-search
''' text again. Deletion asks for a password and a confirmation, deletes rows one by one by their
''' hidden ID and stops at the first record still referenced by equipment, stations or people, then
''' reloads. Adding and editing both open the same details form, and only editing passes it an ID.
''' </summary>
Public Class frmAMBIENTE
    Private Sub frmAMBIENTE_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmAMBIENTE_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Cursor.Current = Cursors.WaitCursor

        Call Ajusta_Tela()
        Call Atualiza_Grade()

        Cursor.Current = Cursors.Default

    End Sub

    Sub Ajusta_Tela()

        Dim restricoes As RestricoesCadastros

        'Calcula margem de erro de 25% no tamanho da tela
        Const MARGEM As Double = 1.25

        'Define o tamanho e localizacao da tela
        With frmPrincipal.ClientSize
            'Utiliza a mesma resolucao da tela principal
            Me.ClientSize = New System.Drawing.Size(CInt(.Width / MARGEM), CInt(.Height / MARGEM))
        End With

        ' The size set above is the main form's client area divided by 1.25 and rounded by CInt,
        ' so a 1280 by 800 main area gives 1024 by 640 here.
        Me.Top = 10
        Me.Left = 10

        'Tradução da tela
        DLLSessao.TraduzTela(Me, ToolTipAmbiente)

        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Ambientes")

        ' Done after translation so that Label2 starts 8 pixels past Label1's width as it stands
        ' at this point.
        Label2.Left = Label1.Left + Label1.Width + 8

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        restricoes = New RestricoesCadastros(DLLSessao)

        ' Each button is enabled only when the restriction check returns False for the current
        ' user on this screen and action. The delete button's state also gates the Delete key in
        ' dgvGRADE_KeyDown.
        btnINCLUIR.Enabled = Not (restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Ambiente, RestricoesCadastros.TiposAcao.Incluir))
        btnEXCLUIR.Enabled = Not (restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Ambiente, RestricoesCadastros.TiposAcao.Excluir))

    End Sub

    Sub Atualiza_Grade()

        Dim Tabela As DataTable
        Dim Cmd_SQL As System.Text.StringBuilder
        Dim DBSecu As Galnelia.Comum.Consultas

        DBSecu = New Galnelia.Comum.Consultas(DLLSessao)
        Cmd_SQL = New System.Text.StringBuilder

        ' Unbinds the old table before the new query result is bound.
        dgvGRADE.DataSource = Nothing

        Cmd_SQL.Append("SELECT ID, descricao ")
        Cmd_SQL.Append("FROM ambientes ")
        Cmd_SQL.Append("ORDER BY descricao")

        Tabela = DBSecu.RetornaTabela(Cmd_SQL.ToString)

        dgvGRADE.DataSource = Tabela
        ' Column 0 is the ID, hidden but read by the edit and delete handlers; column 1 is the
        ' description shown to the user and quoted in the delete confirmation.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Descrição"
        dgvGRADE.Columns(1).Width = 380

        'Aplica Filtro (Pesquisa Rapida)
        AplicaFiltro()

        'Traduz Grade
        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' Also reached from btnALTERAR_Click with Nothing arguments, which is harmless because
        ' neither argument is read.
        If dgvGRADE.CurrentRow Is Nothing Then

            Beep()
        Else

            ' The details form is opened first and then told which record to load, using the
            ' hidden ID column of the current row.
            Call Abre_Form(frmAMBIENTE_DADOS)

            frmAMBIENTE_DADOS.Carrega_dados(CInt(dgvGRADE.CurrentRow.Cells(0).Value))

        End If

    End Sub

    Private Sub btnEXCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim Ok As Boolean
        Dim Msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then

            Beep()
            Exit Sub

        End If

        ' A single selection names the record in the question, and several get a generic question.
        If dgvGRADE.SelectedRows.Count = 1 Then

            Msg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows().Item(0).Cells(1).Value.ToString & "' ? "
        Else

            Msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")

        End If

        ' The password is checked before the confirmation box, so a failed check leaves without
        ' asking anything.
        If Not Testa_Senha(Usuarios.TipoSenha.Exclusao) Then

            Exit Sub

        End If

        Ok = (MessageBox.Show(Msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes)

        If Ok Then

            Cursor.Current = Cursors.WaitCursor

            ' While the loop runs the button is disabled, so the Delete key handler ignores
            ' presses.
            btnEXCLUIR.Enabled = False

            Dim dbA As New Ambientes(DLLSessao)
            Dim resultadoExclusao As Ambientes.ResultadoExclusaoAmbientes
            Dim itemId As Integer

            ' Each row is deleted by its own ID. Any result other than the three in-use cases lets
            ' the loop go on. Rows deleted before a blocked one stay deleted.
            For Each Item As DataGridViewRow In dgvGRADE.SelectedRows

                itemId = CInt(Item.Cells(0).Value)

                resultadoExclusao = dbA.ExcluirAmbiente(itemId)

                Select Case resultadoExclusao

                    Case Ambientes.ResultadoExclusaoAmbientes.EmUsoPorEquipamentos

                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " " & DLLSessao.TraduzPalavra("ambiente").ToLower & ", " &
                               DLLSessao.TraduzPalavra("pois há registros em") & " " _
                               & DLLSessao.TraduzPalavra("equipamentos") & " " & DLLSessao.TraduzPalavra("ligados à ele"),
                               MsgBoxStyle.Exclamation)

                        Exit For

                    Case Ambientes.ResultadoExclusaoAmbientes.EmUsoPorEstacoes

                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " " & DLLSessao.TraduzPalavra("ambiente").ToLower & ", " &
                               DLLSessao.TraduzPalavra("pois há registros em") & " " _
                               & DLLSessao.TraduzPalavra("estações") & " " & DLLSessao.TraduzPalavra("ligados à ele"),
                               MsgBoxStyle.Exclamation)

                        Exit For

                    Case Ambientes.ResultadoExclusaoAmbientes.EmUsoPorPessoas

                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este") & " " & DLLSessao.TraduzPalavra("ambiente").ToLower & ", " &
                               DLLSessao.TraduzPalavra("pois há registros em") & " " _
                               & DLLSessao.TraduzPalavra("pessoas") & " " & DLLSessao.TraduzPalavra("ligados à ele"),
                               MsgBoxStyle.Exclamation)

                        Exit For

                End Select

            Next

            ' Reloads even after a blocked deletion, so rows already removed disappear and the
            ' filter is applied again.
            Call Atualiza_Grade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnINCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnINCLUIR.Click

        Call Abre_Form(frmAMBIENTE_DADOS)

    End Sub

    Private Sub btnALTERAR_Click(sender As System.Object, e As System.EventArgs) Handles btnALTERAR.Click

        Call dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        ' The Delete key works only while the delete button is enabled, which follows the user's
        ' restriction and any deletion in progress.
        If btnEXCLUIR.Enabled = False Then

            Exit Sub

        End If

        If e.KeyCode = Windows.Forms.Keys.Delete Then

            Call btnEXCLUIR_Click(Nothing, Nothing)

        End If

    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicaFiltro()
    End Sub

    Private Sub AplicaFiltro()

        Dim Campo As DataColumn
        Dim Filtro As System.Text.StringBuilder
        Dim Tabela As DataTable

        ' The DataTable bound by Atualiza_Grade, whose DefaultView the grid shows.
        Tabela = dgvGRADE.DataSource
        ' The corrected text is kept apart from the box, so the box keeps what the user typed.
        Dim textoFiltro As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        ' Emptiness is tested on the raw text, and an empty box removes the filter.
        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then

            'Monta String com Filtro
            Filtro = New System.Text.StringBuilder

            ' Builds one OR condition per String-typed column. With corrected text sala and
            ' descricao as the only String column, the filter is descricao like '%sala%'.
            For Each Campo In Tabela.Columns

                If Campo.DataType Is GetType(System.String) Then

                    If Filtro.Length > 0 Then

                        Filtro.Append(" or ")

                    End If

                    ' If no column is a String, Filtro stays empty and the RowFilter of an empty
                    ' string shows every row.
                    Filtro.Append(Campo.ColumnName + " like '%" + textoFiltro + "%'")

                End If

            Next

            'Aplica Filtro nas colunas de texto
            Tabela.DefaultView.RowFilter = Filtro.ToString

        Else

            'Remove Filtro
            Tabela.DefaultView.RowFilter = ""

        End If

        ' Rebinds the same table so the grid reflects the new filter.
        dgvGRADE.DataSource = Tabela

    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("ambientes.html")
    End Sub

End Class
