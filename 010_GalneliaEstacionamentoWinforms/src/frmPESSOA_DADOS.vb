' Declares part of a Windows Forms form class that inherits Form and is split across partial
' declarations, holding labels, combo boxes, buttons and a data grid in WithEvents fields plus
' private fields for the form's own state.
Imports Galnelia.Comum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and
    ''' reassigning a field moves those bindings to the new control.
    ''' </summary>
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents cboPROC_NEGADO_NUM As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR_NUMERO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents dgvVARIOS_NUMEROS As System.Windows.Forms.DataGridView
    Friend WithEvents btnADICIONAR_NUMERO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnREMOVER_NUMERO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR_NUMEROS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents cboAMBIENTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblAMBIENTE As System.Windows.Forms.Label

    ''' <summary>
    ''' Public, so code outside the form can set it; it reads 0 until assigned.
    ''' </summary>
    Public xID_PESSOA As Integer
    ''' <summary>
    ''' Arrays stay Nothing until one is assigned, so index only after that.
    ''' </summary>
    Dim arrFOTOS As Image()
    Dim PermiteLetrasNIdentificador As Boolean
    Dim xClassifID As Integer
    Dim estado_antigo As TipoEstadoPessoa
    ''' <summary>
    ''' Like arrFOTOS, this is Nothing until an array is assigned.
    ''' </summary>
    Dim mudouFoto As Boolean()
    Dim NENHUM_HORARIO As String
    Dim dtOUTROS_NIVEIS As DataTable
    Dim veiculos As String
    Dim restri_alt As Boolean
    Dim clicou_concluir As Boolean
    Dim PermiteNumeroProvisorioComVirgula As Boolean
    Dim m_ehInclusaoPessoa As Boolean
    Dim m_idExternoBioWeb As String

End Class
