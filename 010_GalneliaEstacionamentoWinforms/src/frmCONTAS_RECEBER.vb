' Declares part of a Windows Forms accounts-receivable form: the controls for entering
' installments (value, date, count, due day, a DataGridView, include and exclude buttons, a total
' label) and for choosing copies and print type, plus print-setting key constants and per-form
' state. Controls declared WithEvents let handler methods of this class attach to their events
' through Handles clauses.
Imports Galnelia.Comum
Imports Galnelia.Comum.BancosComum
Imports Galnelia.Comum.BoletosComum
Imports Galnelia.Comum.Cheques
Imports Galnelia.Comum.ChequesClient
Imports Galnelia.Comum.ContasReceber
Imports Galnelia.Comum.ContasReceber.Funcoes
Imports Galnelia.Comum.ContasReceber.Requisicoes
Imports Galnelia.Comum.ContasReceberClient
Imports Galnelia.Comum.Enum
Imports Galnelia.Comum.PlanosContasClient
Imports Galnelia.Comum.PessoasClient
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Galnelia.Comum.ServicosClient
Imports Galnelia.Comum.ProdutosClient
Imports Galnelia.Comum.ClientesClient
Imports Galnelia.Comum.TabelaPrecosClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field starts as Nothing until the designer initialization assigns a control
    ''' to it.
    ''' </summary>
    Friend WithEvents chkCALC_JUROS As System.Windows.Forms.CheckBox
    Friend WithEvents pnlPARCELAMENTO_INCLUIR As Galnelia.ControlsNet.secPANEL
    Friend WithEvents txtVALOR_PARCELA As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents btnDATA_PARCELA As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_PARCELA As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnINCLUIR_PARCELA_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnINCLUIR_PARCELA_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lblPARCELA_TOTAL As System.Windows.Forms.Label
    Friend WithEvents btnPARCELA_EXCLUIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnPARCELA_INCLUIR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared as a standard DataGridView rather than a Galnelia control, so its members and
    ''' events are those of the framework grid.
    ''' </summary>
    Friend WithEvents dgvPARCELAS As System.Windows.Forms.DataGridView
    Friend WithEvents lnkPREVER_PARCELAS As System.Windows.Forms.LinkLabel
    Friend WithEvents txtPARCELA_NUMERO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents txtPARCELA_DIA_VENCTO As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents btnPARCELA_OK As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnPARCELA_CANCELAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents pnlIMPRIMIR_PARCELAMENTO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents cboVIAS_PARCELAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_IMPRESSAO_PARCELAMENTO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents btnOK_IMPRIMIR_PARCELAMENTO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents btnCANCELAR_IMPRIMIR_PARCELAMENTO As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label55 As System.Windows.Forms.Label

    ' Configurações de impressão
    ' ####### Recibo
    Private Const ULTIMO_TIPO_IMPRESSAO As String = "ULT_TIPO_IMPRESSAO_RECIBO"
    ''' <summary>
    ''' Private constants keep these key strings fixed at compile time and visible only inside this
    ''' class.
    ''' </summary>
    Private Const ULTIMA_IMPRESSAO_VIAS As String = "ULT_NUMERO_VIAS"

    ''' <summary>
    ''' Class-level Dim fields are Private; logo and subtitulo stay Nothing until something assigns
    ''' them, so any code that reads them must allow for that.
    ''' </summary>
    Dim logo As Image
    Dim subtitulo As String

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Dim identificacaoPorNumeroSequencial As Boolean

    ''' <summary>
    ''' Instance field, so each open form keeps its own account data.
    ''' </summary>
    Private m_dadosConta As stuCONTA_RECEBER
End Class
