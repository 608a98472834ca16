' Menu and button click handlers for the main form's partial class, almost all of which pass one
' specific form instance to Abre_Form, so menu navigation goes through a single routine. A few
' handlers launch things through Process.Start instead: a help file chosen by the application
' title, an access viewer executable beside the application, and web addresses returned by
' suporteUsuario. Button1 starts and stops an online communication session on a new thread. It
' keeps the one ComunicacaoOnline instance in m_comunicacaoOnline and uses
' m_comunicacaoOnlineTrava so that each start or stop finishes before the next begins. Some screen
' buttons reuse menu handlers by calling them with Nothing arguments, so those handlers must not
' read sender or e.
Imports System.IO
Imports System.Data.Odbc
Imports System.Threading

Imports Galnelia.Estacionamento

Partial Public Class frmPRINCIPAL
    Inherits System.Windows.Forms.Form

#Region "Atributos Privados"

    ''' <summary>
    ''' Holds the running online session, and Nothing means none is running. A value is stored here
    ''' only after Iniciar has returned without throwing. In this file it is read and written only
    ''' inside the SyncLock in Button1_Click.
    ''' </summary>
    Private m_comunicacaoOnline As Estacionamento.ComunicacaoOnline

    ''' <summary>
    ''' Serializes the threads started in Button1_Click so only one reads and assigns m_comunicacaoOnline at a time.
    ''' </summary>
    Private ReadOnly m_comunicacaoOnlineTrava As New Object

#End Region

