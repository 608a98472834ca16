''' <summary>
''' Edits one tax record with a name, base and rate, either creating it or updating an existing one.
''' A caller passes an id to CarregarDados, which reads the record through Impostos, fills the
''' fields, shows who created and last changed it, and stores the id in _impostoId. Without that
''' call the id stays 0, and saving creates a new record. The Concluir button runs
''' ProcessarAlteracoes, which checks the user's password level, builds a stuIMPOSTO from the text
''' boxes and calls IncluirImposto or AlterarImposto depending on _impostoId. Each listed validation
''' result shows a translated warning, and any other result refreshes the list form's grid if its
''' window exists and then closes this form.
''' </summary>
Public Class frmIMPOSTOS_DADOS

    Public _impostoId As Integer

    ''' <summary>
    ''' Places the form at a fixed screen position, translates its controls and tooltips, and
    ''' appends the translated word to the caption. It also prefills the base field with 100
    ''' formatted by AcertaSeparador.
    ''' </summary>
    Private Sub AjustarTela()
        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, ToolTipImpostosDados)

        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Impostos")

        ' Puts the status label 8 pixels past the title's right edge; a title at Left 10 with
        ' Width 120 puts the status label at 138.
        lblSTATUS.Left = lblTITULO.Width + lblTITULO.Left + 8

        Me.lblPORCENTAGEM1.Text = "%"
        Me.lblPORCENTAGEM2.Text = "%"

        Me.txtBASE.Text = Galnelia.Comum.modPUBLICO.AcertaSeparador(100)
    End Sub

    Private Sub ProcessarAlteracoes()
        ' A failed password check for record changes returns before any field is read or the
        ' button is touched.
        If Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Alteracao_Registro) = False Then Exit Sub

        ' Disabled while the save runs so a second click cannot start another save; it is enabled
        ' again before the result is handled.
        Me.btnCONCLUIR.Enabled = False

        Dim oImposto As New Galnelia.Estacionamento.Impostos(DLLSessao)
        Dim iResultado As Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto
        Dim stuImposto As New Galnelia.Estacionamento.Impostos.stuIMPOSTO

        stuImposto.Nome = Me.txtNOME.Text

        ' Blank or whitespace-only text becomes 0 instead of reaching CDec; any other text is
        ' converted by CDec as it stands.
        stuImposto.Base = If(Me.txtBASE.Text.Trim = String.Empty, 0, CDec(Me.txtBASE.Text))
        stuImposto.Aliquota = If(Me.txtALIQUOTA.Text.Trim = String.Empty, 0, CDec(Me.txtALIQUOTA.Text))

        ' _impostoId is 0 unless CarregarDados found a record, so 0 chooses insert and any other
        ' value updates the record with that id.
        If Me._impostoId = 0 Then
            iResultado = oImposto.IncluirImposto(stuImposto)

        Else
            iResultado = oImposto.AlterarImposto(Me._impostoId, stuImposto)

        End If

        Me.btnCONCLUIR.Enabled = True

        ' Each listed failure keeps the form open, and where a field is at fault it receives focus
        ' for correction.
        Select Case iResultado

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.NomeJaExistente
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um") & " " & _
                                                            DLLSessao.TraduzPalavra("imposto", True, False) & " " & _
                                                            DLLSessao.TraduzPalavra("cadastrada com esta descrição"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtNOME.Focus()

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.NomeVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") & " " & _
                                                        DLLSessao.TraduzPalavra("nome"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtNOME.Focus()

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.NomeCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & _
                                                        DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & _
                                                        MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtNOME.Focus()

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.BaseInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("A base informada deve ser maior do que zero"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtBASE.Focus()

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.AliquotaInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("A alíquota informada deve ser maior do que zero"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtALIQUOTA.Focus()

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Case Galnelia.Estacionamento.Impostos.ResultadoGravacaoImposto.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' Every result not listed above, including success, is treated as a completed save.
            Case Else
                ' The list form's grid is refreshed only when that form's window already exists.
                If frmIMPOSTOS.IsHandleCreated Then
                    frmIMPOSTOS.AtualizarGrade()
                End If

                Me.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Loads the record with the given id into the fields and switches the status label to Editar.
    ''' If the lookup fails, the fields and _impostoId keep their current values. The Concluir
    ''' button is then enabled or disabled by the user's restriction on altering tax records,
    ''' whether or not a record was found.
    ''' </summary>
    Public Sub CarregarDados(ByVal impostoId As Integer)
        Cursor.Current = Cursors.WaitCursor

        Dim oImposto As New Galnelia.Estacionamento.Impostos(DLLSessao)

        Dim stuImposto As New Galnelia.Estacionamento.Impostos.stuIMPOSTO
        Dim oUsuarios As New Galnelia.Comum.Usuarios(DLLSessao)

        If oImposto.LocalizarImposto(impostoId, stuImposto) Then
            Me._impostoId = impostoId

            Me.txtNOME.Text = stuImposto.Nome
            Me.txtBASE.Text = Galnelia.Comum.modPUBLICO.AcertaSeparador(stuImposto.Base)
            Me.txtALIQUOTA.Text = Galnelia.Comum.modPUBLICO.AcertaSeparador(stuImposto.Aliquota)

            ' Shows the creator's name and the creation time, formatted as day/month/year with a
            ' 24-hour clock.
            Me.txtINCLUIDO.Text = oUsuarios.RetornaNome(stuImposto.ControleReg.CriacaoIDUsuario) & " - " & _
                                          stuImposto.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")

            ' An alteration user id of 0 means the record was never changed, so the altered box is
            ' left as it is.
            If stuImposto.ControleReg.AlteracaoIDUsuario <> 0 Then
                Me.txtALTERADO.Text = oUsuarios.RetornaNome(stuImposto.ControleReg.AlteracaoIDUsuario) & " - " & _
                                              stuImposto.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            Me.pnlUSUARIOS.Visible = True

            Me.lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            Me.txtNOME.Focus()
        End If

        Dim restricoes As New Galnelia.Comum.RestricoesCadastros(DLLSessao)
        Dim bloqueado = restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.IMPOSTOS, Galnelia.Comum.RestricoesCadastros.TiposAcao.Alterar)
        btnCONCLUIR.Enabled = Not bloqueado

        Cursor.Current = Cursors.Default
    End Sub

#Region "Eventos do frmIMPOSTOS_DADOS"

    Private Sub frmIMPOSTOS_DADOS_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmIMPOSTOS_DADOS_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AjustarTela()
    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnCONCLUIR.Click
        ProcessarAlteracoes()
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("impostos.html")
    End Sub

    ''' <summary>
    ''' Rewrites the typed text through AcertaSeparador when the field loses focus, as is done for
    ''' loaded values.
    ''' </summary>
    Private Sub txtBASE_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtBASE.LostFocus
        Me.txtBASE.Text = Galnelia.Comum.modPUBLICO.AcertaSeparador(Me.txtBASE.Text)
    End Sub

    Private Sub txtALIQUOTA_LostFocus(sender As System.Object, e As System.EventArgs) Handles txtALIQUOTA.LostFocus
        Me.txtALIQUOTA.Text = Galnelia.Comum.modPUBLICO.AcertaSeparador(Me.txtALIQUOTA.Text)
    End Sub

#End Region

End Class
