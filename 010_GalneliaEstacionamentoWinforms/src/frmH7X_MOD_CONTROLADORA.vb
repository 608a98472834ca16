Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Henry 7x controladora: edits equipamentos.config of one equipment, one field per value that
''' Henry7x.RetornaConfig7xControladora reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmH7X_MOD_CONTROLADORA

    Private xID_EQUIPAMENTO As Integer

    Public Sub AbreConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        nudRELE1.Value = Math.Min(nudRELE1.Maximum, Math.Max(nudRELE1.Minimum, CDec(Val(Valor(valores, 0)))))
        nudRELE2.Value = Math.Min(nudRELE2.Maximum, Math.Max(nudRELE2.Minimum, CDec(Val(Valor(valores, 1)))))
        nudRELE3.Value = Math.Min(nudRELE3.Maximum, Math.Max(nudRELE3.Minimum, CDec(Val(Valor(valores, 2)))))
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", CInt(nudRELE1.Value).ToString, CInt(nudRELE2.Value).ToString, CInt(nudRELE3.Value).ToString))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmH7X_MOD_CONTROLADORA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
