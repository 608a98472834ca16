Imports Galnelia.Comum

Public Class frmSO_LOG

    ''' <summary>
    ''' This default applies when InformaTipoServico is not called before the form loads.
    ''' </summary>
    Private m_tipo As ServicosOnline.TipoServicoOnline = ServicosOnline.TipoServicoOnline.AtualizacaoAutomatica

    Public Sub InformaTipoServico(ByVal Tipo As ServicosOnline.TipoServicoOnline)
        m_tipo = Tipo
    End Sub

    Private Sub frmSO_LOG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = New Point(10, 10)
        DLLSessao.TraduzTela(Me)
        ' Only BackupRemoto gets the "Backup Remoto" title; every other type is titled
        ' "Atualizações Automáticas".
        lblTITULO.Text = DLLSessao.TraduzPalavra(If(m_tipo = ServicosOnline.TipoServicoOnline.BackupRemoto, "Backup Remoto", "Atualizações Automáticas")) & " |"
        lblSTATUS.Left = lblTITULO.Right + 6

        ' The history is kept by the online service's server (SalvarLog), so it is read from there.
        Dim cnpj As String = ""
        Dim empresa As New Estacionamento.Empresas.stuEMPRESA
        ' The CNPJ stays "" when company 1 is missing or has none.
        If New Estacionamento.Empresas(DLLSessao, False, False).LocalizarEmpresa(1, empresa) AndAlso empresa.CNPJ IsNot Nothing Then cnpj = empresa.CNPJ

        Cursor.Current = Cursors.WaitCursor
        Dim historico As DataTable = New ServicosOnline(DLLSessao).RetornaLog(modPUBLICO.Somente_Numeros(cnpj), m_tipo)
        Cursor.Current = Cursors.Default

        ' When RetornaLog returns Nothing, the connection message appears and the grid stays
        ' unbound.
        If historico Is Nothing Then
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível consultar o estado do serviço. Verifique sua conexão com a internet.", False, False), MsgBoxStyle.Critical)
        Else
            dgvLOG.DataSource = historico
            ' Translating happens after binding, because the grid's columns exist only from then
            ' on.
            DLLSessao.TraduzGrid(dgvLOG)
        End If

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
