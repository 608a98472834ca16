Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Primme Acesso: edits equipamentos.config of one equipment, one field per value that
''' HenryPrimmeAcesso.RetornaConfig reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmCONFIG_PRIMMEACESSO

    Private xID_EQUIPAMENTO As Integer

    Public Sub AbreConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        cboLEITOR1.SelectedIndex = Math.Min(cboLEITOR1.Items.Count - 1, Math.Max(0, CInt(Val(Valor(valores, 0)))))
        cboLEITOR2.SelectedIndex = Math.Min(cboLEITOR2.Items.Count - 1, Math.Max(0, CInt(Val(Valor(valores, 1)))))
        cboLEITOR_EXTERNO.SelectedIndex = Math.Min(cboLEITOR_EXTERNO.Items.Count - 1, Math.Max(0, CInt(Val(Valor(valores, 2)))))
        cboLEITOR5.SelectedIndex = Math.Min(cboLEITOR5.Items.Count - 1, Math.Max(0, CInt(Val(Valor(valores, 3)))))
        chkLEITOR1_MENSALISTA.Checked = Valor(valores, 4) = "1"
        chkLEITOR2_MENSALISTA.Checked = Valor(valores, 5) = "1"
        chkLEITOR4_MENSALISTA.Checked = Valor(valores, 6) = "1"
        chkLEITOR5_MENSALISTA.Checked = Valor(valores, 7) = "1"
        chkBIOMETRIA_MENSALISTA.Checked = Valor(valores, 8) = "1"
        chkBIOMETRIA_ONLINE.Checked = Valor(valores, 9) = "1"
        chkTICKET_BOTOEIRA.Checked = Valor(valores, 10) = "1"
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", Math.Max(0, cboLEITOR1.SelectedIndex).ToString, Math.Max(0, cboLEITOR2.SelectedIndex).ToString, Math.Max(0, cboLEITOR_EXTERNO.SelectedIndex).ToString, Math.Max(0, cboLEITOR5.SelectedIndex).ToString, If(chkLEITOR1_MENSALISTA.Checked, "1", "0"), If(chkLEITOR2_MENSALISTA.Checked, "1", "0"), If(chkLEITOR4_MENSALISTA.Checked, "1", "0"), If(chkLEITOR5_MENSALISTA.Checked, "1", "0"), If(chkBIOMETRIA_MENSALISTA.Checked, "1", "0"), If(chkBIOMETRIA_ONLINE.Checked, "1", "0"), If(chkTICKET_BOTOEIRA.Checked, "1", "0")))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_PRIMMEACESSO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
