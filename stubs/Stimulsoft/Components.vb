' Stand-in for the Stimulsoft report engine's components (pages, bands, texts, images), a
' commercial renderer that can't be had here. They hold what the program sets on them; nothing
' is laid out or drawn.

Imports System.Drawing.Printing
Imports Stimulsoft.Base.Drawing

Namespace Stimulsoft.Report.Components

    Public Class StiComponent

        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public Property ClientRectangle As RectangleD
        Public Property Page As StiPage
        Public Property Parent As StiContainer

        Public Property Left As Double
            Get
                Return ClientRectangle.Left
            End Get
            Set(valor As Double)
                ClientRectangle = New RectangleD(valor, ClientRectangle.Top, ClientRectangle.Width, ClientRectangle.Height)
            End Set
        End Property

        Public Property Width As Double
            Get
                Return ClientRectangle.Width
            End Get
            Set(valor As Double)
                ClientRectangle = New RectangleD(ClientRectangle.Left, ClientRectangle.Top, valor, ClientRectangle.Height)
            End Set
        End Property

    End Class

    Public Class StiContainer
        Inherits StiComponent

        Public ReadOnly Property Components As StiComponentsCollection

        Public Sub New()
            Components = New StiComponentsCollection(Me)
        End Sub

    End Class

    Public Class StiPage
        Inherits StiContainer

        Public Property Orientation As StiPageOrientation
        Public Property PaperSize As PaperKind
        Public Property PageWidth As Double
        Public Property PageHeight As Double
        Public Property Margins As StiMargins

        Public Sub New()
            Page = Me
        End Sub

    End Class

    Public Class StiPageHeaderBand
        Inherits StiContainer
    End Class

    Public Class StiDataBand
        Inherits StiContainer

        Public Property Columns As Integer
        Public Property ColumnWidth As Double

    End Class

    Public Class StiSimpleText
        Inherits StiComponent

        Public Property Text As StiExpression

    End Class

    Public Class StiText
        Inherits StiSimpleText

        Public Property Margins As StiMargins
        Public Property HorAlignment As StiTextHorAlignment
        Public Property CanBreak As Boolean
        Public Property CanGrow As Boolean
        Public Property CanShrink As Boolean
        Public Property Font As Font
        Public Property Brush As StiSolidBrush
        Public Property TextBrush As StiSolidBrush
        Public Property TextOptions As StiTextOptions

    End Class

    Public Class StiImage
        Inherits StiComponent

        Public Property ImageData As StiImageDataExpression
        Public Property HorAlignment As StiHorAlignment
        Public Property VertAlignment As StiVertAlignment
        Public Property AspectRatio As Boolean
        Public Property Stretch As Boolean

    End Class

    ''' <summary>
    ''' An expression text such as "{datatable.nome}", kept as written; plain text converts to one.
    ''' </summary>
    Public Class StiExpression

        Public ReadOnly Property Value As String

        Public Sub New(valor As String)
            Me.Value = valor
        End Sub

        Public Shared Widening Operator CType(valor As String) As StiExpression
            Return New StiExpression(valor)
        End Operator

    End Class

    Public Class StiImageDataExpression
        Inherits StiExpression

        Public Sub New(valor As String)
            MyBase.New(valor)
        End Sub

    End Class

    Public Class StiBarCodeExpression
        Inherits StiExpression

        Public Sub New(valor As String)
            MyBase.New(valor)
        End Sub

    End Class

    Public Structure StiMargins

        Public ReadOnly Property Left As Double
        Public ReadOnly Property Right As Double
        Public ReadOnly Property Top As Double
        Public ReadOnly Property Bottom As Double

        Public Sub New(esquerda As Double, direita As Double, topo As Double, baixo As Double)
            Left = esquerda
            Right = direita
            Top = topo
            Bottom = baixo
        End Sub

    End Structure

    Public Enum StiPageOrientation
        Portrait
        Landscape
    End Enum

    Public Class StiComponentsCollection
        Implements IEnumerable(Of StiComponent)

        Private ReadOnly _itens As New List(Of StiComponent)

        ' The container these components belong to; a component a template lacks is made there.
        Private ReadOnly _dono As StiContainer

        Friend Sub New(dono As StiContainer)
            _dono = dono
        End Sub

        ''' <summary>
        ''' Stimulsoft's name indexer returns the component itself, or null when no component has
        ''' that name. This stub returns a ComponenteDoModelo instead. Taking it as StiText,
        ''' StiDataBand or StiPageHeaderBand, or touching its Enabled, adds a new component of that
        ''' kind under that name to the owning container when the name is absent.
        ''' </summary>
        Default Public ReadOnly Property Item(nome As String) As ComponenteDoModelo
            Get
                Return New ComponenteDoModelo(Me, nome, -1)
            End Get
        End Property

        ''' <summary>
        ''' Stimulsoft returns the component at that position and throws when the index is past the
        ''' end. This stub makes a new, unnamed component there instead.
        ''' </summary>
        Default Public ReadOnly Property Item(indice As Integer) As ComponenteDoModelo
            Get
                Return New ComponenteDoModelo(Me, Nothing, indice)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _itens.Count
            End Get
        End Property

        Public Sub Add(componente As StiComponent)
            _itens.Add(componente)
        End Sub

        Friend Function Procurar(nome As String, indice As Integer) As StiComponent
            If nome Is Nothing Then Return If(indice < _itens.Count, _itens(indice), Nothing)
            Return _itens.Find(Function(c) c.Name = nome)
        End Function

        Friend Sub Incluir(componente As StiComponent)
            componente.Parent = _dono
            componente.Page = _dono.Page
            _itens.Add(componente)
            ' A report-wide list (StiReport.GetComponents) hands the new component to its page too.
            If _dono.Components IsNot Me Then _dono.Components.Add(componente)
        End Sub

        ''' <summary>
        ''' Adds these components, and those inside them, to a report-wide list.
        ''' </summary>
        Friend Sub ReunirEm(todos As StiComponentsCollection)
            For Each componente In _itens
                todos._itens.Add(componente)
                If TypeOf componente Is StiContainer Then DirectCast(componente, StiContainer).Components.ReunirEm(todos)
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of StiComponent) Implements IEnumerable(Of StiComponent).GetEnumerator
            Return _itens.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' A component a template names, by name or by position. The program's templates may be
    ''' blank, so when the template holds nothing there the component is made, of the kind the
    ''' caller takes it as, the first time it is taken; after that the same one is returned.
    ''' </summary>
    Public Class ComponenteDoModelo

        Private ReadOnly _colecao As StiComponentsCollection
        Private ReadOnly _nome As String
        Private ReadOnly _indice As Integer

        Friend Sub New(colecao As StiComponentsCollection, nome As String, indice As Integer)
            _colecao = colecao
            _nome = nome
            _indice = indice
        End Sub

        Private Function Obter(Of T As {StiComponent, New})() As T
            Dim componente = _colecao.Procurar(_nome, _indice)
            If componente Is Nothing Then
                componente = New T
                componente.Name = _nome
                _colecao.Incluir(componente)
            End If
            ' A component of another kind fails here as a cast of it would.
            Return DirectCast(componente, T)
        End Function

        ''' <summary>
        ''' A name that is absent is filled here with a plain StiComponent. A later widening of the
        ''' same name to StiText or a band then fails the cast, where Stimulsoft would have given
        ''' null at the lookup.
        ''' </summary>
        Public Property Enabled As Boolean
            Get
                Return Obter(Of StiComponent)().Enabled
            End Get
            Set(valor As Boolean)
                Obter(Of StiComponent)().Enabled = valor
            End Set
        End Property

        Public Shared Widening Operator CType(componente As ComponenteDoModelo) As StiText
            Return componente.Obter(Of StiText)()
        End Operator

        Public Shared Widening Operator CType(componente As ComponenteDoModelo) As StiDataBand
            Return componente.Obter(Of StiDataBand)()
        End Operator

        Public Shared Widening Operator CType(componente As ComponenteDoModelo) As StiPageHeaderBand
            Return componente.Obter(Of StiPageHeaderBand)()
        End Operator

    End Class

End Namespace
