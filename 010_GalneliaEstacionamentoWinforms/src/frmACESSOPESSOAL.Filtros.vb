' Fills the filter controls of a personnel access screen from lookup tables, limited by the
' current user's restrictions, then narrows the people list and builds reports. EncherCombos loads
' every combo and finishes by binding the people combo through PrepararComboPessoas.
' AplicarFiltros first checks the time range with ConsistirFiltrosDatas and resets unmatched combo
' text to a valid index. It then rebuilds dataTablePessoas in ListarPessoas, calls
' CarregarDados(True) and hides the panel. The field listaPessoasRestrita carries state between
' ListarPessoas calls. GerarRelatorio loads the report data and definition, then runs
' ParametrosThreadDataTable.ProcessRel on the form's thread through Invoke.
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento
Imports Stimulsoft.Report

Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

#Region "Funções do Programa"

    'Função para jogar os dados das tabelas auxiliares nos combos
    Private Sub EncherCombos()
        ' Each combo saves its current text before it is rebound and restores the selection by
        ' exact text match afterwards, so calling this again keeps the user's choices wherever the
        ' item still exists.
        Dim Consulta As New Consultas(DLLSessao)
        Dim usu As New Usuarios(DLLSessao)
        Dim s As String
        Dim t As String
        Dim DT As DataTable
        Dim dr As DataRow

        ' The restriction string is appended right after "where id in", so it must already be a
        ' complete SQL list; an empty string means no restriction and no where clause is added.
        s = usu.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
        If s <> "" Then
            s = " where id in " + s
        End If

        'Trazendo as empresas
        DT = Consulta.RetornaTabela("Select id, nome, nome as c from empresas" & s & " order by nome", 0, False)
        ' The "all" row gets id 0 and an empty sort column c. Sorting the view on c puts the empty
        ' string before every name, so "all" is index 0 and the rest stay in name order.
        ' ListarPessoas relies on index 0 meaning "all".
        DT.Rows.Add(0, DLLSessao.TraduzPalavra("Todas", False, False), "")
        DT.DefaultView.Sort = "c"

        With cboEMPRESA
            s = .Text
            .DataSource = DT
            .DisplayMember = "nome"
            .ValueMember = "id"
            ' Trim(s).Length is an Integer used as a condition, so any nonzero length counts as
            ' True. If the saved text is no longer in the list, FindStringExact returns -1 and the
            ' combo is left with no selection. AplicarFiltros later resets it to 0.
            If Trim(s).Length Then
                .SelectedIndex = .FindStringExact(s)
            Else
                .SelectedIndex = 0
            End If
        End With

        s = usu.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If s <> "" Then
            s = " where id in " + s
        End If

        'Coleção das classificações
        With cboCLASSIF
            ' The text is read before DataSource is replaced, because rebinding changes what the
            ' combo shows.
            t = .Text
            DT = Consulta.RetornaTabela("Select id, descricao, descricao as c from classificacoes" & s & " order by descricao", 0, False)
            DT.Rows.Add(0, DLLSessao.TraduzPalavra("Todas", False, False), "")
            DT.DefaultView.Sort = "c"
            .DataSource = DT
            .DisplayMember = "descricao"
            .ValueMember = "id"
            If Trim(t).Length Then
                .SelectedIndex = .FindStringExact(t)
            Else
                .SelectedIndex = 0
            End If
        End With

        'Equipamentos
        With lstEQUIPAMENTOS
            ' Checked ids are wrapped as ",id," so the later Contains test matches whole ids only.
            ' For example, checking ids 1 and 12 gives ",1,,12,", in which ",2," is not found.
            Dim checkeditems = New System.Text.StringBuilder()
            Dim i As Integer = 0
            For i = 0 To .Items.Count - 1
                If (.GetItemChecked(i)) Then
                    ' SelectedValue only reports the selected item, so each checked item is
                    ' selected in turn to read its id; the selection moves as a side effect.
                    .SelectedIndex = i
                    checkeditems.Append(",")
                    checkeditems.Append(.SelectedValue)
                    checkeditems.Append(",")
                End If
            Next
            t = checkeditems.ToString

            s = usu.RetornaRestricoesEquipamentos(DLLSessao.DadosUsuario.ID)
            If s <> "" Then
                s = " where id in " + s
            End If
            ' The equipment restriction works like the company one. The same table is bound to
            ' both the checked list and cboEQUIPAMENTO, so both offer the same equipment.
            DT = Consulta.RetornaTabela("SELECT ID, DESCRICAO FROM EQUIPAMENTOS" & s & " ORDER BY DESCRICAO", 0, False)
            .DataSource = DT
            .DisplayMember = "descricao"
            .ValueMember = "id"

            ' After rebinding, each row is selected again to read its id and is rechecked if that
            ' id was checked before. Check marks survive the reload, and ids that are no longer
            ' allowed simply drop out.
            For i = 0 To .Items.Count - 1
                .SelectedIndex = i
                If t.Contains("," & .SelectedValue & ",") Then
                    lstEQUIPAMENTOS.SetItemChecked(i, True)
                End If
            Next

        End With

        With cboEQUIPAMENTO
            .DataSource = DT
            .DisplayMember = "descricao"
            .ValueMember = "id"
        End With

        With cboTIPOREGISTRO
            s = .Text
            ' The options are a fixed array of translated labels with "all" at index 0, so the
            ' saved text is matched against the translated wording.
            .DataSource = {DLLSessao.TraduzPalavra("Todos", False, False), DLLSessao.TraduzPalavra("Negados", False, False),
                    DLLSessao.TraduzPalavra("Entradas", False, False), DLLSessao.TraduzPalavra("Saídas", False, False)}
            If Trim(s).Length Then
                .SelectedIndex = .FindStringExact(s)
            Else
                .SelectedIndex = 0
            End If
        End With

        With cboTIPOREGISTROPANELREGISTRO
            s = .Text
            ' Unlike the filter combo above, this list has no "all" entry; index 0 is the first
            ' real record type.
            .DataSource = {DLLSessao.TraduzPalavra("Negado", False, False), DLLSessao.TraduzPalavra("Entrada", False, False),
            DLLSessao.TraduzPalavra("Saída", False, False)}
            If Trim(s).Length Then
                .SelectedIndex = .FindStringExact(s)
            Else
                .SelectedIndex = 0
            End If
        End With

        'Trazendo o primeiro filtro
        If lblFILTRO1.Text <> "" Then
            ' A filter combo is loaded only when its label has a caption, otherwise it stays
            ' unbound. Here the "all" row is inserted at position 0 rather than sorted in, and an
            ' unmatched saved text falls back to index 0 instead of staying at -1.
            With cboFILTRO1
                s = .Text
                DT = Consulta.RetornaTabela("select id, descricao from filtro1 order by descricao", 0, False)
                dr = DT.NewRow

                dr.Item("id") = 0
                dr.Item("descricao") = DLLSessao.TraduzPalavra("Todos", False, False)
                DT.Rows.InsertAt(dr, 0)

                .DataSource = DT
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(s)
                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'Trazendo o segundo filtro
        If lblFILTRO2.Text <> "" Then
            With cboFILTRO2
                s = .Text
                DT = Consulta.RetornaTabela("select id, descricao from filtro2 order by descricao", 0, False)
                dr = DT.NewRow

                dr.Item("id") = 0
                dr.Item("descricao") = DLLSessao.TraduzPalavra("Todos", False, False)
                DT.Rows.InsertAt(dr, 0)

                .DataSource = DT
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(s)
                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'Trazendo o terceiro filtro
        If lblFILTRO3.Text <> "" Then
            With cboFILTRO3
                s = .Text
                DT = Consulta.RetornaTabela("select id, descricao from filtro3 order by descricao", 0, False)
                dr = DT.NewRow

                dr.Item("id") = 0
                dr.Item("descricao") = DLLSessao.TraduzPalavra("Todos", False, False)
                DT.Rows.InsertAt(dr, 0)

                .DataSource = DT
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(s)
                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'Trazendo o quarto filtro
        If lblFILTRO4.Text <> "" Then
            With cboFILTRO4
                s = .Text
                DT = Consulta.RetornaTabela("select id, descricao from filtro4 order by descricao", 0, False)
                dr = DT.NewRow

                dr.Item("id") = 0
                dr.Item("descricao") = DLLSessao.TraduzPalavra("Todos", False, False)
                DT.Rows.InsertAt(dr, 0)

                .DataSource = DT
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(s)
                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        'Trazendo o quinto filtro
        If lblFILTRO5.Text <> "" Then
            With cboFILTRO5
                s = .Text
                DT = Consulta.RetornaTabela("select id, descricao from filtro5 order by descricao", 0, False)
                dr = DT.NewRow

                dr.Item("id") = 0
                dr.Item("descricao") = DLLSessao.TraduzPalavra("Todos", False, False)
                DT.Rows.InsertAt(dr, 0)

                .DataSource = DT
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(s)
                If .SelectedIndex = -1 Then .SelectedIndex = 0
            End With
        End If

        ' Rebinds the people combo to whatever dataTablePessoas currently holds.
        PrepararComboPessoas()

    End Sub


    ''' <summary>
    ''' Called both after the lookup load and after each new person query, because ListarPessoas
    ''' replaces dataTablePessoas with a new table that must be bound again.
    ''' </summary>
    Private Sub PrepararComboPessoas()
        With cboNOME
            .DataSource = dataTablePessoas
            .ValueMember = "id"
            .DisplayMember = "nome"
        End With
    End Sub

    Private Function ConsistirFiltrosDatas() As Boolean

        ' "__:__:__" is the empty mask, so validation runs only when at least one time was typed.
        ' With just one filled, the other fails IsDate; with both empty the check passes.
        If mskHORA_INI.Text <> "__:__:__" Or mskHORA_FIM.Text <> "__:__:__" Then

            If Not IsDate(mskHORA_INI.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha a Hora Inicial corretamente", False, False), MsgBoxStyle.Exclamation)
                mskHORA_INI.Focus()
                Return False
            End If

            If Not IsDate(mskHORA_FIM.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha a Hora Final corretamente", False, False), MsgBoxStyle.Exclamation)
                mskHORA_FIM.Focus()
                Return False
            End If

            ' Both strings carry only a time, so CDate gives them the same default date and only
            ' the times are compared. For example, 18:00:00 to 08:00:00 is rejected, while equal
            ' times pass.
            If CDate(mskHORA_INI.Text) > CDate(mskHORA_FIM.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("A Hora Inicial deve ser menor que a Hora Final", False, False), MsgBoxStyle.Exclamation)
                mskHORA_FIM.Focus()
                Return False
            End If

        End If

        Return True

    End Function

    Private Sub AplicarFiltros()

        ' If validation fails nothing is changed and the panel stays open.
        If Not ConsistirFiltrosDatas() Then Exit Sub

        Dim index As Integer
        ' Text typed freely that matches no item is reset to index 0 ("all"), so only a real list
        ' entry reaches the person query.
        With cboCLASSIF
            index = .FindStringExact(.Text)
            If index = -1 Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With

        With cboEMPRESA
            index = .FindStringExact(.Text)
            If index = -1 Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With

        With cboTIPOREGISTRO
            index = .FindStringExact(.Text)
            If index = -1 Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With

        With cboFILTRO1
            index = .FindStringExact(.Text)
            ' The And mixes a Boolean with an Integer. With True as -1 the result equals the item
            ' count, so it is nonzero only when index is -1 and the combo has items. An unloaded
            ' filter therefore keeps -1 instead of being forced to index 0.
            If (index = -1) And (.Items.Count) Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With
        With cboFILTRO2
            index = .FindStringExact(.Text)
            If (index = -1) And (.Items.Count) Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With
        With cboFILTRO3
            index = .FindStringExact(.Text)
            If (index = -1) And (.Items.Count) Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With
        With cboFILTRO4
            index = .FindStringExact(.Text)
            If (index = -1) And (.Items.Count) Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With
        With cboFILTRO5
            index = .FindStringExact(.Text)
            If (index = -1) And (.Items.Count) Then .SelectedIndex = 0 Else .SelectedIndex = index
        End With

        ' The people table is rebuilt before CarregarDados(True) is called.
        ListarPessoas()
        CarregarDados(True)

        'Esconde o painel
        pnlFILTROS.Visible = False

    End Sub

    ''' <summary>
    ''' True when the last person query added at least one condition. It forces a new query even
    ''' when every combo is back on "all", so a narrowed list can widen again.
    ''' </summary>
    Private listaPessoasRestrita As Boolean

    Private Sub ListarPessoas()

        ' Index 0 is always the "all" row and unused filters sit at -1, so only a real choice
        ' counts. When nothing narrows the list and it was not narrowed before, dataTablePessoas
        ' keeps its previous rows.
        If cboCLASSIF.SelectedIndex > 0 Or cboEMPRESA.SelectedIndex > 0 Or
         cboFILTRO1.SelectedIndex > 0 Or cboFILTRO2.SelectedIndex > 0 Or
         cboFILTRO3.SelectedIndex > 0 Or cboFILTRO4.SelectedIndex > 0 Or
         cboFILTRO5.SelectedIndex > 0 Or listaPessoasRestrita Then
            Dim Consulta As New Consultas(DLLSessao)
            Dim usu As New Usuarios(DLLSessao)
            Dim SQL As New Text.StringBuilder
            Dim tmpstr As String

            ' Tag holds 0 while the list is rebuilt and is set back to Nothing at the end. tmpint
            ' keeps the previously selected person id, or 0 if nothing was selected, so it can be
            ' found again.
            cboNOME.Tag = 0
            Dim tmpint As Integer = cboNOME.SelectedValue
            SQL.Append("Select id,nome from pessoas where estado <> ")
            SQL.Append(EstadoPessoa.Inativo.ToString())
            SQL.Append(" and ")

            ' A condition gets " and " before it only if the text already holds " = " or " in ".
            ' For example, classification 4 and company 9 give "classificacao_id = 4 and
            ' empresa_id = 9".
            If cboCLASSIF.SelectedIndex <> 0 Then
                SQL.Append(" classificacao_id = ")
                SQL.Append(cboCLASSIF.SelectedValue)
            Else
                ' With "all" chosen, the user's allowed classifications still apply as an in list.
                tmpstr = usu.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
                If tmpstr <> "" Then
                    SQL.Append(" classificacao_id in ")
                    SQL.Append(tmpstr)
                End If
            End If

            If cboEMPRESA.SelectedIndex <> 0 Then
                If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                SQL.Append(" empresa_id = ")
                SQL.Append(cboEMPRESA.SelectedValue)
            Else
                ' As with classification, "all" companies still honours the user's company
                ' restriction.
                tmpstr = usu.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
                If tmpstr <> "" Then
                    If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                    SQL.Append(" empresa_id in ")
                    SQL.Append(tmpstr)
                End If
            End If

            ' Filters use > 0, so both "all" (0) and an unloaded filter (-1) add nothing.
            If cboFILTRO1.SelectedIndex > 0 Then
                If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                SQL.Append(" filtro1_id = ")
                SQL.Append(cboFILTRO1.SelectedValue)
            End If

            If cboFILTRO2.SelectedIndex > 0 Then
                If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                SQL.Append(" filtro2_id = ")
                SQL.Append(cboFILTRO2.SelectedValue)
            End If

            If cboFILTRO3.SelectedIndex > 0 Then
                If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                SQL.Append(" filtro3_id = ")
                SQL.Append(cboFILTRO3.SelectedValue)
            End If

            If cboFILTRO4.SelectedIndex > 0 Then
                If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                SQL.Append(" filtro4_id = ")
                SQL.Append(cboFILTRO4.SelectedValue)
            End If

            If cboFILTRO5.SelectedIndex > 0 Then
                If SQL.ToString.Contains(" = ") Or SQL.ToString.ToLower.Contains(" in ") Then SQL.Append(" and ")
                SQL.Append(" filtro5_id = ")
                SQL.Append(cboFILTRO5.SelectedValue)
            End If

            ' If no condition was appended, the text still ends with " and ", so " 1 = 1"
            ' completes the where clause and the list is marked unrestricted. A user restriction
            ' alone counts as restricted.
            listaPessoasRestrita = Not SQL.ToString.EndsWith(" and ")
            If Not listaPessoasRestrita Then SQL.Append(" 1 = 1")
            SQL.Append(" order by nome")

            ' AdManual is added to the new table here and is not returned by the query.
            dataTablePessoas = Consulta.RetornaTabela(SQL.ToString, 0, False)
            dataTablePessoas.Columns.Add("AdManual", GetType(Boolean))
            PrepararComboPessoas()

            ' The previous person is looked up by id in the new list; when Procura_Item_Combo
            ' returns False the selection is cleared.
            If Procura_Item_Combo(cboNOME, Convert.ToString(tmpint)) = False Then
                cboNOME.SelectedIndex = -1
            End If

            cboNOME.Enabled = True
            cboNOME.Tag = Nothing
        End If

    End Sub

    Private Sub CarregarFoto()
        Dim ctrlPessoas As New Galnelia.Estacionamento.Pessoas(DLLSessao)

        Try
            ' Any error while loading the photo is ignored, and imgFOTO is left empty.
            imgFOTO.Image = ctrlPessoas.AbreFoto(cboNOME.SelectedValue, 1)
        Catch ex As Exception
            imgFOTO.Image = Nothing
        End Try


        ' Repaints the picture at once, whether a photo loaded or not.
        imgFOTO.Refresh()
    End Sub

    Private Sub GerarRelatorio(dataInicio As DateTime, dataFim As DateTime, subtitulo As String, PessoaID As Integer,
                               Optional horaInicio As String = "", Optional horaFim As String = "",
                               Optional filtroTipoRegistro As Integer = 0, Optional equipamentos As String = "",
                               Optional camposAdicionais As Boolean = False, Optional mostrarDiasEmBranco As Boolean = False,
                               Optional EmpresaID As Integer = 0, Optional ClassificacaoID As Integer = 0, Optional Filtro1ID As Integer = 0,
                               Optional Filtro2ID As Integer = 0, Optional Filtro3ID As Integer = 0, Optional Filtro4ID As Integer = 0,
                               Optional Filtro5ID As Integer = 0,
                               Optional listaPessoas As Integer() = Nothing)

        ' Runs the data query and loads the report definition first; only the final processing
        ' step is marshalled to the form's thread.
        Dim paramlst As New ParametrosThread()
        paramlst.form = Me
        paramlst.subtitulo = subtitulo

        Try

            Dim parametros As New ParametrosThreadDataTable()
            parametros.parent = paramlst

            Dim rCtrl As New Relatorios(DLLSessao)
            parametros.stiReport = New StiReport()

            ' optLISTAGEM selects the listing report; otherwise the presence report is built. Both
            ' receive the same arguments, with the ninth fixed at False.
            If optLISTAGEM.Checked Then
                parametros.dt = rCtrl.DtAcessosPessoal(dataInicio, dataFim, PessoaID, horaInicio, horaFim,
                                                      filtroTipoRegistro, equipamentos, camposAdicionais, False, mostrarDiasEmBranco, EmpresaID, ClassificacaoID,
                                                      Filtro1ID, Filtro2ID, Filtro3ID, Filtro4ID, Filtro5ID, listaPessoas)
                parametros.stiReport.Load(My.Resources.rel_acessos_pessoa_listagem)
            Else
                parametros.dt = rCtrl.DtAcessosPessoalRelPresenca(dataInicio, dataFim, PessoaID, horaInicio, horaFim,
                                                      filtroTipoRegistro, equipamentos, camposAdicionais, False, mostrarDiasEmBranco, EmpresaID, ClassificacaoID,
                                                      Filtro1ID, Filtro2ID, Filtro3ID, Filtro4ID, Filtro5ID, listaPessoas)
                parametros.stiReport.Load(My.Resources.rel_acessos_pessoa_presencas)
            End If

            ' Invoke waits until ProcessRel finishes on the form's thread. Errors from the
            ' queries, the report load or ProcessRel are all passed to GravaErro.
            Me.Invoke(New ThreadStart(AddressOf parametros.ProcessRel))
        Catch ex As Exception
            GravaErro(ex)
        End Try

    End Sub

#End Region


End Class
