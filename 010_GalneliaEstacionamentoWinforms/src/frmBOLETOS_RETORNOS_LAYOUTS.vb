' Declares one half of a partial Windows Forms class that holds the form's labels, text boxes,
' combo boxes, a numeric spinner and buttons as WithEvents fields, plus three fields of working
' state built around a BoletosRetornosLayouts object. The constructor builds the controls through
' InitializeComponent. Dispose releases the components container before handing off to the base
' form's own cleanup.
Imports Galnelia.Comum
Imports Galnelia.Comum.BoletosRetornosLayouts

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the components container
        ' throws.
        Try
            ' When disposing is False, only the base call runs and the container is left
            ' untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets event handlers in the class bind to them with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents btnADD_BOLETO_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents txtFORMATO_DATA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudLINHA_DETALHE As NumericUpDown
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cboCONTA_VAL_DEC_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboCONTA_VAL_INT_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboCONTA_DATA_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboCONTA_NUMERO_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTABELA_OCORRENCIAS As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label12 As Label
    Friend WithEvents cboDETALHAMENTO_OCORRENCIA_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboCODIGO_OCORRENCIA_RETORNO_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnSEL_DETALHAMENTO_OCORRENCIA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnSEL_CODIGO_OCORRENCIA_RETORNO As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtDETALHAMENTO_OCORRENCIA_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtDETALHAMENTO_OCORRENCIA_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblDETALHAMENTO_OCORRENCIA As Label
    Friend WithEvents txtCODIGO_OCORRENCIA_RETORNO_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtCODIGO_OCORRENCIA_RETORNO_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblCODIGO_OCORRENCIA As Label
    Friend WithEvents cboCONTA_ABAT_DEC_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboCONTA_ABAT_INT_LINHA As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents btnSEL_CONTA_ABAT_DEC As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnSEL_CONTA_ABAT_INT As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents txtCONTA_ABAT_DEC_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtCONTA_ABAT_DEC_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblCONTA_ABATIMENTO_DEC As Label
    Friend WithEvents txtCONTA_ABAT_INT_TAM As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtCONTA_ABAT_INT_INI As Galnelia.ControlsNet.secTEXT
    Friend WithEvents lblCONTA_ABATIMENTO_INT As Label
    Friend WithEvents btnHELP As Galnelia.ControlsNet.secFLATBOTAO

    ''' <summary>
    ''' Field initializers run before the constructor body, so this object is created with
    ''' modPRINCIPAL.DLLSessao before InitializeComponent runs, and each form instance gets its own.
    ''' </summary>
    Dim _boletos As New BoletosRetornosLayouts(modPRINCIPAL.DLLSessao)
    ''' <summary>
    ''' This field holds Nothing until it is assigned.
    ''' </summary>
    Dim _campoArquivo As BoletosRetornosLayouts.CampoArquivo
    ''' <summary>
    ''' This string is Nothing until it is assigned, so code that reads it must allow for that.
    ''' </summary>
    Dim _ultimoLayoutSelecionado As String

    ''' <summary>
    ''' The controls declared above exist only after InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
