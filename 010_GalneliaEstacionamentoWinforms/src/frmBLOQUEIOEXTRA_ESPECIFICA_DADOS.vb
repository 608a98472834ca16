Imports Galnelia.Comum

''' <summary>
''' Edits one extra block for one person. The caller sets the person with InformaPessoa and may load
''' an existing block with CarregaDados; Concluir then builds a stuBLOQEXTRAS from the controls and
''' hands it to BloqueiosExtras.IncluirBloqueioExtra. An edit is an insert followed by a delete: the
''' old id is removed only after the new row is accepted. CarregaDados depends on the combo items
''' and equipment list that Load fills, because before Load those controls are empty. After a save,
''' the list form's person is reloaded if that form's window exists.
''' </summary>
Public Class frmBLOQUEIOEXTRA_ESPECIFICA_DADOS

    ''' <summary>
    ''' Person the block belongs to, set only by InformaPessoa. It goes into PessoaID on save and
    ''' back to the list form afterwards.
    ''' </summary>
    Private xID_PESSOA As Integer
    ''' <summary>Set by CarregaDados; while it is 0, Concluir inserts a new block.</summary>
    Private xID_BLOQUEIO As Integer
    ''' <summary>Group of the loaded block (0 = none), kept when it is saved again.</summary>
    Private xID_GRUPO As Integer

    Public Sub InformaPessoa(ByVal PessoaID As Integer)
        xID_PESSOA = PessoaID
    End Sub

    ''' <summary>
    ''' Fills the controls from one bloqueios_extras row and remembers its id and group, so Concluir
    ''' knows it is replacing an existing block.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Dim consultas As New Consultas(DLLSessao)

        ' BloqueiosExtras has no lookup of one block, so the row is read here, as the list reads it.
        consultas.PreparaSelectComando("select * from bloqueios_extras where id = @id")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)

        Using dt As DataTable = consultas.RetornaSelectComando()
            ' For an unknown id nothing is set: xID_BLOQUEIO keeps its value (0 on a fresh form,
            ' so Concluir inserts) and the status label is not changed.
            If dt.Rows.Count = 0 Then Exit Sub

            Dim linha As DataRow = dt.Rows(0)
            xID_BLOQUEIO = xID
            xID_GRUPO = If(IsDBNull(linha("grupo_bloqueio_id")), 0, CInt(linha("grupo_bloqueio_id")))
            ' Tipo is stored as the cboTIPO index; NULL becomes 0 (Período). A stored value
            ' outside 0..1 makes the SelectedIndex assignment throw.
            cboTIPO.SelectedIndex = If(IsDBNull(linha("tipo")), 0, CInt(linha("tipo")))
            ' Sentido is stored as the SentidoBloqExtras value, which equals the combo index.
            cboSENTIDO.SelectedIndex = If(IsDBNull(linha("sentido")), 0, CInt(linha("sentido")))
            dtpDATA_INICIO.Value = CDate(linha("data_inicio"))
            mskHORA_INICIO.Text = linha("hora_inicio").ToString
            ' A NULL data_fim, as with tipo 1, leaves the picker at its current value.
            If Not IsDBNull(linha("data_fim")) Then dtpDATA_FIM.Value = CDate(linha("data_fim"))
            mskHORA_FIM.Text = linha("hora_fim").ToString
            txtOBS.Text = linha("obs").ToString
            txtMSG_DISPLAY.Text = linha("msg_display").ToString

            ' Equipment ids are stored comma-joined. For example, "3,7" gives {"3","7"}, and the
            ' loop checks the items whose id is in that array. An empty column gives {""}, which
            ' matches no id, so nothing is checked.
            Dim equipamentos() As String = linha("equipamentos").ToString.Split(","c)
            For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                ' The comparison is exact on whole strings, so "3" does not check the item whose
                ' id is 13.
                lstEQUIPAMENTOS.SetItemChecked(i, Array.IndexOf(equipamentos, CType(lstEQUIPAMENTOS.Items(i), DataRowView)("id").ToString) >= 0)
            Next
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
    End Sub

    Private Sub frmBLOQUEIOEXTRA_ESPECIFICA_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmBLOQUEIOEXTRA_ESPECIFICA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipBloqueioExtra_Especifica_Dados)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Bloqueios Extras")
        ' This runs after TraduzTela, so the status label sits 8 px past Label1 at Label1's
        ' translated width.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' Tipo 0 blocks the hours of each day between the dates; 1 blocks from a date and hour on.
        cboTIPO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Período"), DLLSessao.TraduzPalavra("A partir de")})
        ' Moving from -1 to 0 raises cboTIPO_SelectedIndexChanged, which enables the end date and
        ' hour.
        cboTIPO.SelectedIndex = 0
        ' In the order of BloqueiosExtras.SentidoBloqExtras.
        cboSENTIDO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Entrada e saída"), DLLSessao.TraduzPalavra("Somente entrada"), DLLSessao.TraduzPalavra("Somente saída")})
        cboSENTIDO.SelectedIndex = 0

        ' None checked is every equipment.
        lstEQUIPAMENTOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao")
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"
    End Sub

    Private Sub cboTIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPO.SelectedIndexChanged
        ' End date and hour apply only to Período. For "A partir de" they are disabled, and
        ' Concluir leaves DataFim and HoraFim unset.
        dtpDATA_FIM.Enabled = cboTIPO.SelectedIndex = 0
        mskHORA_FIM.Enabled = cboTIPO.SelectedIndex = 0
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' If the password check fails, nothing is saved and the form stays open.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        Dim equipamentos As New List(Of String)
        ' Checked ids are joined as, for example, "3,7". When nothing is checked the string is
        ' empty, which means every equipment.
        For Each item As DataRowView In lstEQUIPAMENTOS.CheckedItems
            equipamentos.Add(item("id").ToString)
        Next

        ' Tipo and Sentido are taken directly from the combo indexes, so the item order in Load
        ' must match the stored values. GrupoBloqueioID carries the loaded group forward (0 for a
        ' new block).
        Dim dados As New BloqueiosExtras.stuBLOQEXTRAS With {.PessoaID = xID_PESSOA, .GrupoBloqueioID = xID_GRUPO, .Tipo = CByte(cboTIPO.SelectedIndex),
                                                           .Sentido = CType(cboSENTIDO.SelectedIndex, BloqueiosExtras.SentidoBloqExtras),
                                                           .DataInicio = dtpDATA_INICIO.Value.Date, .HoraInicio = mskHORA_INICIO.Text,
                                                           .Obs = txtOBS.Text, .MsgDisplay = txtMSG_DISPLAY.Text, .Equipamentos = String.Join(",", equipamentos)}
        If cboTIPO.SelectedIndex = 0 Then
            dados.DataFim = dtpDATA_FIM.Value.Date
            dados.HoraFim = mskHORA_FIM.Text
        End If

        Dim bloqueios As New BloqueiosExtras(DLLSessao)

        ' Inserting is the only write made here, for new and edited blocks alike.
        Select Case bloqueios.IncluirBloqueioExtra(dados)
            Case BloqueiosExtras.ResultadoGravacaoBloqExtra.PessoaNaoInformada
                MsgBox(DLLSessao.TraduzPalavra("Pessoa não encontrada"), MsgBoxStyle.Exclamation)
            Case BloqueiosExtras.ResultadoGravacaoBloqExtra.PeriodoInvalido
                MsgBox(DLLSessao.TraduzPalavra("Período inválido"), MsgBoxStyle.Exclamation)
                dtpDATA_INICIO.Focus()
            Case BloqueiosExtras.ResultadoGravacaoBloqExtra.CaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Motivo") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtOBS.Focus()
            Case BloqueiosExtras.ResultadoGravacaoBloqExtra.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case BloqueiosExtras.ResultadoGravacaoBloqExtra.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            ' Any result not listed above counts as saved. The old block is deleted only on this
            ' path, so a refused save keeps it.
            Case Else
                ' BloqueiosExtras only inserts and deletes, so an edited block replaces the old one
                ' once the new one is saved.
                If xID_BLOQUEIO <> 0 Then bloqueios.ExcluirBloqueioExtra(xID_BLOQUEIO)

                ' The check keeps a list form that is not open from being loaded with data.
                If frmBLOQUEIOEXTRA_ESPECIFICA.IsHandleCreated Then frmBLOQUEIOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

End Class
