Imports System.ComponentModel

' Quick-search box of the list forms. Enter raises Pesquisa (the forms filter their grid there);
' while the box is empty it shows TextoPadrao in grey, which never becomes part of Text.
Public Class secTEXT_PESQUISA
    Inherits TextBox

    Public Event Pesquisa(sender As Object, e As EventArgs)

    Private ReadOnly lblTEXTO_PADRAO As New Label

    Public Sub New()
        lblTEXTO_PADRAO.AutoSize = False
        lblTEXTO_PADRAO.Dock = DockStyle.Fill
        lblTEXTO_PADRAO.TextAlign = ContentAlignment.MiddleLeft
        lblTEXTO_PADRAO.ForeColor = SystemColors.GrayText
        lblTEXTO_PADRAO.Cursor = Cursors.IBeam
        lblTEXTO_PADRAO.BackColor = BackColor
        lblTEXTO_PADRAO.Font = Font
        AddHandler lblTEXTO_PADRAO.MouseDown, Sub() Focus()
        Controls.Add(lblTEXTO_PADRAO)
    End Sub

    <DefaultValue("")>
    Public Property TextoPadrao As String
        Get
            Return lblTEXTO_PADRAO.Text
        End Get
        Set(value As String)
            lblTEXTO_PADRAO.Text = value
        End Set
    End Property

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Enter AndAlso Not e.Handled Then
            e.Handled = True
            e.SuppressKeyPress = True
            RaiseEvent Pesquisa(Me, EventArgs.Empty)
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        If lblTEXTO_PADRAO IsNot Nothing Then lblTEXTO_PADRAO.Visible = (TextLength = 0)
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnBackColorChanged(e As EventArgs)
        ' TextBox's own constructor sets these before the label exists.
        If lblTEXTO_PADRAO IsNot Nothing Then lblTEXTO_PADRAO.BackColor = BackColor
        MyBase.OnBackColorChanged(e)
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        If lblTEXTO_PADRAO IsNot Nothing Then lblTEXTO_PADRAO.Font = Font
        MyBase.OnFontChanged(e)
    End Sub

End Class
