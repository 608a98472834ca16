Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Configurações ControliD: edits equipamentos.config of one equipment through ControliD's own
''' ConverterConfiguracao (read and written in the device class's format); values not shown here
''' (readers, last offline record) are kept as read.
''' </summary>
Public Class frmCONFIG_CONTROL_ID

    Private xID_EQUIPAMENTO As Integer
    Private controlId As ControliD
    Private configuracao As ControliD.DadosConfiguracao

    Public Sub AbrirConfiguracoes(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        Dim equipamento As New Equipamentos.stuEQUIPAMENTO
        Call New Equipamentos(DLLSessao).LocalizarEquipamento(EquipamentoID, equipamento)
        controlId = New ControliD(DLLSessao)
        ' Sets the record the string parser reads (turnstile flag, id and IP).
        controlId.CarregarConfiguracoes(equipamento)
        configuracao = controlId.ConverterConfiguracao(equipamento.Config)

        With configuracao
            nudPORTA_WEB.Value = Math.Min(nudPORTA_WEB.Maximum, Math.Max(nudPORTA_WEB.Minimum, .PortaWeb))
            txtMASCARA_REDE.Text = .MascaraRede
            txtGATEWAY.Text = .Gateway
            txtUSUARIO.Text = .Usuario
            txtSENHA.Text = .Senha
            txtSENHA_MASTER.Text = .SenhaMaster
            chkNUMERO_PROVISORIO.Checked = .UsarNumeroProvisorio
            chkDESATIVAR_ICMP.Checked = .DesativarICMP
            cboMODELO.SelectedIndex = CInt(.EquipamentoModelo)
            cboCONTROLE_GIRO.SelectedIndex = CInt(.ControleGiroBraco) - 1
            cboSENTIDO_GIRO.SelectedIndex = If(.SentidoGiroBraco = ControliD.DadosAcesso.SentidoGiroBracoCatraca.AntiHorario, 1, 0)
            cboSENTIDO_BIOMETRIA.SelectedIndex = CInt(.TipoRespostaAcessoBiometria)
            cboSENTIDO_CARTAO.SelectedIndex = CInt(.TipoRespostaAcessoCartao)
            cboSENTIDO_TECLADO.SelectedIndex = CInt(.TipoRespostaAcessoTeclado)
            cboSENTIDO_EXTERNA.SelectedIndex = CInt(.TipoRespostaAcessoLeitoraExterna)
            cboLOCAL_IDENTIFICACAO.SelectedIndex = CInt(.LocalIdentification)
            cboMODO_MIFARE.SelectedIndex = CInt(.ModoMifare)
        End With
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        With configuracao
            .PortaWeb = CInt(nudPORTA_WEB.Value)
            .MascaraRede = txtMASCARA_REDE.Text.Trim
            .Gateway = txtGATEWAY.Text.Trim
            .Usuario = txtUSUARIO.Text.Trim
            .Senha = txtSENHA.Text
            .SenhaMaster = txtSENHA_MASTER.Text
            .UsarNumeroProvisorio = chkNUMERO_PROVISORIO.Checked
            .DesativarICMP = chkDESATIVAR_ICMP.Checked
            .EquipamentoModelo = CType(cboMODELO.SelectedIndex, ControliD.ModeloControliD)
            .ControleGiroBraco = CType(cboCONTROLE_GIRO.SelectedIndex + 1, ControliD.DadosAcesso.ControleGiroBracoCatraca)
            .SentidoGiroBraco = CType(cboSENTIDO_GIRO.SelectedIndex + 1, ControliD.DadosAcesso.SentidoGiroBracoCatraca)
            .TipoRespostaAcessoBiometria = CType(cboSENTIDO_BIOMETRIA.SelectedIndex, ControliD.DadosAcesso.SentidoLeitora)
            .TipoRespostaAcessoCartao = CType(cboSENTIDO_CARTAO.SelectedIndex, ControliD.DadosAcesso.SentidoLeitora)
            .TipoRespostaAcessoTeclado = CType(cboSENTIDO_TECLADO.SelectedIndex, ControliD.DadosAcesso.SentidoLeitora)
            .TipoRespostaAcessoLeitoraExterna = CType(cboSENTIDO_EXTERNA.SelectedIndex, ControliD.DadosAcesso.SentidoLeitora)
            .LocalIdentification = CType(cboLOCAL_IDENTIFICACAO.SelectedIndex, ControliD.DadosAcesso.LocalIdentification)
            .ModoMifare = CType(cboMODO_MIFARE.SelectedIndex, ControliD.ModoMifare)
        End With

        Call New Equipamentos(DLLSessao).SalvaConfig(xID_EQUIPAMENTO, controlId.ConverterConfiguracao(configuracao))
        ' The edited configuration is sent at once, as the brands without a dialog have it sent.
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            Dim resposta = comunicacao.EnviaConfiguracoes(xID_EQUIPAMENTO)
            If resposta.ErroComunicacao Then MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        End Using
        Me.Close()
    End Sub

    Private Sub frmCONFIG_CONTROL_ID_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