#Region "MENU DA AJUDA"

    ''' <summary>
    ''' Opens the HTML help index when the application title matches the translated product name,
    ''' and the PDF manual otherwise. Both paths are built from CaminhoApp and wrapped in literal
    ''' quote characters before they reach Process.Start.
    ''' </summary>
    Private Sub mnu2CONTEUDO_AJUDA_Click(sender As System.Object, e As System.EventArgs) Handles mnu2CONTEUDO_AJUDA.Click

        Dim sArquivo As String = ""

        ' The title is compared with the translated text, not a fixed literal. If TraduzPalavra
        ' returns anything other than what TituloAplicacao holds, this falls through to the PDF
        ' branch.
        If DLLSessao.TituloAplicacao = DLLSessao.TraduzPalavra("Estacionamento.Net") Then
            sArquivo = """" & DLLSessao.CaminhoApp & "Help\index.html" & """"
        Else
            sArquivo = """" & DLLSessao.CaminhoApp & "Manual do Sistema.pdf" & """"
        End If

        ' Every exception from Process.Start, not only a missing file, gets the same translated
        ' "file not found" message, and the exception details are not shown.
        Try
            Process.Start(sArquivo)
        Catch ex As Exception
            MsgBox(DLLSessao.TraduzPalavra("Arquivo de ajuda não foi encontrado no diretório do sistema"), _
                   MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region

#Region "MENUS DE FILTROS"

    ''' <summary>
    ''' Filter items one to five each open their own filter form. The handlers differ only in the
    ''' form instance they pass.
    ''' </summary>
    Private Sub mnu3FILTRO1_Click(sender As System.Object, e As System.EventArgs) Handles mnu3FILTRO1.Click
        Abre_Form(frmFILTRO1)
    End Sub

    Private Sub mnu3FILTRO2_Click(sender As System.Object, e As System.EventArgs) Handles mnu3FILTRO2.Click
        Abre_Form(frmFILTRO2)
    End Sub

    Private Sub mnu3FILTRO3_Click(sender As System.Object, e As System.EventArgs) Handles mnu3FILTRO3.Click
        Abre_Form(frmFILTRO3)
    End Sub

    Private Sub mnu3FILTRO4_Click(sender As System.Object, e As System.EventArgs) Handles mnu3FILTRO4.Click
        Abre_Form(frmFILTRO4)
    End Sub

    Private Sub mnu3FILTRO5_Click(sender As System.Object, e As System.EventArgs) Handles mnu3FILTRO5.Click
        Abre_Form(frmFILTRO5)
    End Sub

#End Region

#Region "BLOQUEIO EXTRA"

    ''' <summary>
    ''' Opens the extra-blocking screen. The report on extra blocks is reached from
    ''' mnu2REL_BLOQEXTRA further down.
    ''' </summary>
    Private Sub mnu2BLOQUEIOEXTRA_Click(sender As System.Object, e As System.EventArgs) Handles mnu2BLOQUEIOEXTRA.Click
        Abre_Form(frmBLOQUEIOEXTRA)
    End Sub

#End Region

    ''' <summary>
    ''' The image's Tag is converted with ToString and passed on, so a Tag must be assigned before
    ''' the image can be clicked, or ToString is called on Nothing.
    ''' </summary>
    Private Sub imgPROPAGANDA_Click(sender As System.Object, e As System.EventArgs) Handles imgPROPAGANDA.Click
        ProcessaClickPropaganda(imgPROPAGANDA.Tag.ToString)
    End Sub

#Region "FORMULARIO DAS IMPORTACOES"

#Region "MENU PRINCIPAL"

    ''' <summary>
    ''' The Handles clause wires this handler to mnu3TABELA_PRECOS even though its name says mnu2.
    ''' The Handles clause, not the method name, decides which menu item triggers it.
    ''' </summary>
    Private Sub mnu2TABELA_PRECOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3TABELA_PRECOS.Click
        Abre_Form(frmTABELA_PRECOS)
    End Sub

    Private Sub mnu2TIPOS_VEICULOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2TIPOS_VEICULOS.Click
        Abre_Form(frmTIPOSVEICULOS)
    End Sub

    Private Sub mnu2ESTACOES_Click(sender As System.Object, e As System.EventArgs) Handles mnu2ESTACOES.Click
        Abre_Form(frmESTACOES)
    End Sub

    Private Sub mnu2REL_MOV_CAIXAS_ESTACOES_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_MOV_CAIXAS_ESTACOES.Click
        Abre_Form(frmREL_MOV_CAIXAS_ESTACOES)
    End Sub

#End Region

#End Region

#Region "Propriedades"

#Region "Acessos"

    ''' <summary>
    ''' Each click toggles the session from whatever state it is in when the thread gets the lock.
    ''' Example: three quick clicks with no session give start, stop, start in some order of lock
    ''' acquisition, and because each step flips the state, the session ends up running. The thread
    ''' is not marked IsBackground, so a toggle still running keeps the process alive until it
    ''' finishes.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Each click starts a new background thread and returns at once, so the form stays
        ' responsive while Iniciar or Finalizar runs. The thread decides what to do from m_comunicacaoOnline as it
        ' finds it when it runs, not from its state at click time.
        Dim thread1 As Thread = New Thread(Sub()
                                               SyncLock m_comunicacaoOnlineTrava
                                                   Try
                                                       If m_comunicacaoOnline Is Nothing Then
                                                           ' Iniciar runs on the local instance first, and the
                                                           ' field is assigned only after it returns. If
                                                           ' Iniciar throws, the field stays Nothing and the
                                                           ' next click attempts a fresh start.
                                                           Dim nova As New ComunicacaoOnline(DLLSessao)
                                                           nova.Iniciar()
                                                           m_comunicacaoOnline = nova
                                                       Else
                                                           ' Finalizar is called before the field is cleared,
                                                           ' so m_comunicacaoOnline reads as Nothing only after the stop has
                                                           ' been requested.
                                                           m_comunicacaoOnline.Finalizar()
                                                           ' If Finalizar throws, this assignment is skipped
                                                           ' and the field keeps the same instance, so the next
                                                           ' click calls Finalizar on it again.
                                                           m_comunicacaoOnline = Nothing
                                                       End If
                                                   Catch ex As Exception
                                                       ' The message box is modal and runs on the worker
                                                       ' thread while the lock is still held. Any toggles
                                                       ' queued behind it wait until the user closes the
                                                       ' box.
                                                       MsgBox(ex.Message, MsgBoxStyle.Critical)
                                                   End Try
                                               End SyncLock

                                           End Sub)
        ' Start returns immediately. No reference to the thread is kept and nothing waits for it,
        ' so the outcome is reported only through the message box on failure.
        thread1.Start()
    End Sub

    Private Sub mnu2ACOMPANHAMENTOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2ACOMPANHAMENTOS.Click
        Abre_Form(frmACOMP_ACESSOS)
    End Sub

    ''' <summary>
    ''' Forwards to the online menu handler with Nothing for both arguments, so that handler must
    ''' not depend on sender or e.
    ''' </summary>
    Private Sub cmdLIGAR_ONLINE_Click(sender As System.Object, e As System.EventArgs) Handles cmdLIGAR_ONLINE.Click
        mnu2ONLINE_Click(Nothing, Nothing)
    End Sub


#End Region

#Region "BOTÕES DA TELA"

    ''' <summary>
    ''' Opens the personal-access screen.
    ''' </summary>
    Private Sub mnu3ACESSOPESSOAL_Click(sender As System.Object, e As System.EventArgs) Handles mnu3ACESSOPESSOAL.Click
        Abre_Form(frmACESSOPESSOAL)
    End Sub

    ''' <summary>
    ''' Screen-button shortcut that reuses the follow-up menu handler with Nothing arguments, so
    ''' both entry points open the same form.
    ''' </summary>
    Private Sub cmdACOMPANHAMENTOS_Click(sender As System.Object, e As System.EventArgs) Handles cmdACOMPANHAMENTOS.Click
        mnu2ACOMPANHAMENTOS_Click(Nothing, Nothing)
    End Sub

