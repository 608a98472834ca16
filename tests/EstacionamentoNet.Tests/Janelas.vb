Imports System.Reflection

''' <summary>
''' Answers the windows a form's action opens as a user would: every message box (with the answer
''' given) and every report window (the Stimulsoft stand-in's JanelaRelatorio) is read and closed,
''' modal or not, so that no test waits on a window nobody closes.
''' </summary>
Friend Module Janelas

    Friend Class Respostas
        ''' <summary>Texts of the message boxes, in the order they were shown.</summary>
        Public ReadOnly Mensagens As New List(Of String)
        ''' <summary>First table of each report window, in the order they were shown.</summary>
        Public ReadOnly Relatorios As New List(Of DataTable)

        Public ReadOnly Property Mensagem As String
            Get
                Return String.Join(" | ", Mensagens)
            End Get
        End Property

        Public ReadOnly Property Relatorio As DataTable
            Get
                Assert.True(Relatorios.Count = 1, "Janelas de relatório: " & Relatorios.Count & "; mensagens: " & Mensagem)
                Return Relatorios(0)
            End Get
        End Property
    End Class

    ''' <summary>Runs the action and answers every message box and report window it opens.</summary>
    Friend Function Responde(ByVal acao As Action, Optional ByVal resposta As DialogResult = DialogResult.OK) As Respostas
        Dim respostas As New Respostas
        Dim tratadas As New HashSet(Of Form)
        Dim fecha As Action =
            Sub()
                For Each janela In Application.OpenForms.Cast(Of Form).ToList
                    If tratadas.Contains(janela) Then Continue For
                    If janela.GetType.Name.Contains("MessageBox") Then
                        tratadas.Add(janela)
                        respostas.Mensagens.Add(String.Join(" ", janela.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                                                Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(janela)))))
                        janela.DialogResult = resposta
                        janela.Close()
                    ElseIf janela.GetType.Name = "JanelaRelatorio" Then
                        tratadas.Add(janela)
                        respostas.Relatorios.Add(CType(Grade(janela).DataSource, DataTable))
                        janela.Close()
                    End If
                Next
            End Sub
        Using relogio As New Timer With {.Interval = 50}
            AddHandler relogio.Tick, Sub() fecha()
            relogio.Start()
            acao()
            relogio.Stop()
        End Using
        ' A window shown without a modal loop is still open here.
        fecha()
        Return respostas
    End Function

    Private Function Grade(ByVal controle As Control) As DataGridView
        If TypeOf controle Is DataGridView Then Return CType(controle, DataGridView)
        For Each filho As Control In controle.Controls
            Dim achou = Grade(filho)
            If achou IsNot Nothing Then Return achou
        Next
        Return Nothing
    End Function

End Module
