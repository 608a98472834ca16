Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Prints the chosen people on a sheet of labels laid out by a saved label layout (ConfigEtiquetas);
''' the buttons under the layout make, alter (frmETIQUETAS_DADOS) and delete the layouts.
''' </summary>
Public Class frmETIQUETAS

    Private Sub frmETIQUETAS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        CarregaLayouts()
        ' The user's allowed companies come from RetornaRestricoesEmpresas. Restricao turns that
        ' list into a where clause, or adds nothing when the user has no list, so every company is
        ' offered. EncherCombo then puts "Todas" with id 0 first.
        EncherCombo(cboEMPRESA, "select id, nome from empresas" & Restricao(usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)) & " order by nome", "Todas")
        ' The classifications are filtered the same way, using the user's classification
        ' restriction list.
        EncherCombo(cboCLASSIFICACAO, "select id, descricao from classificacoes" & Restricao(usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)) & " order by descricao", "Todas")
        ' Label positions count from 1, the first label on the sheet; ConsistirDados refuses
        ' anything below 1.
        txtINICIAR.Text = "1"
    End Sub

    ''' <summary>
    ''' The saved layouts; the layout editor (frmETIQUETAS_DADOS) reloads them after saving.
    ''' </summary>
    Public Sub CarregaLayouts()
        ' Binding the whole table replaces the list. With no layouts saved nothing is selected and
        ' SelectedValue is Nothing, which the Alterar and Excluir buttons and ConsistirDados check
        ' for.
        Dim layouts As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela("select id, nome from etiquetas order by nome")
        cboLAYOUT.DataSource = layouts
        cboLAYOUT.ValueMember = "id"
        cboLAYOUT.DisplayMember = "nome"
    End Sub

    Private Sub btnLAYOUT_INCLUIR_Click(sender As Object, e As EventArgs) Handles btnLAYOUT_INCLUIR.Click
        ' The editor is shown without CarregaDados, so its id stays 0 and its Concluir inserts a
        ' new layout.
        frmETIQUETAS_DADOS.Show()
    End Sub

    Private Sub btnLAYOUT_ALTERAR_Click(sender As Object, e As EventArgs) Handles btnLAYOUT_ALTERAR.Click
        If cboLAYOUT.SelectedValue Is Nothing Then
            Beep()
            Exit Sub
        End If
        ' Show must come first: the editor's Load builds the sheet combo, the field types table
        ' and the grid table that CarregaDados fills, and they are unset before Load runs.
        frmETIQUETAS_DADOS.Show()
        frmETIQUETAS_DADOS.CarregaDados(CInt(cboLAYOUT.SelectedValue))
    End Sub

    Private Sub btnLAYOUT_EXCLUIR_Click(sender As Object, e As EventArgs) Handles btnLAYOUT_EXCLUIR.Click
        If cboLAYOUT.SelectedValue Is Nothing Then
            Beep()
            Exit Sub
        End If
        If MessageBox.Show(DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & cboLAYOUT.Text & "' ?", DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Only the two not-found results get a message; the list is reloaded below after any
            ' result.
            Select Case New Estacionamento.ConfigEtiquetas(DLLSessao).ExcluirEtiqueta(CInt(cboLAYOUT.SelectedValue))
                Case Estacionamento.ConfigEtiquetas.ResultadoExclusaoEtiqueta.RegistroNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
                Case Estacionamento.ConfigEtiquetas.ResultadoExclusaoEtiqueta.UsuarioNaoEncontrado
                    MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
            End Select
            CarregaLayouts()
        End If
    End Sub

    ''' <summary>
    ''' The user's restriction list goes straight after IN, so it is already a parenthesised list.
    ''' </summary>
    Private Function Restricao(lista As String) As String
        ' For example, a list "(3,7)" gives " where id in (3,7)". Nothing or an empty list gives
        ' an empty string, leaving the select unfiltered.
        Return If(String.IsNullOrEmpty(lista), "", " where id in " & lista)
    End Function

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        ' The row is inserted at index 0 so SelectedIndex = 0 picks it. btnPESQUISAR filters only
        ' on values above 0, so this row means all.
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        ' Columns are taken by position, so each select must list the id first and the text
        ' second.
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        combo.SelectedIndex = 0
    End Sub

    Private Sub btnPESQUISAR_Click(sender As Object, e As EventArgs) Handles btnPESQUISAR.Click
        ' Lists the people that are not switched off, narrowed by company, classification and the
        ' start of the name; the values go as parameters.
        Dim sql As New StringBuilder("select id, nome from pessoas where estado <> " & CInt(Comum.TipoEstadoPessoa.Desligado))
        If CInt(cboEMPRESA.SelectedValue) > 0 Then sql.Append(" and empresa_id = @empresa")
        If CInt(cboCLASSIFICACAO.SelectedValue) > 0 Then sql.Append(" and classificacao_id = @classificacao")
        ' Both sides go through upper and the value gets a trailing %, so the match is a
        ' case-insensitive prefix: typing " ana " searches "ana%" and finds names starting with
        ' ANA.
        If txtNOME.Text.Trim <> "" Then sql.Append(" and upper(nome) like upper(@nome)")
        sql.Append(" order by nome")

        Dim consultas As New Comum.Consultas(DLLSessao)
        consultas.PreparaSelectComando(sql.ToString)
        If CInt(cboEMPRESA.SelectedValue) > 0 Then consultas.Insere_Parametro("@empresa", CInt(cboEMPRESA.SelectedValue), DBA.TiposCampos.Inteiro)
        If CInt(cboCLASSIFICACAO.SelectedValue) > 0 Then consultas.Insere_Parametro("@classificacao", CInt(cboCLASSIFICACAO.SelectedValue), DBA.TiposCampos.Inteiro)
        If txtNOME.Text.Trim <> "" Then consultas.Insere_Parametro("@nome", txtNOME.Text.Trim & "%", DBA.TiposCampos.Texto)
        ' Rebinding drops earlier checks. Clearing chkTODAS keeps it from showing checked for the
        ' new list; when it was checked, its handler also runs and unchecks the new rows.
        clbPESSOAS.DataSource = consultas.RetornaSelectComando()
        clbPESSOAS.ValueMember = "id"
        clbPESSOAS.DisplayMember = "nome"
        chkTODAS.Checked = False
    End Sub

    Private Sub chkTODAS_CheckedChanged(sender As Object, e As EventArgs) Handles chkTODAS.CheckedChanged
        ' Gives every row in the list the box's state, checking or unchecking them all.
        For i = 0 To clbPESSOAS.Items.Count - 1
            clbPESSOAS.SetItemChecked(i, chkTODAS.Checked)
        Next
    End Sub

    ''' <summary>
    ''' The checks run in screen order and stop at the first failure, which shows a message, focuses
    ''' the field and returns False so btnOK prints nothing.
    ''' </summary>
    Private Function ConsistirDados() As Boolean
        If cboLAYOUT.SelectedValue Is Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione o layout da etiqueta"), MsgBoxStyle.Exclamation)
            cboLAYOUT.Focus()
            Return False
        End If
        If clbPESSOAS.CheckedItems.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione pelo menos uma pessoa"), MsgBoxStyle.Exclamation)
            clbPESSOAS.Focus()
            Return False
        End If
        ' The start must be a number of at least 1: "0" or "x" is refused, "3" passes.
        If Not IsNumeric(txtINICIAR.Text) OrElse CInt(txtINICIAR.Text) < 1 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a etiqueta inicial corretamente"), MsgBoxStyle.Exclamation)
            txtINICIAR.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub GerarRelatorio()
        ' The list is bound to a DataTable, so each checked item is a DataRowView; the ids are
        ' read in list order.
        Dim pessoas = clbPESSOAS.CheckedItems.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToList
        Dim etiquetas As New Estacionamento.ConfigEtiquetas(DLLSessao)
        ' Builds the table to print from the chosen ids and the starting label number.
        Dim tabela As DataTable = etiquetas.MontaTabelaImpressao(pessoas, CInt(txtINICIAR.Text))

        ' The report is loaded from the embedded layout resource. Using disposes it once
        ' Show(True), which opens the viewer as a dialog, returns.
        Using report As New StiReport
            report.Load(My.Resources.rel_etiqueta)
            ' The layout sets the page, the label size and the fields, and registers the table.
            etiquetas.MontaRelatorioEtiqueta(CInt(cboLAYOUT.SelectedValue), report, tabela)
            MsgTestaSistemaRegistrado()
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Validation runs before the wait cursor and the disabled button, so a refused entry
        ' leaves the screen as it was. The button stays off while the report is made, which blocks
        ' a second click.
        If Not ConsistirDados() Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        btnOK.Enabled = False
        GerarRelatorio()
        btnOK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
