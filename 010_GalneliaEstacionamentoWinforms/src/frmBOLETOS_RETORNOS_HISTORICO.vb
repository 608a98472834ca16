' Lists past boleto return imports, newest first, with the user who ran each, the boleto and
' settlement counts, and the file location. On load the form is positioned and translated, then
' the query fills the grid and its columns are relabeled, sized and translated.
Imports System.Text

Public Class frmBOLETOS_RETORNOS_HISTORICO

    Private Sub AjustaTela()

        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipHistorico, False, False)

    End Sub

    Private Sub CarregaDados()

        Dim objConsultas As New Comum.Consultas(DLLSessao)
        Dim sSql As New StringBuilder

        sSql.Append("select h.data_hora, u.nome as usuario, h.quantidade_boletos, h.quantidade_quitacoes, h.local_arquivo ")
        sSql.Append("from boletos_retornos_historico h ")
        sSql.Append("inner join usuarios u on u.id = h.usuario_id ")
        ' The inner join leaves out history rows whose usuario_id matches no user.
        sSql.Append("order by h.data_hora desc")

        ' The Columns lookups below use the query's column names and aliases, so renaming one in
        ' the SQL breaks them.
        dgvGRADE.DataSource = objConsultas.RetornaTabela(sSql.ToString, 0, False)

        dgvGRADE.Columns("data_hora").HeaderText = "Data e Hora"
        dgvGRADE.Columns("data_hora").Width = 120

        dgvGRADE.Columns("usuario").HeaderText = "Usuário"
        dgvGRADE.Columns("usuario").Width = 120

        dgvGRADE.Columns("quantidade_boletos").HeaderText = "Qtd Boletos"
        dgvGRADE.Columns("quantidade_boletos").Width = 120

        dgvGRADE.Columns("quantidade_quitacoes").HeaderText = "Qtd Quitações"
        dgvGRADE.Columns("quantidade_quitacoes").Width = 120

        dgvGRADE.Columns("local_arquivo").HeaderText = "Local do Arquivo"
        dgvGRADE.Columns("local_arquivo").Width = 200

        ' Called only after every header and width is set.
        DLLSessao.TraduzGrid(dgvGRADE, False)

    End Sub

    Private Sub frmBOLETOS_RETORNOS_HISTORICO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustaTela()
        CarregaDados()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("boletos.html")
    End Sub

End Class
