' Prepares the main window as it opens. On Load it maximizes the form, applies box-office wording,
' loads optional branding files from the application folder, translates the screen, sets the title
' and checks that user 1 exists and is named SYSTEM. On Shown it runs a fixed chain of checks and
' menu adjustments inside a suspended layout, fires two timer handlers once, then shows pending
' task warnings, the support notice and the satisfaction survey. The fields personalizado and
' existeUsuarioSystem are set here on the class.
Imports System.IO
Imports Galnelia.Comum

Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

    Private Sub ArrumaOpcoesMiniEstacionamento()

        ' With mini access on, this hides the processes, floor plan, cameras, image report,
        ' products and occurrences menus and their separators, and clears the DRV integration
        ' setting.
        If UsaMiniAcesso = True Then
            mnu2PROCESSOS.Visible = False
            mnu2PLANTA_BAIXA.Visible = False
            mnu3EQUIP_ESP.Visible = False
            mnu3CAMERAS.Visible = False
            mnu2REL_IMAGENS.Visible = False
            mnu3EXPORTACAO_TICKETS_PAGOS.Visible = False

            'Desliga integração de ocorrências com vídeos DRV
            DLLSessao.SalvarConfig("IntegracaoDRV_Sistema", "")

            mnu2PLANTA_BAIXA.Visible = False
            mnu2REL_IMAGENS.Visible = False
            mnu2PROCESSOS.Visible = False

            mnu2PRODUTOS.Visible = False
            mnu2TIPOS_PRODUTOS.Visible = False
            mnu2REL_PRODUTOS.Visible = False

            mnu3TIPOS_OCORRENCIA.Visible = False
            mnu3LOCAIS.Visible = False
            mnu2GRUP_OCORRENCIAS.Visible = False
            mnu2OCORRENCIAS.Visible = False
            mnu2REL_OCORRENCIAS.Visible = False
            sepOCORRENCIAS_CADASTROS.Visible = False
            sepOCORRENCIAS_MOVIMENTACOES.Visible = False

        End If
        ' Runs in every mode, so this menu caption is always replaced by its translated text.
        mnu4LIBCATRACA.Text = DLLSessao.TraduzPalavra("Liberar Equipamentos", False, False)
    End Sub

    Private Sub frmPRINCIPAL_Load(ByVal sender As Object,
                                  ByVal e As EventArgs) Handles MyBase.Load

        Me.WindowState = FormWindowState.Maximized
        ' These fixed box-office captions are set before the screen translation call further down.
        If ESPECIAL_MODO_BILHETERIA Then
            ApplicationTitle.Text = "Controle de Bilheteria"
            mnu2TIPOS_VEICULOS.Text = "Tipos de Ingressos"
            mnu2REL_TICKETS_VENDIDOS.Text = "Ingressos Vendidos"
            mnu2TICKETS.Text = "Ingressos"
            mnu3EXPORTACAO_TICKETS_PAGOS.Text = "Exportação de Ingressos Pagos"

        End If

        Me.BackgroundImageLayout = ImageLayout.Stretch

        ' Each branding file is optional and applied only if present. The path is built by plain
        ' concatenation, so CaminhoApp must already end with a separator.
        If File.Exists(DLLSessao.CaminhoApp & "JCM.FUN") Then
            Me.BackgroundImage = Image.FromFile(DLLSessao.CaminhoApp & "JCM.FUN")
        End If

        ' A BRF file replaces the button panel background and hides the logo, the name label and
        ' the title. Without it, a non-zero Idioma swaps the logo for a translated image.
        If File.Exists(DLLSessao.CaminhoApp & "JCM.BRF") Then
            pnlBOTOES.BackgroundImage = Image.FromFile(DLLSessao.CaminhoApp & "JCM.BRF")
            Panel1.BackgroundImage = Nothing
            imgLOGO.Visible = False
            lblGALNELIA.Visible = False
            ApplicationTitle.Visible = False
            pnlBOTOES.BackgroundImageLayout = ImageLayout.None
        ElseIf DLLSessao.Idioma <> 0 Then
            imgLOGO.Image = BuscarCuboSistemaTraduzido(DLLSessao)
        End If

        If File.Exists(DLLSessao.CaminhoApp & "JCM.ICN") Then
            Me.Icon = New Icon(DLLSessao.CaminhoApp & "JCM.ICN")
        End If

        If File.Exists(DLLSessao.CaminhoApp & "JCM.FBT") Then
            ' One Image instance is shared by all six buttons, and personalizado records that
            ' custom buttons were loaded.
            Dim img As Image = Image.FromFile(DLLSessao.CaminhoApp & "JCM.FBT")
            cmdPESSOAS.BackgroundImage = img
            cmdTARIFAS.BackgroundImage = img
            cmdACOMPANHAMENTOS.BackgroundImage = img
            cmdLIGAR_ONLINE.BackgroundImage = img
            cmdTROCA.BackgroundImage = img
            cmdFECHAR.BackgroundImage = img
            personalizado = True
        End If


        'TEM QUE FICAR ANTES DO SPLASH SER FECHADO
        DLLSessao.TraduzTela(Me, Nothing, False, False)

        'Define o Titulo do Formulario
        If EhPersonalizado() Then
            Me.Text = DLLSessao.TituloAplicacao
        Else
            Me.Text = "Galnelia " & DLLSessao.TituloAplicacao
        End If

        ' Teste para verificar se o usuario system existe
        Dim usuarioSystem = New Usuarios.stuUSUARIOS
        ' Looks up user id 1 into usuarioSystem and keeps the found flag in a field.
        existeUsuarioSystem = New Usuarios(DLLSessao).LocalizarUsuario(1, usuarioSystem)

        ' OrElse keeps Nome from being read when the lookup failed. ToUpper makes the name check
        ' case-insensitive. A failure is logged and shown, but loading goes on.
        If existeUsuarioSystem = False OrElse usuarioSystem.Nome.ToUpper <> "SYSTEM" Then

            Dim exceptionMessage = "Usuario 'system' utilizado na comunicação online foi removido do banco de dados, contate o suporte técnico"
            Dim newException = New Exception(exceptionMessage)
            GravaErro(newException)

            MsgBox(DLLSessao.TraduzPalavra("Usuario system não encontrado", False, False), MsgBoxStyle.Critical)

        End If

    End Sub

    Private Sub frmPRINCIPAL_Shown(ByVal sender As Object,
                                   ByVal e As EventArgs) Handles Me.Shown

        ' Layout stays suspended while the menus change, so they are redrawn once at ResumeLayout.
        Me.SuspendLayout()
        TestaFecharSplash()

        TestaRegistro()

        TestaGerarContas()

        VerificaMenus()

        ArrumaMenusFiltros()

        ' The mini-access hiding runs after the other menu setup calls.
        ArrumaOpcoesMiniEstacionamento()

        ' The timer handlers are called directly with Nothing so they run once now instead of
        ' waiting for the first tick.
        tmrMSG_Tick(Nothing, Nothing)
        tmrValidarRegistro_Tick(Nothing, Nothing)
        Me.ResumeLayout()

        VerificarAvisos()

        TestarPesquisaSatisfacao()

        VerificarAtivacaoPadraoServicosAdicionais()


    End Sub

    Private Sub VerificarAvisos()

        Dim servicoAvisoTarefas = New AvisoTarefa(DLLSessao)
        Dim servicoAgenda = New AgendaTarefas(DLLSessao)
        Dim servicoAgendaComunicacao = New AgendaComunicacao(DLLSessao)

        ' Both agendas are refreshed before the pending warnings are read.
        servicoAgenda.AtualizarTarefasNaoExecutadas()
        servicoAgendaComunicacao.AtualizarTarefasNaoExecutadas()

        Dim avisos = servicoAvisoTarefas.RetornarAvisosPendentes()


        ' The warnings window opens only when at least one row is pending.
        If (avisos.Rows.Count > 0) Then
            Dim newForm = New frmAVISO_TAREFAS()
            newForm.CarregarDados(avisos)
            Abre_Form(newForm)
        End If

        ' The support notice is checked only when EhPersonalizado returns False.
        If Not EhPersonalizado() Then

            Dim suporteAtivo As New SuporteUsuario(DLLSessao)

            If suporteAtivo.DeveExibirAvisoSuporte() Then
                Abre_Form(frmAVISO_OBTER_SUPORTE)
            End If

        End If

    End Sub

    Private Sub TestarPesquisaSatisfacao()

        Dim pesquisaSatisfacao = New PesquisaSatisfacao()

        ' The method returns at once. The continuation opens the survey form only when the task
        ' result is True.
        pesquisaSatisfacao.DeveRealizarPesquisaSatisfacao(DLLSessao).ContinueWith(
            Sub(x)

                If x.Result = True Then
                    AbrirFormPesquisaSatisfacao()
                End If

            End Sub)
    End Sub

End Class
