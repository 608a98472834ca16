' Code-behind for the price-table editing form, covering the price bands, the validity period and
' the vehicle-type choice. The band panel writes a stuTABELAITENS struct plus the display columns
' "valor" and "repetir" into a dtITENS row. AjustaTabelaFaixasPrecos then recomputes every band's
' start time and the "periodo", "tipo_valor", "opcoes" and "ordem" columns, so it must run after
' any change to bands or tolerance. The last dtITENS row is the open-ended "Acima de" band: new
' bands go in before it and it cannot be deleted. Chosen weekdays live in _diasSemanaMarcados and
' are copied into lstSEMANA when the panel opens and back out on OK. Chosen vehicle types
' round-trip through the text of txtTIPOS_VEICULOS.
Imports System.Data.OleDb
Imports Galnelia.Comum.modPUBLICO
Imports System.Collections.Generic
Imports System.Text
Imports System.Text.RegularExpressions
Imports Galnelia.Estacionamento
Imports Galnelia.ControlsNet.secTABELA
Imports System.Linq

Partial Public Class frmTABELA_PRECOS_DADOS
    Inherits System.Windows.Forms.Form

#Region "Declaração"

#Region "Enums"

    ''' <summary>
    ''' Each value is both the item's position in lstSEMANA and its key in _diasSemanaMarcados, so
    ''' the list's item order must follow this enum, 0 through 7.
    ''' </summary>
    Private Enum DiaSemana As Byte
        Segunda = 0
        Terca = 1
        Quarta = 2
        Quinta = 3
        Sexta = 4
        Sabado = 5
        Domingo = 6
        Feriado = 7
    End Enum

#End Region

#End Region

#Region "Botões"

#Region "Alterar"
    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' Reuses the grid's double-click handler to open the selected band for editing, passing
        ' Nothing for both arguments.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub
#End Region

#Region "Mudança de Nível"

    ''' <summary>
    ''' Selects every row whose first-column value equals id and deselects all others, so the value
    ''' is compared with cell contents, not with a row index.
    ''' </summary>
    Private Sub PosicionaGrid(ByRef xGrid As DataGridView, ByVal id As Integer)
        Dim i As Integer

        For i = 0 To xGrid.Rows.Count - 1
            If CInt(xGrid.Item(0, i).Value) = id Then
                xGrid.Rows(i).Selected = True
            Else
                xGrid.Rows(i).Selected = False
            End If
        Next i

    End Sub
#End Region

#Region "Excluir"
    ''' <summary>
    ''' Removes the current band unless it is the final "Acima de" band or another band's "repetir"
    ''' points back to it, then recomputes the table.
    ''' </summary>
    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        'verifica se faixa de preço corrente é a faixa "Acima de"
        If (Me.dgvGRADE.CurrentRow Is Nothing) Then Exit Sub
        ' The last row is the open-ended "Acima de" band, which must always stay in the table.
        If (Me.dgvGRADE.CurrentRow.Index = Me.dgvGRADE.Rows.Count - 1) Then Exit Sub

        ' The grid row index is used directly as a dtITENS row index, so grid order must match
        ' table row order.
        Dim ordem As Integer = dgvGRADE.CurrentRow.Index

        'verifica se alguma outra faixa de preço utiliza faixa a ser excluída
        ' A band's "ordem" starts at 1, so a "repetir" of 0 (no link) never matches it.
        Dim ordemRepetir As Integer = CInt(dtITENS.Rows(ordem)("ordem"))
        For i As Integer = 0 To dtITENS.Rows.Count - 1
            ' The band's own row is skipped, so a band that returns to itself does not block its
            ' deletion.
            If (i <> ordem AndAlso CInt(dtITENS.Rows(i)("repetir")) = ordemRepetir) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Não é possivel excluir a faixa pois ela já está sendo utilizada.", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next

        ' Rows not yet saved have ID 0 and need no back-end delete, so only nonzero IDs are
        ' queued.
        Dim stuFaixaExcluida As TabelaPrecosItens.stuTABELAITENS = CType(Me.dtITENS.Rows(ordem)("estrutura"), TabelaPrecosItens.stuTABELAITENS)

        'Adiciona a lista de faixas que foram removidas para poder deletar no Back-end
        If (stuFaixaExcluida.ID <> 0) Then m_listaIdFaixasExcluidos.Add(stuFaixaExcluida.ID)

        Me.dtITENS.Rows.RemoveAt(ordem)

        ' Removing a band shifts the start times of every band after it, so all starts and texts
        ' are rebuilt.
        AjustaTabelaFaixasPrecos()

    End Sub
