Imports System.ServiceModel
Imports System.Windows.Threading
Imports Galnelia.Comum
Imports Galnelia.Comum.SystemExtensions

Partial Public Class StationWindow
    Inherits System.Windows.Window

End Class
