Imports Galnelia.Comum

Public Class frmRESPOSTASADICIONAIS

    ''' <summary>
    ''' Set only after the person is found; btnCONCLUIR writes every answer under this id.
    ''' </summary>
    Private xID_PESSOA As Integer
    ''' <summary>Every additional question with the person's answer (column resposta).</summary>
    Private dtRespostas As DataTable

    ''' <summary>
    ''' Shows the person's answers to the additional questions; with SomenteConsulta they can be
    ''' read but not saved.
    ''' </summary>
    Public Sub Carrega_dados(ByVal PessoaID As Integer, ByVal SomenteConsulta As Boolean)
        ' The name is read with a parameter. An unknown id exits at once, leaving the grid unbound
        ' and xID_PESSOA unchanged.
        Dim consultas As New Consultas(DLLSessao)

        consultas.PreparaSelectComando("select nome from pessoas where id = @id")
        consultas.Insere_Parametro("@id", PessoaID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Exit Sub
            txtPESSOA.Text = dt.Rows(0)("nome").ToString
        End Using
        xID_PESSOA = PessoaID

        Dim respostas As New PessoasRespostas(DLLSessao)
        ' Questions come ordered by group, then by ordem. The local resposta column is filled by
        ' one LocalizarResposta call per question, and unanswered questions keep DBNull.
        dtRespostas = consultas.RetornaTabela("select id, grupo, descricao, tamanho from perguntas_adicionais order by grupo, ordem")
        dtRespostas.Columns.Add("resposta", GetType(String))
        For Each linha As DataRow In dtRespostas.Rows
            Dim resposta As New PessoasRespostas.stuRESPOSTA
            If respostas.LocalizarResposta(PessoaID, CInt(linha("id")), resposta) Then linha("resposta") = resposta.Resposta
        Next
        ' Marking the loaded answers as unchanged means only edits made afterwards appear as
        ' ModifiedCurrent when saving.
        dtRespostas.AcceptChanges()

        dgvRESPOSTAS.DataSource = dtRespostas
        ' id and tamanho are hidden but stay in the table: id is needed when saving and tamanho
        ' when editing.
        dgvRESPOSTAS.Columns("id").Visible = False
        dgvRESPOSTAS.Columns("tamanho").Visible = False
        dgvRESPOSTAS.Columns("grupo").HeaderText = DLLSessao.TraduzPalavra("Grupo")
        dgvRESPOSTAS.Columns("grupo").ReadOnly = True
        dgvRESPOSTAS.Columns("grupo").Width = 120
        dgvRESPOSTAS.Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Pergunta")
        dgvRESPOSTAS.Columns("descricao").ReadOnly = True
        dgvRESPOSTAS.Columns("descricao").Width = 250
        dgvRESPOSTAS.Columns("resposta").HeaderText = DLLSessao.TraduzPalavra("Resposta")
        ' The read-only answer column and the disabled save button together enforce
        ' SomenteConsulta.
        dgvRESPOSTAS.Columns("resposta").ReadOnly = SomenteConsulta
        dgvRESPOSTAS.Columns("resposta").Width = 280
        btnCONCLUIR.Enabled = Not SomenteConsulta
    End Sub

    Private Sub frmRESPOSTASADICIONAIS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmRESPOSTASADICIONAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipRespostas)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Perguntas Adicionais")
        ' The status label sits 8 pixels to the right of Label1.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub dgvRESPOSTAS_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvRESPOSTAS.EditingControlShowing
        ' Each answer is as long as its question allows.
        Dim tamanho As Object = dgvRESPOSTAS.CurrentRow.Cells("tamanho").Value
        ' A NULL or zero tamanho leaves MaxLength as it is. For example, a tamanho of 20 limits
        ' the answer to 20 characters.
        If TypeOf e.Control Is TextBox AndAlso Not IsDBNull(tamanho) AndAlso CInt(tamanho) > 0 Then CType(e.Control, TextBox).MaxLength = CInt(tamanho)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' Nothing is written when Testa_Senha returns False.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        ' Commits the row being edited, so its answer counts as changed.
        dgvRESPOSTAS.EndEdit()
        ' EndCurrentEdit pushes the binding's pending edit into the DataRow, after the grid has
        ' ended its own edit.
        BindingContext(dtRespostas).EndCurrentEdit()
        Dim respostas As New PessoasRespostas(DLLSessao)

        ' Only the answers changed on screen are written.
        For Each linha As DataRow In dtRespostas.Select("", "", DataViewRowState.ModifiedCurrent)
            ' A cleared answer is DBNull, and ToString turns it into "", which is what gets
            ' written.
            Dim dados As New PessoasRespostas.stuRESPOSTA With {.PessoaID = xID_PESSOA, .PerguntaID = CInt(linha("id")), .Resposta = linha("resposta").ToString}
            Dim existente As New PessoasRespostas.stuRESPOSTA
            Dim resultado As PessoasRespostas.ResultadoGravacaoResposta

            ' An existing answer is altered, otherwise a new one is included. existente serves
            ' only for the lookup.
            If respostas.LocalizarResposta(xID_PESSOA, dados.PerguntaID, existente) Then
                resultado = respostas.AlterarResposta(xID_PESSOA, dados.PerguntaID, dados)
            Else
                resultado = respostas.IncluirResposta(dados)
            End If

            ' Saving stops at the first invalid answer. Rows already written were accepted, so the
            ' next click retries only the rows still modified, including the one that failed.
            If resultado = PessoasRespostas.ResultadoGravacaoResposta.RespostaCaracteresInvalidos Then
                MsgBox(DLLSessao.TraduzPalavra("A resposta de") & " '" & linha("descricao").ToString & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' Accepting each row right after writing it keeps a retry from writing it again.
            linha.AcceptChanges()
        Next

        ' The form closes once the loop ends.
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' Help opens the people page.
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

End Class