#End Region

#Region "Marcar Todos"

    ''' <summary>
    ''' Each item is selected before it is checked, and the selection is reset to -1 at the end so
    ''' no item remains highlighted.
    ''' </summary>
    Private Sub btnMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMARCAR.Click

        For i As Integer = 0 To lstSEMANA.Items.Count - 1

            Me.lstSEMANA.SelectedIndex = i

            Me.lstSEMANA.SetItemChecked(Me.lstSEMANA.SelectedIndex, True)

        Next

        Me.lstSEMANA.SelectedIndex = -1

    End Sub

#End Region

#Region "Desmarcar Todos"

    Private Sub btnDESMARCAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDESMARCAR.Click

        For i As Integer = 0 To lstSEMANA.Items.Count - 1

            Me.lstSEMANA.SelectedIndex = i

            Me.lstSEMANA.SetItemChecked(Me.lstSEMANA.SelectedIndex, False)

        Next

        Me.lstSEMANA.SelectedIndex = -1

    End Sub

#End Region

#End Region

#Region "Eventos"

#Region "Resize"

    ''' <summary>
    ''' Keeps the three overlay panels centred on the form whenever it is resized.
    ''' </summary>
    Private Sub frmTABELA_PRECOS_DADOS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        CentralizaObjeto(pnlVIGENCIA, Me)
        CentralizaObjeto(pnlFAIXA_PRECO, Me)
        CentralizaObjeto(pnlTIPOS_VEICULOS, Me)
    End Sub

#End Region

#Region "Avisar inconsistências"

    ''' <summary>
    ''' Brings the user to the faulty band: it selects the grid row whose first cell equals Linha,
    ''' opens it in the band panel and focuses the offending control. Any exception here is caught
    ''' and ignored.
    ''' </summary>
    Private Sub AvisoInconsistencia(ByVal Linha As Integer, ByVal c As System.Windows.Forms.Control)

        Try

            PosicionaGrid(Me.dgvGRADE, Linha)
            btnALTERAR_Click(Nothing, Nothing)
            c.Focus()
            Me.btnCONCLUIR.Enabled = True

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Fechar faixas de preço"

    Private Sub cmdFAIXA_PRECO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFAIXA_PRECO_FECHAR.Click
        Me.pnlFAIXA_PRECO.Visible = False
    End Sub

#End Region

