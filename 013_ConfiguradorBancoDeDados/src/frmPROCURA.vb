''' <summary>
''' Find (Ctrl+F) in the result grid of the SQL window: each click selects the next cell whose
''' text contains the one typed, going on from the current cell and round to the start.
''' </summary>
Public Class frmPROCURA
    Inherits Form

    Private ReadOnly _grade As DataGridView
    Private ReadOnly txtPROCURA As New TextBox With {.Location = New Point(12, 14), .Width = 250}
    Private WithEvents btnPROCURAR As New Button With {.Text = "Localizar próximo", .Location = New Point(272, 12), .Width = 120}

    Public Sub New(ByVal grade As DataGridView)
        _grade = grade
        Controls.Add(txtPROCURA)
        Controls.Add(btnPROCURAR)
        AcceptButton = btnPROCURAR
        Text = "Procurar"
        ClientSize = New Size(404, 48)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub btnPROCURAR_Click(sender As Object, e As EventArgs) Handles btnPROCURAR.Click

        Dim colunas As Integer = _grade.ColumnCount
        Dim total As Integer = _grade.RowCount * colunas
        If total = 0 OrElse txtPROCURA.Text = "" Then Exit Sub

        Dim inicio As Integer = 0
        If _grade.CurrentCell IsNot Nothing Then inicio = _grade.CurrentCell.RowIndex * colunas + _grade.CurrentCell.ColumnIndex + 1

        For i As Integer = 0 To total - 1
            Dim celula As DataGridViewCell = _grade.Rows(((inicio + i) Mod total) \ colunas).Cells((inicio + i) Mod colunas)
            If celula.Visible AndAlso Convert.ToString(celula.FormattedValue).IndexOf(txtPROCURA.Text, StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                _grade.CurrentCell = celula
                Exit Sub
            End If
        Next

        MsgBox("Texto não encontrado", MsgBoxStyle.Information)

    End Sub

End Class