#End Region

#End Region

#Region "CONTAS A RECEBER/PAGAR"

#Region "Menus"

    ''' <summary>
    ''' Setup screens for accounts receivable and payable follow, each bound to a single form:
    ''' banks, current accounts, service types, services and bank-slip layouts.
    ''' </summary>
    Private Sub mnu3BANCOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3BANCOS.Click
        Abre_Form(frmBANCOS)
    End Sub

    ''' <summary>
    ''' Named mnh3 but wired through Handles to mnu3CONTAS_CORRENTES, the item that actually
    ''' triggers it.
    ''' </summary>
    Private Sub mnh3CONTAS_CORRENTES_Click(sender As System.Object, e As System.EventArgs) Handles mnu3CONTAS_CORRENTES.Click
        Abre_Form(frmCONTAS_CORRENTES)
    End Sub

    Private Sub mnu3TIPOS_SERVICOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3TIPOS_SERVICOS.Click
        Abre_Form(frmTIPOS_SERVICOS)
    End Sub

    Private Sub mnu3SERVICOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3SERVICOS.Click
        Abre_Form(frmSERVICOS)
    End Sub

    Private Sub mnu3LAYOUTS_BOLETOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3LAYOUTS_BOLETOS.Click
        Abre_Form(frmBOLETOS_LAYOUTS)
    End Sub

    ''' <summary>
    ''' Opens the screen for layouts of bank-slip return files. The return files themselves are
    ''' handled from mnu3BOLETOS_RETORNOS.
    ''' </summary>
    Private Sub mnu3IMPORTACAO_BOLETOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3IMPORTACAO_BOLETOS.Click
        Abre_Form(frmBOLETOS_RETORNOS_LAYOUTS)
    End Sub

    ''' <summary>
    ''' Generates receivable accounts through its own form. The receivable list and its reports are
    ''' separate items below.
    ''' </summary>
    Private Sub mnu2GERAR_CONTAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2GERAR_CONTAS.Click
        Abre_Form(frmGERAR_CONTAS_RECEBER)
    End Sub

    Private Sub mnu2REL_CONTAS_RECEBER_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_CONTAS_RECEBER.Click
        Abre_Form(frmREL_CONTAS_RECEBER)
    End Sub

    Private Sub mnu2CONTAS_RECEBER_Click(sender As System.Object, e As System.EventArgs) Handles mnu2CONTAS_RECEBER.Click
        Abre_Form(frmCONTAS_RECEBER)
    End Sub

    Private Sub mnu3REL_CONTAS_PAGAR_Click(sender As System.Object, e As System.EventArgs) Handles mnu3REL_CONTAS_PAGAR.Click
        Abre_Form(frmREL_CONTAS_PAGAR)
    End Sub

    Private Sub mnu2CONTAS_PAGAR_Click(sender As System.Object, e As System.EventArgs) Handles mnu2CONTAS_PAGAR.Click
        Abre_Form(frmCONTAS_PAGAR)
    End Sub

    Private Sub mnu3BOLETOS_EXPORTACAO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3BOLETOS_EXPORTACAO.Click
        Abre_Form(frmBOLETOS)
    End Sub

    Private Sub mnu3BOLETOS_RETORNOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3BOLETOS_RETORNOS.Click
        Abre_Form(frmBOLETOS_RETORNOS)
    End Sub

    Private Sub mnu2REL_CONTAS_RECEBER_ATRASO_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_CONTAS_RECEBER_ATRASO.Click
        Abre_Form(frmREL_CONTAS_REC_ATRASO)
    End Sub

    Private Sub mnu3REL_FLUXO_CAIXA_Click(sender As System.Object, e As System.EventArgs) Handles mnu3REL_FLUXO_CAIXA.Click
        Abre_Form(frmREL_FLUXO_CAIXA)
    End Sub

    Private Sub mnu2REL_CHEQUES_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_CHEQUES.Click
        Abre_Form(frmREL_CHEQUES)
    End Sub

    Private Sub mnu3IMPOSTOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3IMPOSTOS.Click
        Abre_Form(frmIMPOSTOS)
    End Sub

    Private Sub mnu3REL_PERSONALIZADOS_CADASTRO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3REL_PERSONALIZADOS_CADASTRO.Click
        Abre_Form(frmREL_PERSONALIZADOS)
    End Sub

    ''' <summary>
    ''' Send/receive, the communication agenda and file reception each open separate screens, and
    ''' none of them depends on state kept in this class.
    ''' </summary>
    Private Sub mnu3ENVIAR_RECEBER_Click(sender As System.Object, e As System.EventArgs) Handles mnu3ENVIAR_RECEBER.Click
        Abre_Form(frmENVIAR_RECEBER)
    End Sub

    Private Sub mnu4AGENDA_Click(sender As System.Object, e As System.EventArgs) Handles mnu4AGENDA.Click
        Abre_Form(frmAGENDACOMUNICACAO)
    End Sub

    Private Sub mnu3RECEBER_ARQUIVO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3RECEBER_ARQUIVO.Click
        Abre_Form(frmRECEBER_ARQUIVO)
    End Sub

    Private Sub mnu3RESTRICOES_CADASTRO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3RESTRICOES_CADASTRO.Click
        Abre_Form(frmRESTRI_CADASTRO)
    End Sub

    Private Sub mnu2IMPORTAR_BANCOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2IMPORTAR_BANCOS.Click
        Abre_Form(frmIMPORTAR_BANCOS)
    End Sub

    ''' <summary>
    ''' The support address comes from suporteUsuario and is opened with no Try block, so any error
    ''' from Process.Start propagates out of the click handler.
    ''' </summary>
    Private Sub mnu2OBTER_SUPORTE_Click(sender As System.Object, e As System.EventArgs) Handles mnu2OBTER_SUPORTE.Click
        Process.Start(suporteUsuario.RetornaURLObterSuporte)
    End Sub

