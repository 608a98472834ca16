' Declares, as one part of a partial Windows Forms form class, the controls the form shows and the
' private state it keeps. Controls are held in Friend WithEvents fields so that Handles clauses
' can bind to their events. The private fields hold an integer and a string identifier, a worker
' Thread, a scanner template, an array of biometric types, a byte buffer and three Boolean flags.
' All of them start at their default values (Nothing, zero or False) until other code of the class
' sets them.
Imports System.Threading
Imports Galnelia.Comum.ScannersDigitais
Imports System.Drawing.Imaging
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because each control field is WithEvents, assigning a new instance to it moves the
    ''' Handles-bound event handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPROC_AVISO As System.Windows.Forms.Label
    Friend WithEvents txtQUALIDADE As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SecBOTAO1 As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents lnkVER_DATAS_ENVIOS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlDATAS_ENVIOS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnDATAS_ENVIOS_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents dgvDATAS_ENVIOS As System.Windows.Forms.DataGridView
    Friend WithEvents pnlSELECIONAR_EQUIP As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cmbSEL_EQUIP As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK_SEL_EQUIP As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cmdFECHAR_SEL_EQUIP As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO_BIOMETRIA As System.Windows.Forms.ComboBox
    Friend WithEvents lblTIPO_BIOMETRIA As System.Windows.Forms.Label
    Friend WithEvents cmbCAP_EQUIP As System.Windows.Forms.ComboBox
    Friend WithEvents lblCAP_EQUIP As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnCAP_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents optCOM_CADASTRAR As System.Windows.Forms.RadioButton
    Friend WithEvents optCOM_RECEBER As System.Windows.Forms.RadioButton
    Friend WithEvents pnlOPT_FOTO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents optFOTO_ATUAL As System.Windows.Forms.RadioButton
    Friend WithEvents btnFOTO_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents btnFOTO_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents optFOTO_ARQUIVO As System.Windows.Forms.RadioButton
    Friend WithEvents optFOTO_WEBCAM As System.Windows.Forms.RadioButton
    Friend WithEvents pnlRESULTADO_BIOWEB As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtRESPOSTASERVIDOR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR_RESULTADO_FOTO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pcbFOTO As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Holds zero until assigned.
    ''' </summary>
    Private PessoaID As Integer

    Private PessoaNIdentificador As String

    ''' <summary>
    ''' Stays Nothing until a thread is created and assigned, so any call on it before then throws a
    ''' NullReferenceException.
    ''' </summary>
    Private threadProcessamento As Thread

    ''' <summary>
    ''' TemplateScanner comes from the imported Galnelia.Comum.ScannersDigitais namespace, and this
    ''' field is Nothing until a template is stored.
    ''' </summary>
    Private melhor_template As TemplateScanner

    ''' <summary>
    ''' This array and the byte buffer below stay Nothing, not empty, until assigned, so reading
    ''' Length without a Nothing test throws.
    ''' </summary>
    Private tipos_scanner As TiposBiometrias()

    Private tmp_antes As Byte()

    ''' <summary>
    ''' Starts False, as do the two Boolean flags below.
    ''' </summary>
    Private comunicando As Boolean

    Private m_temEquipamentoZigLock As Boolean

    Private m_ehTopdataBiometriaLC As Boolean

End Class
