Imports Galnelia.Comum

''' <summary>
''' Lists occurrences and edits them in a panel on the same form. Load binds the guard, place and
''' type combos and the people checklist, then fills the grid. AbrePainel fills the panel from a
''' stored occurrence, or with defaults for a new one, and shows it. Concluir reads the panel back
''' into a record, inserts or updates it according to xID_OCORRENCIA, and on OK hides the panel and
''' reloads the grid. Excluir deletes the selected rows, and after every reload the quick-search
''' text is applied again, so a filter the user typed survives.
''' </summary>
Public Class frmOCORRENCIAS

    ''' <summary>0 while a new occurrence is being typed; the id of the one loaded otherwise.</summary>
    Dim xID_OCORRENCIA As Integer = 0

    Private Sub frmOCORRENCIAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The wait cursor covers the four queries and the grid load below.
        Cursor.Current = Cursors.WaitCursor

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.toolTipOcorrencias)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Ocorrências")
        Me.Label2.Left = Me.Label1.Left + Me.Label1.Width + 8
        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim CONSULTAS As New Consultas(DLLSessao)
        ' Guards come from pessoas with nome aliased as descricao, so one helper can bind all
        ' three combos by the same column names.
        PreencheCombo(cboVIGILANTE, CONSULTAS.RetornaTabela("select id, nome as descricao from pessoas order by nome"))
        PreencheCombo(cboLOCAL, CONSULTAS.RetornaTabela("select id, descricao from locais order by descricao"))
        PreencheCombo(cboTIPO, CONSULTAS.RetornaTabela("select id, descricao from tipos_ocorrencias order by descricao"))
        ' The checklist draws on the same pessoas table, and its checked ids become the people
        ' involved.
        clbPESSOAS.DataSource = CONSULTAS.RetornaTabela("select id, nome from pessoas order by nome")
        clbPESSOAS.DisplayMember = "nome"
        clbPESSOAS.ValueMember = "id"

        AtualizaGrade()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' SelectedIndex -1 leaves each combo empty after binding, so a field nobody chose is visibly
    ''' blank.
    ''' </summary>
    Private Sub PreencheCombo(ByVal combo As ComboBox, ByVal tabela As DataTable)
        combo.DataSource = tabela
        combo.DisplayMember = "descricao"
        combo.ValueMember = "id"
        combo.SelectedIndex = -1
    End Sub

    Public Sub AtualizaGrade()

        Dim CONSULTAS As New Consultas(DLLSessao)

        ' The left joins keep occurrences whose guard, place or type is missing. The newest date
        ' and hour come first.
        Me.dgvGRADE.DataSource = CONSULTAS.RetornaTabela("select o.id, o.data, o.hora, p.nome as vigilante, l.descricao as local_descricao, t.descricao as tipo, o.descricao " &
                                                         "from ocorrencias o left join pessoas p on p.id = o.vigilante_id left join locais l on l.id = o.local_id " &
                                                         "left join tipos_ocorrencias t on t.id = o.tipo_ocorrencia_id order by o.data desc, o.hora desc")

        With Me.dgvGRADE.Columns
            ' id stays in the grid, hidden, because opening and deleting read it from the row.
            ' hora is hidden as well.
            .Item("id").Visible = False
            .Item("data").HeaderText = DLLSessao.TraduzPalavra("Data")
            .Item("hora").Visible = False
            .Item("vigilante").HeaderText = DLLSessao.TraduzPalavra("Vigilante")
            .Item("local_descricao").HeaderText = DLLSessao.TraduzPalavra("Local")
            .Item("tipo").HeaderText = DLLSessao.TraduzPalavra("Tipo de ocorrência")
            .Item("descricao").HeaderText = DLLSessao.TraduzPalavra("Descrição")
        End With

        ' Reapplying the quick-search text keeps the user's filter after the data source is
        ' replaced.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

    End Sub

    ''' <summary>
    ''' An id of 0, or one that LocalizarOcorrencia does not find, opens a new occurrence with
    ''' default values.
    ''' </summary>
    Private Sub AbrePainel(ByVal xID As Integer)

        Dim dados As New Ocorrencias.stOcorrencia
        ' Resetting first means an id left from an earlier edit never survives a failed lookup.
        xID_OCORRENCIA = 0
        If xID <> 0 AndAlso New Ocorrencias(DLLSessao).LocalizarOcorrencia(xID, dados) Then xID_OCORRENCIA = xID

        If xID_OCORRENCIA = 0 Then
            dados.Data = Today
            ' Hora holds seconds since midnight, rounded by CInt: at 14:30:15 it is 52215.
            dados.Hora = CInt(Now.TimeOfDay.TotalSeconds)
        End If

        dtpDATA.Value = dados.Data
        ' Only the first five characters of the text from HoraSegundos go to the mask. Concluir
        ' turns the mask text back into seconds with Segundos.
        mskHORA.Text = modPUBLICO.HoraSegundos(dados.Hora).Substring(0, 5)
        cboVIGILANTE.SelectedValue = dados.VigilanteId
        ' For a new occurrence the selection is cleared, so no guard, place or type is
        ' preselected.
        If xID_OCORRENCIA = 0 Then cboVIGILANTE.SelectedIndex = -1
        cboLOCAL.SelectedValue = dados.LocalId
        If xID_OCORRENCIA = 0 Then cboLOCAL.SelectedIndex = -1
        cboTIPO.SelectedValue = dados.TipoOcorrenciaId
        If xID_OCORRENCIA = 0 Then cboTIPO.SelectedIndex = -1
        txtCOMPLEMENTO.Text = dados.LocalComplemento
        txtDESCRICAO.Text = dados.Descricao
        For i As Integer = 0 To clbPESSOAS.Items.Count - 1
            Dim id As Integer = CInt(CType(clbPESSOAS.Items(i), DataRowView)("id"))
            ' When PessoasEnvolvidas is Nothing, every box ends unchecked.
            clbPESSOAS.SetItemChecked(i, dados.PessoasEnvolvidas IsNot Nothing AndAlso dados.PessoasEnvolvidas.Contains(id))
        Next

        ' The status label shows Incluir or Editar according to whether the lookup found the
        ' occurrence.
        Label2.Text = DLLSessao.TraduzPalavra(If(xID_OCORRENCIA = 0, "Incluir", "Editar"))
        pnlDADOS.Visible = True
        pnlDADOS.BringToFront()
        dtpDATA.Focus()

    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' Saving needs the Habilitacao password and stops silently without it.
        If Not Testa_Senha(Usuarios.TipoSenha.Habilitacao) Then Exit Sub

        Dim dados As New Ocorrencias.stOcorrencia
        ' Only the date part of the picker is kept; the hour is stored separately as seconds.
        dados.Data = dtpDATA.Value.Date
        dados.Hora = modPUBLICO.Segundos(mskHORA.Text)
        ' A combo with nothing selected is sent as id 0.
        dados.VigilanteId = If(cboVIGILANTE.SelectedIndex < 0, 0, CInt(cboVIGILANTE.SelectedValue))
        dados.LocalId = If(cboLOCAL.SelectedIndex < 0, 0, CInt(cboLOCAL.SelectedValue))
        dados.TipoOcorrenciaId = If(cboTIPO.SelectedIndex < 0, 0, CInt(cboTIPO.SelectedValue))
        dados.LocalComplemento = txtCOMPLEMENTO.Text
        dados.Descricao = txtDESCRICAO.Text
        ' A new list is always built, so an occurrence with nobody checked is saved with an empty
        ' list.
        dados.PessoasEnvolvidas = New List(Of Integer)
        For Each item As DataRowView In clbPESSOAS.CheckedItems
            dados.PessoasEnvolvidas.Add(CInt(item("id")))
        Next

        Dim bll As New Ocorrencias(DLLSessao)
        Dim resultado As Ocorrencias.ResultadoGravacaoOcorrencia
        If xID_OCORRENCIA = 0 Then
            resultado = bll.IncluirOcorrencia(dados)
        Else
            resultado = bll.AlterarOcorrencia(xID_OCORRENCIA, dados)
        End If

        ' Only OK hides the panel. Every failure keeps the panel open with the typed data and
        ' focuses the field it names, when there is one. A result not listed here leaves the form
        ' unchanged.
        Select Case resultado
            Case Ocorrencias.ResultadoGravacaoOcorrencia.VigilanteNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Vigilante"), MsgBoxStyle.Exclamation)
                cboVIGILANTE.Focus()
            Case Ocorrencias.ResultadoGravacaoOcorrencia.LocalNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Local"), MsgBoxStyle.Exclamation)
                cboLOCAL.Focus()
            Case Ocorrencias.ResultadoGravacaoOcorrencia.TipoOcorrenciaNaoInformado
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Tipo de ocorrência"), MsgBoxStyle.Exclamation)
                cboTIPO.Focus()
            Case Ocorrencias.ResultadoGravacaoOcorrencia.DescricaoCaracteresInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Descrição") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()
            Case Ocorrencias.ResultadoGravacaoOcorrencia.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Ocorrencias.ResultadoGravacaoOcorrencia.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Ocorrencias.ResultadoGravacaoOcorrencia.OK
                pnlDADOS.Visible = False
                Label2.Text = DLLSessao.TraduzPalavra("Dados Gerais")
                AtualizaGrade()
        End Select

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        ' Cancel discards the panel without saving. xID_OCORRENCIA is not cleared here, because
        ' AbrePainel resets it on the next open.
        pnlDADOS.Visible = False
        Label2.Text = DLLSessao.TraduzPalavra("Dados Gerais")
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        AbrePainel(0)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If Me.dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' The id comes from the current row, not from the clicked cell, so btnALTERAR can call
            ' this handler with no event arguments.
            AbrePainel(CInt(Me.dgvGRADE.CurrentRow.Cells.Item("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        If Me.dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        End If

        ' The ExcluirRegistro password is asked only once at least one row is selected, and before
        ' the confirmation.
        If Not Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados", False, False) & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            Dim bll As New Ocorrencias(DLLSessao)
            For Each row As DataGridViewRow In Me.dgvGRADE.SelectedRows
                ' Deletion stops at the first failure and warns once. Rows deleted before that
                ' stay deleted, and the grid reloads either way.
                Select Case bll.ExcluirOcorrencia(CInt(row.Cells("id").Value))
                    Case Ocorrencias.ResultadoExclusaoOcorrencia.RegistroNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Ocorrencias.ResultadoExclusaoOcorrencia.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
                        Exit For
                End Select
            Next

            AtualizaGrade()

        End If

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        ' Runs the same filter call that AtualizaGrade makes after each reload.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("ocorrencias.html")
    End Sub

End Class
