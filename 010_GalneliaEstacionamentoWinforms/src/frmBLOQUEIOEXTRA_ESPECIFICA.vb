' Shows the extra blocks recorded for one person in a grid and lets the user add, open or delete
' them. A caller must call InformaPessoa first: it stores the person id in pessoa_id and loads the
' grid. The include and edit paths pass the same id on to frmBLOQUEIOEXTRA_ESPECIFICA_DADOS. On
' load, the screen is translated and the include and delete buttons are enabled from the user's
' registration restrictions. Deleting reloads the grid.
Imports System.Data
Imports Galnelia.Comum
Imports Galnelia.Comum.Usuarios
Imports System.Text


Public Class frmBLOQUEIOEXTRA_ESPECIFICA
    ''' <summary>
    ''' Set only through InformaPessoa; it filters the query and is handed to every data form opened
    ''' from here.
    ''' </summary>
    Public pessoa_id As Integer

    Public Sub InformaPessoa(ByVal id As Integer)
        ' The grid is reloaded at once, so calling this again for another person replaces the
        ' listed rows.
        pessoa_id = id

        AtualizaGrade()
    End Sub

    Private Sub frmBLOQUEIOEXTRA_ESPECIFICA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Ajusta_tela()
    End Sub

    Private Sub frmBLOQUEIOEXTRA_ESPECIFICA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub Ajusta_tela()
        DLLSessao.TraduzTela(Me, ToolTipBloqueioExtra_Especifica)

        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Bloqueios Extras")

        ' This runs after TraduzTela, so Label2 is placed 8 pixels to the right of Label1 at
        ' Label1's current width.
        Label2.Left = Label1.Left + Label1.Width + 8

        Dim Restricoes As New RestricoesCadastros(DLLSessao)
        ' A button is disabled when VerificaRestricaoCadastro returns True for that action;
        ' btnALTERAR is not governed here.
        btnINCLUIR.Enabled = Not (Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.BLOQUEIO_EXTRA, RestricoesCadastros.TiposAcao.Incluir))
        btnEXCLUIR.Enabled = Not (Restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.BLOQUEIO_EXTRA, RestricoesCadastros.TiposAcao.Excluir))
    End Sub

    Private Sub AtualizaGrade()
        Dim i, e As Integer
        Dim con As New Comum.Consultas(DLLSessao)

        Dim sql As New StringBuilder

        sql.Append("select id, data_inicio, data_fim, hora_inicio, hora_fim, tipo, grupo_bloqueio_id, obs ")
        sql.Append("from bloqueios_extras ")
        ' pessoa_id is an Integer, so the concatenated filter contains only digits.
        sql.Append("where pessoa_id = " & pessoa_id.ToString())
        sql.Append(" order by data_inicio DESC, hora_inicio DESC")

        Dim dt As New DataTable
        dt = con.RetornaTabela(sql.ToString(), 0, False)

        ' The column is added after loading, so it lands at grid index 8; a tipo of 0 reads as
        ' Período, and any other value reads as A partir de.
        dt.Columns.Add("tipo_string", GetType(String))
        For Each row As DataRow In dt.Rows
            If CByte(row("tipo")) = 0 Then
                row("tipo_string") = DLLSessao.TraduzPalavra("Período")
            Else
                row("tipo_string") = DLLSessao.TraduzPalavra("A partir de")
            End If
        Next

        ' The indices follow the select order: id, tipo and grupo_bloqueio_id are hidden, and obs
        ' (index 7) is moved after Tipo through DisplayIndex.
        With dgvGRADE
            .DataSource = dt

            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Data Inicial"
            .Columns(1).Width = 100
            .Columns(2).HeaderText = "Data Final"
            .Columns(2).Width = 100
            .Columns(3).HeaderText = "Hora Inicial"
            .Columns(3).Width = 100
            .Columns(4).HeaderText = "Hora Final"
            .Columns(4).Width = 100
            .Columns(5).Visible = False
            .Columns(6).Visible = False
            .Columns(8).HeaderText = "Tipo"
            .Columns(8).Width = 60

            .Columns(7).HeaderText = "Motivo"
            .Columns(7).Width = 150
            .Columns(7).DisplayIndex = 8

            'pinta de amarelo as linhas que pertencem a um grupo de bloqueio
            For i = 0 To .Rows.Count - 1
                ' A non-null grupo_bloqueio_id marks the row as part of a group, and every one of
                ' its cells is tinted.
                If Not IsDBNull(.Rows(i).Cells("grupo_bloqueio_id").Value) Then
                    For e = 0 To .Columns.Count - 1
                        .Rows(i).Cells(e).Style.BackColor = Color.LightYellow
                    Next
                End If
            Next
        End With

        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        frmBLOQUEIOEXTRA_ESPECIFICA_DADOS.InformaPessoa(pessoa_id)
        Abre_Form(frmBLOQUEIOEXTRA_ESPECIFICA_DADOS)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        If dgvGRADE.Rows.Count = 0 Or dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            ' A fresh instance is created for each edit, whereas the include button uses the
            ' default form instance.
            Dim Frm As New frmBLOQUEIOEXTRA_ESPECIFICA_DADOS

            Frm.InformaPessoa(pessoa_id)

            Abre_Form(Frm)
            ' The record id comes from the hidden column 0 and is loaded after the form is opened.
            Frm.CarregaDados(Convert.ToInt32(dgvGRADE.CurrentRow.Cells(0).Value))

        End If
    End Sub

    Private Sub btnALTERAR_Click(sender As Object, e As EventArgs) Handles btnALTERAR.Click
        ' The double-click handler never reads its arguments, so passing Nothing is harmless.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click
        Dim msg As String = ""

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
        Else

            'caso esteja selecionando apenas um registro
            If dgvGRADE.SelectedRows.Count = 1 Then
                msg = DLLSessao.TraduzPalavra("Tem certeza que deseja excluir o bloqueio extra?")
            Else
                msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
            End If

            'caso o usuário não tenha liberado a senha, sai sem excluir
            If Not Testa_Senha(TipoSenha.Excluir) Then Exit Sub

            If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Cursor.Current = Cursors.WaitCursor

                btnEXCLUIR.Enabled = False

                Dim BloqueiosExtras As New Comum.BloqueiosExtras(DLLSessao)

                ' Each selected row is deleted in turn. A nonzero result stops the loop, and rows
                ' deleted before it stay deleted; the grid is refreshed in either case.
                For Each row As DataGridViewRow In dgvGRADE.SelectedRows

                    If BloqueiosExtras.ExcluirBloqueioExtra(CInt(row.Cells(0).Value)) <> 0 Then
                        MessageBox.Show(DLLSessao.TraduzPalavra("Impossível excluir este registro"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For
                    End If

                Next

                AtualizaGrade()

                btnEXCLUIR.Enabled = True
                Cursor.Current = Cursors.Default
            End If

        End If
    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key follows the button state, so it is ignored under a delete restriction and
        ' while a delete is running.
        If btnEXCLUIR.Enabled Then
            If e.KeyCode = Keys.Delete Then
                btnEXCLUIR_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' The same help page as the person screens is opened.
        DLLSessao.AbrirAjudaEspecifica("pessoas.html")
    End Sub
End Class
