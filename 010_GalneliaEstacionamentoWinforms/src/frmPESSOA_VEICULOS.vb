Imports Galnelia.Comum

Public Class frmPESSOA_VEICULOS

    ''' <summary>
    ''' Set through InformarPessoa before the form is shown, because Load reads it to find the
    ''' vehicles already linked. It stays 0 if never set.
    ''' </summary>
    Private xID_PESSOA As Integer
    ''' <summary>Every vehicle, with the column selecionado checked for those of the person.</summary>
    Private dtVeiculos As DataTable

    ''' <summary>
    ''' Only stores the ID. Nothing is loaded until the Load event, so calling this after the form
    ''' is shown does not change the list.
    ''' </summary>
    Public Sub InformarPessoa(ByVal PessoaID As Integer)
        xID_PESSOA = PessoaID
    End Sub

    ''' <summary>
    ''' The checked vehicles as "(3, 7)", the form of Veiculos.RetornaLigacoesVeiculos, which
    ''' frmPESSOA_DADOS saves after "in"; empty when none is checked.
    ''' </summary>
    Public Function RetornaVeiculos() As String
        ' Commits a check still being edited in the grid.
        dgvVEICULOS.EndEdit()
        ' The grid's EndEdit hands the value to the binding, and EndCurrentEdit then writes it
        ' into the DataRow, which is what Select reads.
        BindingContext(dtVeiculos).EndCurrentEdit()
        Dim ids As String() = dtVeiculos.Select("selecionado = true").Select(Function(linha) linha("id").ToString).ToArray
        If ids.Length = 0 Then Return ""
        Return "(" & String.Join(", ", ids) & ")"
    End Function

    Private Sub frmPESSOA_VEICULOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me, ToolTipPessoa_Veiculos)
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        Dim ligados As String = New Veiculos(DLLSessao).RetornaLigacoesVeiculos(xID_PESSOA)
        ' The stored form is undone here: "(3, 7)" trims to "3, 7" and splits into "3" and "7". An
        ' empty string gives a single empty entry, which matches no id, so nothing is checked.
        CarregaVeiculos(ligados.Trim("("c, ")"c).Split(","c).Select(Function(id) id.Trim).ToList)
    End Sub

    Private Sub CarregaVeiculos(ByVal marcados As List(Of String))
        ' Each call reloads every vehicle and rebinds the grid, so checks survive only through
        ' marcados.
        dtVeiculos = New Consultas(DLLSessao).RetornaTabela("select id, placa, marca, modelo, cor from veiculos order by placa")
        dtVeiculos.Columns.Add("selecionado", GetType(Boolean))
        For Each linha As DataRow In dtVeiculos.Rows
            ' Ids are compared as text, so the entries in marcados must look like id.ToString,
            ' with no surrounding spaces.
            linha("selecionado") = marcados.Contains(linha("id").ToString)
        Next

        dgvVEICULOS.DataSource = dtVeiculos
        dgvVEICULOS.Columns("id").Visible = False
        dgvVEICULOS.Columns("selecionado").HeaderText = ""
        dgvVEICULOS.Columns("selecionado").DisplayIndex = 0
        dgvVEICULOS.Columns("selecionado").Width = 30
        For Each coluna As DataGridViewColumn In dgvVEICULOS.Columns
            coluna.ReadOnly = coluna.Name <> "selecionado"
        Next
        dgvVEICULOS.Columns("placa").HeaderText = DLLSessao.TraduzPalavra("Placa")
        dgvVEICULOS.Columns("marca").HeaderText = DLLSessao.TraduzPalavra("Marca")
        dgvVEICULOS.Columns("modelo").HeaderText = DLLSessao.TraduzPalavra("Modelo")
        dgvVEICULOS.Columns("cor").HeaderText = DLLSessao.TraduzPalavra("Cor")
        ' The quick-search filter is applied again because the grid was just rebound to a new
        ' table.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvVEICULOS, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnNOVO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNOVO.Click
        Using frm As New frmVEICULOS_DADOS
            ' Closing the dialog without OK leaves the list and its checks unchanged.
            If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

            ' The new vehicle comes checked; the checks already made are kept.
            Dim marcados As List(Of String) = RetornaVeiculos().Trim("("c, ")"c).Split(","c).Select(Function(id) id.Trim).ToList
            ' IDVeiculo is read before the Using block disposes the dialog.
            marcados.Add(frm.IDVeiculo.ToString)
            CarregaVeiculos(marcados)
        End Using
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvVEICULOS, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("veculos.html")
    End Sub

End Class
