' Event handlers and save-time validation for a settings form. A single calendar control, mc, is
' shared by the date fields: the button that opens it writes a tag, and the DateSelected handler
' reads that tag to choose the target field. Checkbox and combo handlers cascade enabled and
' cleared state down chains of dependent controls, and some call each other directly to resync
' when no change event would fire. ConsisteDados checks fields in a fixed order and stops at the
' first failure. On failure it shows a translated message, often switches lstOPCOES to the
' relevant page or reveals a panel, focuses the field and returns False.
#Region " Imports "


Imports Microsoft.Win32

Imports Galnelia.Comum
Imports Galnelia.Comum.BMP
Imports Galnelia.Comum.JPG
Imports Galnelia.Comum.WSQ
Imports Galnelia.Comum.Equipamentos

Imports Galnelia.Estacionamento.Comum

Imports Galnelia.Estacionamento.EquipamentosColetor

#End Region

Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the shared calendar to a fixed position over the form and preselects the current end
    ''' date. IsDate guards the CDate call, so an empty or partly typed mask leaves the calendar's
    ''' previous date in place instead of throwing. The tag "fim" is what mc_DateSelected reads to
    ''' route the chosen date back into mskDATA_FIM.
    ''' </summary>
    Private Sub btnVALIDADE_FIM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVALIDADE_FIM.Click

        mc.Left = 212
        mc.Top = 157

        If IsDate(mskDATA_FIM.Text) Then
            mc.SetDate(CDate(mskDATA_FIM.Text))
        End If

        mc.Visible = True
        mc.Tag = "fim"

    End Sub

    ''' <summary>
    ''' The tag must be set before the calendar is shown, because ToString is called on it here.
    ''' Only "ini" and "fim" write a field. Any other tag writes nothing, but the calendar is still
    ''' hidden. The date is written as dd/MM/yyyy, e.g. a click on 5 March 2024 gives "05/03/2024".
    ''' </summary>
    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected

        Select Case mc.Tag.ToString

            Case "ini"
                mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")

            Case "fim"
                mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")

        End Select

        mc.Visible = False

    End Sub

    ''' <summary>
    ''' Runs on both show and hide, bringing the calendar above any panel that was raised to the
    ''' front after it, such as the expiry-warning panel.
    ''' </summary>
    Private Sub mc_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mc.VisibleChanged

        mc.BringToFront()

    End Sub

    ''' <summary>
    ''' Only the first state item allows a schedule to be picked. Calling the schedule handler
    ''' directly re-evaluates the level controls even when the schedule index did not change, since
    ''' no event would fire then. Any other state clears and disables both schedule and level. Level
    ''' is cleared explicitly because setting the schedule to -1 fires no event when it is already
    ''' -1.
    ''' </summary>
    Private Sub cboESTADO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboESTADO.SelectedIndexChanged

        If cboESTADO.SelectedIndex = 0 Then
            cboHORARIO.Enabled = True
            btnM_HORA.Enabled = True
            Call cboHORARIO_SelectedIndexChanged(Nothing, Nothing)
        Else
            cboHORARIO.SelectedIndex = -1
            cboHORARIO.Enabled = False
            btnM_HORA.Enabled = False
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Level is enabled only when state and schedule are both on their first item. For example,
    ''' state 0 with schedule 1 clears and disables the level combo and its button.
    ''' </summary>
    Private Sub cboHORARIO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHORARIO.SelectedIndexChanged

        If cboHORARIO.SelectedIndex = 0 And cboESTADO.SelectedIndex = 0 Then
            cboNIVEL.Enabled = True
            btnM_NIVEL.Enabled = True
        Else
            cboNIVEL.SelectedIndex = -1
            cboNIVEL.Enabled = False
            btnM_NIVEL.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Both links pass an empty argument string to ExecutarPrograma.
    ''' </summary>
    Private Sub lnkINST_GER_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINST_GER.LinkClicked

        Call ExecutarPrograma("InstGerNet.exe", "")

    End Sub

    Private Sub lnkREM_GER_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREM_GER.LinkClicked

        Call ExecutarPrograma("RemGerNet.exe", "")

    End Sub

    ''' <summary>
    ''' The agent is started from the application folder with the single argument "1".
    ''' </summary>
    Private Sub lnkGER_AGENTE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGER_AGENTE.LinkClicked

        ' Process.Start takes the path whole, spaces included; quotes would become part of the
        ' name on Mono.
        Process.Start(DLLSessao.CaminhoApp & "EstacionamentoNetGerTarefas_Agente.exe", "1")

    End Sub

    Private Sub btnMODELOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMODELOS.Click

        Call Abre_Form(frmEQUIPAMENTOS_MODELOS)

    End Sub

    ''' <summary>
    ''' Asks for confirmation first, with the prompt describing the unlocking of equipment in use by
    ''' other users. The link is disabled while the call runs so it cannot be clicked again
    ''' mid-operation. Any exception is reported and logged through GravaErro rather than rethrown.
    ''' The link is therefore re-enabled on both success and failure.
    ''' </summary>
    Private Sub lnkLIB_EQUIP_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkLIB_EQUIP.LinkClicked

        Dim objEquip As Equipamentos
        Dim msg As String = DLLSessao.TraduzPalavra("Este procedimento irá desbloquear equipamentos que atualmente estão sendo utilizado por outros usuários. Deseja continuar?")

        If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            lnkLIB_EQUIP.Enabled = False

            Try
                objEquip = New Equipamentos(DLLSessao)
                objEquip.MarcaComunicando(Nothing)
            Catch ex As Exception
                MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao executar o comando de desbloqueio"), MsgBoxStyle.Critical)
                Call GravaErro(ex)
            End Try

            lnkLIB_EQUIP.Enabled = True

        End If

    End Sub