#End Region

#End Region

#Region "SOLUCOES OPCIONAIS"

#Region "MENU PRINCIPAL"

    ''' <summary>
    ''' Opens the agreements registration screen.
    ''' </summary>
    Private Sub mnu3CONVENIOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3CONVENIOS.Click
        Abre_Form(frmCONVENIOS)
    End Sub

    ''' <summary>
    ''' Checks that the viewer executable exists before launching it, so a missing viewer produces a
    ''' warning instead of an exception. Like the help paths above, this concatenation assumes
    ''' CaminhoApp ends with a path separator.
    ''' </summary>
    Private Sub mnu3VISU_ACESSOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3VISU_ACESSOS.Click

        If Not System.IO.File.Exists(DLLSessao.CaminhoApp & "VisuEstacionamentoNet.exe") Then
            MsgBox(DLLSessao.TraduzPalavra("Visualizador de acessos não encontrado") & ".", _
                  MsgBoxStyle.Exclamation)
            ' Leaves without launching anything once the user has been warned.
            Exit Sub
        End If

        Process.Start(DLLSessao.CaminhoApp & "VisuEstacionamentoNet.exe")

    End Sub

    ''' <summary>
    ''' Opens the manual turnstile-release screen. Its report is the next item.
    ''' </summary>
    Private Sub mnu4LIBCATRACA_Click(sender As System.Object, e As System.EventArgs) Handles mnu4LIBCATRACA.Click
        Abre_Form(frmLIBERA_CATRACA)
    End Sub

    Private Sub mnu3LIBERACOES_Click(sender As System.Object, e As System.EventArgs) Handles mnu3LIBERACOES.Click
        Abre_Form(frmREL_LIBERACOES_MANUAIS)
    End Sub

    ''' <summary>
    ''' The remote backup and automatic update options each open their own configuration form.
    ''' </summary>
    Private Sub mnu3_BAC_REMOTO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3_BAC_REMOTO.Click
        Abre_Form(frmSO_BACKUP_REMOTO)
    End Sub

    Private Sub mnu3AT_AUTO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3AT_AUTO.Click
        Abre_Form(frmSO_AT_AUTOMATICAS)
    End Sub


