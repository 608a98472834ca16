' Sets up the form that manages a person's biometric records (fingerprints). On load it centers
' the overlay panels, fills the grid and combos, reads the available scanner types, and enables or
' disables controls based on them. InformaPessoa stores the person's ID, name and identifier in
' fields shared with the rest of the class. FormClosing blocks closing while the capture panel is
' shown, or while processing can still be cancelled.
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais
Imports Galnelia.Estacionamento

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Private Sub CONTROLE_Ativar(Controle As System.Windows.Forms.Control, acao As Boolean)

        Controle.Enabled = acao

    End Sub

    Private Sub CONTROLE_Visivel(Controle As System.Windows.Forms.Control, acao As Boolean)

        Controle.Visible = acao

    End Sub

    ''' <summary>
    ''' BringToFront runs even when hiding, so the panel is always on top before its message
    ''' changes.
    ''' </summary>
    Private Sub pnlPROCESSANDO_Ativar(visivel As Boolean, mensagem As String)

        pnlPROCESSANDO.Visible = visivel
        pnlPROCESSANDO.BringToFront()
        lblPROC_AVISO.Text = mensagem

    End Sub

    ''' <summary>
    ''' When Nome is Nothing, the name and identifier come from the pessoas table, and the code
    ''' assumes the ID returns a row; otherwise both values are taken as given, so NIdentificador
    ''' may stay Nothing.
    ''' </summary>
    Public Sub InformaPessoa(ID As Integer, Optional Nome As String = Nothing, Optional NIdentificador As String = Nothing)

        PessoaID = ID

        DLLSessao.TraduzTela(Me, Me.ToolTip)

        If IsNothing(Nome) Then

            Dim consulta As Consultas = New Consultas(DLLSessao)
            Dim dados As DataTable = consulta.RetornaTabela("select nome, n_identificador from pessoas where id = " & ID.ToString(), 0, False)

            ' A NULL n_identificador leaves PessoaNIdentificador with its previous value.
            If Not IsDBNull(dados.Rows(0).Item(1)) Then
                PessoaNIdentificador = dados.Rows(0).Item(1).ToString()
            End If

            lblNOME.Text = dados.Rows(0).Item(0).ToString()

            dados.Dispose()

        Else
            lblNOME.Text = Nome
            PessoaNIdentificador = NIdentificador
        End If

    End Sub


    ''' <summary>
    ''' These equipment type codes are left out of the active-equipment check in the Load handler.
    ''' </summary>
    Private Function RetornarEquipamentosNaoSuportamCadastroIndividualBiometria() As List(Of Int32)
        Dim ret As New List(Of Int32)
        ret.Add(6)
        Return ret
    End Function


    Private Sub frmPESSOA_DIGITAIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Uses non-short-circuit And, so both panel and button states are read.
        If pnlDIGITAL.Visible Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de fechar a janela"), MsgBoxStyle.Exclamation)
            e.Cancel = True
        ElseIf pnlPROCESSANDO.Visible And btnCANCELAR.Enabled Then
            MsgBox(DLLSessao.TraduzPalavra("Você deve terminar a tarefa atual antes de fechar a janela"), MsgBoxStyle.Exclamation)
            e.Cancel = True
        Else

        End If

    End Sub

    Private Sub frmPESSOA_DIGITAIS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        telaCarregada = True

        CentralizaObjeto(pnlDIGITAL, Me)

        CentralizaObjeto(pnlEXCLUIR, Me)
        CentralizaObjeto(pnlVER_DIGITAL, Me)
        CentralizaObjeto(pnlCOMUNICAR, Me)
        CentralizaObjeto(pnlPROCESSANDO, Me)
        CentralizaObjeto(pnlDATAS_ENVIOS, Me)
        CentralizaObjeto(pnlSELECIONAR_EQUIP, Me)
        CentralizaObjeto(pnlCAPTURA, Me)
        CentralizaObjeto(pnlOPT_FOTO, Me)
        CentralizaObjeto(pnlRESULTADO_BIOWEB, Me)

        Atualiza_Grade()

        Dim comunicacao As ComunicacaoOffline = New ComunicacaoOffline(DLLSessao)
        tipos_scanner = comunicacao.RetornaListaBiometrias()

        ' With no scanner types, capture is impossible, so the link is disabled.
        If (tipos_scanner.Length = 0) Then
            lnkCAPTURAR.Enabled = False
        End If

        EncheComboBiometria(False)

        ' A single scanner type is selected automatically; the master option stays usable only for
        ' types 0, 4 and -1, and is otherwise unchecked and locked.
        If (tipos_scanner.Length = 1) Then

            'seleciona a única biometria cadastrada 
            tipo_biometria_selecionada = tipos_scanner(0)

            VerificarTopdataBiometriaLC()

            If tipo_biometria_selecionada = 0 Or tipo_biometria_selecionada = 4 Or tipo_biometria_selecionada = -1 Then
                chkMASTER.Enabled = True
            Else
                chkMASTER.Checked = False
                chkMASTER.Enabled = False
            End If

            If (tipo_biometria_selecionada = TiposBiometrias.Mifare) Then
                btnCOM_ABRIR.Enabled = False
            End If
        End If

        Dim consulta As Consultas = New Consultas(DLLSessao)
        ' With the current list this yields "6" for the NOT IN clause; the button is enabled only
        ' if some active equipment has another type.
        Dim idsEquipamentos As String = String.Join(",", RetornarEquipamentosNaoSuportamCadastroIndividualBiometria())
        btnCOM_ABRIR.Enabled = False
        If consulta.TemRegistros($"SELECT tipo FROM equipamentos WHERE desativado = {consulta.BooleanSQL(False)} AND tipo NOT IN ({idsEquipamentos})", 0) Then
            btnCOM_ABRIR.Enabled = True
        End If

        lblAVISO.Text = MSG_Insira_Biometria()

        ' Places the name 8 pixels to the right of Label15.
        lblNOME.Left = Label15.Left + Label15.Width + 8

        EncheCombos()


        Cursor.Current = Cursors.Default

    End Sub


End Class
