' Provides the data-entry form for creating or editing one marital-status record. Carrega_dados
' looks the record up by ID and stores it in xID_ESTADO, and btnCONCLUIR_Click reads that field to
' choose between insert and update. The save needs a manager password and shows a warning for each
' failure code. On success it refreshes the grid on frmESTADOCIVIL and closes.
Imports Galnelia.Comum
Imports Galnelia.Comum.EstadosCivis

Public Class frmESTADOCIVIL_DADOS
    ''' <summary>
    ''' Zero, the Integer default, means a new record; only a successful lookup in Carrega_dados
    ''' sets it to an existing ID.
    ''' </summary>
    Public xID_ESTADO As Integer

    Public Sub Carrega_dados(ByVal xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim xrecDados As stuESTADOCIVIL
        Dim objEstadoCivil As Comum.EstadosCivis

        objEstadoCivil = New Comum.EstadosCivis(DLLSessao)
        xrecDados = New stuESTADOCIVIL()

        ' If the lookup fails, the ID, text box and button state are left as they were, so the
        ' form stays in insert mode.
        If objEstadoCivil.LocalizarEstadoCivil(xID, xrecDados) Then
            xID_ESTADO = xID
            Me.txtDESCRICAO.Text = xrecDados.Descricao
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            txtDESCRICAO.Focus()

            Dim objRestricoesCadastros As New RestricoesCadastros(DLLSessao)
            ' Concluir is disabled when the restriction check returns True for this user's edit
            ' action; the insert path never runs this check.
            btnCONCLUIR.Enabled = Not objRestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.frmEstadosCivis, RestricoesCadastros.TiposAcao.Editar)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmESTADOCIVIL_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Forces a full garbage collection each time the form closes.
        GC.Collect()
    End Sub

    Private Sub frmESTADOCIVIL_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ajusta_Tela()
    End Sub

    Public Sub Ajusta_Tela()
        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, ToolTipEstadoCivil_Dados)

        Me.Text += (" " & DLLSessao.TraduzPalavra("Estados Civis"))
        ' Places the status label 8 pixels to the right of Label1.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' A failed manager-password check ends the save with no message from this form.
        If Not Testa_Senha(Usuarios.TipoSenha.Gerente) Then
            Exit Sub
        End If

        Dim objEstadoCivil As Comum.EstadosCivis
        Dim xrecDados As stuESTADOCIVIL
        Dim intOpcao As Comum.EstadosCivis.ResultadoGravacaoEstCivil
        objEstadoCivil = New Comum.EstadosCivis(DLLSessao)
        xrecDados = New stuESTADOCIVIL()
        xrecDados.Descricao = txtDESCRICAO.Text

        ' An ID of 0 inserts a new record; any other value updates that ID.
        If xID_ESTADO = 0 Then
            intOpcao = objEstadoCivil.IncluirEstadoCivil(xrecDados)
        Else
            intOpcao = objEstadoCivil.AlterarEstadoCivil(xID_ESTADO, xrecDados)
        End If

        ' Codes 3, 2 and 1 concern the description text, so focus returns to it for correction;
        ' any code outside 1–5 counts as success.
        If intOpcao = 3 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDESCRICAO.Focus()
        ElseIf intOpcao = 2 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um Estado Civil cadastrado com esta descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDESCRICAO.Focus()
        ElseIf intOpcao = 1 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDESCRICAO.Focus()
        ElseIf intOpcao = 4 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf intOpcao = 5 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Reaching this branch refreshes the listing grid and closes the form; every failure
            ' branch keeps it open.
            frmESTADOCIVIL.Atualiza_Grade()
            Me.Close()
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("estadoscivis.html")
    End Sub

End Class
