Imports Galnelia.Comum

''' <summary>
''' Edits a group of extra authorizations: a description saved through LiberacoesExtrasGrupo, plus
''' one liberacoes_extras row for each person in dtPessoas. All of those rows share the same period,
''' direction, equipment, notes and access count. Load must run before Carrega_dados, and Concluir
''' writes the group before the people.
''' </summary>
Public Class frmLIBERACAOEXTRA_DADOS

    ''' <summary>Set by Carrega_dados; while it is 0, Concluir inserts a new group.</summary>
    Private xID_GRUPO As Integer
    ''' <summary>The people of the group; each gets the group's authorization when it is saved.</summary>
    Private dtPessoas As DataTable

    ''' <summary>
    ''' Fills the form from an existing group. Load must already have run, because dtPessoas is
    ''' created and lstEQUIPAMENTOS is bound there, and this method adds rows to the one and checks
    ''' items of the other.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)
        Dim consultas As New Consultas(DLLSessao)

        consultas.PreparaSelectComando("select descricao from liberacoes_extras_grupo where id = @id")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            ' An unknown id leaves xID_GRUPO at 0 and the people list empty, so the form carries
            ' on as a new group.
            If dt.Rows.Count = 0 Then Exit Sub
            xID_GRUPO = xID
            txtDESCRICAO.Text = dt.Rows(0)("descricao").ToString
        End Using

        ' Every authorization of the group is the same apart from the person, so the first one shows it.
        consultas.PreparaSelectComando("select b.*, p.nome from liberacoes_extras b inner join pessoas p on p.id = b.pessoa_id where b.grupo_extra_id = @id order by p.nome")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            For Each linha As DataRow In dt.Rows
                ' The order by in the query brings the people in by name, and each row goes in the
                ' same column order as dtPessoas (id, nome).
                dtPessoas.Rows.Add(linha("pessoa_id"), linha("nome"))
            Next
            If dt.Rows.Count > 0 Then
                Dim linha As DataRow = dt.Rows(0)
                ' A null direction falls back to index 0, the first entry, Entrada e saída.
                cboSENTIDO.SelectedIndex = If(IsDBNull(linha("sentido")), 0, CInt(linha("sentido")))
                dtpDATA_INICIO.Value = CDate(linha("data_inicio"))
                ' Only the time part is shown, as HH:mm for the mask, so a stored 07:05:40 shows
                ' as 07:05.
                mskHORA_INICIO.Text = CDate(linha("hora_inicio")).ToString("HH:mm")
                dtpDATA_FIM.Value = CDate(linha("data_fim"))
                mskHORA_FIM.Text = CDate(linha("hora_fim")).ToString("HH:mm")
                txtOBS.Text = linha("obs").ToString
                txtN_ACESSOS.Text = linha("n_acessos").ToString

                ' The stored value is a comma-separated list of ids such as "3,7". An empty value
                ' splits into one empty string, which matches no id, so nothing is checked.
                Dim equipamentos() As String = linha("equipamentos").ToString.Split(","c)
                For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                    ' Whole strings are compared, so a stored "13" checks the item with id 13 but
                    ' not the one with id 3.
                    lstEQUIPAMENTOS.SetItemChecked(i, Array.IndexOf(equipamentos, CType(lstEQUIPAMENTOS.Items(i), DataRowView)("id").ToString) >= 0)
                Next
            End If
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        txtDESCRICAO.Focus()
    End Sub

    Private Sub frmLIBERACAOEXTRA_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmLIBERACAOEXTRA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipLiberacaoExtra_Dados)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Liberações Extras")
        ' This runs after TraduzTela, so the 8-pixel gap follows Label1 as it stands after
        ' translation.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' In the order of LiberacoesExtras.SentidoLibExtras.
        cboSENTIDO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Entrada e saída"), DLLSessao.TraduzPalavra("Somente entrada"), DLLSessao.TraduzPalavra("Somente saída")})
        cboSENTIDO.SelectedIndex = 0

        ' None checked is every equipment.
        lstEQUIPAMENTOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao")
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        ' The items stay DataRowView rows, so Carrega_dados and Concluir read each item's "id"
        ' column directly.
        lstEQUIPAMENTOS.ValueMember = "id"

        ' The column order id, nome is what Carrega_dados and the Incluir button pass to Rows.Add.
        ' The hidden id is what Concluir writes as PessoaID.
        dtPessoas = New DataTable
        dtPessoas.Columns.Add("id", GetType(Integer))
        dtPessoas.Columns.Add("nome", GetType(String))
        dgvPESSOAS.DataSource = dtPessoas
        dgvPESSOAS.Columns("id").Visible = False
        dgvPESSOAS.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
        dgvPESSOAS.Columns("nome").Width = 240
    End Sub

    Private Sub btnINCLUIR_PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR_PESSOA.Click
        ' A result of 0, or a person already in the list, adds nothing, so each person appears
        ' once and gets one authorization.
        Dim pessoaID As Integer = AbrePessoasProcura(0)
        If pessoaID = 0 OrElse dtPessoas.Select("id = " & pessoaID.ToString).Length > 0 Then Exit Sub

        Dim consultas As New Consultas(DLLSessao)
        consultas.PreparaSelectComando("select nome from pessoas where id = @id")
        consultas.Insere_Parametro("@id", pessoaID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            ' The name is read again from pessoas, and an id with no matching row is dropped
            ' without a message.
            If dt.Rows.Count > 0 Then dtPessoas.Rows.Add(pessoaID, dt.Rows(0)("nome"))
        End Using
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER_PESSOA.Click
        ' Nothing happens when the list is empty; otherwise the grid's current position is taken
        ' as the row's position in dtPessoas.
        If dgvPESSOAS.CurrentRow IsNot Nothing Then dtPessoas.Rows.RemoveAt(dgvPESSOAS.CurrentRow.Index)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' The password check comes before any validation, so a refused check leaves the form as it
        ' is.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        ' Without people the group would be saved with no authorization, so this case is refused
        ' before anything is written.
        If dtPessoas.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Inclua ao menos uma pessoa"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim grupos As New LiberacoesExtrasGrupo(DLLSessao)
        Dim grupo As New LiberacoesExtrasGrupo.stuLIBEXTRAGRUPO With {.Descricao = txtDESCRICAO.Text}
        Dim resultado As LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra

        If xID_GRUPO = 0 Then
            resultado = grupos.IncluirGrupoLibExtra(grupo)
        Else
            resultado = grupos.AlterarGrupoLibExtra(xID_GRUPO, grupo)
        End If

        ' Results not listed here, the successful one among them, fall through to writing the
        ' authorizations.
        Select Case resultado
            Case LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Exit Sub
            Case LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Exit Sub
            Case LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um grupo cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Exit Sub
            Case LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                Exit Sub
            Case LiberacoesExtrasGrupo.ResultadoGravacaoGrupoLibExtra.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                Exit Sub
        End Select

        ' The insert gives no id back, so the new group is found by its description, which the
        ' DescricaoJaExiste check keeps unique. Once this is set, a second Concluir after a later
        ' failure updates this group instead of inserting it again.
        If xID_GRUPO = 0 Then xID_GRUPO = grupos.RetornaID(grupo.Descricao)

        ' The checked ids are joined by commas, so ids 3 and 7 give "3,7". With none checked the
        ' result is an empty string, which means every equipment.
        Dim equipamentos As New List(Of String)
        For Each item As DataRowView In lstEQUIPAMENTOS.CheckedItems
            equipamentos.Add(item("id").ToString)
        Next

        ' One structure serves every person, and only PessoaID changes in the loop. The direction
        ' is the combo index cast to SentidoLibExtras, the dates lose their time part, and the
        ' times go as typed in the masks.
        Dim dados As New LiberacoesExtras.stuLIBEXTRA With {.GrupoExtraID = xID_GRUPO,
                                                           .Sentido = CType(cboSENTIDO.SelectedIndex, LiberacoesExtras.SentidoLibExtras),
                                                           .DataInicio = dtpDATA_INICIO.Value.Date, .HoraInicio = mskHORA_INICIO.Text,
                                                           .DataFim = dtpDATA_FIM.Value.Date, .HoraFim = mskHORA_FIM.Text,
                                                           .Obs = txtOBS.Text, .NumeroAcessos = txtN_ACESSOS.Text, .Equipamentos = String.Join(",", equipamentos)}

        ' The group's authorizations are written again, one per person: the old ones go once the first new
        ' one is accepted.
        Dim liberacoes As New LiberacoesExtras(DLLSessao)
        ' The old ids are read before any insert, so the rows written below are never among those
        ' deleted.
        Dim antigos As New List(Of Integer)
        Dim consultas As New Consultas(DLLSessao)
        consultas.PreparaSelectComando("select id from liberacoes_extras where grupo_extra_id = @id")
        consultas.Insere_Parametro("@id", xID_GRUPO, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            For Each linha As DataRow In dt.Rows
                antigos.Add(CInt(linha("id")))
            Next
        End Using

        For Each pessoa As DataRow In dtPessoas.Rows
            dados.PessoaID = CInt(pessoa("id"))
            ' If the first person is refused, the old authorizations stay untouched. A refusal
            ' further on stops with the earlier people already rewritten and the old rows already
            ' gone, and the form stays open.
            Select Case liberacoes.IncluirLiberacaoExtra(dados)
                Case LiberacoesExtras.ResultadoGravacaoLibExtra.OK
                Case LiberacoesExtras.ResultadoGravacaoLibExtra.PeriodoInvalido
                    MsgBox(DLLSessao.TraduzPalavra("Período inválido"), MsgBoxStyle.Exclamation)
                    dtpDATA_INICIO.Focus()
                    Exit Sub
                Case LiberacoesExtras.ResultadoGravacaoLibExtra.CaracteresInvalidos
                    MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Observação") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                    txtOBS.Focus()
                    Exit Sub
                ' Any other result, PessoaNaoInformada included, stops with a generic message.
                Case Else
                    MsgBox(DLLSessao.TraduzPalavra("Impossível gravar este registro"), MsgBoxStyle.Exclamation)
                    Exit Sub
            End Select

            ' Only the first accepted person deletes anything; Clear makes the later passes do
            ' nothing.
            For Each id As Integer In antigos
                liberacoes.ExcluirLiberacaoExtra(id)
            Next
            antigos.Clear()
        Next

        ' The list form is refreshed only when its default instance already has a window.
        If frmLIBERACAOEXTRA.IsHandleCreated Then frmLIBERACAOEXTRA.Atualiza_Grade()
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("liberacaoextras.html")
    End Sub

End Class
