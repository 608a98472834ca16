' Lists stored messages with their person and date in a grid, limited by the current user's
' classification and company restrictions. The grid supports quick text search, opens a data form
' to add or edit a message, and deletes the selected rows. It also sends the messages to one piece
' of equipment or to all of them. Each send runs EnviarMensagens on a worker thread while the UI
' thread pumps events, and the thread reports back through two shared fields that are read once it
' ends. Load must create m_consulta before the combo and grid are filled.
Imports System.Text

Public Class frmMENSAGENS_ESPECIFICAS

    ''' <summary>
    ''' Written by EnviarMensagens on the worker thread and read by btnENVIAR_OK_Click after that
    ''' thread finishes. With several equipments, only the values from the last send survive.
    ''' </summary>
    Private m_resultadoEnvio As String
    Private m_estiloMessageBox As MsgBoxStyle

    ''' <summary>
    ''' Created in Load and used by EncherCombos and AtualizarGrade, so neither of those can run
    ''' before Load.
    ''' </summary>
    Dim m_consulta As Comum.Consultas

    Private Sub frmMENSAGENS_ESPECIFICAS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Se o painel de processo estiver visível não pode fechar
        If pnlPROCESSO.Visible Then
            ' While a send is running, btnENVIAR_OK_Click is still pumping events with DoEvents,
            ' so a close request could arrive then. Cancelling it keeps the form alive until the
            ' worker thread has finished.
            e.Cancel = True
        End If
    End Sub

    Private Sub frmMENSAGENS_ESPECIFICAS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must come before EncherCombos and AtualizarGrade, because both query through m_consulta.
        m_consulta = New Comum.Consultas(DLLSessao)

        AjustarTela()
        EncherCombos()
        AtualizarGrade()
    End Sub

    Private Sub frmMENSAGENS_ESPECIFICAS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the send panel centered whenever the form is resized.
        modPRINCIPAL.CentralizaObjeto(pnlENVIAR, Me)
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(frmMENSAGENS_ESPECIFICAS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Reuses the double-click handler with no arguments. This works because that handler reads
        ' only dgvGRADE.CurrentRow.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        ' The deletion password is checked first. If it fails, the user never sees the
        ' confirmation prompt.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Exclusao) Then
            Exit Sub
        End If

        Dim mensagem As String = ""

        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Exit Sub
        ElseIf Me.dgvGRADE.SelectedRows.Count = 1 Then
            mensagem = DLLSessao.TraduzPalavra("Tem certeza que deseja excluir a mensagem selecionada?")
        Else
            mensagem = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        If MessageBox.Show(mensagem, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        ' Stays disabled during the loop so that dgvGRADE_KeyDown, which checks Enabled, cannot
        ' start a second deletion.
        btnEXCLUIR.Enabled = False

        Dim mensagensEspecificas As New Comum.MensagensEspecificas(DLLSessao)

        For Each row As DataGridViewRow In dgvGRADE.SelectedRows
            ' Each row is deleted by its hidden id column. Any result other than the two handled
            ' below moves on to the next row. Those two show a warning and skip the remaining
            ' rows, but rows already deleted stay deleted and the grid is still refreshed.
            Select Case mensagensEspecificas.ExcluirMensagem(CInt(row.Cells("id").Value))
                Case Comum.MensagensEspecificas.ResultadoExclusaoMensagem.MensagemNaoEncontrada
                    MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit For

                Case Comum.MensagensEspecificas.ResultadoExclusaoMensagem.UsuarioNaoEncontrado
                    MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit For
            End Select
        Next

        AtualizarGrade()

        btnEXCLUIR.Enabled = True
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.CurrentRow Is Nothing Then Exit Sub

        ' The data form is opened first and only then given the id of the current row to load.
        Abre_Form(frmMENSAGENS_ESPECIFICAS_DADOS)
        frmMENSAGENS_ESPECIFICAS_DADOS.CarregarDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown

        ' Applies the same guard as the button, which covers both the user's exclusion restriction
        ' and a deletion already in progress.
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click
        pnlENVIAR.BringToFront()
        pnlENVIAR.Visible = True
    End Sub

    Private Sub btnENVIAR_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR_FECHAR.Click
        pnlENVIAR.Visible = False
    End Sub

    Private Sub btnENVIAR_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR_OK.Click
        ' Stays visible for the whole send, and FormClosing refuses to close the form while it is
        ' visible.
        pnlPROCESSO.Visible = True

        If cboEQUIPAMENTO.Items.Count < 2 Then
            m_resultadoEnvio = DLLSessao.TraduzPalavra("Não há equipamentos cadastrados no sistema")
            m_estiloMessageBox = MsgBoxStyle.Exclamation
        Else
            Dim threadEnvio As Threading.Thread

            If CInt(cboEQUIPAMENTO.SelectedValue) = 0 Then
                For index As Integer = 1 To cboEQUIPAMENTO.Items.Count - 1
                    Dim drView As DataRowView = CType(cboEQUIPAMENTO.Items(index), DataRowView)

                    threadEnvio = New Threading.Thread(AddressOf EnviarMensagens)
                    threadEnvio.Start(drView.Row(0))

                    ' This wait keeps the UI responsive but makes the sends strictly sequential,
                    ' which is why m_estiloMessageBox can be checked after each one.
                    While threadEnvio.IsAlive
                        Application.DoEvents()
                    End While

                    'Aborta a operação nas máquinas seguintes caso algum equipamento apresente erro na comunicação
                    If m_estiloMessageBox = MsgBoxStyle.Critical Then
                        Exit For
                    End If
                Next
            Else
                threadEnvio = New Threading.Thread(AddressOf EnviarMensagens)
                threadEnvio.Start(cboEQUIPAMENTO.SelectedValue)

                While threadEnvio.IsAlive
                    Application.DoEvents()
                End While
            End If
        End If

        ' The message shown is from the last send attempted. That is either the error that stopped
        ' the loop or the success of the final equipment.
        pnlPROCESSO.Visible = False
        modPRINCIPAL.MsgBox(m_resultadoEnvio, m_estiloMessageBox)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        AplicarFiltro()
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("mensagensespecficas.html")
    End Sub

    Private Sub AjustarTela()

        Me.Location = New System.Drawing.Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipMensagemEspecifica)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Mensagens Específicas")
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")
        pnlPROCESSO.Location = New System.Drawing.Point(11, 54)

        Dim restricoesCad As New Comum.RestricoesCadastros(DLLSessao)

        ' Each button is enabled unless the user has a restriction for that action on this screen.
        ' btnEXCLUIR's state also acts as the guard used by dgvGRADE_KeyDown.
        btnINCLUIR.Enabled = Not restricoesCad.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.MENSAGENS_ESPECIFICAS, Comum.RestricoesCadastros.TiposAcao.Inclusao)
        btnEXCLUIR.Enabled = Not restricoesCad.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.MENSAGENS_ESPECIFICAS, Comum.RestricoesCadastros.TiposAcao.Exclusao)
    End Sub

    Private Sub EncherCombos()

        Dim equipamentosDisp As New Comum.ListaEquipamentosDisponiveis(DLLSessao)
        Dim tbEquipamento As New DataTable

        tbEquipamento.Columns.Add("id", GetType(Integer))
        tbEquipamento.Columns.Add("descricao", GetType(String))

        tbEquipamento.Rows.Add(0, DLLSessao.TraduzPalavra("Todos"))

        Using equipamentos As DataTable = m_consulta.RetornaTabela("select id, codigo, descricao, tipo from equipamentos order by codigo")

            For Each row As DataRow In equipamentos.Rows
                'Verifica se o tipo do equipamento possui suporte ao envio de mensagens específicas
                If equipamentosDisp.EnviaMensagemEspecifica(CInt(row("tipo"))) Then
                    ' The display text joins code and description, so code "01" with description
                    ' "Gate" becomes "01 - Gate".
                    tbEquipamento.Rows.Add(CInt(row("id")), String.Concat(row("codigo").ToString, " - ", row("descricao").ToString))
                End If
            Next
        End Using

        cboEQUIPAMENTO.DataSource = tbEquipamento
        cboEQUIPAMENTO.DisplayMember = "descricao"
        cboEQUIPAMENTO.ValueMember = "id"

        'Desabilita a opção de enviar mensagens se não tiver nenhum equipamento
        If cboEQUIPAMENTO.Items.Count < 2 Then
            btnENVIAR.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Takes Object because Thread.Start passes its argument as Object. The result is stored in the
    ''' shared fields, not returned, and the communication object is disposed once the call
    ''' completes.
    ''' </summary>
    Private Sub EnviarMensagens(ByVal equipamentoId As Object)

        Dim comunicacao As New Estacionamento.ComunicacaoOffline(DLLSessao)
        Dim resultado As Comum.stuRESPOSTA_OFFLINE = comunicacao.EnviaMensagensEspeficicas(CInt(equipamentoId))

        If resultado.ErroComunicacao Then
            m_resultadoEnvio = resultado.MensagemErro
            m_estiloMessageBox = MsgBoxStyle.Critical
        Else
            m_resultadoEnvio = DLLSessao.TraduzPalavra("Mensagens enviadas com sucesso")
            m_estiloMessageBox = MsgBoxStyle.Information
        End If

        comunicacao.Dispose()
        comunicacao = Nothing

    End Sub

    Private Sub AplicarFiltro()

        ' Assumes the grid is bound to the DataTable set by AtualizarGrade, so this only works
        ' after the grid has been loaded.
        Dim tb As DataTable = dgvGRADE.DataSource

        ' The corrected text is kept in a local variable before it is put into the filter.
        Dim textoPesquisa As String = Comum.modPUBLICO.CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If String.IsNullOrEmpty(textoPesquisa) = False Then

            Dim filtro As New StringBuilder

            ' Only columns of type String take part, joined with OR. For example, text "ana" over
            ' columns pessoa and mensagem gives "pessoa like '%ana%' or mensagem like '%ana%'".
            For Each col As DataColumn In tb.Columns
                If col.DataType Is GetType(String) Then

                    If filtro.Length > 0 Then
                        filtro.Append(" or ")
                    End If

                    filtro.Append(col.ColumnName & " like '%" & textoPesquisa & "%'")
                End If
            Next

            tb.DefaultView.RowFilter = filtro.ToString

        Else
            ' An empty search clears the filter, so every loaded row is shown again.
            tb.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = tb

    End Sub

    Public Sub AtualizarGrade()

        ' The brackets are needed because Select is a Visual Basic keyword.
        Dim [select] As New StringBuilder
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        Dim restricoes As String
        Dim where As New StringBuilder

        [select].Append("select m.id, p.nome as pessoa, m.data, m.mensagem ")
        [select].Append("from mensagens m left join pessoas p on p.id = m.pessoa_id")

        ' The returned text is appended as is after "in", so it has to be a complete SQL list.
        ' When restrictions apply, messages without a matching person are dropped even with the
        ' left join, because their p columns are null.
        restricoes = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(restricoes) Then
            where.Append(" where p.classificacao_id in ")
            where.Append(restricoes)
        End If
        restricoes = usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)

        If Not String.IsNullOrEmpty(restricoes) Then

            ' Whichever condition comes second is joined with "and", giving "where
            ' p.classificacao_id in X and p.empresa_id in Y" when both exist.
            If where.Length > 0 Then
                where.Append(" and ")
            Else
                where.Append(" where ")
            End If

            where.Append("p.empresa_id in ")
            where.Append(restricoes)
        End If

        [select].Append(where.ToString)
        [select].Append(" order by m.data")

        dgvGRADE.DataSource = m_consulta.RetornaTabela([select].ToString)

        ' These indexes follow the select order, so id is hidden and pessoa, data and mensagem are
        ' shown. Changing the query's columns means changing these lines too.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Pessoa"
        dgvGRADE.Columns(1).Width = 200
        dgvGRADE.Columns(2).HeaderText = "Data"
        dgvGRADE.Columns(2).Width = 120
        dgvGRADE.Columns(3).HeaderText = "Mensagem"
        dgvGRADE.Columns(3).Width = 200

        DLLSessao.TraduzGrid(dgvGRADE)

        ' Reapplies the current quick search so the filter survives a reload, for example after a
        ' deletion.
        AplicarFiltro()
    End Sub
End Class
