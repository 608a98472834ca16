' Declares a designer-generated Windows form holding its components container and a public integer
' field that other code can assign.
Imports Galnelia.ControlsNet
Imports Galnelia.Comum
Imports Galnelia.Comum.Usuarios
Imports Galnelia.Comum.Util
Imports Galnelia.Comum.Classificacoes
Imports Galnelia.DBA

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUSUARIOS_DADOS
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public field that defaults to zero until assigned.
    ''' </summary>
    Public xID_USUARIO As Integer

End Class