#Region "Confirmar Faixa de Preço"

    ''' <summary>
    ''' Saves the band panel. A Tag of -1 on pnlFAIXA_PRECO means a new band; any other value is the
    ''' dtITENS index of the band being edited, whose stored struct is updated.
    ''' </summary>
    Private Sub cmdFAIXA_PRECO_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFAIXA_PRECO_OK.Click

        If (ConsisteDadosFaixaPreco() = False) Then Exit Sub

        Dim dr As DataRow
        Dim dataStruct As New TabelaPrecosItens.stuTABELAITENS
        If (CInt(pnlFAIXA_PRECO.Tag) = -1) Then
            dr = Me.dtITENS.NewRow
        Else
            dr = Me.dtITENS.Rows(CInt(pnlFAIXA_PRECO.Tag))
            dataStruct = DirectCast(dr("estrutura"), TabelaPrecosItens.stuTABELAITENS)
        End If

        dataStruct.De = Me.mskDE.Text

        ' Ate is only overwritten when it matches two digits, a colon and two digits with minutes
        ' 0–59; otherwise an edited band keeps its previous Ate.
        If ConsistirHoraFaixaItem(mskATE.Text) Then
            dataStruct.Ate = Me.mskATE.Text
        End If

        dataStruct.Valor = CType(Me.txtVALOR.Text, Double)
        If Me.txtFRACAO.Text <> "" Then
            dataStruct.Fracao = CType(Me.txtFRACAO.Text, Double)
        Else
            dataStruct.Fracao = 0
        End If

        If Me.txtREPETIR.Text <> "" Then
            dataStruct.RepetirACada = CInt(Me.txtREPETIR.Text)
        Else
            dataStruct.RepetirACada = 0
        End If
        ' The combo's item order must match the TipoValorFaixa values, since the index is cast
        ' straight to the enum.
        dataStruct.TipoValor = CType(Me.cboTIPO.SelectedIndex, TabelaPrecosItens.TipoValorFaixa)

        With dr
            .Item("valor") = dataStruct.Valor
            .Item("estrutura") = dataStruct
            ' "repetir" holds the "ordem" of the band to return to, taken from cboFAIXA, or 0 for
            ' none.
            If Me.chkFAIXA.Checked = True Then
                .Item("repetir") = Me.cboFAIXA.SelectedValue
            Else
                .Item("repetir") = 0
            End If
        End With

        ' New bands go at Count - 1, just before the "Acima de" row. With only that row present,
        ' the new band becomes row 0.
        If (CInt(pnlFAIXA_PRECO.Tag) = -1) Then Me.dtITENS.Rows.InsertAt(dr, Me.dtITENS.Rows.Count - 1)

        ' When the first real band is added, an "Acima de" band that has no Ate and a zero value
        ' is switched to Adicionado.
        If (Me.dtITENS.Rows.Count = 2) Then
            Dim stuFaixaPrecoAcimaDe As TabelaPrecosItens.stuTABELAITENS = CType(Me.dtITENS.Rows(1)("estrutura"), TabelaPrecosItens.stuTABELAITENS)
            If (stuFaixaPrecoAcimaDe.Ate = "" And stuFaixaPrecoAcimaDe.Valor = 0) Then
                stuFaixaPrecoAcimaDe.TipoValor = TabelaPrecosItens.TipoValorFaixa.Adicionado
                Me.dtITENS.Rows(1)("estrutura") = stuFaixaPrecoAcimaDe
            End If
        End If

        AjustaTabelaFaixasPrecos()

        Me.pnlFAIXA_PRECO.Visible = False

        Me.btnADICIONAR.Focus()

    End Sub

    ''' <summary>
    ''' Only the minutes group is range-checked; the hour digits are accepted as any two digits.
    ''' </summary>
    Private Function ConsistirHoraFaixaItem(ByVal hora As String) As Boolean
        Dim rgx As Regex = New Regex("^\d\d\:(\d\d)$")
        Dim match As Match = rgx.Match(hora)
        If (match.Success) Then
            If (Between(CInt(match.Groups(1).Value), 0, 59)) Then
                Return True
            End If
        End If
        Return False
    End Function

#End Region

#Region "Ajustar Horários das Tabelas"

    ''' <summary>
    ''' Rebuilds every band's start time and display texts. Row 0 starts at tolerance + 1 minutes,
    ''' and each later row starts one minute after the previous row's Ate. For example, with
    ''' tolerance 10 and row 0's Ate worth 60 minutes, row 0 starts at HoraMinutos(11) and row 1 at
    ''' HoraMinutos(61).
    ''' </summary>
    Private Sub AjustaTabelaFaixasPrecos()

        Dim i As Integer

        Dim vHORA_ATE_MINUTOS As Integer
        Dim vHORA_DE As String
        Dim sb As New StringBuilder
        Dim vDe As String
        Dim vAte As String
        Dim vAcimaDe As String
        Dim vPermiteFracao As String
        Dim vPartes As String
        Dim vRepetirCobranca As String
        Dim vRetornaFaixa As String
        Dim itemStruct As TabelaPrecosItens.stuTABELAITENS

        vDe = DLLSessao.TraduzPalavra("De", False, False)
        vAte = DLLSessao.TraduzPalavra("até", False, False)
        vAcimaDe = DLLSessao.TraduzPalavra("Acima de", False, False)
        vPermiteFracao = DLLSessao.TraduzPalavra("Permite fração em", False, False)
        vPartes = DLLSessao.TraduzPalavra("partes", False, False)
        vRepetirCobranca = DLLSessao.TraduzPalavra("Repetir cobrança a cada", False, False)
        vRetornaFaixa = DLLSessao.TraduzPalavra("Retorna para faixa ""{0}""", False, False)

        Dim vMinutos As String = DLLSessao.TraduzPalavra("minutos", False, False)

        Dim vMinTolerancia As Integer
        Integer.TryParse(Me.txtTOLERANCIA.Text, vMinTolerancia)
        ' Non-numeric tolerance text leaves vMinTolerancia at 0, so the first band then starts at
        ' HoraMinutos(1).
        vHORA_DE = HoraMinutos(vMinTolerancia + 1)

        ' Row 0's start is written first so the check in the loop finds it already equal to
        ' vHORA_DE and leaves it alone.
        itemStruct = CType(Me.dtITENS.Rows(0)("estrutura"), TabelaPrecosItens.stuTABELAITENS)
        itemStruct.De = vHORA_DE
        Me.dtITENS.Rows(0)("estrutura") = itemStruct

        For i = 0 To Me.dtITENS.Rows.Count - 1
            itemStruct = CType(Me.dtITENS.Rows(i)("estrutura"), TabelaPrecosItens.stuTABELAITENS)

            ' For rows after the first, vHORA_ATE_MINUTOS still holds the previous row's Ate in
            ' minutes, so adding one gives the next start.
            If (i <> 0) Or (i = 0 And itemStruct.De <> vHORA_DE) Then
                If i = 0 Then
                    vHORA_ATE_MINUTOS = 0
                Else
                    vHORA_ATE_MINUTOS += 1
                End If
                itemStruct.De = HoraMinutos(vHORA_ATE_MINUTOS)
            End If

            sb.Clear()
            ' The last row shows only "Acima de" with its start and does not update
            ' vHORA_ATE_MINUTOS, because it has no end.
            If i = (Me.dtITENS.Rows.Count - 1) Then
                sb.Append(vAcimaDe)
                sb.Append(" ")
                sb.Append(itemStruct.De)
            Else
                sb.Append(vDe)
                sb.Append(" ")
                sb.Append(itemStruct.De)

                sb.Append(" ")
                sb.Append(vAte)
                sb.Append(" ")
                sb.Append(itemStruct.Ate)

                vHORA_ATE_MINUTOS = Minutos(itemStruct.Ate)
            End If

            Me.dtITENS.Rows(i)("estrutura") = itemStruct
            Me.dtITENS.Rows(i)("periodo") = sb.ToString

            ' Exato is shown as "="; every other TipoValor is shown as "+".
            If itemStruct.TipoValor = TabelaPrecosItens.TipoValorFaixa.Exato Then
                Me.dtITENS.Rows(i)("tipo_valor") = "="
            Else
                Me.dtITENS.Rows(i)("tipo_valor") = "+"
            End If

            sb.Clear()

            If itemStruct.Fracao <> 0 Then

                sb.Append(vPermiteFracao)
                sb.Append(" ")
                sb.Append(itemStruct.Fracao)
                sb.Append(" ")
                sb.Append(vPartes)

            End If

            If itemStruct.RepetirACada <> 0 Then

                If sb.Length <> 0 Then

                    sb.Append(", ")

                End If

                sb.Append(vRepetirCobranca)
                sb.Append(" ")
                sb.Append(itemStruct.RepetirACada)
                sb.Append(" ")
                sb.Append(vMinutos)

            End If

            ' A nonzero "repetir" is displayed by selecting that ordem in the refreshed cboFAIXA
            ' and reading back its text. This leaves cboFAIXA positioned on the last linked band.
            Dim vORDEM As Integer = CInt(Me.dtITENS.Rows(i)("repetir"))

            If vORDEM <> 0 Then

                If sb.Length <> 0 Then

                    sb.Append(", ")

                End If

                CarregarComboFaixas()

                Me.cboFAIXA.SelectedValue = CInt(Me.dtITENS.Rows(i)("repetir"))

                sb.Append(String.Format(vRetornaFaixa, Me.cboFAIXA.Text))

            End If

            Me.dtITENS.Rows(i)("opcoes") = sb.ToString

            ' Rows without an "ordem" get the next sequence number, which is the value that other
            ' bands' "repetir" refers to.
            If (Me.dtITENS.Rows(i)("ordem").ToString = String.Empty) Then
                Me.dtITENS.Rows(i)("ordem") = PegarNumeroSequenciador()
            End If

        Next

        Me.dgvGRADE.Refresh()

    End Sub

#End Region

#Region "Valor Máximo"

    ''' <summary>
    ''' Empty text is left as it is, so the maximum value can stay blank.
    ''' </summary>
    Private Sub txtVALOR_MAXIMO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVALOR_MAXIMO.LostFocus
        If Not String.IsNullOrEmpty(txtVALOR_MAXIMO.Text) Then
            txtVALOR_MAXIMO.Text = AcertaSeparador(txtVALOR_MAXIMO.Text)
        End If
    End Sub

