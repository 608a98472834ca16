Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Edits an access level: its description, whether it uses a route, and its items, each an
''' equipment with an optional schedule. Load binds the equipment and schedule combos and creates
''' dtItens, the table behind the item grid. Carrega_dados then fills the fields and dtItens from
''' the database, so it must run after Load. Adicionar and Remover change only dtItens; nothing
''' reaches the database until Concluir saves the level and then replaces all its items from
''' dtItens, in grid order. xID_NIVEL decides between insert and update, and it is filled in after
''' an insert so the items can be tied to the new level.
''' </summary>
Public Class frmNIVEL_DADOS

    ''' <summary>Set by Carrega_dados; while it is 0, Concluir inserts instead of updating.</summary>
    Private xID_NIVEL As Integer

    ''' <summary>The level's items (equipment and its schedule) as they will be saved, in route order.</summary>
    Private dtItens As DataTable

    ''' <summary>
    ''' Needs dtItens, which Load creates. A level that is not found leaves the form in insert mode
    ''' with its item table untouched.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)
        Dim dados As New Niveis.stuNIVEL

        If Not New Niveis(DLLSessao).LocalizarNivel(xID, dados) Then Exit Sub

        xID_NIVEL = xID
        txtDESCRICAO.Text = dados.Descricao
        chkUSAR_ROTA.Checked = dados.UsarRota

        Dim consultas As New Consultas(DLLSessao)
        ' Items come in route order, with ties broken by item id, so a level without a route keeps
        ' the order in which its items were inserted. The left join keeps items that have no
        ' schedule.
        consultas.PreparaSelectComando("select i.equipamento_id, e.descricao as equipamento, i.horario_id, h.nome as horario " &
                                       "from niveis_itens i inner join equipamentos e on e.id = i.equipamento_id " &
                                       "left join horarios h on h.id = i.horario_id where i.nivel_id = @nivel order by i.rota_ordem, i.id")
        consultas.Insere_Parametro("@nivel", xID, DBA.TiposCampos.Inteiro)
        Using itens As DataTable = consultas.RetornaSelectComando()
            ' Clearing first keeps rows from an earlier load from mixing with this level's items.
            dtItens.Rows.Clear()
            For Each linha As DataRow In itens.Rows
                ' A null horario_id becomes 0, the id of the blank schedule row that Load adds. A
                ' null schedule name becomes an empty string through ToString.
                dtItens.Rows.Add(linha("equipamento_id"), linha("equipamento"), If(IsDBNull(linha("horario_id")), 0, linha("horario_id")), linha("horario").ToString)
            Next
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        ' Concluir is disabled when the user has the Alterar restriction on the Niveis screen.
        ' This check runs only when an existing level is loaded.
        btnCONCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Niveis, RestricoesCadastros.TiposAcao.Alterar)
        txtDESCRICAO.Focus()
    End Sub

    Private Sub frmNIVEL_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmNIVEL_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipNivel_Dados)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Níveis de Acesso")
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        Dim consultas As New Consultas(DLLSessao)
        cboEQUIPAMENTO.DataSource = consultas.RetornaTabela("select id, descricao from equipamentos order by descricao")
        cboEQUIPAMENTO.DisplayMember = "descricao"
        cboEQUIPAMENTO.ValueMember = "id"

        ' Id 0 is an item without a schedule of its own.
        Dim horarios As DataTable = consultas.RetornaTabela("select id, nome from horarios order by nome")
        ' The blank row goes in at index 0, so it is the first choice in the schedule combo.
        Dim nenhum As DataRow = horarios.NewRow
        nenhum("id") = 0
        nenhum("nome") = ""
        horarios.Rows.InsertAt(nenhum, 0)
        cboHORARIO.DataSource = horarios
        cboHORARIO.DisplayMember = "nome"
        cboHORARIO.ValueMember = "id"

        ' The item table and its grid columns are built only when they don't exist yet.
        If dtItens Is Nothing Then CriaItens()
    End Sub

    ''' <summary>
    ''' The columns follow the order of the Rows.Add calls in Carrega_dados and btnADICIONAR:
    ''' equipment id, equipment name, schedule id, schedule name. The two id columns are hidden in
    ''' the grid.
    ''' </summary>
    Private Sub CriaItens()
        dtItens = New DataTable
        dtItens.Columns.Add("equipamento_id", GetType(Integer))
        dtItens.Columns.Add("equipamento", GetType(String))
        dtItens.Columns.Add("horario_id", GetType(Integer))
        dtItens.Columns.Add("horario", GetType(String))

        dgvITENS.DataSource = dtItens
        dgvITENS.Columns("equipamento_id").Visible = False
        dgvITENS.Columns("horario_id").Visible = False
        dgvITENS.Columns("equipamento").HeaderText = DLLSessao.TraduzPalavra("Equipamento")
        dgvITENS.Columns("equipamento").Width = 380
        dgvITENS.Columns("horario").HeaderText = DLLSessao.TraduzPalavra("Horário")
        dgvITENS.Columns("horario").Width = 180
    End Sub

    Private Sub btnADICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADICIONAR.Click
        ' With nothing to pick in the equipment combo, the click only beeps.
        If cboEQUIPAMENTO.SelectedValue Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' An equipment is in a level once.
        For Each linha As DataRow In dtItens.Rows
            ' Equipment ids are compared as integers against every row already in the table.
            If CInt(linha("equipamento_id")) = CInt(cboEQUIPAMENTO.SelectedValue) Then
                MsgBox(DLLSessao.TraduzPalavra("Este equipamento já está na lista"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Next

        ' The combos' current id and text are copied, so the grid shows names without another
        ' query. With the blank schedule chosen, the item gets id 0.
        dtItens.Rows.Add(cboEQUIPAMENTO.SelectedValue, cboEQUIPAMENTO.Text, cboHORARIO.SelectedValue, cboHORARIO.Text)
    End Sub

    Private Sub btnREMOVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREMOVER.Click
        ' Removes the table row at the index of the grid's current row. With no current row,
        ' nothing happens.
        If dgvITENS.CurrentRow IsNot Nothing Then dtItens.Rows.RemoveAt(dgvITENS.CurrentRow.Index)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim niveis As New Niveis(DLLSessao)
        ' Only the description and the route flag go through Niveis here; the items are saved
        ' separately once the level itself is stored.
        Dim dados As New Niveis.stuNIVEL With {.Descricao = txtDESCRICAO.Text, .UsarRota = chkUSAR_ROTA.Checked}
        Dim resultado As Niveis.ResultadoGravacaoNivelDeAcesso

        If xID_NIVEL = 0 Then
            resultado = niveis.IncluirNivelDeAcesso(dados)
        Else
            resultado = niveis.AlterarNivelDeAcesso(xID_NIVEL, dados)
        End If

        ' Every failure returns before the items are touched, so the item table stays as typed and
        ' the form stays open.
        Select Case resultado
            Case Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoVazia
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Niveis.ResultadoGravacaoNivelDeAcesso.DescricaoJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Nível de Acesso") & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição"), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Niveis.ResultadoGravacaoNivelDeAcesso.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Niveis.ResultadoGravacaoNivelDeAcesso.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Else
                ' After an insert, the new id is looked up by the saved description and kept, so a
                ' later save on this form updates instead of inserting.
                If xID_NIVEL = 0 Then xID_NIVEL = niveis.RetornaID(dados.Descricao)

                ' The items are replaced as a whole, in the grid's order (the route order when the
                ' level uses a route).
                Dim itens As New NiveisItens(DLLSessao)
                ' All current items of the level are removed before the rows of dtItens are
                ' inserted again.
                itens.ExcluirItemNivelGrupo(xID_NIVEL)
                For i As Integer = 0 To dtItens.Rows.Count - 1
                    ' With the route on, RotaOrdem counts from 1 in grid order, so three rows get
                    ' 1, 2 and 3. With it off every item gets 0, and loading then falls back to
                    ' item id order.
                    itens.IncluirItemNivel(New NiveisItens.stuNIVEISITENS With {.NivelID = xID_NIVEL,
                                                                             .EquipamentoID = CInt(dtItens.Rows(i)("equipamento_id")),
                                                                             .HorarioID = CInt(dtItens.Rows(i)("horario_id")),
                                                                             .RotaOrdem = If(chkUSAR_ROTA.Checked, i + 1, 0)})
                Next

                ' The list form is refreshed only if its window has already been created.
                If frmNIVEL.IsHandleCreated Then frmNIVEL.Atualiza_Grade()
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("niveis.html")
    End Sub

End Class
