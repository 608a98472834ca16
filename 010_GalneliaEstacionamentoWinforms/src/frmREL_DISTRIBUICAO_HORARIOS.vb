' Provides a dialog that lets the user choose a schedule and then shows a schedule-distribution
' report for it. On load, the form is positioned and translated, and the combo is filled with
' database schedules plus two added entries. OK sends the selected id to Relatorios and loads the
' report template from resources. It then registers the returned table, sets the title and label
' variables, translates the report and displays it.
Imports Galnelia.Comum

Public Class frmREL_DISTRIBUICAO_HORARIOS

    Private Sub frmREL_DISTRIBUICAO_HORARIOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
        EncherCombos()
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The OK button is disabled while the report is built and shown, which blocks a second
        ' click.
        Me.btnOK.Enabled = False

        Dim rel As New Galnelia.Estacionamento.Relatorios(DLLSessao)

        ' The selected value is 0 for the "all" entry, 1 for the access-levels-and-free entry, or
        ' a queried schedule id above 1.
        Dim dados = rel.DtRelDistribuicaoHorarios(CInt(Me.cboHORARIO.SelectedValue))
        Dim dtRelDinamico As DataTable = dados.DataTable

        Using rep As New Stimulsoft.Report.StiReport
            rep.Load(My.Resources.Resources.rel_distribuicao_horarios)
            rep.RegData("datatable", dtRelDinamico)
            rep.Dictionary.Synchronize()

            rep.Dictionary.Variables("SubTitulo").Value = dados.Subtitulo

            ConfiguraRelatorio(rep, dados.Logo, DLLSessao.CaminhoApp, NomePrograma, False)
            rep.Dictionary.Variables("NomeNIdentificador").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório").ToUpper()
            rep.Dictionary.Variables("NomeNFolha").Value = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório").ToUpper()
            TraduzRelatorio(rep, DLLSessao)

            ' The report opens as a dialog, so the Using block disposes it only after the viewer
            ' closes.
            rep.Show(True)

        End Using

        Me.btnOK.Enabled = True
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("rel_distribuicao_de_horarios.html")
    End Sub


    Private Sub AjustarTela()
        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, Me.ToolTipRelDistribuicaoHorarios, False, False)
    End Sub

    Private Sub EncherCombos()
        Dim con = New Comum.Consultas(DLLSessao)

        ' Ids 0 and 1 are left out here because they are added as fixed entries below.
        Dim dtHorarios = con.RetornaTabela("select id, nome from horarios where id > 1 order by nome", 0, False)
        Dim drLinha = dtHorarios.NewRow
        drLinha.Item("id") = 1
        drLinha.Item("nome") = "(" + DLLSessao.TraduzPalavra("Níveis de Acesso", False, False) + " " + DLLSessao.TraduzPalavra("e", False, False) + " " + DLLSessao.TraduzPalavra("Livres", False, False) + ")"
        dtHorarios.Rows.InsertAt(drLinha, 0)
        drLinha = dtHorarios.NewRow
        drLinha.Item("id") = 0
        drLinha.Item("nome") = DLLSessao.TraduzPalavra("Todos", False, False)
        ' Both rows are inserted at index 0, so "all" (id 0) ends up first, then id 1, then the
        ' queried rows sorted by name.
        dtHorarios.Rows.InsertAt(drLinha, 0)
        cboHORARIO.DataSource = dtHorarios
        cboHORARIO.DisplayMember = "nome"
        cboHORARIO.ValueMember = "id"
        cboHORARIO.SelectedIndex = 0
    End Sub

End Class
