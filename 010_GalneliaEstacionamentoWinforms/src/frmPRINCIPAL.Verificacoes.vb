' Runs the main MDI form's registration, update, backup and message checks, and decides which
' menus and toolbar shortcuts the current user sees. TestaRegistro stamps
' m_UltimaValidacaoRegistro, and tmrValidarRegistro reruns it once at least a day has passed since
' that stamp; tmrMSG polls for unread messages. VerificaMenus walks the MenuStrip recursively
' through VerificaMenu and rebuilds the custom-report submenu; ArrumaMenusFiltros must run after
' it, because it overrides filter-menu visibility. Closing runs BackupAutomatizado from
' FormClosing; FormClosed then starts the installer whose path TestaBaixarAtualizacao stored in
' caminho_atualizacao, and exits the application.
Imports Galnelia.Estacionamento
Imports Galnelia.Controls
Imports System.ServiceModel
Imports System.Threading

Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns on remote backup and automatic updates once, for non-evaluation installs that are
    ''' registered. The AtivacaoPadraoServicosAdicionais flag is written only after every step has
    ''' finished. If a step throws, the flag stays unset and the whole routine runs again on the
    ''' next call.
    ''' </summary>
    Private Sub VerificarAtivacaoPadraoServicosAdicionais()
        Dim registroSistema As New Comum.RegistroSistema(DLLSessao)
        Dim tipoReg As Comum.RegistroSistema.ModalidadeRegistro = registroSistema.RetornarTipoRegistro()

        If tipoReg <> Comum.RegistroSistema.ModalidadeRegistro.Avaliacao Then

            If Not DLLSessao.EhSistemaRegistrado() Then
                Return
            End If

            Dim atProcessada As String = DLLSessao.LerConfig("AtivacaoPadraoServicosAdicionais")

            ' ToLower makes the check case-insensitive, so the "True" saved at the end of this
            ' routine matches here.
            If atProcessada.ToLower().Equals("true") Then
                Return
            End If

            Dim bacRemoto As String = DLLSessao.LerConfig("HabilitaBacRemoto")

            ' The two remote-backup status flags are reset to "0" before the feature is enabled,
            ' so stale values are not carried into the newly enabled feature.
            If bacRemoto.ToLower() <> "true" Then
                DLLSessao.SalvarConfig("BacRemotoSemEspaco", "0")
                DLLSessao.SalvarConfig("BacRemotoArquivoExiste", "0")
                DLLSessao.SalvarConfig("HabilitaBacRemoto", "True")
            End If

            Dim atWebAuto As String = DLLSessao.LerConfig("HabilitaAtAuto")

            ' The task is scheduled only when auto-update was off. Once HabilitaAtAuto is saved as
            ' True, later runs cannot add a duplicate agenda entry.
            If atWebAuto.ToLower() <> "true" Then
                'Ativa a atualização automática se não tiver.
                DLLSessao.SalvarConfig("HabilitaAtAuto", "True")

                Dim atAuto As New Comum.AgendaTarefas(DLLSessao)
                Dim agenda = New Comum.AgendaTarefas.stuAGENDA()

                agenda.Hora = "10:00"
                agenda.Data = Now
                agenda.TipoMomento = Comum.AgendaTarefas.TipoMomento.Todos
                agenda.TipoTarefa = Comum.AgendaTarefas.TipoTarefa.AtualizacaoAutomatica

                atAuto.IncluirAgenda(agenda)
            End If

            DLLSessao.SalvarConfig("AtivacaoPadraoServicosAdicionais", "True")

        End If
    End Sub

    Private Sub AbrirFormPesquisaSatisfacao()
        ' BeginInvoke posts the delegate to the form's UI thread and returns at once. This lets
        ' callers on other threads open the survey form without touching controls directly.
        Me.BeginInvoke(New Abrir(
                       Sub()
                           Abre_Form(frmPESQUISA_SATISFACAO)
                       End Sub))
    End Sub

    Private Sub TestaGerarContas()
        Dim ctRec As New Comum.ContasReceber(DLLSessao)

        ' The accounts-receivable notice is opened only when ChecaDataGeracaoContasReceber reports
        ' true.
        If ctRec.ChecaDataGeracaoContasReceber() Then
            Dim frm As New frmAVISO_CONTAS
            Abre_Form(frm)
        End If
    End Sub