#End Region

#End Region

#Region "MENU DE TICKETS"

    ''' <summary>
    ''' Report of sold tickets and the ticket layout editor.
    ''' </summary>
    Private Sub mnu2REL_TICKETS_VENDIDOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_TICKETS_VENDIDOS.Click
        Abre_Form(frmREL_TICKETS_VENDIDOS)
    End Sub

    Private Sub mnu2LAYOUT_TICKETS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2LAYOUT_TICKETS.Click
        Abre_Form(frmTICKETS_LAYOUTS)
    End Sub

#End Region

#Region "MENU DE FUNCIONARIOS"

    ''' <summary>
    ''' Import and export of people use separate forms, and neither is opened from a shared parent
    ''' screen here.
    ''' </summary>
    Private Sub mnu2IMPFUNC_Click(sender As System.Object, e As System.EventArgs) Handles mnu2IMPFUNC.Click
        Abre_Form(frmIMPORTAR_PESSOAS)
    End Sub

    Private Sub mnu2EXPORTACAO_PESSOAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2EXPORTACAO_PESSOAS.Click
        Abre_Form(frmPESSOAS_EXPORTACAO)
    End Sub

#End Region

#Region "OCORRENCIAS DE CONTAS"

    ''' <summary>
    ''' Detailing and return screens for account occurrences.
    ''' </summary>
    Private Sub mnu3DETALHAMENTO_OCORRENCIAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3DETALHAMENTO_OCORRENCIAS.Click
        Abre_Form(frmOCORRENCIAS_DETALHAMENTO)
    End Sub

    Private Sub mnu3OCORRENCIAS_RETORNO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3OCORRENCIAS_RETORNO.Click
        Abre_Form(frmOCORRENCIAS_RETORNO)
    End Sub

#End Region

#Region "MENSAGEM NA CATRACA"

    ''' <summary>
    ''' Opens the screen for specific turnstile messages.
    ''' </summary>
    Private Sub mnu4MSGESPEC_Click(sender As System.Object, e As System.EventArgs) Handles mnu4MSGESPEC.Click
        Abre_Form(frmMENSAGENS_ESPECIFICAS)
    End Sub

#End Region

#Region "MENU DE ACESSOS"

    ''' <summary>
    ''' Daily access, per-equipment access, number history and provisional number reports each map
    ''' to their own form.
    ''' </summary>
    Private Sub mnu3ACESSODIARIO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3ACESSODIARIO.Click
        Abre_Form(frmACESSODIARIO)
    End Sub

    Private Sub mnu3ACESSOEQUIP_Click(sender As System.Object, e As System.EventArgs) Handles mnu3ACESSOEQUIP.Click
        Abre_Form(frmACESSOEQUIP)
    End Sub

    Private Sub mnu3HISTORICO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3HISTORICO.Click
        Abre_Form(frmREL_HISTORICO_NUMEROS)
    End Sub

    Private Sub mnu2REL_NUMEROS_PROVISORIOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_NUMEROS_PROVISORIOS.Click
        Abre_Form(frmREL_NUMEROS_PROVISORIOS)
    End Sub


#End Region

#Region "MENU DE LIBERACOES/BLOQUEIOS EXTRAS"

    ''' <summary>
    ''' Reports on extra releases, extra blocks and time distribution.
    ''' </summary>
    Private Sub mnu2LIBEXTRAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2LIBEXTRAS.Click
        Abre_Form(frmREL_LIBERACOES_EXTRAS)
    End Sub

    Private Sub mnu2REL_BLOQEXTRA_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_BLOQEXTRA.Click
        Abre_Form(frmREL_BLOQUEIOS_EXTRAS)
    End Sub

    Private Sub mnu2REL_DIST_HORARIOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_DIST_HORARIOS.Click
        Abre_Form(frmREL_DISTRIBUICAO_HORARIOS)
    End Sub

#End Region

