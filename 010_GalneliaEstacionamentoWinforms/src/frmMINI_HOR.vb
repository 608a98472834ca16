''' <summary>
''' Small form that lists the time windows of one schedule. Carrega_horario sets up the three grid
''' columns, puts the schedule name in the label and adds one grid row per horarios_Itens record,
''' with its start, its end and the days it applies to. The Load handler centres the form on the
''' mouse cursor.
''' </summary>
Public Class frmMINI_HOR

    Private Sub Ajusta_tela()

        ' Columns are created only on the first call, so loading another schedule reuses them,
        ' while the widths are applied again each time.
        If dgvGRADE.Columns.Count = 0 Then
            dgvGRADE.Columns.Add("inicio", "Início")
            dgvGRADE.Columns.Add("fim", "Fim")
            dgvGRADE.Columns.Add("dias", "Dias")
        End If

        dgvGRADE.Columns(0).Width = 50
        dgvGRADE.Columns(1).Width = 50
        ' The day list gets the remaining width, so a 330-pixel grid gives it 330 - 130 = 200.
        dgvGRADE.Columns(2).Width = dgvGRADE.Width - 130

    End Sub

    Public Sub Carrega_horario(ByVal id As Integer)

        ' aJUSTA TELA EXIBINDO OS HORÁRIOS
        Ajusta_tela()

        Dim horarios As New Galnelia.Estacionamento.Horarios(
            DLLSessao
        )

        ' With id 0 no rows are loaded and the label keeps its text.
        If id = 0 Then Return

        Dim tb1 As New DataTable
        Dim consultas As New Galnelia.Comum.Consultas(DLLSessao)

        tb1 = consultas.RetornaTabela("Select inicio, fim , seg, ter , qua ,qui, sex, sab, dom, fer from horarios_Itens where horario_id = " & id.ToString, 0, False)

        Dim dias As New System.Text.StringBuilder

        lblMIN_NOME.Text = horarios.RetornaNome(id)

        dgvGRADE.Rows.Clear()

        For Each row As DataRow In tb1.Rows

            ' The builder is shared across the loop, so it is emptied for each record.
            dias.Remove(0, dias.Length)

            ' Indexes 2 to 9 are the day flags in the query's order, seg through fer.
            If CBool(row(2)) Then dias.Append("Seg,")
            If CBool(row(3)) Then dias.Append("Ter,")
            If CBool(row(4)) Then dias.Append("Qua,")
            If CBool(row(5)) Then dias.Append("Qui,")
            If CBool(row(6)) Then dias.Append("Sex,")
            If CBool(row(7)) Then dias.Append("Sab,")
            If CBool(row(8)) Then dias.Append("Dom,")
            If CBool(row(9)) Then dias.Append("Fer,")

            ' This drops the trailing comma, so seg and sex set give "Seg,Sex". With no flag set
            ' the cell stays empty.
            If dias.Length <> 0 Then dias.Remove(dias.Length - 1, 1)
            dgvGRADE.Rows.Add(
                row(0),
                row(1),
                dias.ToString
            )

        Next

    End Sub

    Private Sub frmMINI_HOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' POSICIONANDO O FORM
        Me.Left = Cursor.Position.X - Me.Width \ 2
        ' Integer division keeps the position whole, so a 300-pixel-wide form sits 150 pixels left
        ' of the cursor.
        Me.Top = Cursor.Position.Y - Me.Height \ 2
    End Sub
End Class
