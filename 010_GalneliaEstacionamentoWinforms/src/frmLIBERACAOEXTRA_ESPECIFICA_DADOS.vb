Imports Galnelia.Comum

''' <summary>
''' Adds or edits one extra authorization of one person. An edit is written as a new row, the old
''' row is then deleted, and the group is kept. Load must run before CarregaDados, and InformaPessoa
''' must run before Concluir.
''' </summary>
Public Class frmLIBERACAOEXTRA_ESPECIFICA_DADOS

    ''' <summary>
    ''' This is set only by InformaPessoa. CarregaDados doesn't read pessoa_id, so an edit also
    ''' takes the person from here.
    ''' </summary>
    Private xID_PESSOA As Integer
    ''' <summary>Set by CarregaDados; while it is 0, Concluir inserts a new authorization.</summary>
    Private xID_LIBERACAO As Integer
    ''' <summary>Group of the loaded authorization (0 = none), kept when it is saved again.</summary>
    Private xID_GRUPO As Integer

    Public Sub InformaPessoa(ByVal PessoaID As Integer)
        xID_PESSOA = PessoaID
    End Sub

    ''' <summary>
    ''' Load must have run first, because the combo items and the bound equipment list that this
    ''' method sets are created there.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)
        Dim consultas As New Consultas(DLLSessao)

        ' LiberacoesExtras has no lookup of one authorization, so the row is read here, as the list reads it.
        consultas.PreparaSelectComando("select * from liberacoes_extras where id = @id")
        consultas.Insere_Parametro("@id", xID, DBA.TiposCampos.Inteiro)

        Using dt As DataTable = consultas.RetornaSelectComando()
            ' An unknown id leaves xID_LIBERACAO at 0, so Concluir inserts a new row and deletes
            ' nothing.
            If dt.Rows.Count = 0 Then Exit Sub

            Dim linha As DataRow = dt.Rows(0)
            xID_LIBERACAO = xID
            ' A row outside any group gives 0, and that value is written back as GrupoExtraID when
            ' the row is saved again.
            xID_GRUPO = If(IsDBNull(linha("grupo_extra_id")), 0, CInt(linha("grupo_extra_id")))
            cboSENTIDO.SelectedIndex = If(IsDBNull(linha("sentido")), 0, CInt(linha("sentido")))
            dtpDATA_INICIO.Value = CDate(linha("data_inicio"))
            mskHORA_INICIO.Text = CDate(linha("hora_inicio")).ToString("HH:mm")
            dtpDATA_FIM.Value = CDate(linha("data_fim"))
            mskHORA_FIM.Text = CDate(linha("hora_fim")).ToString("HH:mm")
            txtOBS.Text = linha("obs").ToString
            txtN_ACESSOS.Text = linha("n_acessos").ToString

            ' The parsing matches the group form: "3,7" checks ids 3 and 7, and an empty value
            ' checks nothing, which means every equipment.
            Dim equipamentos() As String = linha("equipamentos").ToString.Split(","c)
            For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                lstEQUIPAMENTOS.SetItemChecked(i, Array.IndexOf(equipamentos, CType(lstEQUIPAMENTOS.Items(i), DataRowView)("id").ToString) >= 0)
            Next
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
    End Sub

    Private Sub frmLIBERACAOEXTRA_ESPECIFICA_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmLIBERACAOEXTRA_ESPECIFICA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipLiberacaoExtra_Especifica_Dados)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Liberações Extras")
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' In the order of LiberacoesExtras.SentidoLibExtras.
        cboSENTIDO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Entrada e saída"), DLLSessao.TraduzPalavra("Somente entrada"), DLLSessao.TraduzPalavra("Somente saída")})
        ' The combo starts on Entrada e saída, and CarregaDados overrides it for an existing row.
        cboSENTIDO.SelectedIndex = 0

        ' None checked is every equipment.
        lstEQUIPAMENTOS.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from equipamentos order by descricao")
        lstEQUIPAMENTOS.DisplayMember = "descricao"
        lstEQUIPAMENTOS.ValueMember = "id"
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        ' The password check comes before anything else, and refusing it leaves the form open and
        ' unchanged.
        If Not Testa_Senha(Usuarios.TipoSenha.Cadastro) Then Exit Sub

        ' With none checked, the ids join to an empty string, which means every equipment.
        Dim equipamentos As New List(Of String)
        For Each item As DataRowView In lstEQUIPAMENTOS.CheckedItems
            equipamentos.Add(item("id").ToString)
        Next

        ' The combo index is cast to SentidoLibExtras in the order the combo was filled. The dates
        ' lose their time part and the times go as typed.
        Dim dados As New LiberacoesExtras.stuLIBEXTRA With {.PessoaID = xID_PESSOA, .GrupoExtraID = xID_GRUPO,
                                                           .Sentido = CType(cboSENTIDO.SelectedIndex, LiberacoesExtras.SentidoLibExtras),
                                                           .DataInicio = dtpDATA_INICIO.Value.Date, .HoraInicio = mskHORA_INICIO.Text,
                                                           .DataFim = dtpDATA_FIM.Value.Date, .HoraFim = mskHORA_FIM.Text,
                                                           .Obs = txtOBS.Text, .NumeroAcessos = txtN_ACESSOS.Text, .Equipamentos = String.Join(",", equipamentos)}

        Dim liberacoes As New LiberacoesExtras(DLLSessao)

        ' Each failure branch shows its message and leaves the form open, with the old row, if
        ' there is one, still in place.
        Select Case liberacoes.IncluirLiberacaoExtra(dados)
            Case LiberacoesExtras.ResultadoGravacaoLibExtra.PessoaNaoInformada
                MsgBox(DLLSessao.TraduzPalavra("Pessoa não encontrada"), MsgBoxStyle.Exclamation)
            Case LiberacoesExtras.ResultadoGravacaoLibExtra.PeriodoInvalido
                MsgBox(DLLSessao.TraduzPalavra("Período inválido"), MsgBoxStyle.Exclamation)
                dtpDATA_INICIO.Focus()
            Case LiberacoesExtras.ResultadoGravacaoLibExtra.CaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Observação") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtOBS.Focus()
            Case LiberacoesExtras.ResultadoGravacaoLibExtra.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case LiberacoesExtras.ResultadoGravacaoLibExtra.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            ' Every result not matched above, OK included, ends up here.
            Case Else
                ' LiberacoesExtras only inserts and deletes, so an edited authorization replaces the old one
                ' once the new one is saved.
                If xID_LIBERACAO <> 0 Then liberacoes.ExcluirLiberacaoExtra(xID_LIBERACAO)

                ' The person's list is reloaded only when that form's window exists, and it is
                ' reloaded for the same person.
                If frmLIBERACAOEXTRA_ESPECIFICA.IsHandleCreated Then frmLIBERACAOEXTRA_ESPECIFICA.InformaPessoa(xID_PESSOA)
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub

End Class
