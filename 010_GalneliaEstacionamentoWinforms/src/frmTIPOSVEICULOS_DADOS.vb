''' <summary>
''' Adds or edits one vehicle-type record, or one ticket-type record when the box-office mode flag
''' is on. To edit, call CarregarDados before the form is shown. It loads the record into the text
''' boxes, stores its id in _tipoVeiculoId, and disables saving when the user's registry
''' restrictions forbid changes. If CarregarDados is never called, or its lookup fails, the id stays
''' 0 and confirming inserts a new record. On confirm, the form checks the operator password, builds
''' the record from the text boxes, saves it, and shows a warning for each listed failure; any other
''' result refreshes the parent list's grid and closes this dialog.
''' </summary>
Public Class frmTIPOSVEICULOS_DADOS

#Region "Declarações Privadas"
    ''' <summary>
    ''' Id of the record being edited, set only when CarregarDados finds the record; 0 makes
    ''' btnCONCLUIR_Click insert instead of update.
    ''' </summary>
    Private _tipoVeiculoId As Integer
#End Region

#Region "Públicas"


    Public Sub CarregarDados(ByVal tipoVeiculoId As Integer)
        Cursor.Current = Cursors.WaitCursor
        Dim objTIPOSVEICULOS As New Estacionamento.TiposVeiculos(DLLSessao)
        Dim udtRegistro As New Estacionamento.TiposVeiculos.stuTIPO_VEICULO
        ' If the lookup fails, the fields stay empty, the stored id keeps its earlier value and no
        ' message appears; the cursor is still restored below.
        If objTIPOSVEICULOS.LocalizarTipoVeiculo(tipoVeiculoId, udtRegistro) Then
            _tipoVeiculoId = tipoVeiculoId

            txtDESCRICAO.Text = udtRegistro.Descricao
            txtORDEM.text = udtRegistro.Ordem.ToString()
            Me.lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            Me.txtDESCRICAO.Focus()

            Dim objRestricoes As New Comum.RestricoesCadastros(DLLSessao)
            ' The confirm button is enabled only when the check for the "change" action on this
            ' screen returns False for the logged-in user.
            Me.btnCONCLUIR.Enabled = Not objRestricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                                         Comum.RestricoesCadastros.TiposTelasCadastro.TiposVeiculos,
                                                                         Comum.RestricoesCadastros.TiposAcao.Alterar)
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Privadas"

    Private Sub AjustarTela()
        Me.Top = 30
        Me.Left = 110
        DLLSessao.TraduzTela(Me, ToolTipVeiculos_Dados)
        ' In box-office mode the title, the status label position and the caption switch to ticket
        ' types; the caption is appended to, so this runs once per instance from Load.
        If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
            lblTITULO.Text = DLLSessao.TraduzPalavra("Tipos de Ingressos") & " |"
            lblSTATUS.Left += 10
            Me.Text += " " & DLLSessao.TraduzPalavra("Tipos de Ingressos")
        Else
            Me.Text += " " & DLLSessao.TraduzPalavra("Tipos de Veículos")
        End If
    End Sub

#End Region

#Region "Eventos"

    Private Sub frmTIPOSVEICULOS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmTIPOSVEICULOS_DADOS_Load(sender As Object, e As EventArgs) Handles Me.Load
        AjustarTela()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        ' Nothing is built or saved unless the operator password check succeeds.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Operador) Then
            Exit Sub
        End If

        Dim objTiposVeiculos As New Estacionamento.TiposVeiculos(DLLSessao)
        Dim udtTipoVeiculo As New Estacionamento.TiposVeiculos.stuTIPO_VEICULO
        Dim resultadoGravacao As Estacionamento.TiposVeiculos.ResultadoGravacaoTipoVeiculo

        udtTipoVeiculo.Descricao = txtDESCRICAO.Text

        If Me._tipoVeiculoId = 0 Then
            ' A new type goes to the end of the list: with 5 rows loaded in the parent grid,
            ' filtered or not, Ordem becomes 6.
            udtTipoVeiculo.Ordem = CType(frmTIPOSVEICULOS.dgvGRADE.DataSource, DataTable).Rows.Count + 1
            resultadoGravacao = objTiposVeiculos.IncluirTipoVeiculo(udtTipoVeiculo)
        Else
            ' Editing keeps the order typed in the order box; CInt throws if that text is not a
            ' valid integer.
            udtTipoVeiculo.Ordem = CInt(txtORDEM.Text)
            resultadoGravacao = objTiposVeiculos.AlterarTipoVeiculo(Me._tipoVeiculoId, udtTipoVeiculo)
        End If

        ' Each listed result leaves the dialog open so the user can correct it; any result not
        ' named here counts as success.
        Select Case resultadoGravacao
            Case Estacionamento.TiposVeiculos.ResultadoGravacaoTipoVeiculo.DescricaoCaracteresInvalidos
                MessageBox.Show("O campo 'Descrição' contém caracteres inválidos " & Chr(13) & modPRINCIPAL.MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtDESCRICAO.Focus()
            Case Estacionamento.TiposVeiculos.ResultadoGravacaoTipoVeiculo.DescricaoJaExiste
                If Comum.modPUBLICO.ESPECIAL_MODO_BILHETERIA Then
                    MessageBox.Show("Já existe um tipo de ingresso cadastrado com esta descrição", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("Já existe um tipo de veículo cadastrado com esta descrição", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                txtDESCRICAO.Focus()
            Case Estacionamento.TiposVeiculos.ResultadoGravacaoTipoVeiculo.DescricaoVazia
                MessageBox.Show("Preencha o campo descrição", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtDESCRICAO.Focus()
            Case Estacionamento.TiposVeiculos.ResultadoGravacaoTipoVeiculo.RegistroNaoEncontrado
                MessageBox.Show("Registro não Encontrado", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Estacionamento.TiposVeiculos.ResultadoGravacaoTipoVeiculo.UsuarioNaoEncontrado
                MessageBox.Show("Usuário não Encontrado", DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Case Else
                ' The parent list's grid is refreshed before closing so the added or changed row
                ' appears there.
                frmTIPOSVEICULOS.AtualizarGrade()
                Me.Close()
        End Select
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tiposdeveculos.html")
    End Sub

#End Region

End Class
