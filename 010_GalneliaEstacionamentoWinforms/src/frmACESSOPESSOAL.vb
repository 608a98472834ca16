' Declares the control fields of a Windows Forms form in one part of a partial class, so that
' other parts of the same class can create, lay out and handle these controls. Every field is
' Friend WithEvents. Methods in any part of the class can therefore attach to the controls' events
' through Handles clauses, and code in the same assembly can reach the controls directly. The
' controls mix Galnelia.ControlsNet panels, masked boxes, combo boxes, text boxes and buttons with
' standard WinForms controls such as a DataGridView, a MonthCalendar, a CheckedListBox, a
' ProgressBar and a ToolTip.
Imports Galnelia.Estacionamento.API
Imports Galnelia.Estacionamento.API.Enumeradores
Imports Galnelia.Estacionamento.API.Modelos
Imports Galnelia.ControlsNet.Apoio
Imports Galnelia.Estacionamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmACESSOPESSOAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one of them moves any
    ''' Handles-bound handlers to the new instance and detaches them from the old one. Replacing a
    ''' control at runtime therefore keeps its event wiring without an explicit AddHandler.
    ''' </summary>
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mskDATA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents cboNOME As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnATUALIZAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnIMPRIMIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnEXPORTAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnFILTRAR As Galnelia.ControlsNet.secFLATBOTAO
    ''' <summary>
    ''' Handlers for this DataGridView's cell and selection events can live in any part of the class
    ''' through Handles, since the field is WithEvents.
    ''' </summary>
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents pnlVAZIO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlFILTROS As Galnelia.ControlsNet.secPANEL
    Friend WithEvents btnOK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents cboCLASSIF As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboEMPRESA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel raises LinkClicked when its link area is activated, which is separate from the
    ''' general Click event every control has.
    ''' </summary>
    Friend WithEvents lnkCONSULTA_CADASTRO As System.Windows.Forms.LinkLabel
    Friend WithEvents imgFOTO As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblTOTAL As System.Windows.Forms.Label
    Friend WithEvents lblNEGADOS As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lnkINCLUIR As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkALTERAR As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkEXCLUIR As System.Windows.Forms.LinkLabel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cboTIPOREGISTRO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckedListBox tracks each item's checked state separately from its selection. Code that
    ''' reads which entries are ticked must use CheckedItems or CheckedIndices rather than
    ''' SelectedItems.
    ''' </summary>
    Friend WithEvents lstEQUIPAMENTOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents mskHORA_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents mskHORA_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' A MonthCalendar exposes the picked date through SelectionStart and SelectionRange. It raises
    ''' DateSelected when the user explicitly chooses a date and DateChanged for any change of
    ''' selection.
    ''' </summary>
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents pnlREGISTRO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents mskHORA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnREG_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnREG_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cboEQUIPAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents mskDATA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtDESC As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnDATA_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnDATA_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnPROCURAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents cboTIPOREGISTROPANELREGISTRO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkINCLUIR_DIAS_EM_BRANCO As System.Windows.Forms.CheckBox
    Friend WithEvents cboMOTIVO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblMOTIVO As System.Windows.Forms.Label
    Friend WithEvents pnlPROCESSANDO As Galnelia.ControlsNet.secPANEL
    ''' <summary>
    ''' The ProgressBar's Value must stay between its Minimum and Maximum. Setting Value outside
    ''' that range throws ArgumentOutOfRangeException, so any step count driving it has to be
    ''' clamped or the range set first.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnAJUDA As Galnelia.ControlsNet.secFLATBOTAO
    ''' <summary>
    ''' A ToolTip is a component rather than a control. It attaches hint text to other controls
    ''' through SetToolTip and never appears in any Controls collection.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlARQUIVO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents chkNEGADOS As System.Windows.Forms.CheckBox
    Friend WithEvents chkARQ_PESSOA As System.Windows.Forms.CheckBox
    Friend WithEvents btnCONFIG As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents txtEXEMPLO_LAYOUT As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnABRIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtARQUIVO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnGERAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnARQ_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label25 As System.Windows.Forms.Label

End Class
