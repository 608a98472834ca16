' Declares part of a Windows Forms window class, adding a group of Boolean flags and one Henry7x
' field.
Imports Galnelia.Comum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCONFIG_ESPECIAIS
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each of these flags starts as False when the form is constructed.
    ''' </summary>
    Private tem_henry7x8x As Boolean
    Private tem_ihm As Boolean
    Private tem_trix As Boolean
    Private tem_trix_zk As Boolean
    Private tem_anviz As Boolean
    Private tem_virdi As Boolean
    Private tem_vetronic As Boolean
    Private tem_controlId As Boolean
    Private tem_topdata As Boolean
    Private tem_digicon As Boolean

#Region "Variáveis"
    ''' <summary>
    ''' A class-level Dim makes this field Private, and it holds Nothing until a Henry7x instance is
    ''' assigned.
    ''' </summary>
    Dim objH7X As Henry7x
#End Region

End Class
