Imports Galnelia.Comum.modPUBLICO
Imports Stimulsoft.Report
Imports System.Text

''' <summary>
''' Report filter for the vehicles, listed or grouped by vehicle or by person (Relatorios.DtRelVeiculosListagemSimples / DtRelVeiculosAgrupado).
''' </summary>
Public Class frmREL_VEICULOS

    ''' <summary>
    ''' Load pins the form to the top-left corner, translates it, then fills the combos.
    ''' </summary>
    Private Sub frmREL_VEICULOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me, ToolTip)
        EncherCombos()
    End Sub

    Private Sub EncherCombos()
        ' The user's own restriction lists limit which companies and classifications the combos
        ' offer.
        Dim usuarios As New Comum.Usuarios(DLLSessao)
        ' Position 1 groups by vehicle and 2 by person (tipoGrupo 0 and 1).
        cboTIPO.DataSource = {DLLSessao.TraduzPalavra("Listagem simples"), DLLSessao.TraduzPalavra("Agrupado por veículos"), DLLSessao.TraduzPalavra("Agrupado por pessoas")}
        ' Example: the list "(2, 5)" gives "select id, nome from empresas where id in (2, 5) order
        ' by nome", while an empty list offers every company.
        EncherCombo(cboEMPRESA, "select id, nome from empresas" & Restricao(usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)) & " order by nome", "Todas")
        EncherCombo(cboCLASSIFICACAO, "select id, descricao from classificacoes" & Restricao(usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)) & " order by descricao", "Todas")
    End Sub

    ''' <summary>
    ''' The user's restriction list goes straight after IN, so it is already a parenthesised list.
    ''' </summary>
    Private Function Restricao(lista As String) As String
        ' Nothing and "" both give an unfiltered select.
        Return If(String.IsNullOrEmpty(lista), "", " where id in " & lista)
    End Function

    ''' <summary>
    ''' Fills the combo from an id/text select, with a first row of id 0 meaning no filter.
    ''' </summary>
    Private Sub EncherCombo(combo As ComboBox, sql As String, textoTodos As String)
        ' The "all" row is added only to the local table and never to the database.
        Dim tabela As DataTable = New Comum.Consultas(DLLSessao).RetornaTabela(sql)
        Dim linha As DataRow = tabela.NewRow
        ' For companies, the first row becomes (0, translated "Todas").
        linha(0) = 0
        linha(1) = DLLSessao.TraduzPalavra(textoTodos)
        tabela.Rows.InsertAt(linha, 0)
        combo.DataSource = tabela
        ' The members are taken by column position, so each select must list the id first and the
        ' text second.
        combo.ValueMember = tabela.Columns(0).ColumnName
        combo.DisplayMember = tabela.Columns(1).ColumnName
        ' Index 0 starts the combo on the no-filter row.
        combo.SelectedIndex = 0
    End Sub

    Private Sub cboTIPO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTIPO.SelectedIndexChanged
        ' Only the report grouped by person has a landscape layout.
        chkPAISAGEM.Enabled = cboTIPO.SelectedIndex = 2
        ' Clearing the box when it is disabled means a disabled box never shows as checked.
        If Not chkPAISAGEM.Enabled Then chkPAISAGEM.Checked = False
    End Sub

    Private Sub btnPROC_PESSOA_Click(sender As Object, e As EventArgs) Handles btnPROC_PESSOA.Click
        ' A search that returns 0 means nobody was chosen, and the current person is kept.
        Dim id As Integer = AbrePessoasProcura(0, False)
        If id <> 0 Then
            txtPESSOA.Text = New Estacionamento.Pessoas(DLLSessao).RetornaNome(id)
            ' GerarRelatorio filters by the id kept in Tag, not by the name shown.
            txtPESSOA.Tag = id
        End If
    End Sub

    Private Sub btnREMOVER_PESSOA_Click(sender As Object, e As EventArgs) Handles btnREMOVER_PESSOA.Click
        ' With Tag cleared, GerarRelatorio sends PessoaId 0.
        txtPESSOA.Tag = Nothing
        txtPESSOA.Text = ""
    End Sub

    Private Sub GerarRelatorio()
        Dim filtros As New Estacionamento.Relatorios.FiltrosRelatorioVeiculos
        With filtros
            ' Trimming keeps leading or trailing spaces out of the filters.
            .Placa = txtPLACA.Text.Trim
            .Marca = txtMARCA.Text.Trim
            .Modelo = txtMODELO.Text.Trim
            .Cor = txtCOR.Text.Trim
            ' Tag is Nothing when no person was chosen or after removal, which gives 0.
            .PessoaId = If(txtPESSOA.Tag Is Nothing, 0, CInt(txtPESSOA.Tag))
            .PessoaNome = txtPESSOA.Text
            ' SelectedValue 0 comes from the inserted "Todas" row.
            .EmpresaId = CInt(cboEMPRESA.SelectedValue)
            .EmpresaNome = cboEMPRESA.Text
            .ClassificacaoId = CInt(cboCLASSIFICACAO.SelectedValue)
            .ClassificacaoNome = cboCLASSIFICACAO.Text
        End With

        Dim relatorios As New Estacionamento.Relatorios(DLLSessao)
        Dim dados As Estacionamento.Relatorios.stuRELATORIO
        Dim modelo As Byte()
        ' Case Else also takes any index other than 0 and 1. The landscape flag is both sent to
        ' the business method and used to pick the template.
        Select Case cboTIPO.SelectedIndex
            Case 0
                dados = relatorios.DtRelVeiculosListagemSimples(filtros)
                modelo = My.Resources.rel_veiculos_listagem_simples
            Case 1
                dados = relatorios.DtRelVeiculosAgrupado(filtros, 0, False)
                modelo = My.Resources.rel_veiculos_agrupado_veiculos
            Case Else
                dados = relatorios.DtRelVeiculosAgrupado(filtros, 1, chkPAISAGEM.Checked)
                modelo = If(chkPAISAGEM.Checked, My.Resources.rel_veiculos_agrupado_pessoas_paisagem, My.Resources.rel_veiculos_agrupado_pessoas)
        End Select

        Using report As New StiReport
            report.Load(modelo)
            report.RegData("datatable", dados.DataTable)
            report.Dictionary.Synchronize()
            report.Dictionary.Variables("Subtitulo").Value = dados.Subtitulo
            ConfiguraRelatorio(report, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, Not DLLSessao.EhSistemaRegistrado)
            MsgTestaSistemaRegistrado()
            TraduzRelatorio(report, DLLSessao)
            report.Show(True)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' No validation runs before generation. The button is disabled while the report is built
        ' and viewed.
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
