Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Tecnibra IHM: edits equipamentos.config of one equipment, one field per value that
''' TecnibraTCAIHM.RetornaConfig reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmCONFIG_TEC_IHM

    Private xID_EQUIPAMENTO As Integer

    Public Sub AbreConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        cboBIOMETRIA_ONLINE.SelectedIndex = Math.Min(cboBIOMETRIA_ONLINE.Items.Count - 1, Math.Max(0, CInt(Val(Valor(valores, 0)))))
        nudPROCESSO_BOTAO.Value = Math.Min(nudPROCESSO_BOTAO.Maximum, Math.Max(nudPROCESSO_BOTAO.Minimum, CDec(Val(Valor(valores, 1)))))
        chkTECLADO_MENSALISTA.Checked = Valor(valores, 2) = "1"
        chkBARRAS_MENSALISTA.Checked = Valor(valores, 3) = "1"
        chkBIOMETRICO_MENSALISTA.Checked = Valor(valores, 4) = "1"
        chkPROXIMIDADE_MENSALISTA.Checked = Valor(valores, 5) = "1"
        chkPROXIMIDADE2_MENSALISTA.Checked = Valor(valores, 6) = "1"
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", Math.Max(0, cboBIOMETRIA_ONLINE.SelectedIndex).ToString, CInt(nudPROCESSO_BOTAO.Value).ToString, If(chkTECLADO_MENSALISTA.Checked, "1", "0"), If(chkBARRAS_MENSALISTA.Checked, "1", "0"), If(chkBIOMETRICO_MENSALISTA.Checked, "1", "0"), If(chkPROXIMIDADE_MENSALISTA.Checked, "1", "0"), If(chkPROXIMIDADE2_MENSALISTA.Checked, "1", "0")))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_TEC_IHM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