#End Region

#Region "Valor da Faixa"

    Private Sub txtVALOR_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVALOR.LostFocus
        Me.txtVALOR.Text = AcertaSeparador(Me.txtVALOR.Text)
    End Sub

#End Region

#Region "Cosiste dados iniciais"

    ''' <summary>
    ''' Checks the form-level fields before saving. It returns False after warning and focusing the
    ''' first failing field.
    ''' </summary>
    Private Function ConsisteDadosGeral() As Boolean

        If Me.dtITENS.Rows.Count = 0 Then

            MsgBox(DLLSessao.TraduzPalavra("Informe ao menos uma faixa de preço", False, False), MsgBoxStyle.Exclamation)
            Return False

        End If

        ' A blank or whitespace-only maximum is allowed and stored as empty text. A filled one
        ' must be numeric and not negative.
        If Me.txtVALOR_MAXIMO.Text.Trim.Length <> 0 Then

            If Not IsNumeric(Me.txtVALOR_MAXIMO.Text) OrElse CDbl(Me.txtVALOR_MAXIMO.Text) < 0 Then

                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Valor Máximo", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                Me.txtVALOR_MAXIMO.Focus()
                Return False

            End If

        Else

            Me.txtVALOR_MAXIMO.Text = ""

        End If

        ' "__:__" is the untouched mask. 1439 minutes is 23:59, the last valid time of day.
        If Me.mskINICIO.Text = "__:__" OrElse Minutos(Me.mskINICIO.Text) > 1439 Then

            MsgBox(DLLSessao.TraduzPalavra("Preencha a hora inicial corretamente", False, False), MsgBoxStyle.Exclamation)
            ' The time fields sit on the validity panel, so the panel is shown before focus is
            ' moved to them.
            Me.pnlVIGENCIA.Visible = True
            Me.mskINICIO.Focus()
            Return False

        End If

        If Me.mskFIM.Text = "__:__" OrElse Minutos(Me.mskFIM.Text) > 1439 Then

            MsgBox(DLLSessao.TraduzPalavra("Preencha a hora final corretamente", False, False), MsgBoxStyle.Exclamation)
            Me.pnlVIGENCIA.Visible = True
            Me.mskFIM.Focus()
            Return False

        End If


        Return True

    End Function