#Region "[FORM] Principal"

    ''' <summary>
    ''' Runs after the form has closed. A non-empty caminho_atualizacao means the user accepted an
    ''' update in TestaBaixarAtualizacao. Application.Exit runs on every path, including when no
    ''' update is pending.
    ''' </summary>
    Private Sub frmPRINCIPAL_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If caminho_atualizacao <> "" Then
            ' When the downloaded installer is gone, the two config keys that record the
            ' downloaded version and its path are cleared, and no installer is started.
            If Not System.IO.File.Exists(caminho_atualizacao) Then
                MsgBox(DLLSessao.TraduzPalavra("Não foi possível localizar o arquivo de atualização"),
                       MsgBoxStyle.Critical)
                DLLSessao.SalvarConfig("UltVersaoBaixada", "")
                DLLSessao.SalvarConfig("UltCaminhoVersaoBaixada", "")
            Else
                ' The installer path and the install directory are each wrapped in Chr(34) double
                ' quotes, so paths containing spaces reach the installer as single arguments.
                System.Diagnostics.Process.Start(Chr(34) & caminho_atualizacao & Chr(34), "/silencioso=1 /DIR=" & Chr(34) & DLLSessao.CaminhoApp & Chr(34))
            End If
        End If

        System.Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Recursively sets the visibility of a menu and all its descendants. A restricted menu is
    ''' hidden, along with the toolbar buttons that mirror it; hiding mnu1CADASTRO hides both
    ''' cmdPESSOAS and cmdTARIFAS. An unrestricted menu is made visible, except for three names
    ''' whose visibility is left as it was. Children are visited even when the parent is hidden, so
    ''' their own toolbar buttons are still hidden when they are restricted.
    ''' </summary>
    Private Sub VerificaMenu(ByVal menu As ToolStripMenuItem)

        Dim SEG As New Comum.Usuarios(DLLSessao)

        If SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, menu.Name) Then
            menu.Visible = False
            If menu.Name = "mnu1CADASTRO" Or menu.Name = "mnu2PESSOA" Then
                cmdPESSOAS.Visible = False
            End If
            If menu.Name = "mnu1CADASTRO" Or menu.Name = "mnu2TABELA_PRECOS" Then
                cmdTARIFAS.Visible = False
            End If
            If menu.Name = "mnu2ACOMPANHAMENTOS" Then
                cmdACOMPANHAMENTOS.Visible = False
            End If
        Else
            ' For mnu2VEICULOS, mnu2TELAS_PESSOAS and mnu2REL_VEICULOS, pExiba is False, so this
            ' method never forces them visible. Their visibility stays whatever the designer or
            ' other code set.
            Dim pExiba As Boolean = True

            Select Case menu.Name
                Case "mnu2VEICULOS"
                    pExiba = False

                Case "mnu2TELAS_PESSOAS"
                    pExiba = False

                Case "mnu2REL_VEICULOS"
                    pExiba = False

            End Select

            If pExiba Then
                menu.Visible = True
            End If

        End If

        Dim mnuFILHO As Object
        ' Only ToolStripMenuItem entries recurse; separators and other item types in DropDownItems
        ' are skipped.
        For Each mnuFILHO In menu.DropDownItems
            If TypeOf mnuFILHO Is ToolStripMenuItem Then VerificaMenu(CType(mnuFILHO, ToolStripMenuItem))
        Next

    End Sub

    ''' <summary>
    ''' Shows the registration state and may open a warning or registration form. It also checks the
    ''' person-count limit and, at most about weekly, sends data in the background.
    ''' </summary>
    Private Sub TestaRegistro()

        If Not String.IsNullOrEmpty(DLLSessao.RM) Then
            MsgBox(DLLSessao.RM, MsgBoxStyle.Critical)
        End If

        If Not String.IsNullOrEmpty(DLLSessao.RL) Then
            System.Diagnostics.Process.Start(DLLSessao.RL)
        End If

        ' tmrValidarRegistro measures from this stamp, so the next automatic recheck happens one
        ' day after this call.
        m_UltimaValidacaoRegistro = Now

        Dim qtdAcessosPermitidos As String = DLLSessao.LerConfig("xPERMITIDO")
        ' When xPERMITIDO is empty, the allowed-access threshold defaults to 40. Otherwise Asc
        ' takes the character code of its first character; for example, "A" gives 65.
        Dim qtdASCII As Integer = 40
        If qtdAcessosPermitidos <> String.Empty Then
            qtdASCII = Asc(qtdAcessosPermitidos)
        End If

        If Not DLLSessao.EhSistemaRegistrado Then

            ' The title is searched for the untranslated suffix before the translated one is
            ' appended, so repeated daily checks do not keep lengthening the title in the
            ' untranslated case.
            If Me.Text.LastIndexOf("(Não registrado)") = -1 Then
                Me.Text = Me.Text & " (" & DLLSessao.TraduzPalavra("Não registrado") & ")"
            End If

            Dim cons As New Comum.Consultas(DLLSessao)
            Dim qtdAcessos As Integer = 0
            ' Only the first row is read. With no rows, a DBNull value, or a value CInt cannot
            ' convert, qtdAcessos stays 0.
            Dim tabAcessos As DataTable = cons.RetornaTabela("select acessos from REGISTRO_SISTEMA_config")
            If tabAcessos.Rows.Count > 0 Then
                If Not IsDBNull(tabAcessos.Rows(0)(0)) Then
                    Try
                        qtdAcessos = CInt(tabAcessos.Rows(0)(0))
                    Catch ex As Exception
                    End Try
                End If
            End If
            tabAcessos.Dispose()

            ' Or evaluates both operands. With a threshold of 40 and 41 accesses, or when RFT is
            ' true, the modal registration form opens and the main form then closes. Otherwise the
            ' warning shows both numbers.
            If qtdASCII < qtdAcessos Or DLLSessao.RFT Then
                frmREGISTRO.ShowDialog()
                ' Closing fires FormClosing, which may run the automatic backup, and then
                ' FormClosed, which exits the application.
                Me.Close()
            Else
                Dim frm As New frmREG_AVISO
                frm.InformaAcessos(qtdAcessos, qtdASCII)
                Abre_Form(frm)
            End If

        Else
            Dim registroSistema As New Comum.RegistroSistema(DLLSessao)

            Dim dataVencimento As String = ""
            ' The same dataVencimento variable is handed to the monthly notice form, which
            ' displays the due date.
            If registroSistema.MostrarAvisoRegistroMensalidade(dataVencimento) Then
                Dim frm As New frmREG_AVISO_MEN()
                frm.InformaDataVencimento(dataVencimento)
                Abre_Form(frm)
            End If
        End If

        ' Assigning Nothing to an Integer in VB yields 0.
        Dim qtdPessoasLicenca As Integer = Nothing

        If Galnelia.Comum.modPUBLICO.UltrapassaLimitePessoasSQLCE(DLLSessao, qtdPessoasLicenca) Then
            Dim frm As New frmAVISO_LIMITE_PESSOAS()
            Abre_Form(frm)
        End If

        ' AndAlso skips the internet test for unregistered systems. .Result blocks until the
        ' connectivity task completes.
        If DLLSessao.EhSistemaRegistrado AndAlso Galnelia.Comum.modPUBLICO.TestarConexaoInternet().Result Then
            Dim dataHoraServ As String = DLLSessao.LerConfig("DEPS")

            ' A stored date seven or more days old is cleared so that the data is sent again
            ' below; an empty value also triggers sending.
            If IsDate(dataHoraServ) AndAlso Now.Subtract(CDate(dataHoraServ)).TotalDays >= 7 Then
                dataHoraServ = ""
            End If

            If dataHoraServ = "" Then
                Dim enviadados As New Comum.EnviarDadosSoftware(DLLSessao, My.Application.Info.Version.ToString)
                ' The send runs on a separate thread so the UI is not held up. DEPS is saved right
                ' after Start, without waiting for the send to finish or succeed.
                Dim thDadosServ As New Thread(AddressOf enviadados.EnviarDadosRegistro)

                thDadosServ.Start()

                DLLSessao.SalvarConfig("DEPS", Now.ToString("dd/MM/yyyy"))
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only administrators see backup failures. The flag is cleared before the notice opens, so
    ''' each failure is reported once.
    ''' </summary>
    Private Sub TestaErroBackup()
        If Not DLLSessao.DadosUsuario.Administrador Then Exit Sub

        Dim BackupErro As String = DLLSessao.LerConfig("BackupErro")

        If BackupErro = "True" Then
            DLLSessao.SalvarConfig("BackupErro", "")

            Abre_Form(frmAVISO_ERRO_BACKUP)
        End If
    End Sub

    Private Sub tmrMSG_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMSG.Tick
        ' The timer is stopped while the database is queried so that ticks cannot overlap. Because
        ' exceptions are caught and logged, it is always restarted at the end.
        tmrMSG.Stop()

        Try
            Dim um As New Comum.UsuariosMensagens(DLLSessao)
            Dim QtdMens As Integer = um.QuantidadeMensagensPendentes(DLLSessao.DadosUsuario.ID)
            If QtdMens > 0 Then
                ' For example, three pending messages produce "Mensagens Recebidas (3)" in bold
                ' with the alert image shown. Zero messages restore the plain label in regular
                ' font.
                If QtdMens = 1 Then
                    lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagem Recebida")
                Else
                    lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagens Recebidas")
                End If
                imgMensagemAviso.Visible = True
                lnkMENSAGENS.Text &= " (" & QtdMens.ToString & ")"
                lnkMENSAGENS.Font = New Font(lnkMENSAGENS.Font, FontStyle.Bold)
            Else
                imgMensagemAviso.Visible = False
                lnkMENSAGENS.Text = DLLSessao.TraduzPalavra("Mensagens")
                lnkMENSAGENS.Font = New Font(lnkMENSAGENS.Font, FontStyle.Regular)
            End If
        Catch ex As Exception
            GravaErro(ex)
        End Try

        tmrMSG.Start()
    End Sub

    Private Sub tmrValidarRegistro_Tick(sender As Object, e As EventArgs) Handles tmrValidarRegistro.Tick
        tmrValidarRegistro.Stop()

        ' Math.Abs also triggers a recheck when the clock has moved back by a day or more.
        ' TestaRegistroSistema runs first, and TestaRegistro then refreshes
        ' m_UltimaValidacaoRegistro.
        If Math.Abs((Now - m_UltimaValidacaoRegistro).TotalDays) >= 1 Then
            DLLSessao.TestaRegistroSistema()
            TestaRegistro()
        End If

        tmrValidarRegistro.Start()
    End Sub

    Private Sub RemoverMenusRelatoriosPersonalizados()
        ' The first drop-down item, index 0, is permanent. With only that item present there is
        ' nothing to remove.
        If mnu2REL_PERSONALIZADOS.DropDownItems.Count = 1 Then
            Exit Sub
        End If

        ' Items are removed from the end backwards so that the remaining indexes stay valid during
        ' removal.
        For i As Integer = mnu2REL_PERSONALIZADOS.DropDownItems.Count - 1 To 1 Step -1
            mnu2REL_PERSONALIZADOS.DropDownItems.RemoveAt(i)
        Next
    End Sub

    Private Sub ImprimirRelatorioPersonalizado(sender As Object, e As EventArgs)
        ' Only one print form for custom reports may be open at a time; further clicks are ignored
        ' while one is open.
        If VerificaFormAberto(frmREL_PERSONALIZADOS_IMPRIMIR.Name) Then
            Exit Sub
        End If

        Dim frm As New frmREL_PERSONALIZADOS_IMPRIMIR

        ' Tag holds the report id taken from the rel_personalizados row in
        ' AjustarMenusRelatoriosPersonalizados.
        frm.InformarDados(CInt(CType(sender, ToolStripMenuItem).Tag))

        Abre_Form(frm)
    End Sub

    Private Sub PermanênciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PermanênciasToolStripMenuItem.Click
        Abre_Form(frmREL_PERMANENCIAS)
    End Sub

    Private Sub frmPRINCIPAL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' If an earlier handler has already cancelled the close, no backup is attempted.
        If e.Cancel Then Exit Sub

        BackupAutomatizado()
    End Sub

    ''' <summary>
    ''' Shows the automatic-backup dialog unless VerificarBackupAutomaticoJaExecutado says a backup
    ''' is running or already done. After ShowDialog returns, the method pumps messages every 50 ms
    ''' until the backup reports cancellation or its form is no longer open. This keeps the main
    ''' form from finishing its close while the backup is still running.
    ''' </summary>
    Private Sub BackupAutomatizado()
        Dim objbackup As New Comum.BackupAutomatico(DLLSessao)

        If objbackup.VerificarBackupAutomaticoJaExecutado() Then
            'Não faz nenhum backup caso já esteja ocorrendo ou já tenha sido realizado nas últimas 24h
            Return
        End If

        Dim frmBackupAutomatico As New frmBACKUP_AUTOMATICO

        frmBackupAutomatico.CarregarBackup(objbackup)

        CentralizaObjeto(frmBackupAutomatico, Me)

        frmBackupAutomatico.ShowDialog() 'Realiza o backup automático, caso já não tenha sido executado.

        Do While Not objbackup.Cancelado() AndAlso VerificaFormAberto(frmBackupAutomatico.Name)
            Thread.Sleep(50)

            Application.DoEvents()
        Loop

        Return
    End Sub

    Public Function EncontrouUsuarioSystem() As Boolean
        Return existeUsuarioSystem
    End Function

