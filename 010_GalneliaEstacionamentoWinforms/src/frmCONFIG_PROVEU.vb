Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Proveu: edits equipamentos.config of one equipment, one field per value that
''' ProveuAcesso.RetornaConfig reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmCONFIG_PROVEU

    Private xID_EQUIPAMENTO As Integer

    Public Sub AbreConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        chkRECONHECIMENTO_REMOTO.Checked = Valor(valores, 0) = "1"
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", If(chkRECONHECIMENTO_REMOTO.Checked, "1", "0")))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_PROVEU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