#Region "MENU DOS VEICULOS"

    ''' <summary>
    ''' Opens the vehicle report.
    ''' </summary>
    Private Sub mnu2REL_VEICULOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_VEICULOS.Click
        Abre_Form(frmREL_VEICULOS)
    End Sub

#End Region

#Region "MENUS DE ESTATISTICAS"

    ''' <summary>
    ''' Statistics group: last-access report, access summary, general statistics and people report.
    ''' </summary>
    Private Sub mnu3ULTIMO_ACESSO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3ULTIMO_ACESSO.Click
        Abre_Form(frmREL_ULTIMO_ACESSO)
    End Sub

    Private Sub mnu3RESUMOACESSO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3RESUMOACESSO.Click
        Abre_Form(frmREL_RESUMO_ACESSOS)
    End Sub

    Private Sub mnu3ESTATISTICAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3ESTATISTICAS.Click
        Abre_Form(frmESTATISTICAS)
    End Sub

    Private Sub mnu2RELPESSOAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2RELPESSOAS.Click
        Abre_Form(frmREL_PESSOAS)
    End Sub

#End Region

#Region "IMPORTAR CONTROLE DE TICKETS"

    ''' <summary>
    ''' Uses the short Object/EventArgs signature, which binds the same way as the System-qualified
    ''' handlers.
    ''' </summary>
    Private Sub mnu2TICKETS_Click(sender As Object, e As EventArgs) Handles mnu2TICKETS.Click
        Abre_Form(frmMANUTENCAO_TICKETS)
    End Sub

#End Region

#Region "EXPORTAR CONTROLE DE TICKETS"

    ''' <summary>
    ''' Opens the export of paid tickets.
    ''' </summary>
    Private Sub mnu3EXPORTACAO_TICKETS_PAGOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3EXPORTACAO_TICKETS_PAGOS.Click
        Abre_Form(frmEXPORTACAO_TICKETS_PAGOS)
    End Sub

#End Region

#Region "MENU DA PLANTA BAIXA"

    ''' <summary>
    ''' Opens the floor-plan screen.
    ''' </summary>
    Private Sub mnu2PLANTA_BAIXA_Click(sender As System.Object, e As System.EventArgs) Handles mnu2PLANTA_BAIXA.Click
        Abre_Form(frmPLANTA_BAIXA)
    End Sub

#End Region

#Region "ETIQUETAS"

    ''' <summary>
    ''' Opens the label printing screen.
    ''' </summary>
    Private Sub mnu2ETIQUETAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2ETIQUETAS.Click
        Abre_Form(frmETIQUETAS)
    End Sub

#End Region

#Region "MENU DOS RELATORIOS DE IMAGENS"

    ''' <summary>
    ''' Opens the image report and the camera registration screen.
    ''' </summary>
    Private Sub mnu2REL_IMAGENS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_IMAGENS.Click
        Abre_Form(frmREL_IMAGENS)
    End Sub

    Private Sub mnu3CAMERAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3CAMERAS.Click
        Abre_Form(frmCAMERAS)
    End Sub

#End Region


#Region "PROCESSOS "

    ''' <summary>
    ''' Processes group: processes, products, product types, product report and state history
    ''' report.
    ''' </summary>
    Private Sub mnu2PROCESSOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2PROCESSOS.Click
        Abre_Form(frmPROCESSOS)
    End Sub

    Private Sub mnu2PRODUTOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2PRODUTOS.Click
        Abre_Form(frmPRODUTOS)
    End Sub

    Private Sub mnu2TIPOS_PRODUTOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2TIPOS_PRODUTOS.Click
        Abre_Form(frmTIPOS_PRODUTOS)
    End Sub

    Private Sub mnu2REL_PRODUTOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_PRODUTOS.Click
        Abre_Form(frmREL_PRODUTOS)
    End Sub

    Private Sub mnu3HISTORICO_ESTADO_Click(sender As System.Object, e As System.EventArgs) Handles mnu3HISTORICO_ESTADO.Click
        Abre_Form(frmREL_HISTORICO_ESTADO)
    End Sub

#End Region

#Region "MENUS OCORRENCIAS"

    ''' <summary>
    ''' Occurrence types and locations are registered before occurrences are recorded and reported
    ''' in the last two items of this group.
    ''' </summary>
    Private Sub mnu3TIPOS_OCORRENCIA_Click(sender As System.Object, e As System.EventArgs) Handles mnu3TIPOS_OCORRENCIA.Click
        Abre_Form(frmTIPOS_OCORRENCIAS)
    End Sub

    Private Sub mnu3LOCAIS_Click(sender As System.Object, e As System.EventArgs) Handles mnu3LOCAIS.Click
        Abre_Form(frmLOCAIS)
    End Sub

    Private Sub mnu2OCORRENCIAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2OCORRENCIAS.Click
        Abre_Form(frmOCORRENCIAS)
    End Sub

    Private Sub mnu2REL_OCORRENCIAS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_OCORRENCIAS.Click
        Abre_Form(frmREL_OCORRENCIAS)
    End Sub

