' Validates the person form before saving and tidies two identifier fields as the user types or
' leaves them. Consiste_Dados runs its checks from top to bottom and stops at the first failure.
' Each failure shows a translated message, moves focus to the offending control, sometimes opens
' the panel that holds it, and returns False. Typed values that are not in the lookup lists may be
' inserted into their tables, after which Enche_combos reloads the lists. The method therefore has
' side effects, such as new records, cleared combos or an unchecked billing box, even when a later
' check fails.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.IO.File
Imports System.Linq
Imports System.ServiceModel
Imports DALSSoft.DiagramNET
Imports Newtonsoft.Json
Imports Galnelia.ControlsNET

Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

#Region "Consiste_Dados "
    ''' <summary>
    ''' Returns True only when every check passes. Because checks return on the first failure, the
    ''' user is shown one problem at a time, in the order below.
    ''' </summary>
    Private Function Consiste_Dados() As Boolean
        ' Created once and shared by every inclusion check below. The later spelling Restricoes
        ' refers to this same variable, because VB names are case-insensitive.
        Dim restricoes As New RestricoesCadastros(DLLSessao)
        Dim OK As Boolean

        ' The range is checked when either date mask differs from its empty pattern, so filling
        ' one date makes the other required. For example, a filled start with the end still
        ' "__/__/____" fails at the end-date check.
        If mskDATA_INI.Text <> "__/__/____" Or mskDATA_FIM.Text <> "__/__/____" Then
            If Not IsDate(mskDATA_INI.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_INI.Focus()
                Return False
            End If

            If Not IsDate(mskDATA_FIM.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_FIM.Focus()
                Return False
            End If

            ' Equal dates pass. Only a start later than the end is rejected.
            If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("A data final deve ser maior que a data inicial"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskDATA_INI.Focus()
                Return False
            End If
        End If

        ' Same rule as the dates: touching either hour mask makes both hours required and valid.
        If mskHORA_INI.Text <> "__:__" Or mskHORA_FIM.Text <> "__:__" Then
            If Not IsDate(mskHORA_INI.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskHORA_INI.Focus()
                Return False
            End If

            If Not IsDate(mskHORA_FIM.Text) Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                mskHORA_FIM.Focus()
                Return False
            End If

            ' Hour order matters only when both dates are valid and on the same day. With blank
            ' dates, or on different days, 22:00 to 06:00 is accepted.
            If IsDate(mskDATA_INI.Text) And IsDate(mskDATA_FIM.Text) Then
                If CDate(mskDATA_INI.Text) = CDate(mskDATA_FIM.Text) And CDate(mskHORA_INI.Text) > CDate(mskHORA_FIM.Text) Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("A hora final deve ser maior que a hora inicial"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    mskHORA_FIM.Focus()
                    Return False
                End If
            End If
        End If


        ' FindStringExact returns -1 when the text matches no item, so the state must be one of
        ' the list entries and cannot be free text.
        If cboESTADO.FindStringExact(cboESTADO.Text) = -1 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o estado corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboESTADO.Focus()
            Return False
        End If

        ' The environment combo is required only while this module flag is set.
        If modPUBLICO.ESPECIAL_APOIO_SPLENDOR Then
            If cboAMBIENTE.FindStringExact(cboAMBIENTE.Text) = -1 Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o ambiente corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboAMBIENTE.Focus()
                Return False
            End If

        End If

        ' An empty company is rejected. Unknown non-empty text is offered for insertion as a new
        ' company instead of being rejected outright.
        If cboEMPRESA.FindStringExact(cboEMPRESA.Text) = -1 Then
            If cboEMPRESA.Text = "" Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a empresa corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The link handler is called directly with Nothing arguments to open the
                ' additional-data panel, so it must not depend on sender or e.
                lnkADICIONAIS_LinkClicked(Nothing, Nothing)
                cboEMPRESA.Focus()
                Return False
            Else
                Dim Empresa = New Estacionamento.Empresas(DLLSessao)
                Dim dadosEmpresa = New Estacionamento.Empresas.stuEMPRESA()
                dadosEmpresa.Nome = cboEMPRESA.Text

                ' Inclusion is attempted only when VerificaRestricaoCadastro returns False for
                ' this user, the company screen and the incluir action. A True result is reported
                ' with the same message as an empty field.
                If Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Empresa, RestricoesCadastros.TiposAcao.incluir) = False Then
                    ' A return of 0 is treated as success, and any other value as failure. On
                    ' success the combos are refilled so the typed name becomes a list item, and
                    ' validation continues.
                    If Empresa.IncluirEmpresa(dadosEmpresa) = 0 Then
                        Enche_combos()
                    Else
                        MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a empresa corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        lnkADICIONAIS_LinkClicked(Nothing, Nothing)
                        cboEMPRESA.Focus()
                        Return False
                    End If
                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a empresa corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    lnkADICIONAIS_LinkClicked(Nothing, Nothing)
                    cboEMPRESA.Focus()
                    Return False
                End If
            End If
        End If

        ' Same pattern as the company check, except that failures do not open the additional-data
        ' panel.
        If cboCLASSIF.FindStringExact(cboCLASSIF.Text) = -1 Then
            If cboCLASSIF.Text = "" Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a classificação corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboCLASSIF.Focus()
                Return False
            Else
                Dim Classif = New Classificacoes(DLLSessao)
                Dim dadosClassificacao = New Classificacoes.stuCLASSIF()
                dadosClassificacao.Descricao = cboCLASSIF.Text

                If Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Classificacao, RestricoesCadastros.TiposAcao.incluir) = False Then
                    If Classif.IncluirClassificacao(dadosClassificacao) = 0 Then
                        Enche_combos()
                    Else
                        MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a classificação corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        cboCLASSIF.Focus()
                        Return False
                    End If
                Else
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a classificação corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    cboCLASSIF.Focus()
                    Return False
                End If
            End If
        End If

        ' OK ends up True when the marital status is empty or already exists in the table.
        OK = False
        Dim trans As New Consultas(DLLSessao)

        ' Marital status is looked up in the database, not in the combo items. Quotes are doubled
        ' so a description with an apostrophe is matched as a literal. An empty field is accepted,
        ' like the filters below.
        If cboESTADO_CIVIL.Text.Length = 0 OrElse trans.TemRegistros("select id from estado_civil where descricao = '" & cboESTADO_CIVIL.Text.Replace("'", "''") & "'") Then OK = True

        ' When the marital status is unknown and inclusion is allowed, the status is inserted. If
        ' the insert fails, the text is cleared and validation continues, so the record is saved
        ' with no marital status rather than failing.
        If OK = False Then
            If Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.EstadoCivil, RestricoesCadastros.TiposAcao.incluir) Then
                Dim EstadoCivil = New EstadosCivis(DLLSessao)
                Dim dadosEstadoCivil = New EstadosCivis.stuESTADOCIVIL()
                dadosEstadoCivil.Descricao = cboESTADO_CIVIL.Text

                If EstadoCivil.IncluirEstadoCivil(dadosEstadoCivil) = 0 Then
                    Enche_combos()
                Else
                    cboESTADO_CIVIL.Text = ""
                End If
            Else
                ' Only a user who may not include statuses is stopped here. The additional-data
                ' panel is made visible so the combo can take focus.
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o estado civil corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pnlADICIONAIS.Visible = True
                cboESTADO_CIVIL.Focus()
                Return False
            End If
        End If

        ' A filter is checked only when its label has text and the combo holds text that is not a
        ' list item. A blank filter is always accepted. Handling follows the marital-status rule:
        ' allowed users insert the value, and a failed insert clears it.
        If lblFILTRO1.Text <> "" AndAlso Not cboFILTRO1.Text.Length = 0 AndAlso cboFILTRO1.FindStringExact(cboFILTRO1.Text) = -1 Then
            If Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro1, RestricoesCadastros.TiposAcao.incluir) Then
                Dim Filtro1 = New Filtro1(DLLSessao)
                Dim dadosFiltro1 = New Filtro1.stuFILTRO1()
                dadosFiltro1.Descricao = cboFILTRO1.Text

                If Filtro1.IncluirFiltro1(dadosFiltro1) = 0 Then
                    Enche_combos()
                Else
                    cboFILTRO1.Text = ""
                End If
            Else
                ' The label text is placed between translated fragments as it stands, so the field
                ' name appears exactly as the label shows it.
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO1.Text & " " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pnlADICIONAIS.Visible = True
                cboFILTRO1.Focus()
                Return False
            End If
        End If

        ' Filters 2 to 5 repeat the filter 1 logic, each with its own restriction screen type and
        ' inclusion class.
        If lblFILTRO2.Text <> "" AndAlso Not cboFILTRO2.Text.Length = 0 AndAlso cboFILTRO2.FindStringExact(cboFILTRO2.Text) = -1 Then
            If Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro2, RestricoesCadastros.TiposAcao.incluir) Then
                Dim Filtro2 = New Filtro2(DLLSessao)
                Dim dadosFiltro2 = New Filtro2.stuFILTRO2()
                dadosFiltro2.Descricao = cboFILTRO2.Text

                If Filtro2.IncluirFiltro2(dadosFiltro2) = 0 Then
                    Enche_combos()
                Else
                    cboFILTRO2.Text = ""
                End If
            Else
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO2.Text & " " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pnlADICIONAIS.Visible = True
                cboFILTRO2.Focus()
                Return False
            End If
        End If

        If lblFILTRO3.Text <> "" AndAlso Not cboFILTRO3.Text.Length = 0 AndAlso cboFILTRO3.FindStringExact(cboFILTRO3.Text) = -1 Then
            If Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro3, RestricoesCadastros.TiposAcao.incluir) Then
                Dim Filtro3 = New Filtro3(DLLSessao)
                Dim dadosFiltro3 = New Filtro3.stuFILTRO3()
                dadosFiltro3.Descricao = cboFILTRO3.Text

                If Filtro3.IncluirFiltro3(dadosFiltro3) = 0 Then
                    Enche_combos()
                Else
                    cboFILTRO3.Text = ""
                End If
            Else
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO3.Text & " " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pnlADICIONAIS.Visible = True
                cboFILTRO3.Focus()
                Return False
            End If
        End If

        If lblFILTRO4.Text <> "" AndAlso Not cboFILTRO4.Text.Length = 0 AndAlso cboFILTRO4.FindStringExact(cboFILTRO4.Text) = -1 Then
            If Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro4, RestricoesCadastros.TiposAcao.incluir) Then
                Dim Filtro4 = New Filtro4(DLLSessao)
                Dim dadosFiltro4 = New Filtro4.stuFILTRO4()
                dadosFiltro4.Descricao = cboFILTRO4.Text

                If Filtro4.IncluirFiltro4(dadosFiltro4) = 0 Then
                    Enche_combos()
                Else
                    cboFILTRO4.Text = ""
                End If
            Else
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO4.Text & " " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pnlADICIONAIS.Visible = True
                cboFILTRO4.Focus()
                Return False
            End If
        End If

        If lblFILTRO5.Text <> "" AndAlso Not cboFILTRO5.Text.Length = 0 AndAlso cboFILTRO5.FindStringExact(cboFILTRO5.Text) = -1 Then
            If Not restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.Filtro5, RestricoesCadastros.TiposAcao.incluir) Then
                Dim Filtro5 = New Filtro5(DLLSessao)
                Dim dadosFiltro5 = New Filtro5.stuFILTRO5()
                dadosFiltro5.Descricao = cboFILTRO5.Text

                If Filtro5.IncluirFiltro5(dadosFiltro5) = 0 Then
                    Enche_combos()
                Else
                    cboFILTRO5.Text = ""
                End If
            Else
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " " & lblFILTRO5.Text & " " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                pnlADICIONAIS.Visible = True
                cboFILTRO5.Focus()
                Return False
            End If
        End If

        ' The schedule and access-level combos are required only when the first state entry is
        ' selected.
        If cboESTADO.SelectedIndex = 0 Then
            If cboHORARIO.FindStringExact(cboHORARIO.Text) = -1 Then
                modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Preencha o horário corretamente"), MsgBoxStyle.Exclamation)
                cboHORARIO.Focus()
                Return False
            End If
            ' A disabled access-level combo is skipped, so its text may be anything in that case.
            If cboNIVEL.Enabled AndAlso cboNIVEL.FindStringExact(cboNIVEL.Text) = -1 Then
                modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Preencha o nível de acesso corretamente"), MsgBoxStyle.Exclamation)
                cboNIVEL.Focus()
                Return False
            End If
        End If

        ' The allowed and denied process combos are checked only while the process link is
        ' visible. Each may be left empty, but typed text must match a list item.
        If lnkPROCESSOS.Visible Then
            If cboPROC_LIBERADO.Text.Length <> 0 AndAlso cboPROC_LIBERADO.FindStringExact(cboPROC_LIBERADO.Text) = -1 Then
                modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Preencha o processo corretamente"), MsgBoxStyle.Exclamation)
                lnkPROCESSOS_LinkClicked(Nothing, Nothing)
                cboPROC_LIBERADO.Focus()
                Return False
            End If

            If cboPROC_NEGADO.Text.Length <> 0 AndAlso cboPROC_NEGADO.FindStringExact(cboPROC_NEGADO.Text) = -1 Then
                modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Preencha o processo corretamente"), MsgBoxStyle.Exclamation)
                lnkPROCESSOS_LinkClicked(Nothing, Nothing)
                cboPROC_NEGADO.Focus()
                Return False
            End If
        End If

        ' Automatic billing needs an account selected from the list, since SelectedIndex -1 means
        ' no item is chosen. Both panels are shown, and BringToFront puts the billing panel above
        ' the others so the combo can be seen and focused.
        If chkGERAR_AUTO_COBRANCA.Checked And cboCONTA_BOLETO.SelectedIndex = -1 Then
            modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente uma conta"), MsgBoxStyle.Exclamation)
            pnlADICIONAIS.Visible = True
            pnlCOBRANCA.Visible = True
            pnlCOBRANCA.BringToFront()
            cboCONTA_BOLETO.Focus()
            Return False
        End If


        ' The billing-address box is not treated as an error. If every billing field is blank,
        ' with the postcode counted as blank when it equals its empty mask "_____-___", the box is
        ' silently unchecked. With only the city filled, it stays checked.
        If chkUSAR_ENDERECO_COBRANCA.Checked Then
            Dim UsarEnderecoCobranca As Boolean = False

            If txtCOBRANCA_BAIRRO.Text.Trim <> "" Then UsarEnderecoCobranca = True
            If txtCOBRANCA_CEP.Text.Trim <> "_____-___" Then UsarEnderecoCobranca = True
            If txtCOBRANCA_CIDADE.Text.Trim <> "" Then UsarEnderecoCobranca = True
            If txtCOBRANCA_ENDERECO.Text.Trim <> "" Then UsarEnderecoCobranca = True
            If txtCOBRANCA_ESTADO.Text.Trim <> "" Then UsarEnderecoCobranca = True

            If Not UsarEnderecoCobranca Then chkUSAR_ENDERECO_COBRANCA.Checked = False
        End If

        ' The bank is optional. If given, it must match an item, and the additional-data and
        ' billing panels are opened in that order to reveal the combo.
        If Not String.IsNullOrEmpty(cboBANCO.Text) Then
            If cboBANCO.FindStringExact(cboBANCO.Text) = -1 Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o") & " '" & DLLSessao.TraduzPalavra("Banco") & "' " & DLLSessao.TraduzPalavra("corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                lnkADICIONAIS_LinkClicked(Nothing, Nothing)
                lnkCOBRANCA_LinkClicked(Nothing, Nothing)
                cboBANCO.Focus()
                Return False
            End If
        End If

        ' For the state at index 2, which the message calls Livre, no row of the multiple-numbers
        ' grid may carry a non-zero nivel_id. The first such row stops validation and opens that
        ' grid's view.
        If cboESTADO.SelectedIndex = 2 And dgvVARIOS_NUMEROS.Rows.Count <> 0 Then

            For Each linha As DataGridViewRow In dgvVARIOS_NUMEROS.Rows
                If CInt(linha.Cells("nivel_id").Value) <> 0 Then
                    modPRINCIPAL.MsgBox(DLLSessao.TraduzPalavra("Não é possível usar Níveis de Acesso quando a pessoa possui estado Livre"), MsgBoxStyle.Exclamation)
                    lnkVARIOS_NUMEROS_LinkClicked(Nothing, Nothing)
                    Return False
                End If
            Next

        End If

        ' Reached only after every check has passed. Any inserts, reloads or cleared fields above
        ' have already taken effect.
        Return True
    End Function

