''' <summary>
''' Creates or edits one special-number record in a dialog. Carrega_dados loads a stored record,
''' fills the fields and sets xID_NUMERO, which puts the form in edit mode; if it is never called or
''' the lookup fails, xID_NUMERO stays empty and saving inserts a new record instead. On load the
''' form is positioned and translated, and the equipment types decide whether the number field
''' accepts letters. Concluir asks for the change password, saves, shows a translated message for
''' each failure result, and on success refreshes the list on frmNUMEROSESPECIAIS and closes.
''' </summary>
Public Class frmNUMEROSESPECIAIS_DADOS

    ''' <summary>
    ''' Empty (or Nothing, which VB compares equal to "") means a new record; it is set only after a
    ''' successful lookup in Carrega_dados.
    ''' </summary>
    Public xID_NUMERO As String
    ''' <summary>
    ''' Filled on Load and read by the KeyPress filter on txtNUMERO; while it is False, keys are
    ''' restricted by CharsPermitidos.
    ''' </summary>
    Private m_permiteLetras As Boolean

    Public Sub Carrega_dados(ByVal xID As String)
        Dim DLLUsuario As New Galnelia.Comum.Usuarios(DLLSessao)

        Cursor.Current = Cursors.WaitCursor

        Dim DLLNumerosEspeciais As New Galnelia.Comum.NumerosEspeciais(DLLSessao)
        Dim nNUMESPECIAL As New Galnelia.Comum.NumerosEspeciais.stuNUMESPECIAL


        ' When the lookup fails, no field is filled and the form keeps its insert state; only the
        ' cursor is restored below.
        If DLLNumerosEspeciais.LocalizarNumEspecial(xID, nNUMESPECIAL) Then
            xID_NUMERO = xID

            Me.txtNUMERO.Text = nNUMESPECIAL.Numero
            ' The number cannot be changed in edit mode, because the update is keyed by xID_NUMERO
            ' rather than by the typed number.
            Me.txtNUMERO.Enabled = False
            Me.txtOBS.Text = nNUMESPECIAL.Obs

            Me.lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar", False, False)

            Me.txtOBS.Focus()

            Me.pnlUSUARIOS.Visible = True
            Me.txtINCLUIDO.Text = DLLUsuario.RetornaNome(nNUMESPECIAL.ControleReg.CriacaoIDUsuario) & " - " & nNUMESPECIAL.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")
            ' An alteration user ID of 0 means the record was never altered, so txtALTERADO is
            ' left untouched.
            If nNUMESPECIAL.ControleReg.AlteracaoIDUsuario <> 0 Then
                Me.txtALTERADO.Text = DLLUsuario.RetornaNome(nNUMESPECIAL.ControleReg.AlteracaoIDUsuario) & " - " & nNUMESPECIAL.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            Dim dllRestricoesCadastros As New Galnelia.Comum.RestricoesCadastros(DLLSessao)
            ' Concluir is disabled only when the user has an alter restriction for this screen;
            ' the restriction is checked only in edit mode, so inserts keep the button enabled.
            Me.btnCONCLUIR.Enabled = Not dllRestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.NumerosEspeciais,
                                                                                   Galnelia.Comum.RestricoesCadastros.TiposAcao.Alterar)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmNUMEROSESPECIAIS_DADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Ajusta_Tela()
        ' This runs on Load, so the letter rule is in place before the user can type into
        ' txtNUMERO.
        VerificarEquipamentoPermiteLetras()
    End Sub

    Public Sub Ajusta_Tela()
        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, Me.ToolTipNumerosEspeciais_Dados, False, False)

        Me.Text = Me.Text + " " + DLLSessao.TraduzPalavra("Números Especiais", False, False)
    End Sub

    Private Sub VerificarEquipamentoPermiteLetras()
        Dim dllConsultas As New Comum.Consultas(DLLSessao)
        Dim equipamentosDisponiveis = New Comum.ListaEquipamentosDisponiveis(DLLSessao, False)
        ' Reads the type of every equipment row. Letters are allowed if any one type uses
        ' identifiers with letters; with no rows, Any returns False and only CharsPermitidos
        ' characters get through.
        Dim dtEquipamentos = dllConsultas.RetornaTabela("select tipo from equipamentos", 0, False)

        m_permiteLetras = dtEquipamentos.Rows().
                                            Cast(Of DataRow)().
                                            Any(Function(x) equipamentosDisponiveis.UsaNIdentificadorComLetras(Convert.ToInt32(x.Item("tipo"))))
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()

    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        If Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.Alteracao) Then
            Dim DLLNumerosEspeciais As New Galnelia.Comum.NumerosEspeciais(DLLSessao)
            Dim nNUMESPECIAL As New Galnelia.Comum.NumerosEspeciais.stuNUMESPECIAL

            nNUMESPECIAL.Numero = Me.txtNUMERO.Text
            nNUMESPECIAL.Obs = Me.txtOBS.Text

            Dim nRetorno As Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial

            ' An empty ID means insert; any loaded ID means update of that record.
            If Me.xID_NUMERO = "" Then
                nRetorno = DLLNumerosEspeciais.IncluirNumEspecial(nNUMESPECIAL)
            Else
                nRetorno = DLLNumerosEspeciais.AlterarNumEspecial(xID_NUMERO, nNUMESPECIAL)
            End If


            Dim lMsg As String = ""

            ' A result not listed here leaves lMsg empty, so the warning box still appears but
            ' shows no text.
            Select Case nRetorno
                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_Caracteres_NUMERO
                    lMsg = DLLSessao.TraduzPalavra("O campo", False, False) + " '" + DLLSessao.TraduzPalavra("Número", False, False) + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) + Chr(13) + MsgCaracteresInvalidos()

                    Me.txtNUMERO.Focus()

                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_NumeroJaCadastrado
                    lMsg = DLLSessao.TraduzPalavra("Já existe um Número especial cadastrado com este número", False, False)

                    Me.txtNUMERO.Focus()

                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_PreenchimentoCampoNumero
                    lMsg = DLLSessao.TraduzPalavra("Preencha o campo número", False, False)

                    Me.txtNUMERO.Focus()

                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_Caracteres_OBS
                    lMsg = DLLSessao.TraduzPalavra("O campo", False, False) + " '" + DLLSessao.TraduzPalavra("Obs", False, False) + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) + Chr(13) + MsgCaracteresInvalidos()

                    Me.txtOBS.Focus()

                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_RegistroNaoEncontrado
                    lMsg = DLLSessao.TraduzPalavra("Registro não Encontrado", False, False)

                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_UsuarioNaoEncontrado
                    lMsg = DLLSessao.TraduzPalavra("Usuário não Encontrado", False, False)

                Case Galnelia.Comum.NumerosEspeciais.ResultadoGravacaoNumEspecial.Erro_NumeroReduzidoJaExistente
                    lMsg = DLLSessao.TraduzPalavra("Nº Reduzido já existente", False, False)
            End Select

            ' Zero is success. For example, Erro_NumeroJaCadastrado shows its message with focus
            ' on txtNUMERO, and the form stays open for correction.
            If nRetorno <> 0 Then
                MessageBox.Show(lMsg, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The list on the parent form is refreshed before closing so it shows the saved
                ' record.
                frmNUMEROSESPECIAIS.Atualiza_Grade()
                Close()
            End If
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("nmerosespeciais.html")
    End Sub

    Private Sub txtNUMERO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNUMERO.KeyPress
        ' Setting Handled discards the keystroke; when letters are allowed, every key is accepted.
        If Not m_permiteLetras AndAlso Not modPRINCIPAL.CharsPermitidos(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

End Class
