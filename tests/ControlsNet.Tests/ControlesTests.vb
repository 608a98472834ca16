Imports System.Runtime.InteropServices
Imports Galnelia.ControlsNet

' The controls are driven on a shown form with key input through SendKeys, as a user types.
Public Class ControlesTests

    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(nome As IntPtr) As IntPtr
    End Function

    <DllImport("libX11")>
    Private Shared Function XSetInputFocus(display As IntPtr, janela As IntPtr, reverter As Integer, hora As IntPtr) As Integer
    End Function

    <DllImport("libX11")>
    Private Shared Function XFlush(display As IntPtr) As Integer
    End Function

    ' Under Xvfb there is no window manager to activate the form, and Mono's SendKeys writes to the
    ' active window, so the X input focus is given to the form here.
    Private Shared Sub Mostrar(frm As Form, controle As Control)
        frm.Show()
        Dim display = XOpenDisplay(IntPtr.Zero)
        XSetInputFocus(display, frm.Handle, 2, IntPtr.Zero)
        XFlush(display)
        Processar()
        controle.Focus()
        Processar()
    End Sub

    Private Shared Sub Digitar(teclas As String)
        SendKeys.SendWait(teclas)
        Processar()
    End Sub

    Private Shared Sub Processar()
        For i = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    <Fact>
    Public Sub AutoTab_PassaOFocoQuandoOTextoEnche()
        Using frm As New Form
            Dim txtUF As New secTEXT With {.MaxLength = 2, .AutoTab = True}
            Dim txtCIDADE As New secTEXT With {.Top = 30}
            frm.Controls.AddRange(New Control() {txtUF, txtCIDADE})
            Mostrar(frm, txtUF)

            Digitar("S")
            Assert.True(txtUF.Focused)

            Digitar("P")
            Digitar("c")
            Assert.Equal("SP", txtUF.Text)
            Assert.True(txtCIDADE.Focused)
            Assert.Equal("c", txtCIDADE.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Pesquisa_LevantadaPeloEnter()
        Using frm As New Form
            Dim txtPESQUISA_RAPIDA As New secTEXT_PESQUISA With {.TextoPadrao = "Pesquisa Rápida"}
            Dim pesquisas As New List(Of String)
            AddHandler txtPESQUISA_RAPIDA.Pesquisa, Sub() pesquisas.Add(txtPESQUISA_RAPIDA.Text)
            frm.Controls.Add(txtPESQUISA_RAPIDA)
            Mostrar(frm, txtPESQUISA_RAPIDA)

            ' The hint is not part of the text the forms filter on.
            Assert.Equal("", txtPESQUISA_RAPIDA.Text)

            Digitar("natal")
            Assert.Empty(pesquisas)

            Digitar("{ENTER}")
            Assert.Equal({"natal"}, pesquisas)
        End Using
    End Sub

End Class