#End Region

#Region "CheckeBox Fração"

    Private Sub chkFRACAO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFRACAO.CheckedChanged

        If Me.chkFRACAO.Checked = True Then

            Me.txtFRACAO.Enabled = True

        Else

            Me.txtFRACAO.Enabled = False
            Me.txtFRACAO.Clear()

        End If

    End Sub

#End Region

#Region "CheckeBox Repetir"

    ''' <summary>
    ''' Repeat-every and return-to-band are mutually exclusive, and fraction is only offered
    ''' together with repeat.
    ''' </summary>
    Private Sub chkREPETIR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkREPETIR.CheckedChanged

        If Me.chkREPETIR.Checked = True Then
            Me.txtREPETIR.Enabled = True
            Me.chkFRACAO.Enabled = True
            Me.chkFAIXA.Enabled = False
            Me.chkFAIXA.Checked = False
        Else
            ' Enabled tells the two kinds of uncheck apart. A user uncheck clears the repeat
            ' fields. An uncheck from chkFAIXA_CheckedChanged, which disables this box first, only
            ' re-enables the other boxes.
            If Me.chkREPETIR.Enabled Then
                Me.txtREPETIR.Enabled = False
                Me.txtREPETIR.Clear()
                Me.chkFRACAO.Enabled = False
                Me.chkFRACAO.Checked = False
                Me.chkFAIXA.Enabled = True
            Else
                Me.chkFAIXA.Enabled = True
                Me.chkFRACAO.Enabled = True
            End If
        End If

    End Sub

