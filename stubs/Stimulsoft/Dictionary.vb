' Stand-in for the Stimulsoft report engine's dictionary (data sources and variables), a
' commercial renderer that can't be had here. It holds the tables and values the program sets.

Namespace Stimulsoft.Report.Dictionary

    Public Class StiDictionary

        ' Filled by StiReport.RegData, one source a registered table.
        Public ReadOnly Property DataSources As New List(Of StiDataSource)

        Public ReadOnly Property Variables As New StiVariablesCollection

        ''' <summary>
        ''' RegData already puts each table in the dictionary and a variable is made when first
        ''' named, so there is nothing left to bring in step.
        ''' </summary>
        Public Sub Synchronize()
        End Sub

    End Class

    Public Class StiDataSource

        Public Property Name As String
        Public Property [Alias] As String

        Friend ReadOnly Property Tabela As DataTable

        Friend Sub New(nome As String, tabela As DataTable)
            Me.Name = nome
            Me.Alias = nome
            Me.Tabela = tabela
        End Sub

    End Class

    Public Class StiVariablesCollection
        Implements IEnumerable(Of StiVariable)

        Private ReadOnly _variaveis As New List(Of StiVariable)

        ''' <summary>
        ''' The variable of that name; a template that does not declare it (a blank one) gets it now.
        ''' </summary>
        Default Public ReadOnly Property Item(nome As String) As StiVariable
            Get
                Dim variavel = _variaveis.Find(Function(v) v.Name = nome)
                If variavel Is Nothing Then
                    variavel = New StiVariable With {.Name = nome}
                    _variaveis.Add(variavel)
                End If
                Return variavel
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _variaveis.Count
            End Get
        End Property

        Public Sub Add(variavel As StiVariable)
            _variaveis.Add(variavel)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of StiVariable) Implements IEnumerable(Of StiVariable).GetEnumerator
            Return _variaveis.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

    Public Class StiVariable

        Public Property Name As String
        Public Property Type As System.Type

        ' Value and ValueObject are one value, seen as text or as the object the caller gave.
        Public Property ValueObject As Object

        Public Property Value As String
            Get
                Return Convert.ToString(ValueObject)
            End Get
            Set(valor As String)
                ValueObject = valor
            End Set
        End Property

    End Class

End Namespace
