Imports System.Runtime.InteropServices
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>
''' The text controls (015's secTEXT.AutoTab, secTEXT_PESQUISA.Pesquisa) on the program's own forms,
''' typed into through SendKeys as a user types.
''' </summary>
<Collection("BancoEstacionamento")>
Public Class ControlesFormsTests

    <DllImport("libX11")>
    Private Shared Function XOpenDisplay(nome As IntPtr) As IntPtr
    End Function

    <DllImport("libX11")>
    Private Shared Function XSetInputFocus(display As IntPtr, janela As IntPtr, reverter As Integer, hora As IntPtr) As Integer
    End Function

    <DllImport("libX11")>
    Private Shared Function XFlush(display As IntPtr) As Integer
    End Function

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraComoAdmin()
    End Sub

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

    ''' <summary>Filling the area's capacity (7 digits, AutoTab) moves on to its current count.</summary>
    <Fact>
    Public Sub AutoTab_AmbientePassaDaLotacaoParaAQuantidadeAtual()
        Using frm As New frmAMBIENTE_DADOS
            Mostrar(frm, frm.txtMAX)
            Digitar("123456")
            Assert.True(frm.txtMAX.Focused)

            Digitar("7")
            Digitar("8")
            Assert.Equal("1234567", frm.txtMAX.Text)
            Assert.True(frm.txtATUAL.Focused)
            Assert.Equal("8", frm.txtATUAL.Text)
        End Using
    End Sub

    ''' <summary>The holidays' quick search filters the grid only when Enter raises Pesquisa.</summary>
    <Fact>
    Public Sub Pesquisa_FeriadosFiltraAGradePeloEnter()
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into feriados (data, descricao) values ('2030-12-25', 'Natal da Empresa'), ('2030-03-05', 'Carnaval da Empresa')")
        Using frm As New frmFERIADO
            Dim descricoes = Function() frm.dgvGRADE.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value.ToString).ToList
            Mostrar(frm, frm.txtPESQUISA_RAPIDA)
            ' The hint is not part of the text the form filters on.
            Assert.Equal("", frm.txtPESQUISA_RAPIDA.Text)

            Digitar("natal da")
            Assert.Contains("Carnaval da Empresa", descricoes())

            Digitar("{ENTER}")
            Assert.Equal({"Natal da Empresa"}, descricoes())
        End Using
    End Sub

    ''' <summary>A vehicle type typed in full, not picked from the list, is saved as that type.</summary>
    <Fact>
    Public Sub VeiculosDados_TipoDigitadoGravaOTipo()
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into tipos_veiculos (descricao, ordem) values ('Furgao', 50)")
        Using frm As New frmVEICULOS_DADOS
            Mostrar(frm, frm.txtPLACA)
            Digitar("FUR1234")
            frm.cboTIPO.Focus()
            Digitar("Furgao")
            frm.btnCONCLUIR.PerformClick()
        End Using
        Assert.Equal(Valor("select id from tipos_veiculos where descricao = 'Furgao'"), Valor("select tipo_veiculo_id from veiculos where placa = 'FUR1234'"))
    End Sub

End Class
