' Stand-in for the Stimulsoft report engine (StiReport, StiConfig), a commercial renderer that
' can't be had here. It keeps the template bytes, the data and variables the program hands over,
' shows them in a plain window and writes them plainly to the file the caller names. It lays out
' and draws nothing.

Imports System.IO

Namespace Stimulsoft.Report

    Public Class StiReport
        Implements IDisposable

        Private _modelo As Byte()
        Private _linhas As List(Of String)

        Public ReadOnly Property Dictionary As New Global.Stimulsoft.Report.Dictionary.StiDictionary

        ' A blank template holds one empty page.
        Public ReadOnly Property Pages As New List(Of Components.StiPage) From {New Components.StiPage}

        Public Property ReportName As String

        ''' <summary>
        ''' Keeps the template bytes as they are (the program's templates may be blank placeholders).
        ''' </summary>
        Public Sub Load(modelo As Byte())
            _modelo = modelo
        End Sub

        ''' <summary>
        ''' Keeps the table under the given name; it goes straight into the dictionary as a data
        ''' source, where the callers rename it and the viewer and export read it.
        ''' </summary>
        Public Sub RegData(nome As String, dados As DataTable)
            Dictionary.DataSources.RemoveAll(Function(f) f.Name = nome)
            Dictionary.DataSources.Add(New Global.Stimulsoft.Report.Dictionary.StiDataSource(nome, dados))
        End Sub

        ''' <summary>
        ''' Every component of every page, searched by name. A name the template does not hold is
        ''' made on the first page.
        ''' </summary>
        Public Function GetComponents() As Components.StiComponentsCollection
            Dim todos As New Components.StiComponentsCollection(Pages(0))
            For Each pagina In Pages
                pagina.Components.ReunirEm(todos)
            Next
            Return todos
        End Function

        ''' <summary>
        ''' The stand-in's templates carry no script, so there is nothing to compile.
        ''' </summary>
        Public Sub Compile()
        End Sub

        ''' <summary>
        ''' Turns the variables and the registered tables into plain lines: the variables as
        ''' "name: value", then each data source as a heading and tab-separated rows.
        ''' </summary>
        Public Sub Render()
            _linhas = New List(Of String)
            If Not String.IsNullOrEmpty(ReportName) Then _linhas.Add(ReportName)

            For Each variavel In Dictionary.Variables
                _linhas.Add(variavel.Name & ": " & variavel.Value)
            Next

            For Each fonte In Dictionary.DataSources
                _linhas.Add("")
                _linhas.Add("[" & fonte.Alias & "]")
                If fonte.Tabela Is Nothing Then Continue For
                _linhas.Add(String.Join(vbTab, fonte.Tabela.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each linha As DataRow In fonte.Tabela.Rows
                    _linhas.Add(String.Join(vbTab, linha.ItemArray.Select(Function(v) Convert.ToString(v))))
                Next
            Next
        End Sub

        ''' <summary>
        ''' Writes the rendered lines to the file named (plain text, whatever the service).
        ''' </summary>
        Public Sub ExportDocument(servico As Export.StiPdfExportService, arquivo As String, opcao As Boolean)
            ' The file is written the same way whatever the service and the flag the caller passes.
            If _linhas Is Nothing Then Render()
            File.WriteAllLines(arquivo, _linhas)
        End Sub

        Public Sub Show()
            Show(False)
        End Sub

        ''' <summary>
        ''' Opens a window listing the registered tables and the variables; True waits for it to close.
        ''' </summary>
        Public Sub Show(modal As Boolean)
            Dim janela As New JanelaRelatorio(Me)
            If modal Then
                janela.ShowDialog()
                janela.Dispose()
            Else
                janela.Show()
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _modelo = Nothing
            _linhas = Nothing
        End Sub

    End Class

    Public Class StiConfig

        Private Shared _arquivoTraducao As String

        ''' <summary>
        ''' Notes the translation file; the plain viewer has no texts of the engine to translate.
        ''' </summary>
        Public Shared Sub LoadLocalization(arquivo As String)
            _arquivoTraducao = arquivo
        End Sub

    End Class

End Namespace