#End Region

#Region "Vigência"

    ''' <summary>
    ''' Copies the table's eight day flags into _diasSemanaMarcados, which
    ''' SelecionarDiasSemanaVigencia later uses to check lstSEMANA.
    ''' </summary>
    Private Sub CarregarDadosVigencia(ByVal dadosTabela As TabelaPrecos.stuTABELA_PRECOS)

        _diasSemanaMarcados(DiaSemana.Segunda) = dadosTabela.Segunda
        _diasSemanaMarcados(DiaSemana.Terca) = dadosTabela.Terca
        _diasSemanaMarcados(DiaSemana.Quarta) = dadosTabela.Quarta
        _diasSemanaMarcados(DiaSemana.Quinta) = dadosTabela.Quinta
        _diasSemanaMarcados(DiaSemana.Sexta) = dadosTabela.Sexta
        _diasSemanaMarcados(DiaSemana.Sabado) = dadosTabela.Sabado
        _diasSemanaMarcados(DiaSemana.Domingo) = dadosTabela.Domingo
        _diasSemanaMarcados(DiaSemana.Feriado) = dadosTabela.Feriado

    End Sub

#End Region

#Region "Tipos de Veículos"

#Region "btnFECHAR_TIPOS_VEICULOS_Click"
    Private Sub btnFECHAR_TIPOS_VEICULOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFECHAR_TIPOS_VEICULOS.Click
        Me.pnlTIPOS_VEICULOS.Visible = False
    End Sub
#End Region

#Region "btnOK_TIPOS_VEICULOS_Click"
    Private Sub btnOK_TIPOS_VEICULOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK_TIPOS_VEICULOS.Click

        If Me.optTIPO_VEICULO_LISTA.Checked Then

            If Me.lstTIPOS_VEICULOS.CheckedItems.Count = 0 Then

                Me.optTIPO_VEICULO_TODOS.Checked = True

            ElseIf Me.lstTIPOS_VEICULOS.CheckedItems.Count = Me.lstTIPOS_VEICULOS.Items.Count Then

                Me.optTIPO_VEICULO_TODOS.Checked = True

            End If

        End If

        ' The summary text is also what AjustaSelecaoTipoVeiculos parses to restore the checks
        ' when the panel reopens.
        PreencheTextoTipoVeiculos()

        Me.pnlTIPOS_VEICULOS.Visible = False

    End Sub
#End Region

#Region "lnkALTERAR_TIPO_VEICULO_LinkClicked"
    ''' <summary>
    ''' The list is restored from the current text before its enabled state is set, and only then is
    ''' the panel shown.
    ''' </summary>
    Private Sub lnkALTERAR_TIPO_VEICULO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALTERAR_TIPO_VEICULO.LinkClicked
        AjustaSelecaoTipoVeiculos()
        AjustaListaTipoVeiculos()
        Me.pnlTIPOS_VEICULOS.Visible = True
    End Sub
#End Region

#Region "lnkALTERAR_VIGENCIA_LinkClicked"
    Private Sub lnkALTERAR_VIGENCIA_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkALTERAR_VIGENCIA.LinkClicked
        SelecionarDiasSemanaVigencia()
        Me.pnlVIGENCIA.Visible = True
    End Sub
#End Region

#Region "optTIPO_VEICULO_TODOS_CheckedChanged"
    Private Sub optTIPO_VEICULO_TODOS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTIPO_VEICULO_TODOS.CheckedChanged
        AjustaListaTipoVeiculos()
    End Sub
#End Region

#Region "AjustaListaTipoVeiculos"
    Public Sub AjustaListaTipoVeiculos()

        If Me.optTIPO_VEICULO_TODOS.Checked Then

            For i As Integer = 0 To Me.lstTIPOS_VEICULOS.Items.Count - 1
                Me.lstTIPOS_VEICULOS.SetItemChecked(i, False)
            Next

            Me.lstTIPOS_VEICULOS.Enabled = False
            Me.lstTIPOS_VEICULOS.BackColor = Color.WhiteSmoke

        Else

            Me.lstTIPOS_VEICULOS.Enabled = True
            Me.lstTIPOS_VEICULOS.BackColor = SystemColors.Window

        End If

        Me.lstTIPOS_VEICULOS.ClearSelected()

    End Sub
