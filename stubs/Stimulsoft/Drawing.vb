' Stand-in for the Stimulsoft report engine's drawing types (rectangles, brushes, alignments,
' text options), a commercial renderer that can't be had here. They hold the values the program
' sets; nothing is drawn.

Imports System.Drawing.Text

Namespace Stimulsoft.Base.Drawing

    Public Structure RectangleD

        Public ReadOnly Property Left As Double
        Public ReadOnly Property Top As Double
        Public ReadOnly Property Width As Double
        Public ReadOnly Property Height As Double

        Public Sub New(esquerda As Double, topo As Double, largura As Double, altura As Double)
            Left = esquerda
            Top = topo
            Width = largura
            Height = altura
        End Sub

    End Structure

    Public Class StiSolidBrush

        Public ReadOnly Property Color As Color

        Public Sub New(cor As Color)
            Color = cor
        End Sub

    End Class

    ' Stored by the label layouts as numbers: Left 0, Center 1, Right 2.
    Public Enum StiTextHorAlignment
        Left
        Center
        Right
    End Enum

    Public Enum StiHorAlignment
        Left
        Center
    End Enum

    Public Enum StiVertAlignment
        Top
        Center
    End Enum

    Public Class StiTextOptions

        Private ReadOnly _direitaParaEsquerda As Boolean
        Private ReadOnly _limitarLinhas As Boolean
        Private ReadOnly _quebrarLinhas As Boolean
        Private ReadOnly _angulo As Single
        Private ReadOnly _prefixoAtalho As HotkeyPrefix
        Private ReadOnly _corte As StringTrimming

        Public Sub New(direitaParaEsquerda As Boolean, limitarLinhas As Boolean, quebrarLinhas As Boolean,
                       angulo As Single, prefixoAtalho As HotkeyPrefix, corte As StringTrimming)
            _direitaParaEsquerda = direitaParaEsquerda
            _limitarLinhas = limitarLinhas
            _quebrarLinhas = quebrarLinhas
            _angulo = angulo
            _prefixoAtalho = prefixoAtalho
            _corte = corte
        End Sub

    End Class

End Namespace
