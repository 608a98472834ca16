' Holds a list item's description, value and image; ToString shows Valor's text, not Descricao.
Imports System.Windows.Media

Public Class DadosComboBox

  Public Property Descricao As String

  Public Property Valor As Object

  Public Property Imagem As ImageSource

  Public Overrides Function ToString() As String
    Return Valor.ToString()
  End Function

End Class