#End Region

    ''' <summary>
    ''' When PermiteLetrasNIdentificador is False, any key that is neither a digit nor accepted by
    ''' modPRINCIPAL.CharsPermitidos is discarded by setting Handled. When the flag is True, every
    ''' key is let through.
    ''' </summary>
    Private Sub txtMATRICULA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMATRICULA.KeyPress
        If Not PermiteLetrasNIdentificador Then
            If Not Char.IsDigit(e.KeyChar) And Not modPRINCIPAL.CharsPermitidos(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on each focus loss, so the identifier that is later validated and saved is the value
    ''' returned by modPUBLICO.TiraZerosEsquerda, not the raw typed text.
    ''' </summary>
    Private Sub txtMATRICULA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMATRICULA.LostFocus
        txtMATRICULA.Text = modPUBLICO.TiraZerosEsquerda(txtMATRICULA.Text)
    End Sub

    ''' <summary>
    ''' Only text containing a comma is rebuilt through modPUBLICO.MontarNumeroCartaoComVirgula. Any
    ''' other text is left as typed.
    ''' </summary>
    Private Sub txtPROVISORIO_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPROVISORIO.LostFocus
        If txtPROVISORIO.Text.Contains(",") Then
            txtPROVISORIO.Text = modPUBLICO.MontarNumeroCartaoComVirgula(txtPROVISORIO.Text)
        End If
    End Sub

End Class
