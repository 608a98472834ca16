' Loads and displays one person's access records for a date range, and builds the matching export
' filters from the same screen controls. AjustarTela prepares the screen once: it hides links by
' permission, names or hides the custom filter combos, shrinks the panels and restores the last
' saved period. CarregarDados validates the person and dates, queries the records into the grid,
' hides internal columns, then calls PintarCelulas and AtivarDados and saves the period that
' AjustarTela reads back. RetornaFiltrosRelatorio and CarregarDados build the equipment list from
' the checked items in the same way.
Imports System.Text
Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CDate raises an exception when a date box does not hold a parseable date; CarregarDados
    ''' checks with IsDate before its own CDate calls, but this function does not.
    ''' </summary>
    Private Function RetornaFiltrosRelatorio() As Galnelia.Estacionamento.ExportacaoAcessos.FiltrosExportacao
        Dim filtros As New Galnelia.Estacionamento.ExportacaoAcessos.FiltrosExportacao

        With filtros
            .DataInicio = CDate(mskDATA_INI.Text)
            .DataFim = CDate(mskDATA_FIM.Text)
            .HoraInicio = mskHORA_INI.Text
            .HoraFim = mskHORA_FIM.Text
            .MostrarDiasEmBranco = chkINCLUIR_DIAS_EM_BRANCO.Checked
            ' The combo's item order must match the enum's values, since the selected position is
            ' cast directly; with nothing selected the index is -1.
            .TipoRegistro = CType(cboTIPOREGISTRO.SelectedIndex, Estacionamento.EventosRegistrosEstacionamento.TipoRegistro)
            .EmpresaId = CInt(cboEMPRESA.SelectedValue)
            .ClassificacaoId = CInt(cboCLASSIF.SelectedValue)

            ' Position 0 is taken as "no filter", so the id is set only for a later entry and
            ' otherwise keeps the default of FiltrosExportacao.
            If cboFILTRO1.SelectedIndex > 0 Then
                .Filtro1Id = CInt(cboFILTRO1.SelectedValue)
            End If
            If cboFILTRO2.SelectedIndex > 0 Then
                .Filtro2Id = CInt(cboFILTRO2.SelectedValue)
            End If
            If cboFILTRO3.SelectedIndex > 0 Then
                .Filtro3Id = CInt(cboFILTRO3.SelectedValue)
            End If
            If cboFILTRO4.SelectedIndex > 0 Then
                .Filtro4Id = CInt(cboFILTRO4.SelectedValue)
            End If
            If cboFILTRO5.SelectedIndex > 0 Then
                .Filtro5Id = CInt(cboFILTRO5.SelectedValue)
            End If

            .ListaAdicionalPessoasId = MontarListaPessoasAdManual()

            'Relação de Equipamentos
            Dim sbEquipamentos As New StringBuilder
            ' SelectedValue is read by selecting each checked item, which leaves the list
            ' selection on the last checked item. Example: checked items with values 3 and 7 give
            ' "3, 7, " before the trailing separator is removed.
            For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
                If lstEQUIPAMENTOS.GetItemChecked(i) = True Then
                    lstEQUIPAMENTOS.SelectedIndex = i
                    sbEquipamentos.Append(lstEQUIPAMENTOS.SelectedValue)
                    sbEquipamentos.Append(", ")
                End If
            Next
            ' Drops the final ", "; with nothing checked the result is an empty string.
            If sbEquipamentos.Length <> 0 Then
                sbEquipamentos.Remove(sbEquipamentos.Length - 2, 2)
            End If
            .Equipamentos = sbEquipamentos.ToString()
        End With

        Return filtros
    End Function

    Private Sub IncluiPessoa(ByVal Nome As String, ByVal ID As Integer, ByVal AdicionadoManualmente As Boolean)
        ' Values are added by position, so this order must match the columns of dataTablePessoas.
        dataTablePessoas.Rows.Add(New Object() {ID, Nome, AdicionadoManualmente})
    End Sub

    'Modificar tamanho das telas
    Private Sub AjustarTela()
        ' Each call subtracts 25 again, so repeated calls keep shrinking the panel.
        pnlREGISTRO.Height = pnlREGISTRO.Height - 25

        'BLOQUEIO DE ACESSO
        If DLLSessao.DadosUsuario.Administrador = False Then
            lnkINCLUIR.Visible = False
            lnkALTERAR.Visible = False
            lnkEXCLUIR.Visible = False
        End If

        'NOMEAR FILTROS PERSONALIZADOS

        lblFILTRO1.Text = DLLSessao.LerConfig("Nome_Filtro1")
        ' An empty configured name hides the combo; the label stays, with empty text.
        If lblFILTRO1.Text = "" Then cboFILTRO1.Visible = False
        lblFILTRO2.Text = DLLSessao.LerConfig("Nome_Filtro2")
        If lblFILTRO2.Text = "" Then cboFILTRO2.Visible = False
        lblFILTRO3.Text = DLLSessao.LerConfig("Nome_Filtro3")
        If lblFILTRO3.Text = "" Then cboFILTRO3.Visible = False
        lblFILTRO4.Text = DLLSessao.LerConfig("Nome_Filtro4")
        If lblFILTRO4.Text = "" Then cboFILTRO4.Visible = False
        lblFILTRO5.Text = DLLSessao.LerConfig("Nome_Filtro5")
        If lblFILTRO5.Text = "" Then cboFILTRO5.Visible = False

        'MODIFICAR ALTURA DO PAINEL PARA O NÚMERO DE FILTROS UTILIZADOS
        If lblFILTRO5.Text = "" Then
            ' Only labels 5, then 4 or 3, then 2 or 1 are checked. Example: filter 5 unnamed but 3
            ' named gives -50; only 1 or 2 named gives -100; none gives -150. If filter 5 is named
            ' the height is unchanged.
            If lblFILTRO4.Text <> "" Or lblFILTRO3.Text <> "" Then
                pnlFILTROS.Height = pnlFILTROS.Height - 50
            Else
                If lblFILTRO2.Text <> "" Or lblFILTRO1.Text <> "" Then
                    pnlFILTROS.Height = pnlFILTROS.Height - 100
                Else
                    pnlFILTROS.Height = pnlFILTROS.Height - 150
                End If
            End If
        End If

        Dim Usuarios As New Galnelia.Comum.Usuarios(DLLSessao)

        'PERMISSÃO CADASTRO DE PESSOAS
        If Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2PESSOA") OrElse Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1CADASTRO") Then
            ' The link is hidden when either the person menu or the registration menu is
            ' restricted for this user.
            lnkCONSULTA_CADASTRO.Visible = False
        End If

        If Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu2REL_IMAGENS") OrElse Usuarios.VerificaMenuRestrito(DLLSessao.DadosUsuario.ID, "mnu1RELATORIO") Then
        End If

        ' The saved value has the form "start;end". A missing setting fails at Split, and a value
        ' without ';' sets the start date and then fails at Datas(1); both are caught and the
        ' boxes keep what they already hold.
        Try
            Dim Periodo As String = My.Settings.UltimoPeriodoAcessoPessoal
            Dim Datas = Periodo.Split(";"c)
            mskDATA_INI.Text = Datas(0)
            mskDATA_FIM.Text = Datas(1)
        Catch ex As Exception
            'não faz nada
        End Try

        Me.Location = New Point(0, 0)
        ' Sizes the form from the main window's current size, less fixed margins.
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)
    End Sub

    'Limpar campos editáveis
    Private Sub LimparCampos()
        dgvGRADE.DataSource = Nothing
        imgFOTO.Image = Nothing

        lblTOTAL.Text = "0"
        lblNEGADOS.Text = "0"
    End Sub

    ''' <summary>
    ''' With silencioso set, messages and focus changes are skipped, but the same checks still stop
    ''' the load. Only a missing person clears the grid; date failures leave the previous results
    ''' shown.
    ''' </summary>
    Private Sub CarregarDados(Optional ByVal silencioso As Boolean = False)
        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim dtRETORNO As DataTable

        Dim sbEquipamentos As New StringBuilder

        If cboNOME.SelectedIndex = -1 Then
            If Not silencioso Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione uma pessoa corretamente"), MsgBoxStyle.Exclamation)
            End If
            LimparCampos()
            Exit Sub
        End If

        If Not IsDate(mskDATA_INI.Text) Then
            If Not silencioso Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data de início corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
            Exit Sub
        End If

        If Not IsDate(mskDATA_FIM.Text) Then
            If Not silencioso Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve informar a data final corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()
            End If
            Exit Sub
        End If

        ' Compares the parsed dates, not the text, so the order of day and month in the box does
        ' not matter here.
        If CDate(mskDATA_INI.Text) > CDate(mskDATA_FIM.Text) Then
            If Not silencioso Then
                MsgBox(DLLSessao.TraduzPalavra("A data inicial deve ser menor que a data final"), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
            End If
            Exit Sub
        End If

        ' Builds the same comma-separated list as RetornaFiltrosRelatorio, so a change to the
        ' format has to be made in both places.
        For i As Integer = 0 To lstEQUIPAMENTOS.Items.Count - 1
            If lstEQUIPAMENTOS.GetItemChecked(i) = True Then
                lstEQUIPAMENTOS.SelectedIndex = i
                sbEquipamentos.Append(lstEQUIPAMENTOS.SelectedValue)
                sbEquipamentos.Append(", ")
            End If
        Next
        If sbEquipamentos.Length <> 0 Then
            sbEquipamentos.Remove(sbEquipamentos.Length - 2, 2)
        End If

        dtRETORNO = relatorios.DtAcessosPessoal(CDate(mskDATA_INI.Text), CDate(mskDATA_FIM.Text), CInt(cboNOME.SelectedValue), mskHORA_INI.Text,
            mskHORA_FIM.Text, CType(cboTIPOREGISTRO.SelectedIndex, Estacionamento.EventosRegistrosEstacionamento.TipoRegistro), sbEquipamentos.ToString()).DataTable

        With dgvGRADE
            .DataSource = dtRETORNO

            ' pnlVAZIO is the empty-result notice, shown only when the query returned no rows.
            If .Rows.Count = 0 Then pnlVAZIO.Visible = True Else pnlVAZIO.Visible = False

            ' Each named column must exist in the returned table; only "obs" is checked with IsNot
            ' Nothing before use.
            .Columns("id").Visible = False
            .Columns("data").HeaderText = DLLSessao.TraduzPalavra("Data")
            .Columns("data").Width = 110

            .Columns("hora").Visible = False
            .Columns("nome_equipamento").HeaderText = DLLSessao.TraduzPalavra("Equipamento")
            .Columns("nome_equipamento").Width = 290

            .Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
            .Columns("descricao").Width = 290

            .Columns("pessoa_id").Visible = False

            .Columns("hora_c").HeaderText = DLLSessao.TraduzPalavra("Hora")
            .Columns("hora_c").Width = 110
            ' Moves the time column to display position 2, whatever its position in the returned
            ' table.
            .Columns("hora_c").DisplayIndex = 2
            .Columns("hora_c").Visible = True

            .Columns("obs_pessoa").Visible = False
            .Columns("tipo").Visible = False

            .Columns("filtro1").Visible = False
            .Columns("filtro2").Visible = False
            .Columns("filtro3").Visible = False
            .Columns("filtro4").Visible = False
            .Columns("filtro5").Visible = False
            .Columns("hora_c").Visible = True
            .Columns("duracao").Visible = False
            If .Columns("obs") IsNot Nothing Then
                .Columns("obs").Visible = False
            End If
            .Columns("empresa_id").Visible = False

            ' The total counts every returned row, denied ones included.
            lblTOTAL.Text = .Rows.Count.ToString()
        End With

        ' Must run after DataSource is set, because it reads the "tipo" value from the grid rows.
        PintarCelulas()
        ' Printing and the edit links are enabled only after a load that passed every check.
        AtivarDados(True)

        MsgTestaSistemaRegistrado()

        Try
            ' The period is saved only after a load that passed validation, and AjustarTela reads
            ' it back on the next opening.
            My.Settings.UltimoPeriodoAcessoPessoal = mskDATA_INI.Text & ";" & mskDATA_FIM.Text
            My.Settings.Save()
        Catch ex As Exception
            'não faz nada
        End Try
    End Sub

    Private Sub AtivarDados(ByVal acao As Boolean)
        btnIMPRIMIR.Enabled = acao
        lnkCONSULTA_CADASTRO.Enabled = acao
        lnkINCLUIR.Enabled = acao
        lnkALTERAR.Enabled = acao
        lnkEXCLUIR.Enabled = acao
    End Sub

    Private Sub PintarCelulas()
        Dim iLinha, iCelula, iNegados As Integer
        With dgvGRADE
            For iLinha = 0 To .Rows.Count - 1
                ' A "tipo" of 1 marks a denied access: the whole row is painted red and counted. A
                ' null value in "tipo" makes CByte raise an exception.
                If CByte(.Rows(iLinha).Cells("tipo").Value) = 1 Then
                    iNegados += 1
                    For iCelula = 0 To .Columns.Count - 1
                        .Rows(iLinha).Cells(iCelula).Style.ForeColor = Color.Red
                    Next
                End If
            Next
        End With
        ' The count of denied rows becomes the label text through implicit conversion to a string.
        lblNEGADOS.Text = iNegados
    End Sub

End Class