#Region " SUGESTÃO DE IDENTIFICADOR "

    ''' <summary>
    ''' Turning suggestion off unchecks both child options. That fires their own CheckedChanged
    ''' handlers, which in turn disable and clear the digit count and range fields below them.
    ''' </summary>
    Private Sub chkHABILITAR_SUGESTAO_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkHABILITAR_SUGESTAO.CheckedChanged

        chkSUGESTAO_N_DIGITOS.Enabled = chkHABILITAR_SUGESTAO.Checked
        chkSUGESTAO_COPIAR_N_FOLHA.Enabled = chkHABILITAR_SUGESTAO.Checked

        If chkHABILITAR_SUGESTAO.Checked = False Then
            chkSUGESTAO_N_DIGITOS.Checked = False
            chkSUGESTAO_COPIAR_N_FOLHA.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Unchecking the digit limit also unchecks the range option, because the range check in
    ''' ConsisteDados reads the digit count. The range handler is called directly at the end so the
    ''' range text boxes follow even when the range checkbox was already unchecked and so raised no
    ''' event.
    ''' </summary>
    Private Sub chkSUGESTAO_N_DIGITOS_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSUGESTAO_N_DIGITOS.CheckedChanged

        Me.nudSUGESTAO_N_DIGITOS.Enabled = chkSUGESTAO_N_DIGITOS.Checked
        Me.chkSUGESTAO_N_ENTRE.Enabled = chkSUGESTAO_N_DIGITOS.Checked

        If chkSUGESTAO_N_DIGITOS.Checked = False Then
            Me.chkSUGESTAO_N_ENTRE.Enabled = False
            Me.chkSUGESTAO_N_ENTRE.Checked = False
        Else
            Me.nudSUGESTAO_N_DIGITOS.Focus()
        End If

        Call chkSUGESTAO_N_ENTRE_CheckedChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' When the range is turned on with an empty upper bound, both bounds are seeded with "0" and
    ''' the lower one is focused. ConsisteDados rejects "0", so the user must replace both seeds
    ''' before saving. Turning the range off empties both boxes, so stale bounds are not kept.
    ''' </summary>
    Private Sub chkSUGESTAO_N_ENTRE_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSUGESTAO_N_ENTRE.CheckedChanged

        txtSUGESTAO_N_ENTRE_MENOR.Enabled = chkSUGESTAO_N_ENTRE.Checked
        txtSUGESTAO_N_ENTRE_MAIOR.Enabled = chkSUGESTAO_N_ENTRE.Checked

        If chkSUGESTAO_N_ENTRE.Checked = False Then
            txtSUGESTAO_N_ENTRE_MENOR.Enabled = False
            txtSUGESTAO_N_ENTRE_MAIOR.Enabled = False
            txtSUGESTAO_N_ENTRE_MENOR.Text = ""
            txtSUGESTAO_N_ENTRE_MAIOR.Text = ""
        Else
            If String.IsNullOrEmpty(txtSUGESTAO_N_ENTRE_MAIOR.Text) Then
                txtSUGESTAO_N_ENTRE_MAIOR.Text = "0"
                txtSUGESTAO_N_ENTRE_MENOR.Text = "0"
                txtSUGESTAO_N_ENTRE_MENOR.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces the typed text with the result of Somente_Numeros. It has no Handles clause, so it
    ''' runs only if attached with AddHandler.
    ''' </summary>
    Private Sub nudSUGESTAO_N_DIGITOS_LostFocus(ByVal sender As Object, ByVal e As EventArgs)

        Me.nudSUGESTAO_N_DIGITOS.Text = Somente_Numeros(Me.nudSUGESTAO_N_DIGITOS.Text)

    End Sub

#End Region

    ''' <summary>
    ''' Returns True only when every check passes. The checks run in a fixed order, and the first
    ''' failure ends validation, so later fields are not checked until earlier ones are fixed.
    ''' numPorta is reused as scratch output for the warning-days parse.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        Dim numPorta As Integer = 0
        Dim numTempoMaximoSaidaPagamentoTicket As Integer

        ' Não são validados todos os dados, mas apenas os que podem
        ' resultar em erro de edição devido em algum problema ou
        ' dado faltando, consistido na própria rotina principal

        If txtPORTA_SMTP.Text.Trim <> "" AndAlso Not Integer.TryParse(txtPORTA_SMTP.Text, numPorta) Then
            ' An empty SMTP port is accepted. Any other text must parse as an Integer; unlike the
            ' check-in and server ports further down, no range is enforced here.
            Call MsgBox(DLLSessao.TraduzPalavra("Digite corretamente", False, False) & " " & DLLSessao.TraduzPalavra("a", False, False).ToLower & " '" & DLLSessao.TraduzPalavra("Porta SMTP", False, False) & "'", MsgBoxStyle.Exclamation)
            lstOPCOES.SelectedValue = 6
            txtPORTA_SMTP.Focus()
            Return False
        Else
            ' Automatic identifier registration and identifier suggestion cannot be saved
            ' together.
            If (chkHABILITAR_SUGESTAO.Checked And chkIDENT_AUTO.Checked) Then 'se ambos estiverem checked
                Call MsgBox(DLLSessao.TraduzPalavra("Não é possível utilizar as opções", False, False) & " '" & DLLSessao.TraduzPalavra("Cadastrar Nº Identificadores automaticamente", False, False) & "' " & DLLSessao.TraduzPalavra("e", False, False) & " '" & DLLSessao.TraduzPalavra("Habilitar sugestão de Nº Identificador", False, False) & "' " & DLLSessao.TraduzPalavra("pois em conjunto são conflitantes", False, False), MsgBoxStyle.Exclamation)
                lstOPCOES.SelectedValue = 0
                Return False
            End If

            ' Days are checked only while the early warning is on. The link handler is called
            ' first so the warning panel is shown and raised, letting the days box receive focus.
            If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked AndAlso Not Integer.TryParse(txtAVISO_VENCIMENTO_ANTES_DIAS.Text, numPorta) Then
                Call MsgBox(DLLSessao.TraduzPalavra("Preencha a quantidade de dias corretamente", False, False), MsgBoxStyle.Exclamation)
                lstOPCOES.SelectedValue = 2
                Call lnkCONFIGURAR_AVISOS_VENCIMENTO_LinkClicked(Nothing, Nothing)
                txtAVISO_VENCIMENTO_ANTES_DIAS.Focus()
                Return False
            End If

            ' Allowing viewing requires a selected equipment. Toggling that checkbox always clears
            ' the selection, so after a toggle it must be chosen again.
            If chkPERMITEVISUALIZAR.Checked = True And cboEQUIPAMENTOS.SelectedIndex = -1 Then
                Call MsgBox(DLLSessao.TraduzPalavra("Selecione o equipamento corretamente", False, False), MsgBoxStyle.Exclamation)
                Return False
            End If

            Dim ddd As Int32
            ' An empty DDD is accepted. Any other text must parse as an Int32, which it normally
            ' does after the field's LostFocus cleanup.
            If txtDDD.Text <> "" And Not Int32.TryParse(txtDDD.Text, ddd) Then
                Call MsgBox(DLLSessao.TraduzPalavra("DDD Padrão deve conter somente números", False, False), MsgBoxStyle.Exclamation)
                txtDDD.Focus()
                Return False
            End If

            ' Rejects text that is not numeric, text that IsNumeric accepts but Integer.TryParse
            ' does not, and values below 1. For example, "0" fails the first test. "1.5" passes
            ' IsNumeric, and CInt rounds it to 2, but TryParse fails on it, so it is still
            ' rejected.
            If (IsNumeric(txtTEMPOMAXIMOSAIDATICKET.Text) AndAlso CInt(txtTEMPOMAXIMOSAIDATICKET.Text) < 1) OrElse
                    Not IsNumeric(txtTEMPOMAXIMOSAIDATICKET.Text) OrElse Not Integer.TryParse(txtTEMPOMAXIMOSAIDATICKET.Text, numTempoMaximoSaidaPagamentoTicket) Then

                Call MsgBox(DLLSessao.TraduzPalavra("O", True, False) & " " & DLLSessao.TraduzPalavra("Tempo máximo para saída após pagamento do ticket", False, False).ToLower & " " & DLLSessao.TraduzPalavra("deve ser entre", False, False) & " 1 " & DLLSessao.TraduzPalavra("e", False, False) & " 999", MsgBoxStyle.Exclamation)
                txtTEMPOMAXIMOSAIDATICKET.Focus()
                Return False

            End If

            ' A fine that is not numeric or is negative is rejected, and only while expired-ticket
            ' revalidation is on. Zero is accepted.
            If chkREVALIDAR_TICKET_VENCIDO.Checked AndAlso (Not IsNumeric(txtMULTA.Text) OrElse CDbl(txtMULTA.Text) < 0) Then
                Call MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Multa", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtMULTA.Focus()
                Return False
            End If

            ' The duplicate-access tolerance is validated only while duplicate records are
            ' ignored, and it must be text that IsDate accepts.
            If chkIGNORAR_REGISTROS_ACESSOS_DUPLICADOS.Checked Then
                If Not IsDate(mskTOLERANCIA.Text) Then
                    Call MsgBox(DLLSessao.TraduzPalavra("Preencha a tolerância corretamente", False, False), MsgBoxStyle.Exclamation)
                    mskTOLERANCIA.Focus()
                    Return False
                End If
            End If

            '*************
            '*
            '* Habilitar sugestão de Nº Identificador [Sugerir números disponíveis ao cadastrar identificadores.]

            If chkSUGESTAO_N_DIGITOS.Checked Then
                ' Or does not short-circuit, but both sides only read the text. An empty or "0"
                ' maximum digit count is rejected.
                If String.IsNullOrEmpty(nudSUGESTAO_N_DIGITOS.Text) Or nudSUGESTAO_N_DIGITOS.Text = "0" Then
                    Call MsgBox(DLLSessao.TraduzPalavra("Preencha o campo quantidade máxima ", False, False), MsgBoxStyle.Exclamation)
                    nudSUGESTAO_N_DIGITOS.Focus()
                    lstOPCOES.SelectedValue = 23
                    Return False
                End If
            End If

            If chkSUGESTAO_N_ENTRE.Checked = True Then

                ' Each bound must be non-empty and other than "0". This is where the "0" seeds
                ' written by the range checkbox handler are caught.
                If String.IsNullOrEmpty(txtSUGESTAO_N_ENTRE_MENOR.Text) Or txtSUGESTAO_N_ENTRE_MENOR.Text = "0" Then
                    Call MsgBox(DLLSessao.TraduzPalavra("Preencha corretamente a Sugestão de Números Identificadores.", False, False), MsgBoxStyle.Exclamation)
                    txtSUGESTAO_N_ENTRE_MENOR.Focus()
                    lstOPCOES.SelectedValue = 23
                    pnlNUMEROS.Visible = True
                    Return False
                End If

                If String.IsNullOrEmpty(txtSUGESTAO_N_ENTRE_MAIOR.Text) Or txtSUGESTAO_N_ENTRE_MAIOR.Text = "0" Then
                    Call MsgBox(DLLSessao.TraduzPalavra("Preencha corretamente a Sugestão de Números Identificadores.", False, False), MsgBoxStyle.Exclamation)
                    txtSUGESTAO_N_ENTRE_MAIOR.Focus()
                    lstOPCOES.SelectedValue = 23
                    pnlNUMEROS.Visible = True
                    Return False
                End If

                ' Any character that is not a digit fails, e.g. "12a" or "-5". This guarantees
                ' that the CDec and length comparisons below work on plain digit strings.
                If txtSUGESTAO_N_ENTRE_MENOR.Text.Count(Function(x) Not Char.IsDigit(x)) > 0 _
                    Or txtSUGESTAO_N_ENTRE_MAIOR.Text.Count(Function(x) Not Char.IsDigit(x)) > 0 Then

                    Call MsgBox(DLLSessao.TraduzPalavra("Campo Sugestão de Números Identificadores aceita somente números", False, False), MsgBoxStyle.Exclamation)
                    txtSUGESTAO_N_ENTRE_MENOR.Focus()
                    lstOPCOES.SelectedValue = 23
                    pnlNUMEROS.Visible = True
                    Return False
                End If

                ' Bounds are compared as numbers, not as text. With lower "9" and upper "10", 9 >
                ' 10 is false, so the pair is accepted; a text comparison would have put "9" after
                ' "10".
                If CDec(txtSUGESTAO_N_ENTRE_MENOR.Text) > CDec(txtSUGESTAO_N_ENTRE_MAIOR.Text) Then
                    Call MsgBox(DLLSessao.TraduzPalavra("Preencha corretamente a Sugestão de Números Identificadores.", False, False), MsgBoxStyle.Exclamation)
                    txtSUGESTAO_N_ENTRE_MENOR.Focus()
                    lstOPCOES.SelectedValue = 23
                    pnlNUMEROS.Visible = True
                    Return False
                End If

                ' Neither bound may have more digits than the maximum digit count. With a count of
                ' 3, an upper bound of "1000" (length 4) is rejected. The count text already
                ' passed the non-empty check above, because the range option can only be checked
                ' while the digit limit is checked.
                If CInt(nudSUGESTAO_N_DIGITOS.Text) < txtSUGESTAO_N_ENTRE_MAIOR.Text.Length _
                    Or CInt(nudSUGESTAO_N_DIGITOS.Text) < txtSUGESTAO_N_ENTRE_MENOR.Text.Length Then

                    Call MsgBox(DLLSessao.TraduzPalavra("Preencha a Sugestão de Números Identificadores conforme a Quantidade máxima de dígitos.", False, False), MsgBoxStyle.Exclamation)
                    txtSUGESTAO_N_ENTRE_MAIOR.Focus()
                    lstOPCOES.SelectedValue = 23
                    pnlNUMEROS.Visible = True
                    Return False

                End If
            End If

            '***************

            If cboMIFARE.SelectedIndex = 2 AndAlso String.IsNullOrEmpty(txtSENHA_MIFARE.Text) Then
                Call MsgBox(DLLSessao.TraduzPalavra("Preencha o campo chave mifare", False, False), MsgBoxStyle.Exclamation)
                Return False
            End If

            ' numero is shared scratch output for both port checks. An empty port is accepted.
            ' Text that parses but falls outside Between(1, 65535), such as "70000", is rejected
            ' the same way as non-numeric text. The panel holding the field is shown before it is
            ' focused.
            Dim numero As Integer = 0

            If txtPORTA_CHECKIN.Text.Length > 0 AndAlso (Not Integer.TryParse(txtPORTA_CHECKIN.Text, numero) OrElse Not Between(numero, 1, 65535)) Then
                Call MsgBox(DLLSessao.TraduzPalavra("A porta de comunicação informada é inválida!", False, False), MsgBoxStyle.Exclamation)
                txtPORTA_CHECKIN.Focus()
                pnlCOM_ONLINE.Visible = True
                Return False
            End If

            If txtPORTA_SERVIDOR_DIGICON.Text.Length > 0 AndAlso (Not Integer.TryParse(txtPORTA_SERVIDOR_DIGICON.Text, numero) OrElse Not Between(numero, 1, 65535)) Then
                Call MsgBox(DLLSessao.TraduzPalavra("A porta de comunicação informada é inválida!", False, False), MsgBoxStyle.Exclamation)
                txtPORTA_SERVIDOR_DIGICON.Focus()
                pnlDIGICON.Visible = True
                Return False
            End If

            Return True

        End If

    End Function

#Region " AVISO DE VENCIMENTO "

    ''' <summary>
    ''' Turning the early warning off clears the day count and unchecks the specific-message option.
    ''' That option's own handler then disables and empties its message text.
    ''' </summary>
    Private Sub chkEXIBIR_AVISO_VENCIMENTO_ANTES_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEXIBIR_AVISO_VENCIMENTO_ANTES.CheckedChanged

        If chkEXIBIR_AVISO_VENCIMENTO_ANTES.Checked Then
            txtAVISO_VENCIMENTO_ANTES_DIAS.Enabled = True
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = True
        Else
            txtAVISO_VENCIMENTO_ANTES_DIAS.Enabled = False
            txtAVISO_VENCIMENTO_ANTES_DIAS.Text = ""
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = False
            chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' The specific message is editable only while its checkbox is on, and it is erased when the
    ''' checkbox is turned off.
    ''' </summary>
    Private Sub chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.CheckedChanged

        If chkAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Checked Then
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = True
        Else
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Enabled = False
            txtAVISO_VENCIMENTO_ANTES_MSG_ESPECIFICA.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same pattern for the tolerance-period warning: unchecking the parent unchecks the child,
    ''' whose handler then clears its message text.
    ''' </summary>
    Private Sub chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.CheckedChanged

        If chkEXIBIR_AVISO_VENCIMENTO_TOLERANCIA.Checked Then
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = True
        Else
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = False
            chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked = False
        End If
    End Sub

    Private Sub chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.CheckedChanged
        If chkAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Checked Then
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = True
        Else
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Enabled = False
            txtAVISO_VENCIMENTO_TOLERANCIA_MSG_ESPECIFICA.Text = ""
        End If
    End Sub

#End Region

#Region " MENSAGENS "

    ''' <summary>
    ''' Any edit to the message shows the hint panel. Nothing here hides it again.
    ''' </summary>
    Private Sub txtMENSAGEM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMENSAGEM.TextChanged

        pnlDICA.Visible = True

    End Sub

    ''' <summary>
    ''' Every toggle clears the equipment selection, whether the box is turned on or off.
    ''' </summary>
    Private Sub chkPERMITEVISUALIZAR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPERMITEVISUALIZAR.CheckedChanged

        cboEQUIPAMENTOS.Enabled = chkPERMITEVISUALIZAR.Checked
        cboEQUIPAMENTOS.SelectedIndex = -1

    End Sub

#End Region

#Region " BIOMETRIA GALNELIA "

    ''' <summary>
    ''' When the typed text in the control's second child is left blank, both that text and Value
    ''' are reset to 3 so the display and the value agree. The two handlers that follow use the same
    ''' pattern with 70 and 90.
    ''' </summary>
    Private Sub nudSECBIO_MINIMO_CAPTURAS_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles nudSECBIO_MINIMO_CAPTURAS.Leave

        If nudSECBIO_MINIMO_CAPTURAS.Controls(1).Text = "" Then
            nudSECBIO_MINIMO_CAPTURAS.Controls(1).Text = "3"
            nudSECBIO_MINIMO_CAPTURAS.Value = 3
        End If

    End Sub

    Private Sub nudSECBIO_TOLERANCIA_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles nudSECBIO_TOLERANCIA.Leave

        If nudSECBIO_TOLERANCIA.Controls(1).Text = "" Then
            nudSECBIO_TOLERANCIA.Controls(1).Text = "70"
            nudSECBIO_TOLERANCIA.Value = 70
        End If

    End Sub

    Private Sub nudSECBIO_ROTACAO_MAXIMA_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles nudSECBIO_ROTACAO_MAXIMA.Leave

        If nudSECBIO_ROTACAO_MAXIMA.Controls(1).Text = "" Then
            nudSECBIO_ROTACAO_MAXIMA.Controls(1).Text = "90"
            nudSECBIO_ROTACAO_MAXIMA.Value = 90
        End If

    End Sub

    ''' <summary>
    ''' The license key text is passed to InstalarLicenca as typed, without being checked here.
    ''' </summary>
    Private Sub lnkREGISTRAR_BIO_GALNELIA_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREGISTRAR_BIO_GALNELIA.LinkClicked

        Dim secbio As New BiometriaGalnelia(DLLSessao)
        secbio.InstalarLicenca(txtSECBIO_CHAVELICENCA.Text)

    End Sub

#End Region

#Region " BIOMETRIA GRIAULE "

    ''' <summary>
    ''' The runas verb requests elevation when the OS major version is 6 or higher. Any failure is
    ''' swallowed, including the Win32Exception raised when the user declines the elevation prompt,
    ''' so nothing is reported.
    ''' </summary>
    Private Sub lnkGERENCIADOR_GRIAULE_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGERENCIADOR_GRIAULE.LinkClicked

        Dim processInfo = New ProcessStartInfo()

        Try
            processInfo.FileName = DLLSessao.CaminhoApp & "GriauleLicenseManager.exe"
            If System.Environment.OSVersion.Version.Major >= 6 Then processInfo.Verb = "runas" 'windowns 7 ou superior, por algum motivo não funciona no XP
            Process.Start(processInfo)
        Catch ex As Exception
        End Try


    End Sub