#End Region

#Region "[FORM] Menus"

    Public Sub ArrumaMenusFiltros()
        Dim Nome_Filtro_Plural As String
        Dim Exibe_Menu_Filtro As Boolean = False
        Dim SEG As New Comum.Usuarios(DLLSessao)

        ' Sets the parent filter menu from its own restriction first. The end of this method may
        ' still hide it when no child filter is shown.
        mnu2FILTROS.Visible = Not SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu2FILTROS.Name)

        ' Each of the five filters follows the same rule. A restricted filter is left as
        ' VerificaMenu set it. An unrestricted one takes its label from the matching
        ' Nome_FiltroN_Plural setting and is hidden when that setting is empty.
        If Not SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO1.Name) Then
            Nome_Filtro_Plural = DLLSessao.LerConfig("Nome_Filtro1_Plural")

            If Nome_Filtro_Plural <> "" Then
                mnu3FILTRO1.Text = Nome_Filtro_Plural
                mnu3FILTRO1.Visible = True
                Exibe_Menu_Filtro = True
            Else
                mnu3FILTRO1.Visible = False
            End If
        End If

        If Not SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO2.Name) Then

            Nome_Filtro_Plural = DLLSessao.LerConfig("Nome_Filtro2_Plural")

            If Nome_Filtro_Plural <> "" Then
                mnu3FILTRO2.Text = Nome_Filtro_Plural
                mnu3FILTRO2.Visible = True
                Exibe_Menu_Filtro = True
            Else
                mnu3FILTRO2.Visible = False
            End If
        End If

        If Not SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO3.Name) Then

            Nome_Filtro_Plural = DLLSessao.LerConfig("Nome_Filtro3_Plural")

            If Nome_Filtro_Plural <> "" Then
                mnu3FILTRO3.Text = Nome_Filtro_Plural
                mnu3FILTRO3.Visible = True
                Exibe_Menu_Filtro = True
            Else
                mnu3FILTRO3.Visible = False
            End If
        End If

        If Not SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO4.Name) Then

            Nome_Filtro_Plural = DLLSessao.LerConfig("Nome_Filtro4_Plural")

            If Nome_Filtro_Plural <> "" Then
                mnu3FILTRO4.Text = Nome_Filtro_Plural
                mnu3FILTRO4.Visible = True
                Exibe_Menu_Filtro = True
            Else
                mnu3FILTRO4.Visible = False
            End If
        End If

        If Not SEG.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, mnu3FILTRO5.Name) Then

            Nome_Filtro_Plural = DLLSessao.LerConfig("Nome_Filtro5_Plural")

            ' IsNullOrEmpty gives the same result as the <> "" tests above, because VB's string =
            ' treats Nothing as equal to "".
            If Not String.IsNullOrEmpty(Nome_Filtro_Plural) Then
                mnu3FILTRO5.Text = Nome_Filtro_Plural
                mnu3FILTRO5.Visible = True
                Exibe_Menu_Filtro = True
            Else
                mnu3FILTRO5.Visible = False
            End If
        End If

        ' If no filter became visible, including the case where all five are restricted, the whole
        ' filter menu is hidden.
        If Exibe_Menu_Filtro = False Then
            mnu2FILTROS.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The three toolbar shortcuts are reset to visible first because VerificaMenu only ever hides
    ''' them. Without this reset, switching to a less restricted user would leave them hidden. The
    ''' overrides after the menu walk run last so they win over VerificaMenu.
    ''' </summary>
    Public Sub VerificaMenus()
        Dim mnuSUPERIOR As ToolStripMenuItem

        cmdPESSOAS.Visible = True
        cmdTARIFAS.Visible = True
        cmdACOMPANHAMENTOS.Visible = True

        For Each mnuSUPERIOR In MenuStrip.Items
            VerificaMenu(mnuSUPERIOR)
        Next

        AjustarMenusRelatoriosPersonalizados()

        If EhPersonalizado() Then
            mnu2OBTER_SUPORTE.Visible = False
            mnu2POLITICA_PRIVACIDADE.Visible = False
            mnu2CONTRATO_LICENCIAMENTO.Visible = False
            mnu2SOFTWARE_LICENCIADO.Visible = False
        End If

        If Galnelia.Comum.modPUBLICO.ESPECIAL_SYSCOM_ZK Then
            mnu2NUMESP.Visible = False
        End If

        Dim registroSistema As New Comum.RegistroSistema(DLLSessao)
        ' The mass-changes menu is hidden when the resource check for the "2020/05" key fails.
        If Not registroSistema.TestarControleRecursos("2020/05") Then
            mnuALTERACOES_MASSA.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the first MDI child whose Name matches, or Nothing when none does.
    ''' </summary>
    Public Function RetornaFormAberto(ByVal nome As String) As Form
        For Each f As Form In Me.MdiChildren
            If f.Name = nome Then
                Return f
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Administrators only. The app's major, minor and build numbers are sent to the online
    ''' service. If an installer is available and the user accepts, its path is stored and the form
    ''' closes, so FormClosed launches it.
    ''' </summary>
    Public Sub TestaBaixarAtualizacao()
        If Not DLLSessao.DadosUsuario.Administrador Then Exit Sub

        Dim basic As New Comum.ServicosOnline(DLLSessao)

        Dim pCaminhoAtualizacao As String = String.Empty

        basic.InformaVersao(My.Application.Info.Version.Major.ToString(), My.Application.Info.Version.Minor.ToString(), My.Application.Info.Version.Build.ToString())

        If basic.VerificaInstalarAtualizacao(pCaminhoAtualizacao) Then
            If MsgBox(DLLSessao.TraduzPalavra("Deseja instalar a atualização do sistema agora?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                caminho_atualizacao = pCaminhoAtualizacao
                Me.Close()
            End If
        End If

        basic = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the custom-report entries from rel_personalizados, ordered by name. A separator is
    ''' inserted just before the first report the user may see, so no separator appears when every
    ''' report is restricted. Any exception hides the whole submenu.
    ''' </summary>
    Public Sub AjustarMenusRelatoriosPersonalizados()

        Try
            Dim consultas As New Comum.Consultas(DLLSessao)
            Dim itemAdicionado As Boolean

            RemoverMenusRelatoriosPersonalizados()

            Using tabRelatorios As DataTable = consultas.RetornaTabela("SELECT id, nome FROM rel_personalizados ORDER BY nome")
                If tabRelatorios.Rows.Count > 0 Then

                    For Each rel As DataRow In tabRelatorios.Rows
                        Dim relMenu As New ToolStripMenuItem

                        relMenu.Tag = rel("id")
                        relMenu.Text = rel("nome").ToString
                        relMenu.Image = My.Resources.imgREL_PERSONALIZADO
                        relMenu.ImageScaling = ToolStripItemImageScaling.None
                        ' Each menu name includes the report id, so restrictions can be set per
                        ' report through VerificaMenuRestrito.
                        relMenu.Name = "mnu3REL_PERSO_" & rel("id").ToString

                        Dim Segu As New Comum.Usuarios(DLLSessao)

                        If Not Segu.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, relMenu.Name) Then
                            If Not itemAdicionado Then
                                Dim tsSeparador As New ToolStripSeparator
                                tsSeparador.Name = "tssSEPARADOR_RELATORIOS_PERSO"
                                tsSeparador.Size = New Size(232, 6)
                                mnu2REL_PERSONALIZADOS.DropDownItems.Add(tsSeparador)
                                itemAdicionado = True
                            End If

                            ' Every visible report item shares ImprimirRelatorioPersonalizado,
                            ' which tells reports apart by the item's Tag.
                            AddHandler relMenu.Click, AddressOf ImprimirRelatorioPersonalizado
                            mnu2REL_PERSONALIZADOS.DropDownItems.Add(relMenu)
                        End If
                    Next
                End If
            End Using

        Catch ex As Exception
            mnu2REL_PERSONALIZADOS.Visible = False
        End Try
    End Sub

