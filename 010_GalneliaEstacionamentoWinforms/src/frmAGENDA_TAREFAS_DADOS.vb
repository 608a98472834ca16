Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class frmAGENDA_TAREFAS_DADOS

    ''' <summary>
    ''' This keeps the default kind until the list form calls InformarTipo.
    ''' </summary>
    Private m_tipo As AgendaTarefas.TipoTarefa = AgendaTarefas.TipoTarefa.AtualizacaoAutomatica
    ''' <summary>0 while a new schedule is typed; otherwise the one loaded by CarregarDados.</summary>
    Private xID_AGENDA As Integer = 0

    ''' <summary>
    ''' This only stores the kind. Load reads it for lblTAREFA_DESC, and Concluir saves with it, so
    ''' it must be called before the form is opened.
    ''' </summary>
    Public Sub InformarTipo(ByVal Tipo As AgendaTarefas.TipoTarefa)
        m_tipo = Tipo
    End Sub

    ''' <summary>
    ''' If the id is not found, the form is left as it was and xID_AGENDA keeps its previous value.
    ''' </summary>
    Public Sub CarregarDados(ByVal ID As Integer)

        Dim CONSULTAS As New Consultas(DLLSessao)
        CONSULTAS.PreparaSelectComando("select tipo_momento, data, hora, repeticao_minutos, obs from agenda_tarefas where id = @id")
        CONSULTAS.Insere_Parametro("@id", ID, TiposCampos.Inteiro)

        Using tabela As DataTable = CONSULTAS.RetornaSelectComando()
            If tabela.Rows.Count = 0 Then Exit Sub
            With tabela.Rows(0)
                xID_AGENDA = ID
                ' This needs the DataSource bound in Load, since the value is matched against the
                ' "id" column of momentos.
                cboMOMENTO.SelectedValue = CInt(.Item("tipo_momento"))
                ' The checkbox follows whether a start date exists. Its CheckedChanged handler
                ' then enables or disables dtpDATA.
                chkDATA.Checked = .Item("data") IsNot DBNull.Value
                If chkDATA.Checked Then dtpDATA.Value = CDate(.Item("data"))
                mskHORA.Text = .Item("hora").ToString
                ' A null repetition shows as 0 in the numeric box.
                nudREPETICAO.Value = If(.Item("repeticao_minutos") Is DBNull.Value, 0, CInt(.Item("repeticao_minutos")))
                txtOBS.Text = .Item("obs").ToString
            End With
        End Using

        lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

    End Sub

    Private Sub frmAGENDA_TAREFAS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Top = 30
        Left = 110

        DLLSessao.TraduzTela(Me)
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
        lblTAREFA_DESC.Text = frmAGENDA_TAREFAS.TextoTipoTarefa(m_tipo)

        ' Each row's id is the TipoMomento value. SelectedValue therefore converts straight back
        ' to the enum in Concluir and in CarregarDados.
        Dim momentos As New DataTable
        momentos.Columns.Add("id", GetType(Integer))
        momentos.Columns.Add("descricao", GetType(String))
        momentos.Rows.Add(AgendaTarefas.TipoMomento.Diariamente, DLLSessao.TraduzPalavra("Diariamente"))
        momentos.Rows.Add(AgendaTarefas.TipoMomento.Semanalmente, DLLSessao.TraduzPalavra("Semanalmente"))
        momentos.Rows.Add(AgendaTarefas.TipoMomento.Mensalmente, DLLSessao.TraduzPalavra("Mensalmente"))
        cboMOMENTO.DataSource = momentos
        cboMOMENTO.DisplayMember = "descricao"
        cboMOMENTO.ValueMember = "id"

        ' This syncs dtpDATA's enabled state with the checkbox's initial state, since
        ' CheckedChanged has not fired yet.
        chkDATA_CheckedChanged(Nothing, Nothing)

    End Sub

    Private Sub chkDATA_CheckedChanged(sender As Object, e As EventArgs) Handles chkDATA.CheckedChanged
        dtpDATA.Enabled = chkDATA.Checked
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        Dim dados As New AgendaTarefas.stuAGENDA
        dados.TipoTarefa = m_tipo
        dados.TipoMomento = CType(CInt(cboMOMENTO.SelectedValue), AgendaTarefas.TipoMomento)
        ' With the checkbox unchecked, Date.MinValue is sent as the date. Otherwise only the date
        ' part of the picker is kept.
        dados.Data = If(chkDATA.Checked, dtpDATA.Value.Date, Date.MinValue)
        ' Hora stays empty unless every position of the mask is filled. A partly typed time is
        ' then stopped by the check below, before anything is written.
        dados.Hora = If(mskHORA.MaskCompleted, mskHORA.Text, "")
        dados.Repeticao = CInt(nudREPETICAO.Value)
        dados.Obs = txtOBS.Text

        If dados.Hora = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Hora"), MsgBoxStyle.Exclamation)
            mskHORA.Focus()
            Exit Sub
        End If

        Dim tarefas As New AgendaTarefas(DLLSessao)
        Dim resultado As AgendaTarefas.ResultadoGravacaoAgenda
        ' An xID_AGENDA of 0 means no record was loaded, so the schedule is inserted. Otherwise
        ' the loaded one is updated.
        If xID_AGENDA = 0 Then
            resultado = tarefas.IncluirAgenda(dados)
        Else
            resultado = tarefas.AlterarAgenda(xID_AGENDA, dados)
        End If

        ' Every rejection shows a message and leaves the form open, focusing the field at fault
        ' where there is one. Only Gravado refreshes the lists and closes.
        Select Case resultado
            Case AgendaTarefas.ResultadoGravacaoAgenda.JaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um agendamento para este momento"), MsgBoxStyle.Exclamation)
            Case AgendaTarefas.ResultadoGravacaoAgenda.HoraInvalida
                MsgBox(DLLSessao.TraduzPalavra("Hora inválida"), MsgBoxStyle.Exclamation)
                mskHORA.Focus()
            Case AgendaTarefas.ResultadoGravacaoAgenda.DataInvalida
                MsgBox(DLLSessao.TraduzPalavra("Data inválida"), MsgBoxStyle.Exclamation)
                dtpDATA.Focus()
            Case AgendaTarefas.ResultadoGravacaoAgenda.RepeticaoInvalida
                MsgBox(DLLSessao.TraduzPalavra("Repetição inválida"), MsgBoxStyle.Exclamation)
                nudREPETICAO.Focus()
            Case AgendaTarefas.ResultadoGravacaoAgenda.SemPermissao
                MsgBox(DLLSessao.TraduzPalavra("Usuário sem permissão"), MsgBoxStyle.Exclamation)
            Case AgendaTarefas.ResultadoGravacaoAgenda.ErroGravacao
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case AgendaTarefas.ResultadoGravacaoAgenda.Gravado
                ' Both lists that open this editor show the new schedule.
                If frmAGENDA_TAREFAS.IsHandleCreated Then frmAGENDA_TAREFAS.CarregarLista()
                If frmSO_AT_AUTOMATICAS.IsHandleCreated Then frmSO_AT_AUTOMATICAS.CarregarLista()
                Me.Close()
        End Select

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
