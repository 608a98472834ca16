' Decides which registered equipment allows biometric enrolment or sending biometrics back, runs
' Digicon DG710 communication, and registers a face photo with a web biometrics service. DG710
' work is bracketed by ProcessandoDG710(False) before and ProcessandoDG710(True) after, and routes
' message boxes and panel changes through Invoke so it can run off the UI thread. A face photo
' comes from webcam, file or stored photo in BtnFOTO_OK_Click and goes to SalvarBioWeb.
' SalvarBioWeb reads pnlDIGITAL.Tag, shared with the grid, to choose between inserting a new face
' and updating an existing one.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Threading
Imports System.IO

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

  Private Delegate Sub dlgCHAMA_SUB_SIMPLES()
  Private Delegate Sub dlgCONTROLE_Ativar(ByVal Controle As System.Windows.Forms.Control, ByVal acao As Boolean)
  ''' <summary>
  ''' Matches CONTROLE_Visivel so ProcessandoDG710 can hide a panel through Invoke.
  ''' </summary>
  Private Delegate Sub dlgCONTROLE_Visivel(ByVal Controle As System.Windows.Forms.Control, ByVal acao As Boolean)
  Private Delegate Sub dlgPROCESSANDO_Ativar(ByVal visivel As Boolean, ByVal mensagem As String)
  Private Delegate Sub dlgPROCESSO_COMUNICACAO(ByVal array As Integer())

  ''' <summary>
  ''' Returns True at the first equipment row that is Henry 8x with on-device enrolment, Interlaken
  ''' or ControlID iDAccess. With no rows, or no match, it returns False.
  ''' </summary>
  Private Function VerificarSeExisteEquipamentoPermiteCadastramento() As Boolean
    Dim consulta As New Consultas(DLLSessao)
    Dim lista As New ListaEquipamentosDisponiveis(DLLSessao, False)

    Using tabelaEquipamentosExistentes As DataTable = consulta.RetornaTabela("select id from equipamentos", 0, False)

      For Each row As DataRow In tabelaEquipamentosExistentes.Rows
        If lista.EhHenry8xSuportaCadastroBiometriaViaEquipamento(CInt(row("id"))) OrElse
           lista.EhInterlaken(CInt(row("id"))) OrElse
           lista.EhControlIDiDaccess(CInt(row("id"))) Then

          Return True
        End If
      Next

    End Using

    Return False
  End Function

  Private Function EquipamentoPermiteCadastramento(ByVal equipamentoId As Integer) As Boolean
    Dim lista As New ListaEquipamentosDisponiveis(DLLSessao, False)

    ' True if the device is any of Henry 8x with on-device enrolment, Interlaken, Neokoros SDK or
    ' ControlID iDAccess, or if it is Galnelia CheckIn.
    If Not (Not lista.EhHenry8xSuportaCadastroBiometriaViaEquipamento(equipamentoId) AndAlso
       Not lista.EhInterlaken(equipamentoId) AndAlso
       Not lista.EhNeokorosSdk(equipamentoId) AndAlso
       Not lista.EhControlIDiDaccess(equipamentoId)) OrElse
       lista.EhGalneliaCheckIn(equipamentoId) Then
      Return True
    End If

    Return False
  End Function

  ''' <summary>
  ''' Interlaken and Galnelia CheckIn devices cannot send biometrics back; every other id, including
  ''' one matching no known type, gets True.
  ''' </summary>
  Private Function EquipamentoPermiteRecebimentoBiometrias(ByVal equipamentoId As Integer) As Boolean
    Dim lista As New ListaEquipamentosDisponiveis(DLLSessao, False)

    If lista.EhInterlaken(equipamentoId) OrElse lista.EhGalneliaCheckIn(equipamentoId) Then
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' Only one operation is meant to run, chosen by the checked option; if none is checked,
  ''' concluido stays False and only the busy and restore steps happen.
  ''' </summary>
  Private Sub ProcessarComunicacaoDG710()
    Call ProcessandoDG710(False)

    Dim dg710 As New DigiconDG710(DLLSessao)
    Dim concluido As Boolean
    Dim mostrarMsgBoxConclusao As Boolean

    Try
      If Me.optCOM_ATUALIZAR.Checked Then
        concluido = dg710.GravarBiometria(PessoaNIdentificador)
      End If

      If Me.optCOM_RECEBER.Checked Then
        concluido = dg710.ReceberBiometria(PessoaNIdentificador)
      End If

      If Me.optCOM_EXCLUIR.Checked Then
        concluido = dg710.ExcluirBiometria()
      End If
    Catch miex As DG710Exception
      ' A DG710Exception carries a message fit for the user, so it is shown as is; any other error
      ' gets a generic translated message.
      Me.Invoke(Sub() MsgBox(miex.Message, MsgBoxStyle.Exclamation))
    Catch ex As System.Exception
      Me.Invoke(Sub() MsgBox(DLLSessao.TraduzPalavra("Houve um erro na comunicação", False, False), MsgBoxStyle.Critical))
    Finally
      ' concluido is still False when the call threw, so the success box appears only when the
      ' operation returned True.
      If concluido Then Me.Invoke(Sub() MsgBox(DLLSessao.TraduzPalavra("Comunicação Concluída", False, False), MsgBoxStyle.Information))
    End Try

    ' Runs after the Try block, so the panel, cursor and grid are restored even after an error.
    Call ProcessandoDG710(True)
  End Sub

  ''' <summary>
  ''' With False it hides the communication panel, shows the message for the selected operation and
  ''' sets the wait cursor; with True it resets the cursor, clears the message and refreshes the
  ''' grid on the UI thread.
  ''' </summary>
  Private Sub ProcessandoDG710(ByVal cancelar As Boolean)
    If Not cancelar Then
      Me.Invoke(New dlgCONTROLE_Visivel(AddressOf CONTROLE_Visivel), Me.pnlCOMUNICAR, False)

      If Me.optCOM_ATUALIZAR.Checked Then
        Call MensagemProcesso(True, DLLSessao.TraduzPalavra("Atualizando biometrias", False, False))
      ElseIf Me.optCOM_EXCLUIR.Checked Then
        Call MensagemProcesso(True, DLLSessao.TraduzPalavra("Excluindo biometrias", False, False))
      ElseIf Me.optCOM_RECEBER.Checked Then
        Call MensagemProcesso(True, DLLSessao.TraduzPalavra("Recebendo biometrias", False, False))
      End If

      Cursor.Current = Cursors.WaitCursor
    Else
      Cursor.Current = Cursors.Default
      Call MensagemProcesso(False, "")
      Me.Invoke(Sub() Call Atualiza_Grade())
    End If
  End Sub

  Private Sub cmbEQUIPAMENTO_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbEQUIPAMENTO.SelectedIndexChanged
    If CInt(Me.cmbEQUIPAMENTO.SelectedValue) = 0 Then '= "Todos" então não é possível receber comunicação ZIGLOCK
      If m_temEquipamentoZigLock Then
        Me.optCOM_RECEBER.Enabled = False
        Me.optCOM_RECEBER.Checked = False
      Else
        Me.optCOM_RECEBER.Enabled = True
      End If

    Else

      Dim lista As New ListaEquipamentosDisponiveis(DLLSessao, False)

      ' A ZigLock device also unchecks receive, so a disabled option cannot stay selected.
      If lista.EhRwZigLock(CInt(Me.cmbEQUIPAMENTO.SelectedValue)) Then
        Me.optCOM_RECEBER.Enabled = False
        Me.optCOM_RECEBER.Checked = False
      Else
        Me.optCOM_RECEBER.Enabled = True
      End If
    End If

  End Sub

  Private Sub BtnFOTO_CANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFOTO_CANCELAR.Click
    Me.pnlOPT_FOTO.Visible = False
  End Sub

  ''' <summary>
  ''' Hides the option panel, shows the processing panel, then acts on whichever source option is
  ''' checked. A cancelled dialog or a missing image saves nothing, but the grid is refreshed in
  ''' every case.
  ''' </summary>
  Private Sub BtnFOTO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFOTO_OK.Click
    Dim pes As New Pessoas(DLLSessao)
    Me.pnlOPT_FOTO.Visible = False

    Me.lblPROC_AVISO.Text = DLLSessao.TraduzPalavra("Enviando dados", False, False)
    Me.pnlPROCESSANDO.Visible = True
    Me.pnlPROCESSANDO.BringToFront()

    If Me.optFOTO_WEBCAM.Checked Then
      ' The external capture program in the application folder takes priority; the built-in
      ' frmFOTO dialog is the fallback when that file is absent.
      If File.Exists(DLLSessao.CaminhoApp & "CapturaFoto.exe") Then
        Dim arquivoImagem As Image = Nothing
        arquivoImagem = modPRINCIPAL.CapturaFotoExterno(True)

        If arquivoImagem IsNot Nothing Then
          SalvarBioWeb(arquivoImagem)
        End If
      Else
        Using frm As New frmFOTO(True)

          If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SalvarBioWeb(frm.picFOTO.Image)
          End If
        End Using
      End If
    End If

    If Me.optFOTO_ARQUIVO.Checked Then
      Dim op As New OpenFileDialog()

      With op
        .Multiselect = False
        .Filter = DLLSessao.TraduzPalavra("Arquivos de imagem", False, False) & " (*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.wmf; *.png"
        .Title = DLLSessao.TraduzPalavra("Selecione um arquivo", False, False) & "..."
      End With

      If op.ShowDialog() = Windows.Forms.DialogResult.OK Then
        SalvarBioWeb(modPUBLICO.AbrirImagem(op.FileName))
      End If
    End If

    If Me.optFOTO_ATUAL.Checked Then
      Dim imagem As Image

      imagem = pes.AbreFoto(Me.PessoaID, 1)
      If imagem IsNot Nothing Then
        SalvarBioWeb(imagem)
      Else
        MsgBox(DLLSessao.TraduzPalavra("Foto não encontrada", False, False), MsgBoxStyle.Information)
      End If
    End If

    Me.pnlPROCESSANDO.Visible = False

    Call Atualiza_Grade()
  End Sub

  ''' <summary>
  ''' Encodes the image as a Base64 BMP and sends it to the web service under a template code. A new
  ''' code is a GUID in "N" format, 32 hex digits with no hyphens. Only after the service answers
  ''' without a communication error is the face saved locally.
  ''' </summary>
  Private Sub SalvarBioWeb(ByVal img As Image)
    Dim pd As New PessoasDigitais(DLLSessao)
    Dim bw As New BiometriaWeb(DLLSessao)
    Dim templateBase64 As String = modPUBLICO.ImagemParaBase64String(img, Imaging.ImageFormat.Bmp)
    Dim templateGuid As String = Guid.NewGuid().ToString("N")
    Dim resp As stuRESPOSTA_OFFLINE

    ' A non-zero Tag is the id of the record being edited. Reusing that row's template code
    ' makes the service update that face instead of creating a new one.
    If CInt(Me.pnlDIGITAL.Tag) <> 0 Then
      ' First throws if the grid has no row whose id equals the Tag, so the edited row must still
      ' be in the grid.
      templateGuid = Me.dgvGRADE.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id").Value) = CInt(Me.pnlDIGITAL.Tag)).Cells("template_codigo").Value.ToString
    End If

    ' The service call runs on a worker thread while this loop pumps messages every 50 ms, keeping
    ' the form responsive. resp is read only after the thread has ended.
    threadProcessamento = New Thread(Sub() resp = bw.CadastrarFace(templateGuid, templateBase64))
    threadProcessamento.Start()

    While threadProcessamento.IsAlive
      System.Windows.Forms.Application.DoEvents()
      System.Threading.Thread.Sleep(50)
    End While

    Me.pnlRESULTADO_BIOWEB.Visible = True
    Me.pnlRESULTADO_BIOWEB.BringToFront()

    ' On a communication error nothing is stored locally; the photo and the server's error text
    ' are shown for review.
    If resp.ErroComunicacao Then
      Me.pcbFOTO.Image = img
      Me.txtRESPOSTASERVIDOR.Text = resp.MensagemErro
    Else


      If CInt(Me.pnlDIGITAL.Tag) = 0 Then

        ' The stored template is the decoded bytes of the same Base64 string that was sent, so the
        ' local copy matches what the service received.
        Dim digital = New PessoasDigitais.stuDIGITAL With {.PessoaID = Me.PessoaID,
                                   .Template = Convert.FromBase64String(templateBase64),
                                   .TemplateCodigo = templateGuid,
                                   .MatriculaDigital = PessoaNIdentificador,
                                   .TipoBiometria = ScannersDigitais.TiposBiometrias.Face}

        pd.IncluirDigital(digital, 0)

        Me.pcbFOTO.Image = img
        Me.txtRESPOSTASERVIDOR.Text = DLLSessao.TraduzPalavra("Face incluída com sucesso", False, False)
      Else

        Dim digital = New PessoasDigitais.stuDIGITAL With {.PessoaID = Me.PessoaID,
                                   .Template = Convert.FromBase64String(templateBase64),
                                   .TemplateCodigo = templateGuid,
                                   .MatriculaDigital = PessoaNIdentificador,
                                   .TipoBiometria = ScannersDigitais.TiposBiometrias.Face}

        ' The record id comes from the Tag, so the existing row is overwritten with the new image
        ' under the same template code.
        pd.AlterarDigital(CInt(Me.pnlDIGITAL.Tag), digital, 0)

        Me.pcbFOTO.Image = img
        Me.txtRESPOSTASERVIDOR.Text = DLLSessao.TraduzPalavra("Face alterada com sucesso", False, False)
      End If

    End If

  End Sub

  Private Sub BtnFECHAR_RESULTADO_FOTO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR_RESULTADO_FOTO.Click
    Me.pnlRESULTADO_BIOWEB.Visible = False
  End Sub

End Class
