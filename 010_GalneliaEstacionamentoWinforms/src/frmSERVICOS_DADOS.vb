''' <summary>
''' Edits one service record, either a new one or one loaded by id, and saves it through
''' Galnelia.Comum.Servicos. On Load the form is positioned and translated, and its combos are
''' filled. CarregaDados then copies a stored record into the controls and sets ID_SERVICO, which
''' later decides between insert and update. The change handlers of the generation combo and of the
''' three check boxes enable, disable and clear their dependent fields, so the order in which values
''' are written matters. On Concluir the password is checked and the service type is resolved,
''' creating it if needed; the controls are then read back into a stuSERVICO, and the backend's
''' result code becomes either a message with focus on the field or a grid refresh and close.
''' </summary>
Public Class frmSERVICOS_DADOS

    ''' <summary>
    ''' Holds the id of the record being edited; 0 means a new service, and btnCONCLUIR_Click calls
    ''' IncluirServico in that case instead of AlterarServico.
    ''' </summary>
    Dim ID_SERVICO As Integer = 0

    Public Sub CarregaDados(ByVal xID As Integer)

        Dim tmpSERVICOS As Galnelia.Comum.Servicos
        Dim tmpDadosServico As Galnelia.Comum.Servicos.stuSERVICO
        Dim tmpUSUARIOS As Galnelia.Comum.Usuarios

        Dim ExisteIgnorarDias As Boolean = False

        Cursor.Current = Cursors.WaitCursor

        tmpSERVICOS = New Galnelia.Comum.Servicos(DLLSessao)
        tmpDadosServico = New Galnelia.Comum.Servicos.stuSERVICO
        tmpUSUARIOS = New Galnelia.Comum.Usuarios(DLLSessao)

        ' When the id is not found, nothing is filled and ID_SERVICO stays 0, so a later save
        ' inserts a new record.
        If tmpSERVICOS.LocalizarServico(xID, tmpDadosServico) Then

            ID_SERVICO = xID

            txtDESCRICAO.Text = tmpDadosServico.Descricao

            ' The type is passed as its id in text form, so the combo must already be bound by
            ' EncheCombos for a match.
            Procura_Item_Combo(cboTIPO_SERVICO, tmpDadosServico.TipoServicoID.ToString)

            ' An instructor id of 0 or less means none; the Tag holds the id that
            ' btnCONCLUIR_Click reads back.
            If tmpDadosServico.InstrutorID > 0 Then

                Dim tmpPESSOAS = New Galnelia.Estacionamento.Pessoas(DLLSessao)
                txtINSTRUTOR.Text = tmpPESSOAS.RetornaNome(tmpDadosServico.InstrutorID)
                txtINSTRUTOR.Tag = tmpDadosServico.InstrutorID

            Else

                txtINSTRUTOR.Text = ""
                txtINSTRUTOR.Tag = Nothing

            End If

            txtVALOR.Text = Comum.modPUBLICO.AcertaSeparador(tmpDadosServico.Valor)

            txtDESCONTO.Text = Comum.modPUBLICO.AcertaSeparador(tmpDadosServico.Desconto)

            ' The generation is selected before the due day and interval are written because the
            ' combo's change handler resets txtINTERVALO and clears txtDIA_VENCIMENTO; filling
            ' them first would have them overwritten.
            Procura_Item_Combo(cboGERACAO, CByte(tmpDadosServico.Geracao).ToString)

            If tmpDadosServico.Geracao = Comum.Servicos.TipoGeracao.Periodica Then

                txtDIA_VENCIMENTO.Text = tmpDadosServico.DiaVencimento.ToString

                txtINTERVALO.Text = tmpDadosServico.Intervalo.ToString

                ' Or is used without short-circuit, so all eight flags are evaluated. If none is
                ' set, the check box and list are left as they are, and IgnorarAntes is not loaded
                ' either.
                If tmpDadosServico.IgnorarSeg Or tmpDadosServico.IgnorarTer Or tmpDadosServico.IgnorarQua Or tmpDadosServico.IgnorarQui Or
                   tmpDadosServico.IgnorarSex Or tmpDadosServico.IgnorarSab Or tmpDadosServico.IgnorarDom Or tmpDadosServico.IgnorarFer Then
                    ExisteIgnorarDias = True
                End If

                If ExisteIgnorarDias Then

                    ' Checked is set before the items so that the handler enables the list first;
                    ' unchecking it later would clear every item.
                    chkIGNORAR_DIAS.Checked = True

                    lstIGNORAR_DIAS.SetItemChecked(0, tmpDadosServico.IgnorarSeg)
                    lstIGNORAR_DIAS.SetItemChecked(1, tmpDadosServico.IgnorarTer)
                    lstIGNORAR_DIAS.SetItemChecked(2, tmpDadosServico.IgnorarQua)
                    lstIGNORAR_DIAS.SetItemChecked(3, tmpDadosServico.IgnorarQui)
                    lstIGNORAR_DIAS.SetItemChecked(4, tmpDadosServico.IgnorarSex)
                    lstIGNORAR_DIAS.SetItemChecked(5, tmpDadosServico.IgnorarSab)
                    lstIGNORAR_DIAS.SetItemChecked(6, tmpDadosServico.IgnorarDom)
                    lstIGNORAR_DIAS.SetItemChecked(7, tmpDadosServico.IgnorarFer)

                    chkIGNORAR_ANTES.Checked = tmpDadosServico.IgnorarAntes

                End If

            End If

            ' Each check box is set before its text fields, since unchecking through the handler
            ' empties those fields and writing the text first would be lost.
            chkBLOQUEAR_ACESSO.Checked = tmpDadosServico.BloquearAcesso

            If tmpDadosServico.BloquearAcesso Then
                txtBLOQUEIO_TOLERANCIA.Text = tmpDadosServico.BloquearTolerancia.ToString
            End If

            chkCOBRAR_MULTA_JUROS.Checked = tmpDadosServico.CobrarMultaJuros

            If tmpDadosServico.CobrarMultaJuros Then
                txtMULTA.Text = tmpDadosServico.Multa.ToString
                txtJUROS.Text = tmpDadosServico.Juros.ToString
                txtTOLERANCIA_MULTA.Text = tmpDadosServico.ToleranciaMulta.ToString
            End If

            txtINCLUIDO.Text = tmpUSUARIOS.RetornaNome(tmpDadosServico.ControleReg.CriacaoIDUsuario) & " - " & tmpDadosServico.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")

            ' An alteration user id of 0 means the record was never changed, so txtALTERADO stays
            ' as it was.
            If (tmpDadosServico.ControleReg.AlteracaoIDUsuario <> 0) Then
                txtALTERADO.Text = tmpUSUARIOS.RetornaNome(tmpDadosServico.ControleReg.AlteracaoIDUsuario) & " - " & tmpDadosServico.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            pnlUSUARIOS.Visible = True
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar", False, False)
            txtDESCRICAO.Focus()

            Dim RestricoesCadastros = New Galnelia.Comum.RestricoesCadastros(DLLSessao)

            ' Save is disabled when the current user has an edit restriction on the Servicos
            ' screen, which leaves the form view-only.
            btnCONCLUIR.Enabled = Not RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.Servicos, Comum.RestricoesCadastros.TiposAcao.Editar)

        End If

        Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Positioning and translation run before the combos are filled, so the combos' translated
    ''' captions are added to an already translated form.
    ''' </summary>
    Private Sub frmSERVICOS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AjustaTela()

        EncheCombos()

    End Sub
    Private Sub AjustaTela()


        ' Fixed screen position in pixels; the ignore-days panel is then centered over the form
        ' and is shown later by the link.
        Me.Top = 30
        Me.Left = 110

        CentralizaObjeto(pnlIGNORAR_DIAS, Me)

        DLLSessao.TraduzTela(Me, Nothing, False, False)

        Me.Text &= " " & DLLSessao.TraduzPalavra("Serviços", False, False)

        ' Places the status label 8 pixels to the right of Label1, whatever width Label1 has after
        ' translation.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        lblPERCENTUAL_MULTA.Text = "%"
        lblPERCENTUAL_JUROS.Text = "% " & DLLSessao.TraduzPalavra("ao dia", False, False)

    End Sub
    ''' <summary>
    ''' Can run more than once, from Load and from ConsisteDados after a new type is created. The
    ''' current text of each combo is saved before rebinding and then searched again, so the user's
    ''' choice survives the refresh.
    ''' </summary>
    Private Sub EncheCombos()

        Dim tmpCON As New Comum.Consultas(DLLSessao)

        ' Types are read from the database in description order; their id becomes SelectedValue
        ' and is saved as TipoServicoID.
        Dim xTabela As DataTable = tmpCON.RetornaTabela("select id, descricao from tipos_servicos order by descricao", 0, False)
        Dim xValor As String

        xValor = cboTIPO_SERVICO.Text

        cboTIPO_SERVICO.DataSource = xTabela
        cboTIPO_SERVICO.DisplayMember = "descricao"
        cboTIPO_SERVICO.ValueMember = "id"

        ' When the saved text is not found, the first type is chosen as long as the list has
        ' items; an empty table leaves the index at -1.
        cboTIPO_SERVICO.SelectedIndex = cboTIPO_SERVICO.FindStringExact(xValor)
        If cboTIPO_SERVICO.Items.Count > 0 And cboTIPO_SERVICO.SelectedIndex = -1 Then
            cboTIPO_SERVICO.SelectedIndex = 0
        End If


        ' Generation modes come from a table built in memory, with Byte ids cast from TipoGeracao,
        ' so CByte(SelectedValue) compares directly with the enum.
        xTabela = New DataTable

        xTabela.Columns.Add("id", GetType(Byte))
        xTabela.Columns.Add("descricao", GetType(String))

        xTabela.Rows.Add(New Object() {CByte(Comum.Servicos.TipoGeracao.Periodica), DLLSessao.TraduzPalavra("Periódica", False, False)})
        xTabela.Rows.Add(New Object() {CByte(Comum.Servicos.TipoGeracao.Manual), DLLSessao.TraduzPalavra("Manual", False, False)})
        xTabela.Rows.Add(New Object() {CByte(Comum.Servicos.TipoGeracao.AoIncluir), DLLSessao.TraduzPalavra("Ao Incluir Na Pessoa", False, False)})

        xValor = cboGERACAO.Text
        Dim xIntervalo As String = txtINTERVALO.Text

        ' DisplayMember and ValueMember are set before DataSource, so that when binding raises
        ' SelectedIndexChanged the handler already reads the Byte id as SelectedValue.
        cboGERACAO.DisplayMember = "descricao"
        cboGERACAO.ValueMember = "id"
        cboGERACAO.DataSource = xTabela

        ' On first load the text is empty and no item matches, so index 0 (Periódica) is chosen.
        cboGERACAO.SelectedIndex = cboGERACAO.FindStringExact(xValor)
        If cboGERACAO.SelectedIndex = -1 Then
            cboGERACAO.SelectedIndex = 0
        Else
            ' The previous selection was found again, so the interval the handler overwrote
            ' during binding is put back.
            txtINTERVALO.Text = xIntervalo
        End If

        ' The day items are added only once, so repeated calls do not duplicate them. Index order
        ' 0 to 7 (Seg, Ter, Qua, Qui, Sex, Sab, Dom, Fer) is the order CarregaDados and
        ' btnCONCLUIR_Click rely on.
        If lstIGNORAR_DIAS.Items.Count = 0 Then

            With lstIGNORAR_DIAS.Items

                .Add(DLLSessao.TraduzPalavra("Segundas", False, False))
                .Add(DLLSessao.TraduzPalavra("Terças", False, False))
                .Add(DLLSessao.TraduzPalavra("Quartas", False, False))
                .Add(DLLSessao.TraduzPalavra("Quintas", False, False))
                .Add(DLLSessao.TraduzPalavra("Sextas", False, False))
                .Add(DLLSessao.TraduzPalavra("Sábados", False, False))
                .Add(DLLSessao.TraduzPalavra("Domingos", False, False))
                .Add(DLLSessao.TraduzPalavra("Feriados", False, False))

            End With

        End If

    End Sub
    ''' <summary>
    ''' Only periodic generation uses a due day, an interval and ignored days. For periodic the
    ''' interval defaults to "1"; any other mode clears and disables those fields. It also hides the
    ''' panel and unchecks chkIGNORAR_DIAS, whose own handler then clears every day.
    ''' </summary>
    Private Sub cboGERACAO_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboGERACAO.SelectedIndexChanged

        If CByte(cboGERACAO.SelectedValue) = Comum.Servicos.TipoGeracao.Periodica Then
            txtDIA_VENCIMENTO.Enabled = True
            txtINTERVALO.Enabled = True
            txtINTERVALO.Text = "1"
            lnkIGNORAR_DIAS.Enabled = True
        Else
            txtDIA_VENCIMENTO.Enabled = False
            txtDIA_VENCIMENTO.Text = ""
            txtINTERVALO.Enabled = False
            txtINTERVALO.Text = ""
            lnkIGNORAR_DIAS.Enabled = False
            pnlIGNORAR_DIAS.Visible = False
            chkIGNORAR_DIAS.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Unchecking empties the tolerance, so at save time the Byte.TryParse on it fails and stores
    ''' 0.
    ''' </summary>
    Private Sub chkBLOQUEAR_ACESSO_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkBLOQUEAR_ACESSO.CheckedChanged

        If chkBLOQUEAR_ACESSO.Checked Then
            txtBLOQUEIO_TOLERANCIA.Enabled = True
        Else
            txtBLOQUEIO_TOLERANCIA.Enabled = False
            txtBLOQUEIO_TOLERANCIA.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Unchecking empties fine, interest and tolerance, which then parse to 0 when the record is
    ''' saved.
    ''' </summary>
    Private Sub chkCOBRAR_MULTA_JUROS_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkCOBRAR_MULTA_JUROS.CheckedChanged

        If chkCOBRAR_MULTA_JUROS.Checked Then
            txtJUROS.Enabled = True
            txtMULTA.Enabled = True
            txtTOLERANCIA_MULTA.Enabled = True
        Else
            txtJUROS.Enabled = False
            txtMULTA.Enabled = False
            txtTOLERANCIA_MULTA.Enabled = False
            txtJUROS.Text = ""
            txtMULTA.Text = ""
            txtTOLERANCIA_MULTA.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Unchecking clears every day and the "before" option, so no hidden flag is still set when the
    ''' list is read back at save time.
    ''' </summary>
    Private Sub chkIGNORAR_DIAS_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkIGNORAR_DIAS.CheckedChanged

        If chkIGNORAR_DIAS.Checked Then
            chkIGNORAR_ANTES.Enabled = True
            lstIGNORAR_DIAS.Enabled = True
        Else

            chkIGNORAR_ANTES.Enabled = False
            chkIGNORAR_ANTES.Checked = False

            lstIGNORAR_DIAS.Enabled = False

            For i As Integer = 0 To lstIGNORAR_DIAS.Items.Count - 1
                lstIGNORAR_DIAS.SetItemChecked(i, False)
            Next

        End If

    End Sub
    Private Sub btnIGNORAR_DIAS_FECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnIGNORAR_DIAS_FECHAR.Click

        pnlIGNORAR_DIAS.Visible = False

    End Sub
    ''' <summary>
    ''' BringToFront puts the panel above the other controls before it is shown;
    ''' btnIGNORAR_DIAS_FECHAR only hides it again and keeps the selections.
    ''' </summary>
    Private Sub lnkIGNORAR_DIAS_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIGNORAR_DIAS.LinkClicked

        pnlIGNORAR_DIAS.BringToFront()
        pnlIGNORAR_DIAS.Visible = True

    End Sub
    ''' <summary>
    ''' The text is normalized through AcertaSeparador when focus leaves, so the value saved later
    ''' is in the same form as the one shown.
    ''' </summary>
    Private Sub txtVALOR_LostFocus(sender As Object, e As System.EventArgs) Handles txtVALOR.LostFocus

        txtVALOR.Text = Comum.modPUBLICO.AcertaSeparador(txtVALOR.Text)

        ' Keeps only the leftmost 10 characters, matching MaxLength. For example, a 12-character
        ' result loses its last 2.
        If txtVALOR.Text.Length > 10 Then
            txtVALOR.Text = txtVALOR.Text.Substring(0, 10)
        End If

    End Sub
    Private Sub txtDESCONTO_LostFocus(sender As Object, e As System.EventArgs) Handles txtDESCONTO.LostFocus

        txtDESCONTO.Text = Comum.modPUBLICO.AcertaSeparador(txtDESCONTO.Text)

        ' Same 10-character cut as Valor; for example, an 11-character result keeps its first 10.
        If txtDESCONTO.Text.Length > 10 Then
            txtDESCONTO.Text = txtDESCONTO.Text.Substring(0, 10)
        End If

    End Sub
    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Resolves the typed service type before saving. An exact match in the list passes. A name the
    ''' database knows but the list lacks triggers a refresh. An unknown name is created as a new
    ''' type unless the user is restricted from registering types. Returns False, after a message
    ''' and focus where relevant, when the type cannot be resolved.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        Dim RestricoesCadastros = New Galnelia.Comum.RestricoesCadastros(DLLSessao)
        ' Typed text is matched exactly against the list, so a name that differs from an item only
        ' in case or spacing is not treated as selected.
        cboTIPO_SERVICO.SelectedIndex = cboTIPO_SERVICO.FindStringExact(cboTIPO_SERVICO.Text)

        If cboTIPO_SERVICO.SelectedIndex = -1 Then

            Dim tmpTIPOS_SERVICOS = New Galnelia.Comum.TiposServicos(DLLSessao)
            ' A returned id of 0 means no type with this name exists yet.
            If tmpTIPOS_SERVICOS.RetornaID(cboTIPO_SERVICO.Text) = 0 Then

                If RestricoesCadastros.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TipoServico, Comum.RestricoesCadastros.TiposAcao.Cadastrar) Then
                    MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "' " & DLLSessao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
                    cboTIPO_SERVICO.Focus()
                    Return False
                End If

                Dim tmpDADOS As New Galnelia.Comum.TiposServicos.stuTIPO_SERVICO
                tmpDADOS.Descricao = cboTIPO_SERVICO.Text

                Select Case tmpTIPOS_SERVICOS.IncluirTipoServico(tmpDADOS)

                    Case Comum.TiposServicos.ResultadoGravacaoTipoServico.CaracteresInvalidos
                        MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                        cboTIPO_SERVICO.Focus()
                        Return False
                    Case Comum.TiposServicos.ResultadoGravacaoTipoServico.CadastroDuplicado
                        MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo de Serviço", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrado com este nome", False, False), MsgBoxStyle.Exclamation)
                        cboTIPO_SERVICO.Focus()
                        Return False
                    Case Comum.TiposServicos.ResultadoGravacaoTipoServico.CampoNaoPreenchido
                        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo", False, False) & "'", MsgBoxStyle.Exclamation)
                        cboTIPO_SERVICO.Focus()
                        Return False
                    Case Comum.TiposServicos.ResultadoGravacaoTipoServico.EstruturaIncorreta
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Return False
                    Case Comum.TiposServicos.ResultadoGravacaoTipoServico.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Return False
                    Case Comum.TiposServicos.ResultadoGravacaoTipoServico.Sucesso
                        ' Rebinding includes the new type, and EncheCombos reselects it by the
                        ' typed text, so SelectedValue then holds its id.
                        EncheCombos()
                End Select

            Else
                ' The type exists in the database but not in the bound list, so the list is
                ' reloaded to pick it up.
                EncheCombos()
            End If

        End If

        Return True

    End Function
    Private Sub btnCONCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnCONCLUIR.Click

        Dim tmpSERVICOS As Galnelia.Comum.Servicos
        Dim tmpSERVICO As Galnelia.Comum.Servicos.stuSERVICO
        Dim Resultado As Galnelia.Comum.Servicos.ResultadoGravacaoServico

        ' The password check comes first; failing it, or failing ConsisteDados, leaves the form
        ' open with nothing saved.
        If Not Testa_Senha(Comum.Usuarios.TipoSenha.Tabelas) Then Exit Sub

        If Not (ConsisteDados()) Then
            Exit Sub
        End If

        tmpSERVICOS = New Galnelia.Comum.Servicos(DLLSessao)
        tmpSERVICO = New Galnelia.Comum.Servicos.stuSERVICO

        tmpSERVICO.Descricao = txtDESCRICAO.Text

        ' Valid only after ConsisteDados has matched or created the type, which makes this the id
        ' of the chosen row.
        tmpSERVICO.TipoServicoID = cboTIPO_SERVICO.SelectedValue

        ' A cleared Tag is Nothing, which VB converts to 0 for an Integer, meaning no instructor.
        tmpSERVICO.InstrutorID = txtINSTRUTOR.Tag

        tmpSERVICO.Valor = Comum.modPUBLICO.AcertaSeparador(txtVALOR.Text)

        tmpSERVICO.Desconto = Comum.modPUBLICO.AcertaSeparador(txtDESCONTO.Text)

        tmpSERVICO.Geracao = CByte(cboGERACAO.SelectedValue)

        If tmpSERVICO.Geracao = Comum.Servicos.TipoGeracao.Periodica Then

            ' IsNumeric passes text such as "300", but Byte.TryParse then fails because it exceeds
            ' 255, and it leaves 0 in the field.
            If IsNumeric(txtDIA_VENCIMENTO.Text) Then Byte.TryParse(txtDIA_VENCIMENTO.Text, tmpSERVICO.DiaVencimento)

            If IsNumeric(txtINTERVALO.Text) Then Byte.TryParse(txtINTERVALO.Text, tmpSERVICO.Intervalo)

            ' Ignore flags are copied only when the option is checked; otherwise they keep the
            ' False of the new structure.
            If chkIGNORAR_DIAS.Checked = True Then

                tmpSERVICO.IgnorarSeg = lstIGNORAR_DIAS.GetItemChecked(0)
                tmpSERVICO.IgnorarTer = lstIGNORAR_DIAS.GetItemChecked(1)
                tmpSERVICO.IgnorarQua = lstIGNORAR_DIAS.GetItemChecked(2)
                tmpSERVICO.IgnorarQui = lstIGNORAR_DIAS.GetItemChecked(3)
                tmpSERVICO.IgnorarSex = lstIGNORAR_DIAS.GetItemChecked(4)
                tmpSERVICO.IgnorarSab = lstIGNORAR_DIAS.GetItemChecked(5)
                tmpSERVICO.IgnorarDom = lstIGNORAR_DIAS.GetItemChecked(6)
                tmpSERVICO.IgnorarFer = lstIGNORAR_DIAS.GetItemChecked(7)
                tmpSERVICO.IgnorarAntes = chkIGNORAR_ANTES.Checked

            End If

        End If

        tmpSERVICO.BloquearAcesso = chkBLOQUEAR_ACESSO.Checked

        ' Parsed even when blocking is off; the handler has cleared the text then, so the parse
        ' fails and stores 0.
        Byte.TryParse(txtBLOQUEIO_TOLERANCIA.Text, tmpSERVICO.BloquearTolerancia)

        tmpSERVICO.CobrarMultaJuros = chkCOBRAR_MULTA_JUROS.Checked
        Double.TryParse(txtMULTA.Text, tmpSERVICO.Multa)
        Double.TryParse(txtJUROS.Text, tmpSERVICO.Juros)
        Integer.TryParse(txtTOLERANCIA_MULTA.Text, tmpSERVICO.ToleranciaMulta)

        ' ID_SERVICO chooses the call: 0 inserts, any other value updates that record.
        If ID_SERVICO = 0 Then

            Resultado = tmpSERVICOS.IncluirServico(tmpSERVICO)

        Else

            Resultado = tmpSERVICOS.AlterarServico(ID_SERVICO, tmpSERVICO)

        End If

        ' Each failure code shows a translated message and, for most codes, moves focus to the
        ' related field while the form stays open for correction. Only Sucesso refreshes the list
        ' form's grid and closes this one.
        Select Case Resultado

            Case Comum.Servicos.ResultadoGravacaoServico.CaracteresInvalidos

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Descrição", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos() & ".", MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.CadastroDuplicado

                MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " '" & DLLSessao.TraduzPalavra("Serviço", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição", False, False) & ".", MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.CodigoNaoPreenchido

                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Descrição", False, False) & ".", MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.ValorDescontoNegativo

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Desconto", False, False) & " " & DLLSessao.TraduzPalavra("deve ser positivo", False, False).ToLower & ".", MsgBoxStyle.Exclamation)
                txtVALOR.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.ValorNegativo

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Valor", False, False) & " " & DLLSessao.TraduzPalavra("deve ser positivo", False, False).ToLower & ".", MsgBoxStyle.Exclamation)
                txtVALOR.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.MultaNegativa

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Multa", False, False) & " " & DLLSessao.TraduzPalavra("deve ser positivo", False, False).ToLower & ".", MsgBoxStyle.Exclamation)
                txtMULTA.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.JurosNegativa

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Juros", False, False) & " " & DLLSessao.TraduzPalavra("deve ser positivo", False, False).ToLower & ".", MsgBoxStyle.Exclamation)
                txtJUROS.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.ToleranciaMultaNegativa

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Tolerância", False, False) & " " & DLLSessao.TraduzPalavra("deve ser positivo", False, False).ToLower & ".", MsgBoxStyle.Exclamation)
                txtTOLERANCIA_MULTA.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.TipoServicoInvalido

                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Tipo", False, False) & ".", MsgBoxStyle.Exclamation)
                cboTIPO_SERVICO.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.DiaVencimentoInvalido

                MsgBox(DLLSessao.TraduzPalavra("O dia do vencimento deve ser entre 1 e 31", False, False) & ".", MsgBoxStyle.Exclamation)
                txtDIA_VENCIMENTO.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.IntervaloInvalido

                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Intervalo", False, False) & " " & DLLSessao.TraduzPalavra("deve ser maior do que zero", False, False).ToLower & ".", MsgBoxStyle.Exclamation)
                txtINTERVALO.Focus()

            Case Comum.Servicos.ResultadoGravacaoServico.EstruturaIncorreta

                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False) & ".", MsgBoxStyle.Exclamation)

            Case Comum.Servicos.ResultadoGravacaoServico.UsuarioNaoEncontrado

                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False) & ".", MsgBoxStyle.Exclamation)

            Case Comum.Servicos.ResultadoGravacaoServico.Sucesso

                ' The grid on the services list form is reloaded before closing, so the saved
                ' change shows there.
                My.Forms.frmSERVICOS.AtualizaGrade()

                Me.Close()

        End Select


    End Sub
    ''' <summary>
    ''' A returned id of 0 or less means the search was closed without a choice, and the current
    ''' instructor is kept.
    ''' </summary>
    Private Sub btnINSTRUTOR_PROCURAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnINSTRUTOR_PROCURAR.Click

        Dim PessoaID = AbrePessoasProcura(0, False)
        If PessoaID > 0 Then
            Dim tmpPESSOAS = New Galnelia.Estacionamento.Pessoas(DLLSessao)
            txtINSTRUTOR.Text = tmpPESSOAS.RetornaNome(PessoaID)
            txtINSTRUTOR.Tag = PessoaID
        End If

    End Sub
    ''' <summary>
    ''' Clearing the Tag makes the next save store InstrutorID 0.
    ''' </summary>
    Private Sub btnINSTRUTOR_LIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINSTRUTOR_LIMPAR.Click

        txtINSTRUTOR.Text = ""
        txtINSTRUTOR.Tag = Nothing

    End Sub

    ''' <summary>
    ''' Opens the program's help page for this screen through the session object.
    ''' </summary>
    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("servios.html")
    End Sub
End Class
