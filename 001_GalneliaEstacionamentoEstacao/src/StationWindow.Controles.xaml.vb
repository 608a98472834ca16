Imports System.Windows.Controls

Partial Public Class StationWindow

  Inherits System.Windows.Window

#Region "Controles"

#End Region

End Class
