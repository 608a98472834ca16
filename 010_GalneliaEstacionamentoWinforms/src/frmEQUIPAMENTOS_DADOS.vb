' Partial Windows Forms class that declares the controls and state fields of an equipment form,
' and releases its component container when disposed. The controls are Friend WithEvents, so
' handlers in the rest of the partial class can attach to them through Handles clauses. The
' constructor must call InitializeComponent before any control is used, because every control
' field starts as Nothing.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEQUIPAMENTOS_DADOS
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so Handles clauses bind automatically when InitializeComponent assigns
    ''' each instance.
    ''' </summary>
    Friend WithEvents pnlPROCESSO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cboPROC_LIBERADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents cboPROC_NEGADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents cmdPROC_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents lnkPROCESSOS As System.Windows.Forms.LinkLabel
    Friend WithEvents cboPROC_DESCONECTADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboPROC_CONECTADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboCAMERA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkCOMUNICAR_SERVIDOR As System.Windows.Forms.CheckBox
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkCONTROLARTICKETESTACIONAMENTO As System.Windows.Forms.CheckBox
    Friend WithEvents cboTIPO_VEICULO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkREPORTAREVENTOSONLINE As System.Windows.Forms.CheckBox
    Friend WithEvents cboAMBIENTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents mskFECHAMENTO As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkUSAR_FECHAMENTO As System.Windows.Forms.CheckBox
    Friend WithEvents chkEXIGIR_PRIMEIRO_ACESSO As CheckBox
    Friend WithEvents chkDESATIVADO As CheckBox

    Private Const HENRY_PRIMME_PRIMMESF_ARGOS As Integer = 17

    ''' <summary>
    ''' Public fields can be read and written by code outside the form. As value-type fields they
    ''' start at 0 and False until assigned.
    ''' </summary>
    Public xID_EQUIPAMENTOS As Integer

    Public alterou_dados As Boolean
    ''' <summary>
    ''' Private flags start False, since Boolean fields default to False.
    ''' </summary>
    Private funciona_online As Boolean
    Private restri_alt As Boolean
    Private _opcaoCatracaFixa As Boolean
    Private _opcaoComunicacaoOnlineFixa As Boolean
    Private m_gravarSomenteAoGirarDesativado As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing unless the designer created it, so the check avoids calling
        ' Dispose on Nothing. When disposing is False, only the base call below runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both branches, so the form's own resources are still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
