Imports Galnelia.Comum

''' <summary>
''' Lists vehicles in a grid and opens frmVEICULOS_DADOS to add or edit one. Load positions and
''' translates the screen, enables Include according to the user's registration restrictions, then
''' fills the grid. AtualizaGrade reloads the query and reapplies the quick-search text, so the
''' filter survives each refresh. Edit and double-click share one path that opens the data form for
''' the current row's hidden id.
''' </summary>
Public Class frmVEICULOS

    Private Sub frmVEICULOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmVEICULOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor
        AjustaTela()
        AtualizaGrade()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub AjustaTela()
        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, toolTipVeiculos)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Veículos")
        ' Runs after TraduzTela, so Label2 sits 8 pixels past Label1's width at that moment; Left
        ' 10 and Width 50 give 68.
        Label2.Left = Label1.Left + Label1.Width + 8
        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Include stays disabled while VerificaRestricaoCadastro returns True for this user,
        ' screen and action.
        btnINCLUIR.Enabled = Not New RestricoesCadastros(DLLSessao).VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.VEICULOS, RestricoesCadastros.TiposAcao.Incluir)
    End Sub

    ''' <summary>frmVEICULOS_DADOS calls this after saving, while this list is open.</summary>
    Public Sub AtualizaGrade()
        Dim consultas As New Consultas(DLLSessao)

        ' The left join keeps vehicles without a type, with a null tipo. The column aliases must
        ' match the Columns lookups below.
        dgvGRADE.DataSource = consultas.RetornaTabela("select v.id, v.placa, v.marca, v.modelo, v.cor, t.descricao as tipo from veiculos v left join tipos_veiculos t on t.id = v.tipo_veiculo_id order by v.placa")
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("placa").HeaderText = "Placa"
        dgvGRADE.Columns("marca").HeaderText = "Marca"
        dgvGRADE.Columns("modelo").HeaderText = "Modelo"
        dgvGRADE.Columns("cor").HeaderText = "Cor"
        dgvGRADE.Columns("tipo").HeaderText = "Tipo"

        DLLSessao.TraduzGrid(dgvGRADE)
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' An empty grid has no current row, so only a beep follows.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            Dim frm As New frmVEICULOS_DADOS
            Abre_Form(frm)
            ' The data form is opened first, then loaded with the id from the hidden column.
            frm.CarregaDados(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        Abre_Form(New frmVEICULOS_DADOS)
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' The handler reads neither sender nor e, so Nothing is accepted.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("veculos.html")
    End Sub

End Class