#End Region

#Region "optTIPO_VEICULO_LISTA_CheckedChanged"
    Private Sub optTIPO_VEICULO_LISTA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTIPO_VEICULO_LISTA.CheckedChanged
        AjustaListaTipoVeiculos()
    End Sub
#End Region

#Region "PreencheTextoTipoVeiculos"
    Private Sub PreencheTextoTipoVeiculos()

        If Me.optTIPO_VEICULO_TODOS.Checked Then

            Me.txtTIPOS_VEICULOS.Text = DLLSessao.TraduzPalavra("Todos", False, False)

        Else

            Me.txtTIPOS_VEICULOS.Text = ""

            For i As Integer = 0 To Me.lstTIPOS_VEICULOS.CheckedItems.Count - 1

                Dim rw As Data.DataRowView = CType(Me.lstTIPOS_VEICULOS.CheckedItems(i), Global.System.Data.DataRowView)

                If i <> 0 Then
                    Me.txtTIPOS_VEICULOS.Text = Me.txtTIPOS_VEICULOS.Text & ", "
                End If

                Me.txtTIPOS_VEICULOS.Text = Me.txtTIPOS_VEICULOS.Text & rw.Item(1).ToString

            Next

        End If

    End Sub

#End Region

#End Region

#End Region

#Region "Vigência"

