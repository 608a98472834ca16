Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Henry 7x: edits equipamentos.config of one equipment, one field per value that
''' Henry7x.RetornaConfigEquipamento reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmH7XCONFIG

    Private xID_EQUIPAMENTO As Integer

    ''' <summary>The caller passes True only for model 3.</summary>
    Private ReadOnly ehModelo3 As Boolean

    Public Sub New(ByVal Modelo3 As Boolean)
        InitializeComponent()
        ehModelo3 = Modelo3
    End Sub

    Public Sub AbreConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        cboMODO_COMUNICACAO.SelectedIndex = Math.Min(cboMODO_COMUNICACAO.Items.Count - 1, Math.Max(0, CInt(Val(Valor(valores, 0)))))
        chkSERIAL485.Checked = Valor(valores, 1) = "1"
        chkBIOMETRIA_ONLINE.Checked = Valor(valores, 2) = "1"
        nudPORTA_TCPIP.Value = Math.Min(nudPORTA_TCPIP.Maximum, Math.Max(nudPORTA_TCPIP.Minimum, CDec(Val(Valor(valores, 3)))))
        nudLEITOR1.Value = Math.Min(nudLEITOR1.Maximum, Math.Max(nudLEITOR1.Minimum, CDec(Val(Valor(valores, 4)))))
        nudLEITOR3.Value = Math.Min(nudLEITOR3.Maximum, Math.Max(nudLEITOR3.Minimum, CDec(Val(Valor(valores, 5)))))
        chkLIBERAR_AMBOS.Checked = Valor(valores, 6) = "1"
        chkLEITORAS_NDIGITAIS.Checked = Valor(valores, 7) = "1"
        chkAMBOS_LADOS_LEITORAS.Checked = Valor(valores, 8) = "1"
        chkAMBOS_LADOS_EXCETO_VISITANTES.Checked = Valor(valores, 9) = "1"
        nudGPRS_RESET.Value = Math.Min(nudGPRS_RESET.Maximum, Math.Max(nudGPRS_RESET.Minimum, CDec(Val(Valor(valores, 10)))))
        chkDESATIVAR_ICMP.Checked = Valor(valores, 11) = "1"
        nudTIPO_LIBERACAO_BRACO.Value = Math.Min(nudTIPO_LIBERACAO_BRACO.Maximum, Math.Max(nudTIPO_LIBERACAO_BRACO.Minimum, CDec(Val(Valor(valores, 12)))))
        nudPROCESSO_BOTOEIRA.Value = Math.Min(nudPROCESSO_BOTOEIRA.Maximum, Math.Max(nudPROCESSO_BOTOEIRA.Minimum, CDec(Val(Valor(valores, 13)))))
        nudPROCESSO_PORTA_ABERTA.Value = Math.Min(nudPROCESSO_PORTA_ABERTA.Maximum, Math.Max(nudPROCESSO_PORTA_ABERTA.Minimum, CDec(Val(Valor(valores, 14)))))
        nudPROCESSO_PORTA_ARROMBADA.Value = Math.Min(nudPROCESSO_PORTA_ARROMBADA.Maximum, Math.Max(nudPROCESSO_PORTA_ARROMBADA.Minimum, CDec(Val(Valor(valores, 15)))))
        nudPROCESSO_PORTA_FORCADA.Value = Math.Min(nudPROCESSO_PORTA_FORCADA.Maximum, Math.Max(nudPROCESSO_PORTA_FORCADA.Minimum, CDec(Val(Valor(valores, 16)))))
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", Math.Max(0, cboMODO_COMUNICACAO.SelectedIndex).ToString, If(chkSERIAL485.Checked, "1", "0"), If(chkBIOMETRIA_ONLINE.Checked, "1", "0"), CInt(nudPORTA_TCPIP.Value).ToString, CInt(nudLEITOR1.Value).ToString, CInt(nudLEITOR3.Value).ToString, If(chkLIBERAR_AMBOS.Checked, "1", "0"), If(chkLEITORAS_NDIGITAIS.Checked, "1", "0"), If(chkAMBOS_LADOS_LEITORAS.Checked, "1", "0"), If(chkAMBOS_LADOS_EXCETO_VISITANTES.Checked, "1", "0"), CInt(nudGPRS_RESET.Value).ToString, If(chkDESATIVAR_ICMP.Checked, "1", "0"), CInt(nudTIPO_LIBERACAO_BRACO.Value).ToString, CInt(nudPROCESSO_BOTOEIRA.Value).ToString, CInt(nudPROCESSO_PORTA_ABERTA.Value).ToString, CInt(nudPROCESSO_PORTA_ARROMBADA.Value).ToString, CInt(nudPROCESSO_PORTA_FORCADA.Value).ToString))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmH7XCONFIG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
