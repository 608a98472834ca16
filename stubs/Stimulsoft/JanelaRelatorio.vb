' Stand-in for the Stimulsoft report engine's viewer window, a commercial renderer that can't be
' had here. It lists the report's registered tables (one tab each) and its variables, plainly.

Namespace Stimulsoft.Report

    Friend Class JanelaRelatorio
        Inherits Form

        Public Sub New(relatorio As StiReport)
            Text = If(String.IsNullOrEmpty(relatorio.ReportName), "Relatório", relatorio.ReportName)
            Size = New Size(1000, 700)
            StartPosition = FormStartPosition.CenterScreen

            Dim abas As New TabControl With {.Dock = DockStyle.Fill}
            For Each fonte In relatorio.Dictionary.DataSources
                Dim grade As New DataGridView With {
                    .Dock = DockStyle.Fill,
                    .ReadOnly = True,
                    .AllowUserToAddRows = False,
                    .AllowUserToDeleteRows = False,
                    .DataSource = fonte.Tabela
                }
                ' Bytes that are no picture stay unshown rather than raising a message per cell.
                AddHandler grade.DataError, Sub(s, e) e.ThrowException = False
                Dim aba As New TabPage(fonte.Alias & " (" & If(fonte.Tabela Is Nothing, 0, fonte.Tabela.Rows.Count) & ")")
                aba.Controls.Add(grade)
                abas.TabPages.Add(aba)
            Next

            Dim variaveis As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
            variaveis.Columns.Add("Variável", 250)
            variaveis.Columns.Add("Valor", 700)
            For Each variavel In relatorio.Dictionary.Variables
                variaveis.Items.Add(New ListViewItem({variavel.Name, variavel.Value}))
            Next

            Dim divisao As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
            divisao.Panel1.Controls.Add(abas)
            divisao.Panel2.Controls.Add(variaveis)
            Controls.Add(divisao)
            divisao.SplitterDistance = 480
        End Sub

    End Class

End Namespace