#End Region

#Region "RELATORIO DE BOLETOS"

    ''' <summary>
    ''' Opens the bank-slip report.
    ''' </summary>
    Private Sub mnu2_BOLETOS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2_BOLETOS.Click
        Abre_Form(frmREL_BOLETOS)
    End Sub

#End Region

#Region "CONTAS EXCLUIDAS"
    ''' <summary>
    ''' Opens the report of deleted accounts.
    ''' </summary>
    Private Sub ContasExcluídasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContasExcluídasToolStripMenuItem.Click
        Abre_Form(frmREL_CONTAS_EXCLUIDAS)
    End Sub
#End Region

#Region "MENU DOS RELATORIOS PERSONALIZADOS"

    ''' <summary>
    ''' Opens the report over several numbers.
    ''' </summary>
    Private Sub mnu2REL_VARIOS_NUMEROS_Click(sender As System.Object, e As System.EventArgs) Handles mnu2REL_VARIOS_NUMEROS.Click
        Abre_Form(frmREL_VARIOS_NUMEROS)
    End Sub

#End Region

#Region "POLITICA DE PRIVACIDADE"

    ''' <summary>
    ''' The privacy policy and licensing contract items each open an address supplied by
    ''' suporteUsuario, without a Try block.
    ''' </summary>
    Private Sub mnu2POLITICA_PRIVACIDADE_Click(sender As System.Object, e As System.EventArgs) Handles mnu2POLITICA_PRIVACIDADE.Click
        Process.Start(suporteUsuario.RetornaURLPoliticadePrivacidade)
    End Sub

#End Region

#Region "CONTRATO DE LICENCIAMENTO"

    Private Sub mnu2CONTRATO_LICENCIAMENTO_Click(sender As System.Object, e As System.EventArgs) Handles mnu2CONTRATO_LICENCIAMENTO.Click
        Process.Start(suporteUsuario.RetornaURLContratodeLicenciamento)
    End Sub

#End Region

#Region "SOFTWARE LICENCIADO"

    ''' <summary>
    ''' The validation result selects one of three actions. Any other result value ends the handler
    ''' without a message.
    ''' </summary>
    Private Sub mnu2SOFTWARE_LICENCIADO_Click(sender As System.Object, e As System.EventArgs) Handles mnu2SOFTWARE_LICENCIADO.Click
        Dim enderecoValidacao As String = ""
        Dim resultadoValidacao As Comum.SuporteUsuario.ResultadoValidacaoSoftwareOriginal = suporteUsuario.BuscarUrlValidacaoSoftwareOriginal(enderecoValidacao)
        ' Stops if the main company's tax number has not been filled in, and asks the user to
        ' enter it.
        If resultadoValidacao = Comum.SuporteUsuario.ResultadoValidacaoSoftwareOriginal.CnpjNaoInformado Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o CNPJ da Empresa Principal."),
                 MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf resultadoValidacao = Comum.SuporteUsuario.ResultadoValidacaoSoftwareOriginal.EmpresaPrincipalNaoCadastrada Then
            MsgBox(DLLSessao.TraduzPalavra("Não existem empresas cadastradas."),
                 MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf resultadoValidacao = Comum.SuporteUsuario.ResultadoValidacaoSoftwareOriginal.ValidarEndereco Then
            Process.Start(enderecoValidacao)
        End If
    End Sub

#End Region

#Region "MENUS WEB"

    ''' <summary>
    ''' Opens the web biometrics option screen.
    ''' </summary>
    Private Sub mnu3_BIO_WEB_Click(sender As System.Object, e As System.EventArgs) Handles mnu3_BIO_WEB.Click
        Abre_Form(frmSO_BIO_WEB)
    End Sub

#End Region

#Region "ALTERACOES EM MASSA"
    ''' <summary>
    ''' Opens the bulk-changes screen.
    ''' </summary>
    Private Sub mnuALTERACOES_MASSA_Click(sender As Object, e As EventArgs) Handles mnuALTERACOES_MASSA.Click
        Abre_Form(frmALTERACOES_MASSA)
    End Sub

#End Region

End Class
