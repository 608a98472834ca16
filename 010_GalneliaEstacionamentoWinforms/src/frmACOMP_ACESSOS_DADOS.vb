' Shows the details of one parking access event and lets an administrator block or release the
' person behind it. CarregarDados must be called with the event id before the buttons are used: it
' fills the text boxes and the photo, stores the person id in _pessoaId, and decides which buttons
' are enabled and visible. Clicking the release button shows pnlLIBERAR, where btnOK either
' records an immediate release or hands the person to the specific release form. btnBLOQUEAR
' changes the stored person's state to blocked after a confirmation prompt.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Data
Imports System.Text

Public Class frmACOMP_ACESSOS_DADOS
    ''' <summary>
    ''' Set only by CarregarDados when the event has a person, and read by the block and release
    ''' handlers.
    ''' </summary>
    Private _pessoaId As Integer

    Private Sub btnLIBERAR_Click(sender As Object, e As System.EventArgs) Handles btnLIBERAR.Click
        ' The panel is centred over Panel1 before it is shown. Cancel hides it again, and so does
        ' an immediate release.
        CentralizaObjeto(pnlLIBERAR, Panel1)
        pnlLIBERAR.Visible = True
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As System.EventArgs) Handles btnFECHAR.Click
        Close()
    End Sub

    Private Sub btnBLOQUEAR_Click(sender As System.Object, e As System.EventArgs) Handles btnBLOQUEAR.Click
        ' Only the sentence is translated; the question mark is added afterwards.
        Dim msg As String = DLLSessao.TraduzPalavra("Tem certeza que deseja mudar o estado desta pessoa para 'Bloqueado'", False, False) & "?"

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Dim objPessoa As New Pessoas(DLLSessao)
            objPessoa.AlterarEstadoPessoa(_pessoaId, TipoEstadoPessoa.Bloqueado)

        End If

    End Sub

    Public Sub CarregarDados(ByVal id As Integer)

        Dim objEventosRegistrosEstacionamento As New EventosRegistrosEstacionamento(DLLSessao, False)
        Dim objEstacoes As New Estacoes(DLLSessao)
        Dim objEquipamentos As New Equipamentos(DLLSessao)
        Dim objClassificacoes As New Classificacoes(DLLSessao)
        Dim objPessoas As New Pessoas(DLLSessao)
        Dim objConsultas As New Consultas(DLLSessao)

        Dim dt As New DataTable
        Dim comando As New StringBuilder
        Dim regMotivo As New EventosRegistrosEstacionamento.stuREGISTRO

        objEventosRegistrosEstacionamento.LocalizarRegistro(id, regMotivo)

        txtDATA_HORA.Text = regMotivo.Data & " - " & HoraSegundos(regMotivo.Hora)
        ' If an event has both an equipment id and a station id, the station wins because it is
        ' written second. For example, equipment 3 and station 5 show station 5.
        If regMotivo.EquipamentoID > 0 Then txtCOLETOR.Text = regMotivo.EquipamentoID.ToString & " - " & objEquipamentos.RetornaDescricao(regMotivo.EquipamentoID)
        If regMotivo.EstacaoID > 0 Then txtCOLETOR.Text = regMotivo.EstacaoID.ToString & " - " & objEstacoes.RetornaNome(regMotivo.EstacaoID)
        txtTIPO.Text = regMotivo.Descricao

        txtN_IDENTIFICADOR.Text = regMotivo.NIdentificador

        ' The ticket id goes into the name box, and is replaced by the person's name below when
        ' the event also has a person.
        If regMotivo.TicketID > 0 Then txtNOME.Text = regMotivo.TicketID.ToString

        If regMotivo.PessoaID > 0 Then

            _pessoaId = regMotivo.PessoaID

            comando.Append("SELECT p.id, p.nome, p.n_identificador,p.estado, c.descricao AS classificacao")
            comando.Append(" FROM pessoas p INNER JOIN classificacoes c ON p.classificacao_id = c.id ")
            comando.Append(" WHERE p.id = ")
            ' The id is an Integer, so only digits are appended to the query.
            comando.Append(regMotivo.PessoaID)

            dt = objConsultas.RetornaTabela(comando.ToString)

            ' Only the first row of the result is read.
            txtNOME.Text = dt.Rows(0).Item("nome").ToString
            txtCLASSIFICACAO.Text = dt.Rows(0).Item("classificacao").ToString

            btnBLOQUEAR.Enabled = True

            Dim estado = CType(dt.Rows(0).Item("estado"), TipoEstadoPessoa)

            ' A person who is already blocked or prohibited cannot be blocked again.
            If estado = TipoEstadoPessoa.Bloqueado Or estado = TipoEstadoPessoa.Proibido Then
                btnBLOQUEAR.Enabled = False
            End If

            dt.Dispose()

            ' The photo slot that comes first by ordem is the one loaded for the person.
            dt = objConsultas.RetornaTabela("SELECT id FROM fotos_cadastro ORDER BY ordem", 1)
            If dt.Rows.Count > 0 Then
                imgFOTO.Image = objPessoas.AbreFoto(regMotivo.PessoaID, Integer.Parse(dt.Rows(0).Item("id").ToString))
            Else
                imgFOTO.Image = Nothing
            End If
        Else
            btnBLOQUEAR.Enabled = False
        End If

        ' Visibility depends only on the administrator flag, while Enabled is set separately.
        btnBLOQUEAR.Visible = DLLSessao.DadosUsuario.Administrador
        btnLIBERAR.Visible = DLLSessao.DadosUsuario.Administrador

        ' An empty identifier disables blocking even when the person checks above had enabled it.
        If String.IsNullOrEmpty(txtN_IDENTIFICADOR.Text) Then
            btnBLOQUEAR.Enabled = False
        End If

        ' Release is offered only for entry events of a person with no observations. This runs
        ' after the person checks, so it alone decides btnLIBERAR.Enabled.
        If regMotivo.Tipo = EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada AndAlso regMotivo.PessoaID > 0 AndAlso String.IsNullOrEmpty(regMotivo.Observacoes) Then
            btnLIBERAR.Enabled = True
        Else
            btnLIBERAR.Enabled = False
        End If

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As System.EventArgs) Handles btnCANCELAR.Click
        pnlLIBERAR.Visible = False
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim objPessoa As New Pessoas(DLLSessao)
        ' An immediate release closes the panel. Otherwise the specific release form opens for the
        ' same person, and the panel stays visible.
        If optIMEDIATAMENTE.Checked = True Then
            objPessoa.SalvaLiberacaoImediata(_pessoaId, True, False)
            pnlLIBERAR.Visible = False
        Else
            Abre_Form(frmLIBERACAOEXTRA_ESPECIFICA)
            frmLIBERACAOEXTRA_ESPECIFICA.InformaPessoa(_pessoaId)
        End If
    End Sub

    Private Sub frmACOMP_ACESSOS_DADOS_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)

        'EXIBIR O Nº IDENTIFICADOR COM UM PASSWORDCHAR
        If DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True") Then
            txtN_IDENTIFICADOR.UseSystemPasswordChar = True
        End If

        ' The label uses the configured field name, or "Nº Provisório" as the default.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

    End Sub

End Class
