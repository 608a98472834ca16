' Lists the active, online equipment in a grid and polls a server service for each one's
' connection status. Load fills the grid and adds an empty status column. Shown starts a first
' query through the refresh button's handler. Each successful query re-arms a one-second timer, so
' polling continues until a query fails. On failure the statuses are blanked and the refresh
' button is enabled again.
Imports System.ServiceModel
Imports Galnelia.Comum
Imports Galnelia.Estacionamento

Public Class frmSTATUS_COMUNICACAO

    ''' <summary>
    ''' Started only after a successful query, so each second's tick follows the previous query's
    ''' end.
    ''' </summary>
    Private WithEvents tmrAtualiza As New Timer With {.Enabled = False, .Interval = 1000}

    Private Sub frmSTATUS_COMUNICACAO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stops polling so no tick queries the server after the form closes.
        tmrAtualiza.Stop()
        GC.Collect()
    End Sub

    Private Sub frmSTATUS_COMUNICACAO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        CarregaGrade()
    End Sub

    Private Sub AjustaTela()
        Me.Location = New Point(10, 10)

        DLLSessao.TraduzTela(Me, ToolTipStatus_Comunicacao, False, False)
    End Sub

    Private Sub CarregaGrade()
        Dim objBusca As New Consultas(DLLSessao)
        Dim dt As DataTable = objBusca.RetornaTabela("select id, codigo, descricao from equipamentos where on_line = " & objBusca.BooleanSQL(True) & " AND desativado = " & objBusca.BooleanSQL(False) & " order by codigo", 0, False)
        ' Empty status column (index 3) that ConsultaStatus fills per row. Because the grid is
        ' bound to this table, the grid shows the changes.
        dt.Columns.Add("status", GetType(String))
        dgvGRADE.DataSource = dt
        ' The id column is hidden but still read per row by ConsultaStatus.
        dgvGRADE.Columns(0).Visible = False
        dgvGRADE.Columns(1).HeaderText = "Código"
        dgvGRADE.Columns(1).Width = 70
        dgvGRADE.Columns(2).HeaderText = "Descrição"
        dgvGRADE.Columns(2).Width = 300
        dgvGRADE.Columns(3).HeaderText = "Status"
        dgvGRADE.Columns(3).Width = 100
        DLLSessao.TraduzGrid(dgvGRADE, False)
    End Sub

    ''' <summary>
    ''' Returns True to keep polling. A timeout also returns True, with no message, and rows keep
    ''' whatever status they had.
    ''' </summary>
    Private Function ConsultaStatus(ByRef dt As DataTable) As Boolean
        Dim objComunicacaoOffline As ComunicacaoOffline = Nothing
        Try
            objComunicacaoOffline = New ComunicacaoOffline(DLLSessao)
            Dim objComunicacaoOnline As IWCFServicoOnline = objComunicacaoOffline.AbrirCanalComunicacaoOnline(0, Nothing)

            For Each dr As DataRow In dt.Rows
                Dim idEquip As Integer = CInt(dr("id"))

                If objComunicacaoOnline.VerificaStatusEquipamentoServidor(idEquip) = True Then
                    dr("status") = DLLSessao.TraduzPalavra("Conectado", False, False)
                Else
                    dr("status") = DLLSessao.TraduzPalavra("Desconectado", False, False)
                End If
            Next

            Return True
        Catch ex As EndpointNotFoundException
            MsgBox(DLLSessao.TraduzPalavra("Não foi possível conectar com o servidor para verificar o status da comunicação. Verifique se o Serviço Online está em execução no servidor.", False, False), MsgBoxStyle.Exclamation)
        Catch ex As TimeoutException
            Return True
        Catch ex As Exception
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao tentar conectar ao servidor para verificar o status da comunicação. Verifique se o Serviço Online está em execução no servidor.", False, False), MsgBoxStyle.Exclamation)
        Finally
            ' Runs on every path, including the early returns, so the online channel is always
            ' closed.
            If objComunicacaoOffline IsNot Nothing Then objComunicacaoOffline.FecharCanalComunicacaoOnline()
        End Try

        ' Reached only after the endpoint or general errors. Statuses are blanked so stale values
        ' are not shown.
        For Each dr As DataRow In dt.Rows
            dr("status") = ""
        Next

        Return False
    End Function

    Private Sub tmrAtualiza_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAtualiza.Tick
        ' Stopped first because MsgBox inside ConsultaStatus processes messages, and a running
        ' timer could tick again while the dialog is open.
        tmrAtualiza.Stop()

        Dim dt As DataTable = dgvGRADE.DataSource

        If ConsultaStatus(dt) = True Then
            lblAUTO.Visible = True
            btnATUALIZAR.Enabled = False
            tmrAtualiza.Start()
        Else
            lblAUTO.Visible = False
            btnATUALIZAR.Enabled = True
        End If
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnATUALIZAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnATUALIZAR.Click
        btnATUALIZAR.Enabled = False
        ' Calls the tick handler directly, so the first query runs at once instead of after one
        ' interval.
        tmrAtualiza_Tick(Nothing, Nothing)
    End Sub

    Private Sub frmSTATUS_COMUNICACAO_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Starts the first query automatically once the form is visible.
        If btnATUALIZAR.Enabled = True Then btnATUALIZAR_Click(Nothing, Nothing)
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("statusdacomunicao.html")
    End Sub
End Class
