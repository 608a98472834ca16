Imports Galnelia.Comum

Public Class frmSO_BACKUP_REMOTO

    ''' <summary>
    ''' Holds the CNPJ of company 1, or "" when that company is missing or has no CNPJ. The online
    ''' check sends it to identify the client.
    ''' </summary>
    Dim cnpj As String = String.Empty

    Private Sub frmSO_BACKUP_REMOTO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me)
        lblAVISO_INTERNET.Text = DLLSessao.TraduzPalavra("Este serviço é disponibilizado somente para os clientes que contratarem o serviço e requer uma conexão com a Internet", False, False) & "."
        lblSTATUS.Left = lblTITULO.Right + 6
        ' Only administrators can toggle the service; the admin notice is shown to everyone else.
        chkBAC_REMOTO.Enabled = DLLSessao.DadosUsuario.Administrador
        lblADMIN.Visible = Not DLLSessao.DadosUsuario.Administrador

        Dim empresa As New Estacionamento.Empresas.stuEMPRESA
        ' The name and CNPJ shown come from the company with id 1.
        If New Estacionamento.Empresas(DLLSessao, False, False).LocalizarEmpresa(1, empresa) Then
            txtNOME.Text = empresa.Nome.Trim
            cnpj = If(empresa.CNPJ, "")
        End If

        ' btnOK saves Boolean.ToString, that is "True" or "False". Any other stored value,
        ' including none, leaves the box unchecked, and the comparison is case-sensitive.
        chkBAC_REMOTO.Checked = DLLSessao.LerConfig("HabilitaBacRemoto") = "True"
        ' Called directly because setting Checked to a value it already has raises no
        ' CheckedChanged, and the links must still be set.
        chkBAC_REMOTO_CheckedChanged(Nothing, Nothing)

    End Sub

    Private Sub chkBAC_REMOTO_CheckedChanged(sender As Object, e As EventArgs) Handles chkBAC_REMOTO.CheckedChanged
        ' The links work only for an administrator with the box checked.
        Dim habilitado As Boolean = chkBAC_REMOTO.Checked And DLLSessao.DadosUsuario.Administrador
        lnkVERIFICAR.Enabled = habilitado
        lnkHISTORICO.Enabled = habilitado
    End Sub

    Private Sub lnkVERIFICAR_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkVERIFICAR.LinkClicked

        Dim empresaId, servicoId As Integer
        Dim usuarioFTP As String = "", senhaFTP As String = "", diretorioFTP As String = ""

        Cursor.Current = Cursors.WaitCursor
        ' The cursor returns to normal as soon as the call comes back, before any message box
        ' opens.
        Dim resultado = New ServicosOnline(DLLSessao).VerificaBackupRemoto(modPUBLICO.Somente_Numeros(cnpj), empresaId, servicoId, usuarioFTP, senhaFTP, diretorioFTP)
        Cursor.Current = Cursors.Default

        Select Case resultado
            Case ServicosOnline.ResultadoVerificacaoBackupRemoto.ErroAutenticacao
                MsgBox(DLLSessao.TraduzPalavra("Houve uma falha na autenticação com o servidor. Tente novamente."), MsgBoxStyle.Critical)
            Case ServicosOnline.ResultadoVerificacaoBackupRemoto.ErroConsultaServico
                MsgBox(DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet."), MsgBoxStyle.Critical)
            Case ServicosOnline.ResultadoVerificacaoBackupRemoto.ContratoNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("O sistema não conseguiu localizar o contrato do serviço para a empresa. Entre em contato com seu revendedor para mais informações."), MsgBoxStyle.Exclamation)
            Case ServicosOnline.ResultadoVerificacaoBackupRemoto.ContratoVencido
                MsgBox(DLLSessao.TraduzPalavra("A validade do contrato do serviço para a empresa foi excedida. Entre em contato com seu revendedor para mais informações."), MsgBoxStyle.Exclamation)
            Case ServicosOnline.ResultadoVerificacaoBackupRemoto.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Não foi possível localizar as configurações do servidor FTP."), MsgBoxStyle.Critical)
            ' Any result not listed above is reported as a regular contract.
            Case Else
                MsgBox(DLLSessao.TraduzPalavra("O contrato do serviço para a empresa está em situação regular.", False, False), MsgBoxStyle.Information)
        End Select

    End Sub

    Private Sub lnkHISTORICO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHISTORICO.LinkClicked
        ' The type must be set before Abre_Form so that frmSO_LOG's Load reads BackupRemoto.
        frmSO_LOG.InformaTipoServico(ServicosOnline.TipoServicoOnline.BackupRemoto)
        Abre_Form(frmSO_LOG)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' A non-administrator closes the form without saving, and the box is disabled for them
        ' anyway.
        If DLLSessao.DadosUsuario.Administrador Then DLLSessao.SalvarConfig("HabilitaBacRemoto", chkBAC_REMOTO.Checked.ToString())
        Close()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Close()
    End Sub

End Class
