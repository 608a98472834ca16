Imports Galnelia.Comum
Imports Galnelia.Estacionamento

''' <summary>
''' Manutenção das digitais de um equipamento: envia a ele as digitais do sistema marcadas, recebe
''' a lista e as digitais gravadas nele e apaga nele as marcadas ou todas, por ComunicacaoOffline.
''' </summary>
Public Class frmMAN_DIGITAIS

    Private xID_EQUIPAMENTO As Integer

    Private Const SQL_DIGITAIS As String = "select p.n_identificador, p.nome, d.dedo_nome, d.master, d.panico, d.template_codigo, d.tipo_biometria " &
                                           "from pessoas_digitais d inner join pessoas p on p.id = d.pessoa_id order by p.nome"

    Public Sub InformaEquipamento(ByVal EquipamentoID As Integer)
        xID_EQUIPAMENTO = EquipamentoID
        lblEQUIPAMENTO.Text = New Equipamentos(DLLSessao).RetornaDescricao(EquipamentoID)
        dgvSISTEMA.DataSource = New Consultas(DLLSessao).RetornaTabela(SQL_DIGITAIS)
    End Sub

    Private Sub frmMAN_DIGITAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    ''' <summary>Shows the error of a communication, or that it ended.</summary>
    Private Sub MostraResposta(ByVal resposta As stuRESPOSTA_OFFLINE)
        If resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Exclamation)
        Else
            MsgBox(DLLSessao.TraduzPalavra("Comunicação concluída"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub btnENVIAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click
        Dim lista As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        For Each linha As DataGridViewRow In dgvSISTEMA.SelectedRows
            lista.IncluirLinha(CStr(linha.Cells("n_identificador").Value), CStr(linha.Cells("dedo_nome").Value), CBool(linha.Cells("master").Value),
                               CBool(linha.Cells("panico").Value), CStr(linha.Cells("template_codigo").Value), CType(CInt(linha.Cells("tipo_biometria").Value), ScannersDigitais.TiposBiometrias))
        Next
        If lista.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione as digitais"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            MostraResposta(comunicacao.EnviaDigitais(xID_EQUIPAMENTO, lista))
        End Using
    End Sub

    Private Sub btnRECEBER_LISTA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER_LISTA.Click
        Dim lista As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            MostraResposta(comunicacao.RecebeListaDigitais(xID_EQUIPAMENTO, lista))
        End Using
        dgvEQUIPAMENTO.DataSource = lista
    End Sub

    ''' <summary>Receives into the system the digitais of the rows marked in the equipment's list.</summary>
    Private Sub btnRECEBER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click
        Dim lista As New DataTableListaDigitais With {.minhaSESSAO = DLLSessao}
        For Each linha As DataGridViewRow In dgvEQUIPAMENTO.SelectedRows
            lista.ImportRow(CType(linha.DataBoundItem, DataRowView).Row)
        Next
        If lista.Rows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione as digitais"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            MostraResposta(comunicacao.RecebeDigitais(xID_EQUIPAMENTO, lista))
        End Using
        dgvSISTEMA.DataSource = New Consultas(DLLSessao).RetornaTabela(SQL_DIGITAIS)
    End Sub

    Private Sub btnAPAGAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR.Click
        Dim codigos As New List(Of String)
        For Each linha As DataGridViewRow In dgvEQUIPAMENTO.SelectedRows
            codigos.Add(CStr(linha.Cells("template_codigo").Value))
        Next
        If codigos.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione as digitais"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim arrayDigitais() As String = codigos.ToArray
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            MostraResposta(comunicacao.ApagarDigitais(xID_EQUIPAMENTO, arrayDigitais))
        End Using
    End Sub

    Private Sub btnAPAGAR_TODAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_TODAS.Click
        If MsgBox(DLLSessao.TraduzPalavra("Deseja apagar todas as digitais do equipamento?", False, False), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Using comunicacao As New ComunicacaoOffline(DLLSessao)
            MostraResposta(comunicacao.ApagarDigitaisTodas(xID_EQUIPAMENTO))
        End Using
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
