' Form for adding or editing one holiday record (date and description). Carrega_dados loads an
' existing record by ID into the fields and stores that ID in xID_FERIADO. btnCONCLUIR_Click reads
' the same field: zero inserts a new record, anything else updates the loaded one. A month
' calendar (mc) can fill the date field. After a successful save the list grid on frmFERIADO is
' refreshed and this form closes.
Option Strict On
Option Explicit On

Imports Galnelia.EstacionamentoWinforms.modPRINCIPAL
Imports Galnelia.Comum

Public Class frmFERIADO_DADOS
    ''' <summary>
    ''' Zero means a new record. It is set only when Carrega_dados finds the record, and it decides
    ''' between inclusion and alteration on save.
    ''' </summary>
    Public xID_FERIADO As Integer

#Region " Opcoes para Localizar Feriados "
    ''' <summary>
    ''' If the lookup fails, the fields, the status label and xID_FERIADO are left unchanged, so the
    ''' form stays in new-record mode.
    ''' </summary>
    Public Sub Carrega_dados(ByVal xID As Integer)
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim objFeriado As New Feriados(DLLSessao)
        'Carrega Feriado
        Dim stuFeriado As New Feriados.stuFERIADO

        If objFeriado.LocalizarFeriado(xID, stuFeriado) Then
            xID_FERIADO = xID
            mskDATA.Text = stuFeriado.Data.ToString("dd/MM/yyyy")
            txtDESCRICAO.Text = stuFeriado.Descricao
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            txtDESCRICAO.Focus()

            Dim objRestricoes = New RestricoesCadastros(DLLSessao)
            ' Concluir is disabled when the restriction check returns True for the current user
            ' altering holidays; the check runs only on this edit path.
            Me.btnCONCLUIR.Enabled = Not objRestricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID,
                                                                             RestricoesCadastros.TiposTelasCadastro.Feriados,
                                                                             RestricoesCadastros.TiposAcao.Alterar)
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
#End Region

    Private Sub frmFERIADO_DADOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmFERIADO_DADOS_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Ajusta_Tela()
    End Sub

    Public Sub Ajusta_Tela()

        Me.Top = 30
        Me.Left = 110

        modPRINCIPAL.DLLSessao.TraduzTela(Me, Me.ToolTipFeriado_Dados)

        ' The word is appended to the existing title, so each extra call to Ajusta_Tela appends it
        ' again.
        Me.Text += " " & DLLSessao.TraduzPalavra("Feriados")
        ' This runs after TraduzTela, so lblSTATUS is placed 8 pixels right of Label1 using
        ' Label1's width as it stands then.
        Me.lblSTATUS.Left = Me.Label1.Left + Me.Label1.Width + 8

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        Dim result As Feriados.ResultadoGravacaoFeriado

        ' A failed password check leaves silently before anything is built or saved.
        If Testa_Senha(Usuarios.TipoSenha.CadastroFeriados) = False Then Exit Sub

        Dim objFeriados As New Feriados(DLLSessao)

        ' Text that is not a date stores Nothing, which for a Date is its default value; rejecting
        ' it is left to the result returned by IncluirFeriado or AlterarFeriado.
        Dim stuFeriado = New Feriados.stuFERIADO With {
             .Data = If(IsDate(mskDATA.Text), CDate(mskDATA.Text), Nothing),
             .Descricao = txtDESCRICAO.Text
         }

        If xID_FERIADO = 0 Then
            result = objFeriados.IncluirFeriado(stuFeriado)
        Else
            result = objFeriados.AlterarFeriado(xID_FERIADO, stuFeriado)
        End If

        ' Only the listed failure results keep the form open; any other result is handled as a
        ' success.
        Select Case result
            Case Feriados.ResultadoGravacaoFeriado.DataExistente
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe um feriado cadastrado nesta data"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA.Focus()
            Case Feriados.ResultadoGravacaoFeriado.DataInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo") + " '" + DLLSessao.TraduzPalavra("Data") + "' " + DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA.Focus()
            Case Feriados.ResultadoGravacaoFeriado.DescricaoInvalida
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo") + " '" + DLLSessao.TraduzPalavra("Descrição") + "' " + DLLSessao.TraduzPalavra("contém caracteres inválidos ") + vbCr + MsgCaracteresInvalidos(), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()
            Case Feriados.ResultadoGravacaoFeriado.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Feriados.ResultadoGravacaoFeriado.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Else
                ' After an insert, the new ID is looked up by the entered date, which works
                ' because duplicate dates come back as DataExistente.
                If xID_FERIADO = 0 Then xID_FERIADO = objFeriados.RetornaID(CDate(mskDATA.Text))
                ' The list form's grid is refreshed before closing so it shows the saved record.
                frmFERIADO.Atualiza_Grade()
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Picking a day writes it in the same dd/MM/yyyy format used when loading, then hides the
    ''' calendar.
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        mskDATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        mc.Visible = False
    End Sub

    ''' <summary>
    ''' Shows the calendar at a fixed position, starting on the typed date when that text parses as
    ''' a date.
    ''' </summary>
    Private Sub btnVALIDADE_INICIO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVALIDADE_INICIO.Click
        '-------------------------------------------------------
        mc.Left = 130
        mc.Top = 60
        '-------------------------------------------------------
        If IsDate(mskDATA.Text) Then mc.SetDate(CDate(mskDATA.Text))
        '-------------------------------------------------------
        mc.Visible = True
    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("feriados.html")
    End Sub

End Class
