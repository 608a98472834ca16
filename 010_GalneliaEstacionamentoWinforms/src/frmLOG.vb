Imports Galnelia.Comum
Imports Galnelia.DBA

''' <summary>
''' Shows the log rows of a date range in a read-only grid, and the quick search is reapplied over
''' whatever rows are loaded.
''' </summary>
Public Class frmLOG

    Private Sub frmLOG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Top = 10
        Me.Left = 10

        DLLSessao.TraduzTela(Me, Me.toolTipLog)
        Me.txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

        ' Both ends are set to today, so the first load shows only today's rows.
        dtpDE.Value = Today
        dtpATE.Value = Today

        AtualizaGrade()

    End Sub

    ''' <summary>The log rows (GeraLog) of the chosen days, newest first.</summary>
    Private Sub AtualizaGrade()

        Cursor.Current = Cursors.WaitCursor

        Dim CONSULTAS As New Consultas(DLLSessao)
        ' The left join keeps rows whose user is missing or null, showing an empty usuario. Rows
        ' with the same time come newest id first.
        CONSULTAS.PreparaSelectComando("select l.data_hora, u.nome as usuario, l.codigo, l.complemento, l.estacao from log l " &
                                       "left join usuarios u on u.id = l.usuario_id where l.data_hora >= @de and l.data_hora < @ate order by l.data_hora desc, l.id desc")
        CONSULTAS.Insere_Parametro("@de", dtpDE.Value.Date, TiposCampos.DataHora)
        ' The end is exclusive and one day past ATE, so the last day counts in full. For example,
        ' DE = ATE = the 10th reads from the 10th 00:00 up to, but not including, the 11th 00:00.
        CONSULTAS.Insere_Parametro("@ate", dtpATE.Value.Date.AddDays(1), TiposCampos.DataHora)
        dgvGRADE.DataSource = CONSULTAS.RetornaSelectComando()

        ' These are set after every bind, because the grid generates its columns anew from the new
        ' table.
        With dgvGRADE.Columns
            .Item("data_hora").HeaderText = DLLSessao.TraduzPalavra("Data/Hora")
            .Item("data_hora").Width = 130
            .Item("usuario").HeaderText = DLLSessao.TraduzPalavra("Usuário")
            .Item("codigo").HeaderText = DLLSessao.TraduzPalavra("Código")
            .Item("complemento").HeaderText = DLLSessao.TraduzPalavra("Complemento")
            .Item("complemento").Width = 250
            .Item("estacao").HeaderText = DLLSessao.TraduzPalavra("Estação")
        End With

        ' Keeps the current search text in force on the newly loaded rows.
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnFILTRAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFILTRAR.Click
        ' AtualizaGrade doesn't check the range, so the order of the two dates is checked here.
        If dtpDE.Value.Date > dtpATE.Value.Date Then
            MsgBox(DLLSessao.TraduzPalavra("Período inválido"), MsgBoxStyle.Exclamation)
            dtpDE.Focus()
            Exit Sub
        End If
        AtualizaGrade()
    End Sub

    ''' <summary>
    ''' Filters only the rows already loaded, without reading the database again.
    ''' </summary>
    Private Sub txtPESQUISA_RAPIDA_Pesquisa(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
