Imports Galnelia.Comum

''' <summary>
''' Manutenção das digitais que ficam só no sistema (o equipamento não as guarda): lista as digitais
''' do tipo de biometria informado e exclui as marcadas.
''' </summary>
Public Class frmMAN_DIGITAIS_SOMENTE_SISTEMA

    Private tipoBiometria As ScannersDigitais.TiposBiometrias

    Public Sub InformaTipoBiometria(ByVal Tipo As ScannersDigitais.TiposBiometrias)
        tipoBiometria = Tipo
        AtualizaGrade()
    End Sub

    Private Sub AtualizaGrade()
        Dim tabela = New Consultas(DLLSessao).RetornaTabela("select p.n_identificador, p.nome, d.dedo_nome, d.template_codigo, d.tipo_biometria " &
                                                            "from pessoas_digitais d inner join pessoas p on p.id = d.pessoa_id order by p.nome")
        tabela.DefaultView.RowFilter = "tipo_biometria = " & CInt(tipoBiometria).ToString
        dgvSISTEMA.DataSource = tabela.DefaultView
    End Sub

    Private Sub frmMAN_DIGITAIS_SOMENTE_SISTEMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        If dgvSISTEMA.SelectedRows.Count = 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione as digitais"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?", False, False), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim digitais As New PessoasDigitais(DLLSessao)
        For Each linha As DataGridViewRow In dgvSISTEMA.SelectedRows
            digitais.ExcluirDigital(CStr(linha.Cells("template_codigo").Value))
        Next
        AtualizaGrade()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
