Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Axis A1001: equipamentos.config of one equipment. No member of the device class reads
''' single values from it (the string goes to the device as it is), so it is edited whole.
''' </summary>
Public Class frmCONFIG_AXIS1001

    Private xID_EQUIPAMENTO As Integer

    Public Sub CarregarDados(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        txtCONFIG.Text = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, txtCONFIG.Text)
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_AXIS1001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
