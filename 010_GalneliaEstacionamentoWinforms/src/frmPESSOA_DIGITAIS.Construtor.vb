' Holds the per-instance state of a form that works with scanner templates, a selected biometry
' type and lists of images, plus its constructor and disposal. Dispose releases the designer's
' component container before the base form's cleanup.
Imports System.Drawing.Imaging
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais

Partial Public Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    Private cancelouCaptura As Boolean = False
    Private telaCarregada As Boolean = False
    Private lstTEMPLATES As New List(Of Galnelia.Comum.ScannersDigitais.TemplateScanner)
    ''' <summary>
    ''' Starts at -1, not at a chosen value of the enum.
    ''' </summary>
    Private tipo_biometria_selecionada As Galnelia.Comum.ScannersDigitais.TiposBiometrias = -1
    Private imagens_antes As New List(Of Image)
    Private m_temApenasEquipamentosBioWeb As Boolean = True

    ''' <summary>
    ''' InitializeComponent must run before the form's controls are used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
