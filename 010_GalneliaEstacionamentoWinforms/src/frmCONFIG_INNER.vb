Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Inner: edits equipamentos.config of one equipment, one field per value that
''' InnerNativo.ConverterConfiguracao reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmCONFIG_INNER

    Private xID_EQUIPAMENTO As Integer

    Public Sub AbrirConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        txtIMPRESSORA_IP.Text = Valor(valores, 0)
        nudIMPRESSORA_PORTA.Value = Math.Min(nudIMPRESSORA_PORTA.Maximum, Math.Max(nudIMPRESSORA_PORTA.Minimum, CDec(Val(Valor(valores, 1)))))
        chkTECLADO_MENSALISTA.Checked = Valor(valores, 2) = "1"
        chkBIOMETRIA_MENSALISTA.Checked = Valor(valores, 3) = "1"
        chkLEITOR1_MENSALISTA.Checked = Valor(valores, 4) = "1"
        chkLEITOR2_MENSALISTA.Checked = Valor(valores, 5) = "1"
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", txtIMPRESSORA_IP.Text.Trim.Replace(";", ""), CInt(nudIMPRESSORA_PORTA.Value).ToString, If(chkTECLADO_MENSALISTA.Checked, "1", "0"), If(chkBIOMETRIA_MENSALISTA.Checked, "1", "0"), If(chkLEITOR1_MENSALISTA.Checked, "1", "0"), If(chkLEITOR2_MENSALISTA.Checked, "1", "0")))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_INNER_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