#End Region

    Private Sub mnu2TESTAR_TARIFAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2TESTAR_TARIFAS.Click
        Abre_Form(frmTABELA_PRECOS_TESTE)
    End Sub

    Private Sub mnu2EMPRESA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2EMPRESA.Click
        Abre_Form(frmEMPRESA)
    End Sub

    Private Sub mnu2PESSOA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PESSOA.Click
        Abre_Form(frmPESSOA)
    End Sub

    Private Sub mnu2CLASSIFICACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CLASSIFICACAO.Click
        Abre_Form(frmCLASSIFICACAO)
    End Sub

    Private Sub mnu2HORARIO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2HORARIO.Click
        Abre_Form(frmHORARIO)
    End Sub

    Private Sub mnu2NIVEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2NIVEL.Click
        Abre_Form(frmNIVEL)
    End Sub

    Private Sub mnu2ESTADOCIVIL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ESTADOCIVIL.Click
        Abre_Form(frmESTADOCIVIL)
    End Sub

    Private Sub mnu2LIBERACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2LIBERACAO.Click
        Abre_Form(frmLIBERACAOEXTRA)
    End Sub

    Private Sub mnu2AMBIENTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2AMBIENTE.Click
        Abre_Form(frmAMBIENTE)
    End Sub

    Private Sub mnu3CADUSU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3CADUSU.Click
        Abre_Form(frmUSUARIOS)
    End Sub

    Private Sub mnu3MENUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3MENUS.Click
        Abre_Form(frmMENUS)
    End Sub

    Private Sub mnu3LOG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu3LOG.Click
        Abre_Form(frmLOG)
    End Sub

    Private Sub mnu4CADEQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu4CADEQUIP.Click
        Abre_Form(frmEQUIPAMENTOS)
    End Sub

    Private Sub mnu2NUMESP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2NUMESP.Click
        Abre_Form(frmNUMEROSESPECIAIS)
    End Sub

    Private Sub mnu2PERGUNTAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2PERGUNTAS.Click
        Abre_Form(frmPERGUNTASADICIONAIS)
    End Sub

    Private Sub mnu2TIPOFOTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2TIPOFOTO.Click
        Abre_Form(frmTIPOSFOTOS)
    End Sub

    Private Sub mnu2ONLINE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2ONLINE.Click
        ' The agent is started only after the password check, with the argument "1". Launch
        ' failures are swallowed silently.
        If Testa_Senha(Comum.Usuarios.TipoSenha.SO_ATWEB) Then
            Try
                System.Diagnostics.Process.Start(DLLSessao.CaminhoApp & "EstacionamentoNet_SOnline_Agente.exe", "1")
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' The toolbar buttons reuse the menu click handlers, passing Nothing for sender and e.
    ''' </summary>
    Private Sub cmdPESSOAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPESSOAS.Click
        mnu2PESSOA_Click(Nothing, Nothing)
    End Sub

    Private Sub cmdTARIFAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTARIFAS.Click
        mnu2TABELA_PRECOS_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' After a modal login as another user, menus are recomputed. VerificaMenus runs before
    ''' ArrumaMenusFiltros so the filter rules override the generic pass.
    ''' </summary>
    Private Sub cmdTROCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTROCA.Click
        Dim frmLOGIN As New frmLOGIN

        frmLOGIN.TelaJaAberta = True
        frmLOGIN.ShowDialog()

        VerificaMenus()
        ArrumaMenusFiltros()
    End Sub

    Private Sub cmdFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFECHAR.Click
        Me.Close()
    End Sub

    Private Sub mnu2FERIADOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2FERIADOS.Click
        Abre_Form(frmFERIADO)
    End Sub

    Private Sub mnu2CONFIG_ESPECIAIS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2CONFIG_ESPECIAIS.Click
        ' The special-settings form opens only after the password check passes.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.CONFIG_ESPECIAL) Then Exit Sub

        Abre_Form(frmCONFIG_ESPECIAIS)
    End Sub

    Private Sub mnu2FECHAR_TODAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2FECHAR_TODAS.Click
        Dim frm As Form

        ' MdiChildren returns an array, so closing children inside the loop does not change the
        ' sequence being iterated.
        For Each frm In Me.MdiChildren
            frm.Close()
        Next

    End Sub

#Region "[WEB] Sobre"

    Private Sub mnu2SOBRE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu2SOBRE.Click
        Abre_Form(frmSOBRE)
    End Sub

#End Region

    Private Sub StatusDaComunicaçãoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles mnu3STATUS_COMU.Click
        Abre_Form(frmSTATUS_COMUNICACAO)
    End Sub

#Region "[MENU] - lnkMENSAGENS"

    Private Sub lnkMENSAGENS_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMENSAGENS.LinkClicked
        Abre_Form(frmMENSAGENS_USUARIOS)
    End Sub

    Private Sub CópiaDeSegurançaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CópiaDeSegurançaToolStripMenuItem.Click
        Abre_Form(frmBACKUP)
    End Sub

    Private Sub mnu2VEICULOS_Click(sender As Object, e As EventArgs) Handles mnu2VEICULOS.Click
        Abre_Form(frmVEICULOS)
    End Sub

#End Region

End Class
