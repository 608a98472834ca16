' Edits named layouts that record where each field sits, as a start column and a length, in the
' lines of a text file; _boletos stores them, validates them, imports them and deletes them. A
' sample file loaded into txtARQUIVO lets the user set a field's position with the mouse. A field
' button stores the target in _campoArquivo and shows pnlDICA, and the next mouse-up in txtARQUIVO
' turns the selected text into a start and length within its own line. Add, rename, import and
' remove actions go through _boletos, whose result codes become translated messages that focus the
' box at fault. Picking a layout in lstLAYOUTS clears the fields and then reloads them.
Imports System.Text
Imports Galnelia.ControlsNet

Partial Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits Form

    ''' <summary>
    ''' Deletes the selected layout by its displayed name after a Yes/No confirmation. With nothing
    ''' selected (index -1) it returns before asking anything.
    ''' </summary>
    Private Sub Remover()
        If lstLAYOUTS.SelectedIndex < 0 Then Return

        Dim msgDeseja As String = DLLSessao.TraduzPalavra("Deseja excluir definitivamente o layout", False, False) + "?"
        If MessageBox.Show(msgDeseja, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' The list item's text is the layout's identity for _boletos, so the name shown in
            ' lstLAYOUTS must match the stored name.
            Dim resultado As Comum.BoletosRetornosLayouts.ResultadoExclusaoLayout = _boletos.ExcluirLayout(lstLAYOUTS.SelectedItem.ToString())
            TratarResultadoExclusaoBoletoLayout(resultado)
        End If
    End Sub

    ''' <summary>
    ''' Asks for a file and passes its path to _boletos.ImportarArquivo. Cancelling the dialog does
    ''' nothing, and the result code is shown through the same handler used for saving.
    ''' </summary>
    Private Sub ImportarArquivo()
        Using OPENFILE As OpenFileDialog = New OpenFileDialog
            ' The filter alternates label and pattern ("label|*.txt|label|*.*"), so a translated
            ' label containing a pipe would break the pairing.
            OPENFILE.Filter = DLLSessao.TraduzPalavra("Arquivos Texto", False, False) + "|*.txt|" + DLLSessao.TraduzPalavra("Todos os arquivos", False, False) + "|*.*"

            If OPENFILE.ShowDialog = DialogResult.OK Then
                Dim resultado As Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout = _boletos.ImportarArquivo(OPENFILE.FileName)
                TratarResultadoGravacaoBoletoLayout(resultado)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Empties every secTEXT found anywhere in the form's control tree, including text boxes nested
    ''' in panels. It then puts the line selector and the occurrence combo back to their first
    ''' values and forgets the last selected layout.
    ''' </summary>
    Private Sub LimparCampos()
        For Each ctr As Control In Comum.modPUBLICO.ObterControlesESubControlesRecursivo(Me).Where(Function(x) TypeOf x Is secTEXT)
            ctr.Text = String.Empty
        Next
        nudLINHA_DETALHE.Value = 1
        ' Setting SelectedIndex to 0 requires cboTABELA_OCORRENCIAS to already hold at least one
        ' item.
        cboTABELA_OCORRENCIAS.SelectedIndex = 0
        _ultimoLayoutSelecionado = String.Empty
    End Sub

    ''' <summary>
    ''' Enables or disables every button, combo, text box, NumericUpDown and LinkLabel in the
    ''' control tree at once.
    ''' </summary>
    Private Sub HabilitarCampos(habilitar As Boolean)
        For Each ctr As Control In Comum.modPUBLICO.ObterControlesESubControlesRecursivo(Me).Where(Function(controle) TypeOf controle Is secFLATBOTAO OrElse TypeOf controle Is secCOMBOBOX _
                                                                                                                        OrElse TypeOf controle Is secTEXT OrElse TypeOf controle Is NumericUpDown _
                                                                                                                        OrElse TypeOf controle Is LinkLabel)
            ctr.Enabled = habilitar
        Next
        ' These five controls are re-enabled afterwards whatever the argument is. Import, add,
        ' remove, help and the name box therefore stay usable even when the rest of the form is
        ' locked.
        lnkIMPORTAR_ARQUIVO.Enabled = True
        btnINCLUIR.Enabled = True
        btnREMOVER.Enabled = True
        btnHELP.Enabled = True
        txtNOME.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts a mouse pick for one field. The field is remembered in _campoArquivo, and a hint made
    ''' of translated fragments plus that field's label text is shown in pnlDICA.
    ''' </summary>
    Private Sub InformarDicaCampo(campo As Comum.BoletosRetornosLayouts.CampoArquivo)
        Dim sb As StringBuilder = New StringBuilder

        ' _campoArquivo is shared state: AtribuirValoresCampos reads it later to decide which pair
        ' of text boxes receives the picked start and length.
        _campoArquivo = campo

        sb.Append(DLLSessao.TraduzPalavra("Selecione no arquivo o local", False, False))
        sb.Append(" ")
        sb.Append(DLLSessao.TraduzPalavra("do", False, False).ToLower)
        sb.Append(" ")
        sb.Append(DLLSessao.TraduzPalavra("campo", False, False).ToLower)
        sb.Append(" ")

        Select Case campo
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_NUMERO
                sb.Append(lblCONTA_NUMERO.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.IDENT
                sb.Append(lblIDENT.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_DATA
                sb.Append(lblCONTA_DATA.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_VALOR_INT
                sb.Append(lblCONTA_VALOR_INT.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_VALOR_DEC
                sb.Append(lblCONTA_VALOR_DEC.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_ABATIMENTO_INT
                sb.Append(lblCONTA_ABATIMENTO_INT.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_ABATIMENTO_DEC
                sb.Append(lblCONTA_ABATIMENTO_DEC.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CODIGO_OCORRENCIA
                sb.Append(lblCODIGO_OCORRENCIA.Text)
            Case Comum.BoletosRetornosLayouts.CampoArquivo.DETALHAMENTO_OCORRENCIA
                sb.Append(lblDETALHAMENTO_OCORRENCIA.Text)
        End Select

        lblDICA.Text = sb.ToString()
        ' A visible pnlDICA is the signal that txtARQUIVO_MouseUp checks, so the pick only happens
        ' after one of the field buttons was clicked.
        pnlDICA.Visible = True
    End Sub

    ''' <summary>
    ''' Turns a save or import result code into a translated warning and moves focus to the text box
    ''' that caused it. Codes not listed here show no message and change nothing.
    ''' </summary>
    Private Sub TratarResultadoGravacaoBoletoLayout(resultado As Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout)
        Dim sb As StringBuilder = New StringBuilder

        Select Case resultado
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CAMPO_NOME_OBRIGATORIO
                sb.Append(DLLSessao.TraduzPalavra("O campo", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("Nome", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("é obrigatório", False, False))
                MsgBox(sb.ToString(), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CAMPO_NOME_INVALIDO
                sb.Append(DLLSessao.TraduzPalavra("O campo", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("Nome", False, False))
                sb.Append(" ")
                sb.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False))
                ' AppendLine after the reason puts the invalid-character explanation from
                ' MsgCaracteresInvalidos on its own line below.
                sb.AppendLine(MsgCaracteresInvalidos())
                MsgBox(sb.ToString(), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.LAYOUT_JA_CADASTRADO
                sb.Append(DLLSessao.TraduzPalavra("Já existe um", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("layout", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("cadastrado com este", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("nome", False, False))
                MsgBox(sb.ToString(), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CAMPO_IDENTIFICADOR_OBRIGATORIO
                sb.Append(DLLSessao.TraduzPalavra("O campo", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("Palavra de identificação", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("é obrigatório", False, False))
                MsgBox(sb.ToString(), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtPALAVRA_IDENTIFICACAO.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CAMPO_IDENTIFICADOR_INVALIDO
                sb.Append(DLLSessao.TraduzPalavra("O campo", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("Palavra de identificação", False, False))
                sb.Append(" ")
                sb.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False))
                sb.AppendLine(MsgCaracteresInvalidos())
                MsgBox(sb.ToString(), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtPALAVRA_IDENTIFICACAO.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.IDENT_INI_INVALIDO
                ' Start and length errors for positional fields reuse two shared message builders,
                ' fed with the field's label text. Only the focused box differs between the cases.
                MsgBox(RetornarMensagemInicioCampoInvalido(lblIDENT.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtIDENT_INI.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.IDENT_TAM_INVALIDO
                MsgBox(RetornarMensagemTamanhoCampoInvalido(lblIDENT.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtIDENT_TAM.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_NUMERO_INI_INVALIDO
                MsgBox(RetornarMensagemInicioCampoInvalido(lblCONTA_NUMERO.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_NUMERO_INI.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_NUMERO_TAM_INVALIDO
                MsgBox(RetornarMensagemTamanhoCampoInvalido(lblCONTA_NUMERO.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_NUMERO_TAM.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_DATA_INI_INVALIDO
                MsgBox(RetornarMensagemInicioCampoInvalido(lblCONTA_DATA.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_DATA_INI.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_DATA_TAM_INVALIDO
                MsgBox(RetornarMensagemTamanhoCampoInvalido(lblCONTA_DATA.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_DATA_TAM.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_VAL_INT_INI_INVALIDO
                MsgBox(RetornarMensagemInicioCampoInvalido(lblCONTA_VALOR_INT.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_VAL_INT_INI.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_VAL_INT_TAM_INVALIDO
                MsgBox(RetornarMensagemTamanhoCampoInvalido(lblCONTA_VALOR_INT.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_VAL_INT_TAM.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_VAL_DEC_INI_INVALIDO
                MsgBox(RetornarMensagemInicioCampoInvalido(lblCONTA_VALOR_DEC.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_VAL_DEC_INI.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.CONTA_VAL_DEC_TAM_INVALIDO
                MsgBox(RetornarMensagemTamanhoCampoInvalido(lblCONTA_VALOR_DEC.Text), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtCONTA_VAL_DEC_TAM.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.DATA_FORMATO_INVALIDO
                sb.Append(DLLSessao.TraduzPalavra("O campo", False, False))
                sb.Append(" ")
                sb.Append(DLLSessao.TraduzPalavra("Formato Data", False, False))
                sb.Append(" ")
                sb.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False))
                sb.AppendLine(MsgCaracteresInvalidos())
                MsgBox(sb.ToString(), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                txtFORMATO_DATA.Focus()
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.REGISTRO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.USUARIO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
            ' On success the combo data and the layout list are rebuilt and the first layout is
            ' selected. Through SelectedIndexChanged, that selection clears and reloads the
            ' fields.
            Case Comum.BoletosRetornosLayouts.ResultadoGravacaoLayout.SUCESSO
                PreencherDadosLinhasCombo()
                ListarBoletosLayouts()
                lstLAYOUTS.SelectedIndex = 0
                MsgBox(DLLSessao.TraduzPalavra("Arquivo importado com êxito", False, False), Microsoft.VisualBasic.MsgBoxStyle.Information)
        End Select
    End Sub

    ''' <summary>
    ''' USUARIO_NAO_ENCONTRADO is the only result that stops the removal. Every other result removes
    ''' the selected entry from the list, even though this handler checks no other code.
    ''' </summary>
    Private Sub TratarResultadoExclusaoBoletoLayout(resultado As Comum.BoletosRetornosLayouts.ResultadoExclusaoLayout)
        Select Case resultado
            Case Comum.BoletosRetornosLayouts.ResultadoExclusaoLayout.USUARIO_NAO_ENCONTRADO
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), Microsoft.VisualBasic.MsgBoxStyle.Exclamation)
                Return
        End Select

        lstLAYOUTS.Items.Remove(lstLAYOUTS.SelectedItem)

        ' After the last layout is removed the list stays without a selection. Otherwise the first
        ' remaining layout is selected so the fields show a real layout.
        If lstLAYOUTS.Items.Count > 0 Then
            lstLAYOUTS.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Converts the current selection in txtARQUIVO into a 1-based column within the selected
    ''' text's own line, plus a length, and passes both to AtribuirValoresCampos. For example, with
    ''' text "AB" + CRLF + "CDEF" and "DE" selected, SelectionStart is 5, so inicio is 6. The last
    ''' line break before it is at index 2, so pos becomes 4 and the start is 6 - 4 = 2, with length
    ''' 2.
    ''' </summary>
    Private Sub VerificarTamanhoCampos()
        Dim inicio As Integer = txtARQUIVO.SelectionStart + 1
        Dim tamanho As Integer = txtARQUIVO.SelectionLength

        ' A plain click with nothing selected gives length 0 and leaves the fields unchanged. The
        ' caller still hides the hint afterwards.
        If tamanho = 0 Then
            Return
        End If

        Dim pos As Integer = -1

        If Not inicio > txtARQUIVO.Text.Length Then
            ' The substring runs up to and including the first selected character. The search
            ' therefore finds the line break that opens the selected text's line, not a later one.
            pos = txtARQUIVO.Text.Substring(0, inicio).LastIndexOf(Environment.NewLine)
        End If

        ' On the first line no break exists, so pos stays -1 and the absolute 1-based position is
        ' already the column.
        If Not pos = -1 Then
            ' Adding 2 steps past the two characters of the CRLF line break. Subtracting the
            ' result leaves the column counted from 1 on that line.
            pos = pos + 2
            inicio = (inicio - pos)
        End If

        AtribuirValoresCampos(inicio.ToString(), tamanho.ToString())
    End Sub

    ''' <summary>
    ''' Writes start and length as text into the box pair chosen by _campoArquivo. When no case
    ''' matches, nothing is written.
    ''' </summary>
    Private Sub AtribuirValoresCampos(inicio As String, tamanho As String)
        Select Case _campoArquivo
            Case Comum.BoletosRetornosLayouts.CampoArquivo.IDENT
                txtIDENT_INI.Text = inicio
                txtIDENT_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_NUMERO
                txtCONTA_NUMERO_INI.Text = inicio
                txtCONTA_NUMERO_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_DATA
                txtCONTA_DATA_INI.Text = inicio
                txtCONTA_DATA_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_VALOR_INT
                txtCONTA_VAL_INT_INI.Text = inicio
                txtCONTA_VAL_INT_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_VALOR_DEC
                txtCONTA_VAL_DEC_INI.Text = inicio
                txtCONTA_VAL_DEC_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_ABATIMENTO_INT
                txtCONTA_ABAT_INT_INI.Text = inicio
                txtCONTA_ABAT_INT_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_ABATIMENTO_DEC
                txtCONTA_ABAT_DEC_INI.Text = inicio
                txtCONTA_ABAT_DEC_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.CODIGO_OCORRENCIA
                txtCODIGO_OCORRENCIA_RETORNO_INI.Text = inicio
                txtCODIGO_OCORRENCIA_RETORNO_TAM.Text = tamanho
            Case Comum.BoletosRetornosLayouts.CampoArquivo.DETALHAMENTO_OCORRENCIA
                txtDETALHAMENTO_OCORRENCIA_INI.Text = inicio
                txtDETALHAMENTO_OCORRENCIA_TAM.Text = tamanho
        End Select
    End Sub

    ''' <summary>
    ''' Opens the name panel prefilled with the selected layout for renaming. With no selection
    ''' nothing happens.
    ''' </summary>
    Private Sub CarregarNomeLayout()
        If lstLAYOUTS.SelectedIndex >= 0 Then
            txtNOME.Text = lstLAYOUTS.SelectedItem.ToString()
            ' The panel's Tag holds the item being edited, while btnINCLUIR sets it to Nothing.
            ' The prefilled name and this Tag are all that differ between editing an existing
            ' layout and adding a new one.
            pnlADICIONAR_LAYOUT.Tag = lstLAYOUTS.SelectedItem
            pnlADICIONAR_LAYOUT.BringToFront()
            pnlADICIONAR_LAYOUT.Visible = True
            txtNOME.Focus()
        End If
    End Sub

    ''' <summary>
    ''' If ListarBoletosLayouts selects an item, SelectedIndexChanged runs LimparCampos, which sets
    ''' cboTABELA_OCORRENCIAS.SelectedIndex to 0. That combo must have items by then, which is why
    ''' the occurrences are listed first.
    ''' </summary>
    Private Sub frmBOLETOS_RETORNOS_LAYOUTS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        ListarOcorrenciasRetorno()
        ListarBoletosLayouts()
    End Sub

    Private Sub frmBOLETOS_RETORNOS_LAYOUTS_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Re-centres the add/rename panel on every resize so it stays in view whenever it is
        ' shown.
        Galnelia.EstacionamentoWinforms.CentralizaObjeto(pnlADICIONAR_LAYOUT, Me)
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the sample file's lines into txtARQUIVO. The columns picked later are measured against
    ''' this text, line by line.
    ''' </summary>
    Private Sub lnkABRIR_ARQUIVO_TESTE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkABRIR_ARQUIVO_TESTE.LinkClicked
        Using OPENFILE As OpenFileDialog = New OpenFileDialog
            OPENFILE.Filter = DLLSessao.TraduzPalavra("Arquivos Texto", False, False) + "|*.txt|" + DLLSessao.TraduzPalavra("Todos os arquivos", False, False) + "|*.*"

            If OPENFILE.ShowDialog = DialogResult.OK Then
                txtARQUIVO.Text = _boletos.RetornarLinhasArquivoTeste(OPENFILE.FileName)
            End If
        End Using
    End Sub

    Private Sub btnSEL_IDENT_Click(sender As Object, e As EventArgs) Handles btnSEL_IDENT.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.IDENT)
    End Sub

    Private Sub btnSEL_CONTA_NUMERO_Click(sender As Object, e As EventArgs) Handles btnSEL_CONTA_NUMERO.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_NUMERO)
    End Sub

    Private Sub btnSEL_CONTA_DATA_Click(sender As Object, e As EventArgs) Handles btnSEL_CONTA_DATA.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_DATA)
    End Sub

    Private Sub btnSEL_CONTA_VAL_INT_Click(sender As Object, e As EventArgs) Handles btnSEL_CONTA_VAL_INT.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_VALOR_INT)
    End Sub

    Private Sub btnSEL_CONTA_VAL_DEC_Click(sender As Object, e As EventArgs) Handles btnSEL_CONTA_VAL_DEC.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_VALOR_DEC)
    End Sub

    ''' <summary>
    ''' Acts only while a field pick is pending, that is, while pnlDICA is visible. A selection made
    ''' without clicking a field button changes nothing.
    ''' </summary>
    Private Sub txtARQUIVO_MouseUp(sender As Object, e As MouseEventArgs) Handles txtARQUIVO.MouseUp
        If Not pnlDICA.Visible Then
            Return
        End If

        VerificarTamanhoCampos()
        ' Hiding the hint ends the pick, so each field button click allows exactly one selection.
        pnlDICA.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the same panel as a rename, but with an empty name and no Tag, so the panel starts a
    ''' new layout.
    ''' </summary>
    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        txtNOME.Text = ""
        pnlADICIONAR_LAYOUT.Tag = Nothing
        pnlADICIONAR_LAYOUT.BringToFront()
        pnlADICIONAR_LAYOUT.Visible = True
        txtNOME.Focus()
    End Sub

    Private Sub btnADD_BOLETO_OK_Click(sender As Object, e As EventArgs) Handles btnADD_BOLETO_OK.Click
        AdicionarLayout()
    End Sub

    Private Sub btnADD_BOLETO_FECHAR_Click(sender As Object, e As EventArgs) Handles btnADD_BOLETO_FECHAR.Click
        pnlADICIONAR_LAYOUT.Visible = False
    End Sub

    Private Sub lstLAYOUTS_DoubleClick(sender As Object, e As EventArgs) Handles lstLAYOUTS.DoubleClick
        CarregarNomeLayout()
    End Sub

    ''' <summary>
    ''' Clearing comes before loading so that values from the previously shown layout cannot remain
    ''' in boxes the load leaves untouched.
    ''' </summary>
    Private Sub lstLAYOUTS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLAYOUTS.SelectedIndexChanged
        LimparCampos()
        CarregarDadosBoletos()
    End Sub

    Private Sub lnkSALVAR_CONFIGURACOES_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSALVAR_CONFIGURACOES.LinkClicked
        Me.Salvar()
    End Sub

    Private Sub btnREMOVER_Click(sender As Object, e As EventArgs) Handles btnREMOVER.Click
        Me.Remover()
    End Sub

    Private Sub lnkIMPORTAR_ARQUIVO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIMPORTAR_ARQUIVO.LinkClicked
        ImportarArquivo()
    End Sub

    ''' <summary>
    ''' Limits the detail line number: a value above 9 goes back to 1, and any other value is
    ''' written back as given. NumericUpDown raises ValueChanged only when Value really changes, so
    ''' the write-back does not loop.
    ''' </summary>
    Private Sub nudLINHA_DETALHE_ValueChanged(sender As Object, e As EventArgs) Handles nudLINHA_DETALHE.ValueChanged
        Dim numeroLinha As Integer = Convert.ToInt32(Galnelia.Comum.modPUBLICO.Somente_Numeros(nudLINHA_DETALHE.Value))

        If numeroLinha > 9 Then
            nudLINHA_DETALHE.Value = 1
        Else
            nudLINHA_DETALHE.Value = numeroLinha
        End If

        PreencherDadosLinhasCombo()
    End Sub

    Private Sub btnSEL_CODIGO_OCORRENCIA_RETORNO_Click(sender As Object, e As EventArgs) Handles btnSEL_CODIGO_OCORRENCIA_RETORNO.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CODIGO_OCORRENCIA)
    End Sub

    Private Sub btnSEL_DETALHAMENTO_OCORRENCIA_Click(sender As Object, e As EventArgs) Handles btnSEL_DETALHAMENTO_OCORRENCIA.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.DETALHAMENTO_OCORRENCIA)
    End Sub

    Private Sub btnSEL_CONTA_ABAT_INT_Click(sender As Object, e As EventArgs) Handles btnSEL_CONTA_ABAT_INT.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_ABATIMENTO_INT)
    End Sub

    Private Sub btnSEL_CONTA_ABAT_DEC_Click(sender As Object, e As EventArgs) Handles btnSEL_CONTA_ABAT_DEC.Click
        InformarDicaCampo(Comum.BoletosRetornosLayouts.CampoArquivo.CONTA_ABATIMENTO_DEC)
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts on the list: Delete asks to remove the selected layout and Enter opens it
    ''' for renaming, the same as a double-click.
    ''' </summary>
    Private Sub lstLAYOUTS_KeyDown(sender As Object, e As KeyEventArgs) Handles lstLAYOUTS.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Remover()
            Case Keys.Enter
                CarregarNomeLayout()
        End Select
    End Sub

    ''' <summary>
    ''' Normalises the box on leaving it. The digits from Somente_Numeros are parsed as a Short, so
    ''' "007" becomes "7", while zero or less empties the box. A value above 32767 cannot be parsed
    ''' as a Short.
    ''' </summary>
    Private Sub txtCODIGO_OCORRENCIA_RETORNO_INI_LostFocus(sender As Object, e As EventArgs) Handles txtCODIGO_OCORRENCIA_RETORNO_INI.LostFocus
        Dim num As Short = Convert.ToInt16(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtCODIGO_OCORRENCIA_RETORNO_INI.Text))

        If num > 0 Then
            txtCODIGO_OCORRENCIA_RETORNO_INI.Text = num.ToString()
        Else
            txtCODIGO_OCORRENCIA_RETORNO_INI.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same normalisation as the start box: a positive length is written back without leading
    ''' zeros, and zero empties the box.
    ''' </summary>
    Private Sub txtCODIGO_OCORRENCIA_RETORNO_TAM_LostFocus(sender As Object, e As EventArgs) Handles txtCODIGO_OCORRENCIA_RETORNO_TAM.LostFocus
        Dim num As Short = Convert.ToInt16(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtCODIGO_OCORRENCIA_RETORNO_TAM.Text))

        If num > 0 Then
            txtCODIGO_OCORRENCIA_RETORNO_TAM.Text = num.ToString()
        Else
            txtCODIGO_OCORRENCIA_RETORNO_TAM.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the detail start: keep the parsed value if it is positive, otherwise clear the
    ''' box.
    ''' </summary>
    Private Sub txtDETALHAMENTO_OCORRENCIA_INI_LostFocus(sender As Object, e As EventArgs) Handles txtDETALHAMENTO_OCORRENCIA_INI.LostFocus
        Dim num As Short = Convert.ToInt16(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtDETALHAMENTO_OCORRENCIA_INI.Text))

        If num > 0 Then
            txtDETALHAMENTO_OCORRENCIA_INI.Text = num.ToString()
        Else
            txtDETALHAMENTO_OCORRENCIA_INI.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the detail length: a parsed value of 0 or less leaves the box empty.
    ''' </summary>
    Private Sub txtDETALHAMENTO_OCORRENCIA_TAM_LostFocus(sender As Object, e As EventArgs) Handles txtDETALHAMENTO_OCORRENCIA_TAM.LostFocus
        Dim num As Short = Convert.ToInt16(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtDETALHAMENTO_OCORRENCIA_TAM.Text))

        If num > 0 Then
            txtDETALHAMENTO_OCORRENCIA_TAM.Text = num.ToString()
        Else
            txtDETALHAMENTO_OCORRENCIA_TAM.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same positive-or-empty rule, applied to the start of the integer part of the abatement.
    ''' </summary>
    Private Sub txtCONTA_ABAT_INT_INI_LostFocus(sender As Object, e As EventArgs) Handles txtCONTA_ABAT_INT_INI.LostFocus
        Dim num As Short = Convert.ToInt16(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtCONTA_ABAT_INT_INI.Text))

        If num > 0 Then
            txtCONTA_ABAT_INT_INI.Text = num.ToString()
        Else
            txtCONTA_ABAT_INT_INI.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Same positive-or-empty rule, applied to the length of the integer part of the abatement.
    ''' </summary>
    Private Sub txtCONTA_ABAT_INT_TAM_LostFocus(sender As Object, e As EventArgs) Handles txtCONTA_ABAT_INT_TAM.LostFocus
        Dim num As Short = Convert.ToInt16(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtCONTA_ABAT_INT_TAM.Text))

        If num > 0 Then
            txtCONTA_ABAT_INT_TAM.Text = num.ToString()
        Else
            txtCONTA_ABAT_INT_TAM.Text = String.Empty
        End If
    End Sub
End Class
