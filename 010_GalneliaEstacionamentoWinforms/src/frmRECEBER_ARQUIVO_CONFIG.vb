' Edits and saves the layout of a fixed-width import file, meaning the start column and length of
' the identifier, date, time, equipment and direction fields. On load, the form shows up to eleven
' lines of the configured import file as a preview and fills the boxes from the stored layout.
' Clicking a select button shows pnlDICA and stores a field key in its Tag. The next mouse-up on
' the preview then copies the selection's column and length into that field's boxes and hides the
' panel. OK checks every numeric box, builds a stuLAYOUT from them, saves it and closes the form.
Imports Galnelia.ControlsNet.modCONTROLES
Public Class frmRECEBER_ARQUIVO_CONFIG

    ''' <summary>
    ''' Translated prompt prefix, set once on load and reused by every select button to build the
    ''' panel's hint text.
    ''' </summary>
    Private msg As String

    Private Sub frmRECEBER_ARQUIVO_CONFIG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Uses the configurable label for the identifier field, or the given default if none is
        ' set; the identifier select button later reuses this label.
        lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")

        DLLSessao.TraduzTela(Me, ToolTip, False, False)

        ' Ruler over the preview: nine digits then a bar, eight times, so each bar marks a tenth
        ' column up to column 80.
        lblNUMEROSGRADE.Text = "123456789|123456789|123456789|123456789|123456789|123456789|123456789|123456789|"

        Dim arquivo As String = DLLSessao.LerConfig("ImpRegArquivo")

        ' If the configured file is missing, the preview stays empty and the rest of the load
        ' still runs.
        If IO.File.Exists(arquivo) Then
            Try
                Dim reader As New IO.StreamReader(arquivo)
                ' Reads eleven lines. Past the end of the file ReadLine returns Nothing, which &
                ' treats as an empty string, so a short file just adds blank lines.
                For i = 0 To 10
                    txtARQUIVO.Text &= reader.ReadLine & vbCrLf
                Next
                reader.Close()
            Catch ex As Exception

            End Try
        End If

        msg = DLLSessao.TraduzPalavra("Selecione no arquivo o local", False, False)

        ' The order of these three entries defines the DataFormato value: the index is saved in
        ' btnOK_Click and restored below.
        cboFORMATO_DATA.DataSource = New String() {DLLSessao.TraduzPalavra("Dia Mês Ano", False, False), DLLSessao.TraduzPalavra("Mês Dia Ano", False, False), DLLSessao.TraduzPalavra("Ano Mês Dia", False, False)}
        cboFORMATO_DATA.SelectedIndex = 0

        Dim layout As New Galnelia.Estacionamento.ArquivoImportacao.stuLAYOUT
        Dim importacao As New Galnelia.Estacionamento.ArquivoImportacao(DLLSessao)

        layout = importacao.RetornaLayout()

        txtMAT_INI.Text = layout.MatriculaInicio.ToString
        txtMAT_TAM.Text = layout.MatriculaTamanho.ToString

        txtDATA_INI.Text = layout.DataInicio.ToString
        txtDATA_TAM.Text = layout.DataTamanho.ToString

        txtHORA_INI.Text = layout.HoraInicio.ToString
        txtHORA_TAM.Text = layout.HoraTamanho.ToString

        txtEQUIP_INI.Text = layout.EquipamentoInicio.ToString
        txtEQUIP_TAM.Text = layout.EquipamentoTamanho.ToString

        txtSENTIDO_INI.Text = layout.SentidoInicio.ToString
        txtSENTIDO_TAM.Text = layout.SentidoTamanho.ToString

        txtSENTIDO_ENTRADA.Text = layout.SentidoEntrada
        txtSENTIDO_SAIDA.Text = layout.SentidoSaida

        cboFORMATO_DATA.SelectedIndex = layout.DataFormato

        ' A start of zero means the optional field is not used, so only a nonzero start ticks its
        ' box.
        If layout.EquipamentoInicio <> 0 Then
            chkEQUIPAMENTO.Checked = True
        End If

        If layout.SentidoInicio <> 0 Then
            chkSENTIDO.Checked = True
        End If

        ' Calling the handlers directly applies the enabled or disabled state even when Checked
        ' did not change and so raised no event.
        chkEQUIPAMENTO_CheckedChanged(Nothing, Nothing)
        chkSENTIDO_CheckedChanged(Nothing, Nothing)

    End Sub

    Private Sub txtARQUIVO_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtARQUIVO.MouseUp

        ' Acts only while a select button has armed the panel, so ordinary selections in the
        ' preview change nothing.
        If pnlDICA.Visible Then

            ' SelectionStart is zero-based and counts from the start of the whole preview, so the
            ' offset of the last line feed before it is subtracted, giving a one-based column like
            ' the ruler and the saved layout. Selecting columns 10 to 17 gives start 10 and length 8.
            Dim ini As Integer = txtARQUIVO.SelectionStart - txtARQUIVO.Text.Substring(0, txtARQUIVO.SelectionStart).LastIndexOf(ControlChars.Lf)
            ' A click with no drag gives a length of 0.
            Dim tam As Integer = txtARQUIVO.SelectionLength

            ' The Tag written by the last select button decides which pair of boxes receives the
            ' values.
            Select Case pnlDICA.Tag.ToString
                Case "matricula" : txtMAT_INI.Text = ini.ToString : txtMAT_TAM.Text = tam.ToString
                Case "data" : txtDATA_INI.Text = ini.ToString : txtDATA_TAM.Text = tam.ToString
                Case "hora" : txtHORA_INI.Text = ini.ToString : txtHORA_TAM.Text = tam.ToString
                Case "equipamento" : txtEQUIP_INI.Text = ini.ToString : txtEQUIP_TAM.Text = tam.ToString
                Case "sentido" : txtSENTIDO_INI.Text = ini.ToString : txtSENTIDO_TAM.Text = tam.ToString
            End Select

            ' Hiding the panel disarms selection mode, so later mouse-ups on the preview are
            ' ignored until another select button is clicked.
            pnlDICA.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Unchecking writes "0" into start and length, so the saved layout has start 0, which the load
    ''' reads back as an unused field.
    ''' </summary>
    Private Sub chkEQUIPAMENTO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEQUIPAMENTO.CheckedChanged

        If chkEQUIPAMENTO.Checked Then
            txtEQUIP_INI.Enabled = True
            txtEQUIP_TAM.Enabled = True
            btnSEL_EQUIP.Enabled = True
        Else
            txtEQUIP_INI.Enabled = False
            txtEQUIP_INI.Text = "0"
            txtEQUIP_TAM.Enabled = False
            txtEQUIP_TAM.Text = "0"
            btnSEL_EQUIP.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same as the equipment box, but it also clears the entry and exit codes; the saved layout
    ''' then carries empty codes and start 0.
    ''' </summary>
    Private Sub chkSENTIDO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSENTIDO.CheckedChanged

        If chkSENTIDO.Checked Then
            txtSENTIDO_INI.Enabled = True
            txtSENTIDO_ENTRADA.Enabled = True
            txtSENTIDO_SAIDA.Enabled = True
            txtSENTIDO_TAM.Enabled = True
            btnSEL_SENTIDO.Enabled = True
        Else
            txtSENTIDO_INI.Enabled = False
            txtSENTIDO_INI.Text = "0"
            txtSENTIDO_ENTRADA.Enabled = False
            txtSENTIDO_ENTRADA.Text = ""
            txtSENTIDO_SAIDA.Enabled = False
            txtSENTIDO_SAIDA.Text = ""
            txtSENTIDO_TAM.Enabled = False
            txtSENTIDO_TAM.Text = "0"
            btnSEL_SENTIDO.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Each select button composes its hint from msg, a translated preposition and the field name,
    ''' then sets the Tag that txtARQUIVO_MouseUp reads.
    ''' </summary>
    Private Sub btnSEL_MATRICULA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSEL_MATRICULA.Click

        lblDICA.Text = msg & " " & DLLSessao.TraduzPalavra("do", False, False) & " " & lblN_IDENTIFICADOR.Text.ToLower

        pnlDICA.Visible = True
        pnlDICA.Tag = "matricula"

    End Sub

    Private Sub btnSEL_DATA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSEL_DATA.Click

        lblDICA.Text = msg & " " & DLLSessao.TraduzPalavra("da", False, False) & " " & DLLSessao.TraduzPalavra("data", False, False)

        pnlDICA.Visible = True
        pnlDICA.Tag = "data"

    End Sub

    Private Sub btnSEL_HORA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSEL_HORA.Click

        lblDICA.Text = msg & " " & DLLSessao.TraduzPalavra("da", False, False) & " " & DLLSessao.TraduzPalavra("hora", False, False)

        pnlDICA.Visible = True
        pnlDICA.Tag = "hora"

    End Sub

    Private Sub btnSEL_EQUIP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSEL_EQUIP.Click

        lblDICA.Text = msg & " " & DLLSessao.TraduzPalavra("do", False, False) & " " & DLLSessao.TraduzPalavra("equipamento", False, False)

        pnlDICA.Visible = True
        pnlDICA.Tag = "equipamento"

    End Sub

    Private Sub btnSEL_SENTIDO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSEL_SENTIDO.Click

        lblDICA.Text = msg & " " & DLLSessao.TraduzPalavra("do", False, False) & " " & DLLSessao.TraduzPalavra("sentido", False, False)

        pnlDICA.Visible = True
        pnlDICA.Tag = "sentido"

    End Sub


    Private Sub btnSEL_FUNCAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        lblDICA.Text = msg & " " & DLLSessao.TraduzPalavra("da", False, False) & " " & DLLSessao.TraduzPalavra("função", False, False)

        pnlDICA.Visible = True
        pnlDICA.Tag = "funcao"

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Stops at the first field that is not a whole number and gives it focus.
        If Not ConsisteCampo(txtMAT_INI) Then Exit Sub
        If Not ConsisteCampo(txtMAT_TAM) Then Exit Sub

        If Not ConsisteCampo(txtDATA_INI) Then Exit Sub
        If Not ConsisteCampo(txtDATA_TAM) Then Exit Sub

        If Not ConsisteCampo(txtHORA_INI) Then Exit Sub
        If Not ConsisteCampo(txtHORA_TAM) Then Exit Sub

        If Not ConsisteCampo(txtEQUIP_INI) Then Exit Sub
        If Not ConsisteCampo(txtEQUIP_TAM) Then Exit Sub

        If Not ConsisteCampo(txtSENTIDO_INI) Then Exit Sub
        If Not ConsisteCampo(txtSENTIDO_TAM) Then Exit Sub

        ' The button is disabled and a wait cursor shown while the layout is built and saved.
        btnOK.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        Dim importacao As New Galnelia.Estacionamento.ArquivoImportacao(DLLSessao)
        Dim layout As New Galnelia.Estacionamento.ArquivoImportacao.stuLAYOUT

        ' Every box parsed here already passed ConsisteCampo, so each TryParse succeeds and fills
        ' its layout member.
        Integer.TryParse(Me.txtMAT_INI.Text, layout.MatriculaInicio)
        Integer.TryParse(Me.txtMAT_TAM.Text, layout.MatriculaTamanho)
        Integer.TryParse(Me.txtDATA_INI.Text, layout.DataInicio)
        Integer.TryParse(Me.txtDATA_TAM.Text, layout.DataTamanho)
        Integer.TryParse(Me.txtHORA_INI.Text, layout.HoraInicio)
        Integer.TryParse(Me.txtHORA_TAM.Text, layout.HoraTamanho)
        Integer.TryParse(Me.txtEQUIP_INI.Text, layout.EquipamentoInicio)
        Integer.TryParse(Me.txtEQUIP_TAM.Text, layout.EquipamentoTamanho)
        Integer.TryParse(Me.txtSENTIDO_INI.Text, layout.SentidoInicio)
        Integer.TryParse(Me.txtSENTIDO_TAM.Text, layout.SentidoTamanho)

        ' The combo index, 0 to 2, is stored as the date format, matching the order of the list
        ' built on load.
        layout.DataFormato = Me.cboFORMATO_DATA.SelectedIndex
        layout.SentidoEntrada = Me.txtSENTIDO_ENTRADA.Text
        layout.SentidoSaida = Me.txtSENTIDO_SAIDA.Text

        ' The layout is saved before the form closes; Cancel in btnFECHAR_Click closes without
        ' saving.
        importacao.SalvarConfigLayout(layout)

        Me.Cursor = Cursors.Default
        Me.Close()

    End Sub

    ''' <summary>
    ''' Passes any text Integer.TryParse accepts, such as "-3" or "0". On failure it shows a
    ''' translated message and focuses the box so the user can correct it.
    ''' </summary>
    Private Function ConsisteCampo(ByVal ctrl As Control) As Boolean

        Dim valor As Integer
        If Not Integer.TryParse(ctrl.Text, valor) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo corretamente", False, False), MsgBoxStyle.Information)
            ctrl.Focus()
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Closes without saving; any edits in the boxes are dropped.
    ''' </summary>
    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
