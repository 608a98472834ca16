' Edits the field positions of one selected return-file layout kept in _boletos, and handles
' adding and renaming layouts. Selecting an entry in lstLAYOUTS leads to CarregarDadosBoletos,
' which copies the stored layout into the text boxes and line combos. AdicionarLayout validates a
' name through ConsistirNovoLayout and then either renames the current entry or appends a new one.
' Salvar validates with ConsistirDados, parses every control back into a DadosBoletoRetornoLayout
' and hands it to _boletos.SalvarLayout. Three pieces of state coordinate these steps:
' lstLAYOUTS.Tag blocks reloading, pnlADICIONAR_LAYOUT.Tag holds the old name during a rename, and
' _ultimoLayoutSelecionado records which layout the controls currently show.
Imports System.Text
Imports Galnelia.Comum.BoletosRetornosLayouts

Partial Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits Form

    ''' <summary>
    ''' Fills the editor from the layout named by the selected list entry, or disables the fields
    ''' when nothing is selected; line combos must already be populated by PreencherDadosLinhasCombo
    ''' so their SelectedValue assignments can match an entry.
    ''' </summary>
    Private Sub CarregarDadosBoletos()

        ' A non-Nothing Tag on the list blocks any reload; AdicionarLayout resets it to Nothing
        ' after a rename so loading can resume.
        If (Me.lstLAYOUTS.Tag IsNot Nothing) Then Return

        ' Any selection change closes the add/rename panel, discarding a name being typed there.
        pnlADICIONAR_LAYOUT.Visible = False

        If Me.lstLAYOUTS.SelectedIndex = -1 Then
            HabilitarCampos(False)
        Else

            ' Reselecting the layout already shown returns early, so edits not yet saved are not
            ' replaced by the stored values.
            If Me.lstLAYOUTS.SelectedItem.ToString = Me._ultimoLayoutSelecionado Then Return

            HabilitarCampos(True)

            ' Localizar fills dados by name and returns False when no layout has that name, which
            ' leaves the controls cleared but still enabled.
            Dim dados As New DadosBoletoRetornoLayout
            If Not Me._boletos.Localizar(Me.lstLAYOUTS.SelectedItem.ToString, dados) Then
                LimparCampos()
            Else
                ' Remembered so the early return above recognizes this layout on the next
                ' selection event.
                Me._ultimoLayoutSelecionado = dados.Nome
                txtIDENT_INI.Text = dados.IdentificacaoDetalheInicio.ToString
                txtIDENT_TAM.Text = dados.IdentificacaoDetalheTamanho.ToString
                txtPALAVRA_IDENTIFICACAO.Text = dados.IdentificacaoDetalhe 
                txtFORMATO_DATA.Text = dados.ContaReceberDataFormato
                ' SelectedValue is matched against the ValueMember of the occurrence table combo,
                ' so the stored id must exist among its items.
                Me.cboTABELA_OCORRENCIAS.SelectedValue = dados.OcorrenciaRetornoId
                Me.nudLINHA_DETALHE.Value = dados.LinhaDetalhe

                Me.txtCONTA_NUMERO_INI.Text = dados.ContaReceberNumeroInicio.ToString
                Me.txtCONTA_NUMERO_TAM.Text = dados.ContaReceberNumeroTamanho.ToString
                Me.txtCONTA_DATA_INI.Text = dados.ContaReceberDataInicio.ToString
                Me.txtCONTA_DATA_TAM.Text = dados.ContaReceberDataTamanho.ToString
                Me.txtCONTA_VAL_INT_INI.Text = dados.ContaReceberValorInteiroInicio.ToString
                Me.txtCONTA_VAL_INT_TAM.Text = dados.ContaReceberValorInteiroTamanho.ToString
                Me.txtCONTA_VAL_DEC_INI.Text = dados.ContaReceberValorDecimalInicio.ToString
                Me.txtCONTA_VAL_DEC_TAM.Text = dados.ContaReceberValorDecimalTamanho.ToString

                If dados.ContaReceberNumeroLinha > 0 Then
                    Me.cboCONTA_NUMERO_LINHA.SelectedValue = dados.ContaReceberNumeroLinha
                Else
                    Me.cboCONTA_NUMERO_LINHA.SelectedIndex = 0
                End If

                If dados.ContaReceberDataLinha > 0 Then
                    Me.cboCONTA_DATA_LINHA.SelectedValue = dados.ContaReceberDataLinha
                Else
                    Me.cboCONTA_DATA_LINHA.SelectedIndex = 0
                End If

                If dados.ContaReceberValorInteiroLinha > 0 Then
                    Me.cboCONTA_VAL_INT_LINHA.SelectedValue = dados.ContaReceberValorInteiroLinha
                Else
                    Me.cboCONTA_VAL_INT_LINHA.SelectedIndex = 0
                End If

                If dados.ContaReceberValorDecimalLinha > 0 Then
                    Me.cboCONTA_VAL_DEC_LINHA.SelectedValue = dados.ContaReceberValorDecimalLinha
                Else
                    Me.cboCONTA_VAL_DEC_LINHA.SelectedIndex = 0
                End If

                If dados.OcorrenciaDetalhamentoLinha > 0 Then
                    Me.cboDETALHAMENTO_OCORRENCIA_LINHA.SelectedValue = dados.OcorrenciaDetalhamentoLinha
                Else
                    Me.cboDETALHAMENTO_OCORRENCIA_LINHA.SelectedIndex = 0
                End If

                If dados.CodigoOcorrenciaRetornoLinha > 0 Then
                    Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.SelectedValue = dados.CodigoOcorrenciaRetornoLinha
                Else
                    Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.SelectedIndex = 0
                End If

                If dados.ContaReceberAbatimentoInteiroLinha > 0 Then
                    Me.cboCONTA_ABAT_INT_LINHA.SelectedValue = dados.ContaReceberAbatimentoInteiroLinha
                Else
                    Me.cboCONTA_ABAT_INT_LINHA.SelectedIndex = 0
                End If

                If dados.ContaReceberAbatimentoDecimalLinha > 0 Then
                    Me.cboCONTA_ABAT_DEC_LINHA.SelectedValue = dados.ContaReceberAbatimentoDecimalLinha
                Else
                    Me.cboCONTA_ABAT_DEC_LINHA.SelectedIndex = 0
                End If

                ' The optional start and length fields are written only when positive; a value of
                ' 0 leaves the text box as it is, so a blank box stays blank and ConsistirDados
                ' treats the pair as unset.
                If dados.OcorrenciaDetalhamentoInicio > 0 Then Me.txtDETALHAMENTO_OCORRENCIA_INI.Text = dados.OcorrenciaDetalhamentoInicio.ToString

                If dados.OcorrenciaDetalhamentoTamanho > 0 Then Me.txtDETALHAMENTO_OCORRENCIA_TAM.Text = dados.OcorrenciaDetalhamentoTamanho.ToString

                If dados.CodigoOcorrenciaRetornoInicio > 0 Then Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Text = dados.CodigoOcorrenciaRetornoInicio.ToString

                If dados.CodigoOcorrenciaRetornoTamanho > 0 Then Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Text = dados.CodigoOcorrenciaRetornoTamanho.ToString


                If dados.ContaReceberAbatimentoInteiroInicio > 0 Then Me.txtCONTA_ABAT_INT_INI.Text = dados.ContaReceberAbatimentoInteiroInicio.ToString

                If dados.ContaReceberAbatimentoInteiroTamanho > 0 Then Me.txtCONTA_ABAT_INT_TAM.Text = dados.ContaReceberAbatimentoInteiroTamanho.ToString


                If dados.ContaReceberAbatimentoDecimalInicio > 0 Then Me.txtCONTA_ABAT_DEC_INI.Text = dados.ContaReceberAbatimentoDecimalInicio.ToString

                If dados.ContaReceberAbatimentoDecimalTamanho > 0 Then Me.txtCONTA_ABAT_DEC_TAM.Text = dados.ContaReceberAbatimentoDecimalTamanho.ToString
            End If


        End If
    End Sub

    ''' <summary>
    ''' Validates the name typed in the add/rename panel, showing a translated warning and focusing
    ''' txtNOME on the first failure; returns True only when the name is non-empty, passes the
    ''' character test and is not already used.
    ''' </summary>
    Private Function ConsistirNovoLayout() As Boolean
        Dim consultas As New Comum.Consultas(DLLSessao)
        Dim sb As New StringBuilder

        ' The trimmed name is written back so the duplicate check and the stored name both use it.
        txtNOME.Text = txtNOME.Text.Trim

        If String.IsNullOrEmpty(txtNOME.Text) Then
            sb.Append(DLLSessao.TraduzPalavra("Preencha o campo", False, False))
            sb.Append(" ")
            sb.Append(DLLSessao.TraduzPalavra("Nome", False, False))
            sb.Append(" ")
            sb.Append(DLLSessao.TraduzPalavra("corretamente", False, False))
            ' Style 48 is the exclamation icon of MsgBox.
            MsgBox(sb.ToString, 48)
            txtNOME.Focus()
            Return False
        End If

        ' A True result from TestaAntiSQLInjection rejects the name.
        If consultas.TestaAntiSQLInjection(txtNOME.Text) Then
            sb.Append(DLLSessao.TraduzPalavra("O campo", False, False))
            sb.Append(" ")
            sb.Append(DLLSessao.TraduzPalavra("Nome", False, False))
            sb.Append(" ")
            sb.AppendLine(DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False))
            ' MsgCaracteresInvalidos is appended on its own line after the translated sentence.
            sb.AppendLine(MsgCaracteresInvalidos)
            MsgBox(sb.ToString, 48)
            txtNOME.Focus()
            Return False
        End If

        Dim existe As Boolean
        ' The comparison ignores case, so "Banco" and "BANCO" count as the same name.
        For Each item As Object In Me.lstLAYOUTS.Items
            If String.Compare(item.ToString, Me.txtNOME.Text, True) = 0 Then

                ' During a rename the panel Tag holds the old name, and the entry carrying that
                ' name is skipped; renaming "Banco" to "BANCO" therefore passes, because the only
                ' match is the layout itself.
                If Me.pnlADICIONAR_LAYOUT.Tag IsNot Nothing Then
                    If String.Compare(item.ToString, Me.pnlADICIONAR_LAYOUT.Tag.ToString, True) = 0 Then Continue For
                End If

                existe = True
                Exit For
            End If
        Next


        If existe Then
            sb.Append(DLLSessao.TraduzPalavra("Já existe um", False, False))
            sb.Append(" ")
            sb.Append(DLLSessao.TraduzPalavra("layout", False, False))
            sb.Append(" ")
            sb.Append(DLLSessao.TraduzPalavra("cadastrado com este", False, False))
            sb.Append(" ")
            sb.Append(DLLSessao.TraduzPalavra("nome", False, False))
            MsgBox(sb.ToString, 48)
            txtNOME.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Checks the four optional start/length pairs (occurrence code, occurrence detail, integer and
    ''' decimal rebate) so each pair is either fully filled or fully blank. Only emptiness is
    ''' tested: non-numeric text passes here and becomes 0 in Salvar. The first incomplete pair
    ''' stops the check and focuses its missing box.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        If String.IsNullOrWhiteSpace(Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Text) Then
            MsgBox(RetornarMensagemInicioCampoInvalido(Me.lblCODIGO_OCORRENCIA.Text), 48)
            txtCODIGO_OCORRENCIA_RETORNO_INI.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Text) Then
            MsgBox(RetornarMensagemTamanhoCampoInvalido(Me.lblCODIGO_OCORRENCIA.Text), 48)
            txtCODIGO_OCORRENCIA_RETORNO_TAM.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtDETALHAMENTO_OCORRENCIA_INI.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtDETALHAMENTO_OCORRENCIA_TAM.Text) Then
            MsgBox(RetornarMensagemInicioCampoInvalido(Me.lblDETALHAMENTO_OCORRENCIA.Text), 48)
            txtDETALHAMENTO_OCORRENCIA_INI.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtDETALHAMENTO_OCORRENCIA_TAM.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtDETALHAMENTO_OCORRENCIA_INI.Text) Then
            MsgBox(RetornarMensagemTamanhoCampoInvalido(Me.lblDETALHAMENTO_OCORRENCIA.Text), 48)
            txtDETALHAMENTO_OCORRENCIA_TAM.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_INT_INI.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_INT_TAM.Text) Then
            MsgBox(RetornarMensagemInicioCampoInvalido(Me.lblCONTA_ABATIMENTO_INT.Text), 48)
            txtCONTA_ABAT_INT_INI.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_INT_TAM.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_INT_INI.Text) Then
            MsgBox(RetornarMensagemTamanhoCampoInvalido(Me.lblCONTA_ABATIMENTO_INT.Text), 48)
            txtCONTA_ABAT_INT_TAM.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_DEC_INI.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_DEC_TAM.Text) Then
            MsgBox(RetornarMensagemInicioCampoInvalido(Me.lblCONTA_ABATIMENTO_DEC.Text), 48)
            txtCONTA_ABAT_DEC_INI.Focus()
            Return False
        End If

        If String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_DEC_TAM.Text) AndAlso Not String.IsNullOrWhiteSpace(Me.txtCONTA_ABAT_DEC_INI.Text) Then
            MsgBox(RetornarMensagemTamanhoCampoInvalido(Me.lblCONTA_ABATIMENTO_DEC.Text), 48)
            txtCONTA_ABAT_DEC_TAM.Focus()
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Builds the localized message for a missing start value by translating each fixed word
    ''' separately and inserting the label text untranslated between them.
    ''' </summary>
    Private Function RetornarMensagemInicioCampoInvalido(ByVal descricao As String) As String
        Dim msg As New StringBuilder
        msg.Append(DLLSessao.TraduzPalavra("O Início", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("do", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("campo", False, False))
        msg.Append(" ")
        msg.Append(descricao)
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("é inválido", False, False))
        Return msg.ToString
    End Function

    ''' <summary>
    ''' Same construction as RetornarMensagemInicioCampoInvalido, with the length wording.
    ''' </summary>
    Private Function RetornarMensagemTamanhoCampoInvalido(ByVal descricao As String) As String
        Dim msg As New StringBuilder
        msg.Append(DLLSessao.TraduzPalavra("O Tamanho", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("do", False, False))
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("campo", False, False))
        msg.Append(" ")
        msg.Append(descricao)
        msg.Append(" ")
        msg.Append(DLLSessao.TraduzPalavra("é inválido", False, False))
        Return msg.ToString
    End Function

    ''' <summary>
    ''' Rebuilds the choices of every line combo as the numbers 1 through nudLINHA_DETALHE; a value
    ''' of 3 yields rows 1, 2 and 3, and a value of 0 leaves the combos with no rows.
    ''' </summary>
    Private Sub PreencherDadosLinhasCombo()

        Dim tabela As New DataTable

        tabela.Columns.Add("id", GetType(Integer))

        Dim quantLinhas = Me.nudLINHA_DETALHE.Value
        ' The loop variable is Decimal because NumericUpDown.Value is Decimal.
        For i As Decimal = 1 To quantLinhas
            tabela.Rows.Add(i)
        Next

        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.DisplayMember = "id"
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.ValueMember = "id"
        ' Only the first combo receives the original table; the rest get copies, because combos
        ' bound to one shared DataTable share a currency manager and would all move to the same
        ' row together.
        Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.DataSource = tabela

        Me.cboCONTA_ABAT_DEC_LINHA.DisplayMember = "id"
        Me.cboCONTA_ABAT_DEC_LINHA.ValueMember = "id"
        Me.cboCONTA_ABAT_DEC_LINHA.DataSource = tabela.Copy

        Me.cboCONTA_ABAT_INT_LINHA.DisplayMember = "id"
        Me.cboCONTA_ABAT_INT_LINHA.ValueMember = "id"
        Me.cboCONTA_ABAT_INT_LINHA.DataSource = tabela.Copy

        Me.cboCONTA_DATA_LINHA.DisplayMember = "id"
        Me.cboCONTA_DATA_LINHA.ValueMember = "id"
        Me.cboCONTA_DATA_LINHA.DataSource = tabela.Copy

        Me.cboCONTA_NUMERO_LINHA.DisplayMember = "id"
        Me.cboCONTA_NUMERO_LINHA.ValueMember = "id"
        Me.cboCONTA_NUMERO_LINHA.DataSource = tabela.Copy


        Me.cboCONTA_VAL_DEC_LINHA.DisplayMember = "id"
        Me.cboCONTA_VAL_DEC_LINHA.ValueMember = "id"
        Me.cboCONTA_VAL_DEC_LINHA.DataSource = tabela.Copy

        Me.cboCONTA_VAL_INT_LINHA.DisplayMember = "id"
        Me.cboCONTA_VAL_INT_LINHA.ValueMember = "id"
        Me.cboCONTA_VAL_INT_LINHA.DataSource = tabela.Copy


        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.DisplayMember = "id"
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.ValueMember = "id"
        Me.cboDETALHAMENTO_OCORRENCIA_LINHA.DataSource = tabela.Copy

    End Sub

    ''' <summary>
    ''' Applies the name from the add/rename panel: a non-Nothing panel Tag means rename the
    ''' selected layout, otherwise a new entry is appended to the list.
    ''' </summary>
    Private Sub AdicionarLayout()

        If Not Me.ConsistirNovoLayout() Then Return

        If Me.pnlADICIONAR_LAYOUT.Tag IsNot Nothing Then
            ' The stored layout is renamed from the old name kept in the panel Tag to the
            ' validated new name.
            Me._boletos.AlterarNome(Me.pnlADICIONAR_LAYOUT.Tag.ToString, Me.txtNOME.Text)
            ' Updated before the list entry is replaced, so the early return in
            ' CarregarDadosBoletos treats the renamed entry as already loaded and keeps the
            ' current field values.
            Me._ultimoLayoutSelecionado = Me.txtNOME.Text
            ' Assumes the selected entry is the one being renamed, since the old name is replaced
            ' at SelectedIndex.
            Me.lstLAYOUTS.Items(Me.lstLAYOUTS.SelectedIndex) = Me.txtNOME.Text
            Me.lstLAYOUTS.Tag = Nothing
        Else

            ' Only the list changes here; the new layout reaches _boletos when Salvar runs while
            ' this name is selected.
            Me.lstLAYOUTS.Items.Add(Me.txtNOME.Text)
            ' Selecting the new last entry makes it the target of later edits and of Salvar.
            Me.lstLAYOUTS.SelectedIndex = Me.lstLAYOUTS.Items.Count - 1

        End If

        Me.HabilitarCampos(True)
        Me.pnlADICIONAR_LAYOUT.Visible = False
    End Sub

    ''' <summary>
    ''' Collects every control into a new DadosBoletoRetornoLayout and stores it under the selected
    ''' list name, then reports the result.
    ''' </summary>
    Private Sub Salvar()
        If Not Me.ConsistirDados Then Return

        Dim dados As New DadosBoletoRetornoLayout
        ' Requires a selected list entry; the name saved is the list text, not txtNOME.
        dados.Nome = Me.lstLAYOUTS.SelectedItem.ToString
        dados.IdentificacaoDetalhe = Me.txtPALAVRA_IDENTIFICACAO.Text
        dados.ContaReceberDataFormato = txtFORMATO_DATA.Text

        Dim indentIni = Me.txtIDENT_INI.Text
        ' TryParse sets the target to 0 when parsing fails, so a blank box or text such as "abc"
        ' is saved as 0 with no warning.
        Integer.TryParse(indentIni, dados.IdentificacaoDetalheInicio)

        Dim indentTam = Me.txtIDENT_TAM.Text
        Integer.TryParse(indentTam, dados.IdentificacaoDetalheTamanho)

        Dim linhaDetalhe = Me.nudLINHA_DETALHE.Value.ToString
        Integer.TryParse(linhaDetalhe, dados.LinhaDetalhe)


        ' With no occurrence table chosen, the id is saved as 0.
        If Me.cboTABELA_OCORRENCIAS.SelectedIndex > -1 Then
            Dim tabelaID As String = Me.cboTABELA_OCORRENCIAS.SelectedValue.ToString
            Integer.TryParse(tabelaID, dados.OcorrenciaRetornoId)
        Else
            dados.OcorrenciaRetornoId = 0
        End If

        Dim contaNumeroIni As String = Me.txtCONTA_NUMERO_INI.Text
        Integer.TryParse(contaNumeroIni, dados.ContaReceberNumeroInicio)

        Dim contaNumeroTam As String = Me.txtCONTA_NUMERO_TAM.Text
        Integer.TryParse(contaNumeroTam, dados.ContaReceberNumeroTamanho)

        ' Each line combo is expected to have a selection here, since SelectedValue is converted
        ' with ToString before parsing.
        Dim contaNumeroLin As String = Me.cboCONTA_NUMERO_LINHA.SelectedValue.ToString
        Integer.TryParse(contaNumeroLin, dados.ContaReceberNumeroLinha)

        Dim contaDataIni As String = Me.txtCONTA_DATA_INI.Text
        Integer.TryParse(contaDataIni, dados.ContaReceberDataInicio)

        Dim contaDataTam As String = Me.txtCONTA_DATA_TAM.Text
        Integer.TryParse(contaDataTam, dados.ContaReceberDataTamanho)

        Dim contaDataLin As String = Me.cboCONTA_DATA_LINHA.SelectedValue.ToString
        Integer.TryParse(contaDataLin, dados.ContaReceberDataLinha)

        Dim ocorrenciaTextoIni As String = Me.txtDETALHAMENTO_OCORRENCIA_INI.Text
        Integer.TryParse(ocorrenciaTextoIni, dados.OcorrenciaDetalhamentoInicio)

        Dim ocorrenciaTextoTam As String = Me.txtDETALHAMENTO_OCORRENCIA_TAM.Text
        Integer.TryParse(ocorrenciaTextoTam, dados.OcorrenciaDetalhamentoTamanho)

        Dim ocorrenciaTextoLin As String = Me.cboDETALHAMENTO_OCORRENCIA_LINHA.SelectedValue.ToString
        Integer.TryParse(ocorrenciaTextoLin, dados.OcorrenciaDetalhamentoLinha)


        Dim contaValIntIni As String = Me.txtCONTA_VAL_INT_INI.Text
        Integer.TryParse(contaValIntIni, dados.ContaReceberValorInteiroInicio)

        Dim contaValIntTam As String = Me.txtCONTA_VAL_INT_TAM.Text
        Integer.TryParse(contaValIntTam, dados.ContaReceberValorInteiroTamanho)

        Dim contaValIntLin As String = Me.cboCONTA_VAL_INT_LINHA.SelectedValue.ToString
        Integer.TryParse(contaValIntLin, dados.ContaReceberValorInteiroLinha)


        Dim contaValDecIni As String = Me.txtCONTA_VAL_DEC_INI.Text
        Integer.TryParse(contaValDecIni, dados.ContaReceberValorDecimalInicio)

        Dim contaValDecTam As String = Me.txtCONTA_VAL_DEC_TAM.Text
        Integer.TryParse(contaValDecTam, dados.ContaReceberValorDecimalTamanho)

        Dim contaValDecLin As String = Me.cboCONTA_VAL_DEC_LINHA.SelectedValue.ToString
        Integer.TryParse(contaValDecLin, dados.ContaReceberValorDecimalLinha)


        Dim contaAbatIntIni As String = Me.txtCONTA_ABAT_INT_INI.Text
        Integer.TryParse(contaAbatIntIni, dados.ContaReceberAbatimentoInteiroInicio)

        Dim contaAbatIntTam As String = Me.txtCONTA_ABAT_INT_TAM.Text
        Integer.TryParse(contaAbatIntTam, dados.ContaReceberAbatimentoInteiroTamanho)

        Dim contaAbatIntLin As String = Me.cboCONTA_ABAT_INT_LINHA.SelectedValue.ToString
        Integer.TryParse(contaAbatIntLin, dados.ContaReceberAbatimentoInteiroLinha)


        Dim contaAbatDecIni As String = Me.txtCONTA_ABAT_DEC_INI.Text
        Integer.TryParse(contaAbatDecIni, dados.ContaReceberAbatimentoDecimalInicio)

        Dim contaAbatDecTam As String = Me.txtCONTA_ABAT_DEC_TAM.Text
        Integer.TryParse(contaAbatDecTam, dados.ContaReceberAbatimentoDecimalTamanho)

        Dim contaAbatDecLin As String = Me.cboCONTA_ABAT_DEC_LINHA.SelectedValue.ToString
        Integer.TryParse(contaAbatDecLin, dados.ContaReceberAbatimentoDecimalLinha)


        Dim codigoOcorrenciaRetornoIni As String = Me.txtCODIGO_OCORRENCIA_RETORNO_INI.Text
        Integer.TryParse(codigoOcorrenciaRetornoIni, dados.CodigoOcorrenciaRetornoInicio)

        Dim codigoOcorrenciaRetornoTam As String = Me.txtCODIGO_OCORRENCIA_RETORNO_TAM.Text
        Integer.TryParse(codigoOcorrenciaRetornoTam, dados.CodigoOcorrenciaRetornoTamanho)

        Dim codigoOcorrenciaRetornoLin As String = Me.cboCODIGO_OCORRENCIA_RETORNO_LINHA.SelectedValue.ToString
        Integer.TryParse(codigoOcorrenciaRetornoLin, dados.CodigoOcorrenciaRetornoLinha)


        ' SalvarLayout reports a ResultadoGravacaoLayout; only Ok shows the success message, and
        ' every other value is passed to TratarResultadoGravacaoBoletoLayout.
        Dim resultado = Me._boletos.SalvarLayout(dados)
        If resultado = ResultadoGravacaoLayout.Ok Then
            ' Style 64 is the information icon of MsgBox.
            MsgBox(DLLSessao.TraduzPalavra("Configurações salvas com êxito", False, False), 64)
        Else
            TratarResultadoGravacaoBoletoLayout(resultado)
        End If

    End Sub

End Class
