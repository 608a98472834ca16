Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações Check-in: edits equipamentos.config of one equipment, one field per value that
''' CheckIn.ConverterConfiguracoes reads, in that order, separated by ";" (flags as 1/0).
''' </summary>
Public Class frmCONFIG_CHECKIN

    Private xID_EQUIPAMENTO As Integer

    Public Sub CarregarDados(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim valores() As String = New Equipamentos(DLLSessao).RetornaConfig(EquipamentoID).Split(";"c)
        Dim equipamento As New Equipamentos.stuEQUIPAMENTO
        If New Equipamentos(DLLSessao).LocalizarEquipamento(CInt(Val(Valor(valores, 0))), equipamento) Then txtEQUIPAMENTO_LIBERAR.Text = equipamento.Descricao
    End Sub

    Private Shared Function Valor(ByVal valores() As String, ByVal indice As Integer) As String
        Return If(indice < valores.Length, valores(indice), "")
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim equipamentos As New Equipamentos(DLLSessao)
        Dim liberarId As Integer = 0
        If txtEQUIPAMENTO_LIBERAR.Text.Trim <> "" Then
            liberarId = equipamentos.RetornaID(txtEQUIPAMENTO_LIBERAR.Text.Trim)
            If liberarId = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Equipamento") & " " & DLLSessao.TraduzPalavra("não encontrado"), MsgBoxStyle.Exclamation)
                txtEQUIPAMENTO_LIBERAR.Focus()
                Exit Sub
            End If
        End If
        equipamentos.SalvaConfig(xID_EQUIPAMENTO, String.Join(";", liberarId.ToString))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_CHECKIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
