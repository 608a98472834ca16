' Holds the designer side of a Windows Forms window: how it is disposed, the labels, combo boxes,
' check boxes, checked list and buttons it declares, and a few fields of per-form state. The
' constructor calls InitializeComponent, and the field initializers run first.
Imports Galnelia.Estacionamento.Dominio
Imports Galnelia.ControlsNet
Imports System.ServiceModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTABELA_PRECOS_DADOS
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on explicit disposal (disposing True). On the
        ' finalizer path, other managed objects may already be gone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base Form can release its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls.
    ''' </summary>
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lstTIPOS_VEICULOS As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnOK_TIPOS_VEICULOS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnFECHAR_TIPOS_VEICULOS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents optTIPO_VEICULO_LISTA As System.Windows.Forms.RadioButton
    Friend WithEvents optTIPO_VEICULO_TODOS As System.Windows.Forms.RadioButton
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtTOLERANCIA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cboTIPO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cboBASEAR As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTARIFA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents chkTARIFA As System.Windows.Forms.CheckBox
    Friend WithEvents lblFAIXAS As System.Windows.Forms.Label
    Friend WithEvents cboFAIXA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents chkFAIXA As System.Windows.Forms.CheckBox
    Friend WithEvents cboCONVENIO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents chkREINICIAR_TARIFA_MEIA_NOITE As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Public Integer field that stays 0 until something assigns it.
    ''' </summary>
    Public xID_TABELA As Integer

    ''' <summary>
    ''' Created with no columns or rows when the form is constructed.
    ''' </summary>
    Private dtITENS As New DataTable

    ''' <summary>
    ''' Starts empty. A List keeps duplicates, so the same id can appear twice.
    ''' </summary>
    Private m_listaIdFaixasExcluidos As New List(Of Integer)

    ''' <summary>
    ''' Keyed by DiaSemana. The indexer overwrites an existing key, while Add on an existing key
    ''' throws.
    ''' </summary>
    Private _diasSemanaMarcados As New Dictionary(Of DiaSemana, Boolean)

    ''' <summary>
    ''' Starts at 0 for each new form.
    ''' </summary>
    Private m_sequenciadorLinhasFaixas As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
