Imports Galnelia.Comum

Public Class frmBLOQUEIOEXTRA_DADOS

    ''' <summary>Set by Carrega_dados; while it is 0, Concluir inserts a new group.</summary>
    Private xID_GRUPO As Integer
    ''' <summary>The people of the group; each gets the group's block when it is saved.</summary>
    Private dtPessoas As DataTable

    ''' <summary>
    ''' This must run after Load, which creates dtPessoas and binds lstEQUIPAMENTOS. If the group id
    ''' is not found, the method returns before touching anything.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)
        Dim consultas As New Consultas(DLLSessao)

        consultas.PreparaSelectComando("select descricao from bloqueios_extras_grupo where id = @id")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            If dt.Rows.Count = 0 Then Exit Sub
            xID_GRUPO = xID
            txtDESCRICAO.Text = dt.Rows(0)("descricao").ToString
        End Using

        ' Every block of the group is the same apart from the person, so the first one shows it.
        consultas.PreparaSelectComando("select b.*, p.nome from bloqueios_extras b inner join pessoas p on p.id = b.pessoa_id where b.grupo_bloqueio_id = @id order by p.nome")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            For Each linha As DataRow In dt.Rows
                ' Each block of the group adds its person to the grid, in name order.
                dtPessoas.Rows.Add(linha("pessoa_id"), linha("nome"))
            Next
            If dt.Rows.Count > 0 Then
                Dim linha As DataRow = dt.Rows(0)
                ' A null tipo or sentido selects the first option, index 0.
                cboTIPO.SelectedIndex = If(IsDBNull(linha("tipo")), 0, CInt(linha("tipo")))
                cboSENTIDO.SelectedIndex = If(IsDBNull(linha("sentido")), 0, CInt(linha("sentido")))
                dtpDATA_INICIO.Value = CDate(linha("data_inicio"))
                mskHORA_INICIO.Text = linha("hora_inicio").ToString
                ' A null end date leaves the picker at whatever value it already had.
                If Not IsDBNull(linha("data_fim")) Then dtpDATA_FIM.Value = CDate(linha("data_fim"))
                mskHORA_FIM.Text = linha("hora_fim").ToString
                txtOBS.Text = linha("obs").ToString
                txtMSG_DISPLAY.Text = linha("msg_display").ToString

                ' Equipment is stored as a comma list of ids. For example, "3,7" checks the items
                ' whose id is 3 or 7. Matching is by exact string, so an empty value checks none.
                Dim equipamentos() As String = linha("equipamentos").ToString.Split(","c)
                For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                    lstEQUIPAMENTOS.SetItemChecked(i, Array.IndexOf(equipamentos, CType(lstEQUIPAMENTOS.Items(i), DataRowView)("id").ToString) >= 0)
                Next
            End If
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        txtDESCRICAO.Focus()
    End Sub

    Private Sub frmBLOQUEIOEXTRA_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmBLOQUEIOEXTRA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipBloqueioExtra_Dados)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Bloqueios Extras")
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' Tipo 0 blocks the hours of each day between the dates; 1 blocks from a date and hour on.
        cboTIPO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Período"), DLLSessao.TraduzPalavra("A partir de")})
        ' Tipo 0 is the default, so the end date and hour start out enabled.
        cboTIPO.SelectedIndex = 0
        ' In the order of BloqueiosExtras.SentidoBloqExtras.
        cboSENTIDO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Entrada e saída"), DLLSessao.TraduzPalavra("Somente entrada"), DLLSessao.TraduzPalavra("Somente saída")})
        ' The first option, "Entrada e saída", is selected by default.
        cboSENTIDO.SelectedIndex = 0

        ' None checked is every equipment.
        lstEQUIPAMENTOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao")
        ' Items are shown by description while the id is kept in ValueMember for the equipment
        ' list.
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"

        ' dtPessoas is created here and bound to the grid. Rows added to it in Carrega_dados or
        ' the add button show up in the grid directly.
        dtPessoas = New DataTable
        dtPessoas.Columns.Add("id", GetType(Integer))
        dtPessoas.Columns.Add("nome", GetType(String))
        dgvPESSOAS.DataSource = dtPessoas
        dgvPESSOAS.Columns("id").Visible = False
        dgvPESSOAS.Columns("nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
        dgvPESSOAS.Columns("nome").Width = 240
    End Sub

    ''' <summary>
    ''' The end date and hour are enabled only for tipo 0. Concluir also sends DataFim and HoraFim
    ''' only in that case.
    ''' </summary>
    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPO.SelectedIndexChanged
        dtpDATA_FIM.Enabled = cboTIPO.SelectedIndex = 0
        mskHORA_FIM.Enabled = cboTIPO.SelectedIndex = 0
    End Sub

    Private Sub btnINCLUIR_PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR_PESSOA.Click
        ' A return of 0 is treated as no choice. A person already in dtPessoas is ignored, so the
        ' group never lists anyone twice.
        Dim pessoaID As Integer = AbrePessoasProcura(0)
        If pessoaID = 0 OrElse dtPessoas.Select("id = " & pessoaID.ToString).Length > 0 Then Exit Sub

        Dim consultas As New Consultas(DLLSessao)
        consultas.PreparaSelectComando("select nome from pessoas where id = @id")
        consultas.Insere_Parametro("@id", pessoaID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            ' If the id has no row in pessoas, nothing is added.
            If dt.Rows.Count > 0 Then dtPessoas.Rows.Add(pessoaID, dt.Rows(0)("nome"))
        End Using
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER_PESSOA.Click
        ' This removes the dtPessoas row at the current grid row's index. Nothing happens when the
        ' grid has no current row.
        If dgvPESSOAS.CurrentRow IsNot Nothing Then dtPessoas.Rows.RemoveAt(dgvPESSOAS.CurrentRow.Index)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' The password check and the check for at least one person both happen before the group is
        ' written.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        If dtPessoas.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Inclua ao menos uma pessoa"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim grupos As New BloqueiosExtrasGrupo(DLLSessao)
        Dim grupo As New BloqueiosExtrasGrupo.stuBLOQEXTRASGRUPO With {.Descricao = txtDESCRICAO.Text}
        Dim resultado As BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra

        If xID_GRUPO = 0 Then
            resultado = grupos.IncluirGrupoBloqueioExtra(grupo)
        Else
            resultado = grupos.AlterarGrupoBloqueioExtra(xID_GRUPO, grupo)
        End If

        ' Each rejection returns before any block is written. Any other result goes on to write
        ' the blocks.
        Select Case resultado
            Case BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Exit Sub
            Case BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Exit Sub
            Case BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um grupo cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
                Exit Sub
            Case BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                Exit Sub
            Case BloqueiosExtrasGrupo.ResultadoGravacaoGrupoBloqueioExtra.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                Exit Sub
        End Select

        ' A new group's id is read back by its description. This works because DescricaoJaExiste
        ' rejects a repeated description.
        If xID_GRUPO = 0 Then xID_GRUPO = grupos.RetornaID(grupo.Descricao)

        ' The checked ids are joined with commas. For example, ids 3 and 7 give "3,7", and none
        ' checked gives "".
        Dim equipamentos As New List(Of String)
        For Each item As DataRowView In lstEQUIPAMENTOS.CheckedItems
            equipamentos.Add(item("id").ToString)
        Next

        ' Tipo is the combo index as a Byte. Sentido is cast from the index, so the combo's order
        ' must match SentidoBloqExtras.
        Dim dados As New BloqueiosExtras.stuBLOQEXTRAS With {.GrupoBloqueioID = xID_GRUPO, .Tipo = CByte(cboTIPO.SelectedIndex),
                                                           .Sentido = CType(cboSENTIDO.SelectedIndex, BloqueiosExtras.SentidoBloqExtras),
                                                           .DataInicio = dtpDATA_INICIO.Value.Date, .HoraInicio = mskHORA_INICIO.Text,
                                                           .Obs = txtOBS.Text, .MsgDisplay = txtMSG_DISPLAY.Text, .Equipamentos = String.Join(",", equipamentos)}
        ' For tipo 1, DataFim and HoraFim stay at their defaults in the structure.
        If cboTIPO.SelectedIndex = 0 Then
            dados.DataFim = dtpDATA_FIM.Value.Date
            dados.HoraFim = mskHORA_FIM.Text
        End If

        ' The group's blocks are written again, one per person: the old ones go once the first new
        ' one is accepted.
        Dim bloqueios As New BloqueiosExtras(DLLSessao)
        ' The old ids are gathered before any insert, so the blocks written below are never among
        ' them.
        Dim antigos As New List(Of Integer)
        Dim consultas As New Consultas(DLLSessao)
        consultas.PreparaSelectComando("select id from bloqueios_extras where grupo_bloqueio_id = @id")
        consultas.Insere_Parametro("@id", xID_GRUPO, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = consultas.RetornaSelectComando()
            For Each linha As DataRow In dt.Rows
                antigos.Add(CInt(linha("id")))
            Next
        End Using

        For Each pessoa As DataRow In dtPessoas.Rows
            dados.PessoaID = CInt(pessoa("id"))
            ' There is one insert per person, with dados identical apart from PessoaID.
            Select Case bloqueios.IncluirBloqueioExtra(dados)
                Case BloqueiosExtras.ResultadoGravacaoBloqExtra.OK
                ' Any rejection stops the loop. People already written keep their new blocks, and
                ' if the first insert fails the old blocks all remain.
                Case BloqueiosExtras.ResultadoGravacaoBloqExtra.PeriodoInvalido
                    MsgBox(DLLSessao.TraduzPalavra("Período inválido"), MsgBoxStyle.Exclamation)
                    dtpDATA_INICIO.Focus()
                    Exit Sub
                Case BloqueiosExtras.ResultadoGravacaoBloqExtra.CaracteresInvalidos
                    MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Motivo") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                    txtOBS.Focus()
                    Exit Sub
                Case Else
                    MsgBox(DLLSessao.TraduzPalavra("Impossível gravar este registro"), MsgBoxStyle.Exclamation)
                    Exit Sub
            End Select

            ' The old blocks are deleted right after the first insert that succeeds. Clear makes
            ' this loop do nothing for the remaining people.
            For Each id As Integer In antigos
                bloqueios.ExcluirBloqueioExtra(id)
            Next
            antigos.Clear()
        Next

        ' The list is refreshed only if its form has been created, and then the editor closes.
        If frmBLOQUEIOEXTRA.IsHandleCreated Then frmBLOQUEIOEXTRA.Atualiza_Grade()
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        ' This opens the help page for extra blocks.
        DLLSessao.AbrirAjudaEspecifica("bloqueioextras.html")
    End Sub

End Class