#Region "PreencherDescricaoVigencia"
    ''' <summary>
    ''' Builds the validity summary: the time range, then the days, then the agreement.
    ''' </summary>
    Private Sub PreencherDescricaoVigencia()

        Dim vSb As New System.Text.StringBuilder

        vSb.Append(DLLSessao.TraduzPalavra("De", False, False))
        vSb.Append(" ")
        vSb.Append(Me.mskINICIO.Text)
        vSb.Append(" ")
        vSb.Append(DLLSessao.TraduzPalavra("até", False, False))
        vSb.Append(" ")
        vSb.Append(Me.mskFIM.Text)
        vSb.Append(". ")

        If Me.lstSEMANA.CheckedItems.Count = 0 OrElse Me.lstSEMANA.CheckedItems.Count = Me.lstSEMANA.Items.Count Then
            vSb.Append(DLLSessao.TraduzPalavra("Todos os Dias", False, False))
            vSb.Append(". ")
        Else
            Dim dia As String
            For i As Integer = 0 To Me.lstSEMANA.CheckedItems.Count - 1
                dia = Me.lstSEMANA.CheckedItems(i).ToString()

                If (i <> 0) Then
                    vSb.Append(", ")
                End If

                vSb.Append(dia)
            Next
            vSb.Append(". ")
        End If

        ' The first combo entry adds no agreement text; any other entry appends its name.
        If Me.cboCONVENIO.SelectedIndex <> 0 Then
            vSb.Append(DLLSessao.TraduzPalavra("Convênio", False, False))
            vSb.Append(": ")
            vSb.Append(Me.cboCONVENIO.Text)
        End If

        Me.txtVIGENCIA.Text = vSb.ToString

    End Sub
#End Region

#Region "SelecionarDiasSemanaVigencia"

    ''' <summary>
    ''' Unchecks every day, then checks each day by its index in _diasSemanaMarcados, relying on the
    ''' list order matching DiaSemana.
    ''' </summary>
    Private Sub SelecionarDiasSemanaVigencia()

        For i As Integer = 0 To lstSEMANA.Items.Count - 1
            Me.lstSEMANA.SetItemChecked(i, False)
        Next

        For i As Integer = 0 To _diasSemanaMarcados.Count - 1
            Me.lstSEMANA.SetItemChecked(i, _diasSemanaMarcados(CType(i, DiaSemana)))
        Next

    End Sub

#End Region

#End Region

#Region "AjustaSelecaoTipoVeiculos"
    Private Sub AjustaSelecaoTipoVeiculos()

        If Me.txtTIPOS_VEICULOS.Text = DLLSessao.TraduzPalavra("Todos", False, False) Then

            Me.optTIPO_VEICULO_TODOS.Checked = True

        Else

            Me.optTIPO_VEICULO_LISTA.Checked = True
            Dim vNovosTipos() As String

            For i As Integer = 0 To Me.lstTIPOS_VEICULOS.Items.Count - 1
                Me.lstTIPOS_VEICULOS.SetItemChecked(i, False)
            Next

            ' Splitting on the comma undoes the ", " joins made by PreencheTextoTipoVeiculos, and
            ' Trim removes the leftover spaces.
            vNovosTipos = Me.txtTIPOS_VEICULOS.Text.Split(CChar(","))

            For i As Integer = 0 To vNovosTipos.Length - 1
                Me.lstTIPOS_VEICULOS.SetItemChecked(Me.lstTIPOS_VEICULOS.FindStringExact(vNovosTipos(i).Trim), True)
            Next

        End If

    End Sub
#End Region

#Region "Tolerancia"

    ''' <summary>
    ''' Tolerance is normalised to a Byte, so any text that is not 0–255 becomes "0". Bands are then
    ''' rebuilt, since the first band starts at tolerance + 1.
    ''' </summary>
    Private Sub txtTOLERANCIA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTOLERANCIA.LostFocus
        Dim tolerancia As Byte
        Byte.TryParse(Me.txtTOLERANCIA.Text, tolerancia)

        Me.txtTOLERANCIA.Text = tolerancia.ToString
        AjustaTabelaFaixasPrecos()
    End Sub

#End Region

#Region "Ajuda"

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tarifas.html")
    End Sub

#End Region

#Region "Botão de Confirmação da Vigência"

    ''' <summary>
    ''' Saves the checked days into _diasSemanaMarcados by index before the summary text is
    ''' refreshed.
    ''' </summary>
    Private Sub btnVIGENCIA_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVIGENCIA_OK.Click

        For i As Integer = 0 To _diasSemanaMarcados.Count - 1
            _diasSemanaMarcados(CType(i, DiaSemana)) = Me.lstSEMANA.GetItemChecked(i)
        Next

        PreencherDescricaoVigencia()

        Me.pnlVIGENCIA.Visible = False

    End Sub

#End Region

#Region "Configurar CheckBoxes"

    Private Sub chkTARIFA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTARIFA.CheckedChanged
        Me.cboTARIFA.Enabled = Me.chkTARIFA.Checked
    End Sub

    ''' <summary>
    ''' Turning on return-to-band disables chkREPETIR before unchecking it. That order sends
    ''' chkREPETIR_CheckedChanged into its branch that only re-enables the other boxes.
    ''' </summary>
    Private Sub chkFAIXA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFAIXA.CheckedChanged
        Me.cboFAIXA.Enabled = Me.chkFAIXA.Checked
        If Me.chkFAIXA.Checked Then
            Me.chkREPETIR.Enabled = False
            Me.chkREPETIR.Checked = False
            Me.txtREPETIR.Enabled = False
            Me.txtREPETIR.Clear()
        Else
            Me.chkREPETIR.Enabled = True
        End If
    End Sub

#End Region

#Region "PegarNumeroSequenciador"
    ''' <summary>
    ''' Pre-increments, so each call returns one more than the previous value of
    ''' m_sequenciadorLinhasFaixas.
    ''' </summary>
    Private Function PegarNumeroSequenciador() As Integer
        m_sequenciadorLinhasFaixas += 1
        Return m_sequenciadorLinhasFaixas
    End Function
#End Region

#Region "Basear"
    ''' <summary>
    ''' The tariff option is only available when the table is based on Tolerancia. Otherwise it is
    ''' unchecked, which also disables cboTARIFA through chkTARIFA_CheckedChanged.
    ''' </summary>
    Private Sub cboBASEAR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBASEAR.SelectedIndexChanged
        If CByte(Me.cboBASEAR.SelectedValue) = BaseTabela.Tolerancia Then
            Me.chkTARIFA.Enabled = True
        Else
            Me.chkTARIFA.Checked = False
            Me.chkTARIFA.Enabled = False
        End If
    End Sub
#End Region

End Class