#End Region

#Region " ANVIZ "

    ''' <summary>
    ''' Non-numeric text is replaced by the saved Anviz_Minimo_Captura setting, or "0" if that
    ''' setting is empty. Both Text and Value are set so the display and the value match.
    ''' </summary>
    Private Sub nudANVIZ_MIN_DIGITAIS_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles nudANVIZ_MIN_DIGITAIS.LostFocus

        If Not IsNumeric(nudANVIZ_MIN_DIGITAIS.Text) Then
            Dim CapMin As String = DLLSessao.LerConfig("Anviz_Minimo_Captura")
            CapMin = If(CapMin = "", "0", CapMin)
            nudANVIZ_MIN_DIGITAIS.Text = CapMin
            nudANVIZ_MIN_DIGITAIS.Value = CInt(CapMin)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Runs when the field loses focus, before ConsisteDados parses it at save time. The text is
    ''' first passed through Somente_Numeros, and that result through TiraZerosEsquerda.
    ''' </summary>
    Private Sub txtDDD_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtDDD.LostFocus

        'DDD não pode começar com 0
        txtDDD.Text = TiraZerosEsquerda(Somente_Numeros(txtDDD.Text))

    End Sub

#Region " AVISO DE VENCIMENTO "

    ''' <summary>
    ''' Also called directly by ConsisteDados, so the days field is visible and on top before it is
    ''' focused.
    ''' </summary>
    Private Sub lnkCONFIGURAR_AVISOS_VENCIMENTO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCONFIGURAR_AVISOS_VENCIMENTO.LinkClicked
        pnlCONFIG_AVISOS_VENCIMENTO.Visible = True
        pnlCONFIG_AVISOS_VENCIMENTO.BringToFront()
    End Sub

    ''' <summary>
    ''' Only hides the panel; the values entered in it are kept.
    ''' </summary>
    Private Sub btnAVISO_VENCIMENTO_FECHAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAVISO_VENCIMENTO_FECHAR.Click
        pnlCONFIG_AVISOS_VENCIMENTO.Visible = False
    End Sub

#End Region

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click

        DLLSessao.AbrirAjudaEspecifica("configuraesespeciais.html")

    End Sub

End Class
