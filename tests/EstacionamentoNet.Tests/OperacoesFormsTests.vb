Imports System.IO
Imports Galnelia.Comum
Imports Galnelia.EstacionamentoWinforms

''' <summary>Forms of operations, tools and notices: one job each, through the form.</summary>
<Collection("BancoEstacionamento")>
Public Class OperacoesFormsTests

    Private ReadOnly _banco As BancoEstacionamentoFixture

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        _banco = banco
        EntraPeloLogin()
    End Sub

    ''' <summary>A schedule without an hour is refused; with one it is saved for the kind informed.</summary>
    <Fact>
    Public Sub AgendaTarefas_RecusaSemHora_GravaAgendamento()
        Dim frm As New frmAGENDA_TAREFAS_DADOS
        frm.InformarTipo(AgendaTarefas.TipoTarefa.ImportarPessoas)
        frm.Show()
        Assert.Contains("Hora", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)
        Assert.False(frm.IsDisposed)

        frm.mskHORA.Text = "10:30"
        frm.btnCONCLUIR.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.True(Cria_Database(modPRINCIPAL.DLLSessao).TemRegistros("select id from agenda_tarefas where tipo_tarefa = 3 and hora = '10:30'"))
    End Sub

    ''' <summary>An occurrence without its watchman is refused and nothing is written.</summary>
    <Fact>
    Public Sub Ocorrencias_RecusaSemVigilante()
        Dim frm As New frmOCORRENCIAS
        frm.Show()
        frm.btnINCLUIR.PerformClick()
        Assert.Contains("Vigilante", Responde(Sub() frm.btnCONCLUIR.PerformClick()).Mensagem)
        Assert.False(Cria_Database(modPRINCIPAL.DLLSessao).TemRegistros("select id from ocorrencias"))
        frm.Close()
    End Sub

    ''' <summary>The information log lists what GeraLog wrote today.</summary>
    <Fact>
    Public Sub Log_ListaRegistrosDoDia()
        GeraLog(modPRINCIPAL.DLLSessao, 999, "registro do teste B")
        Dim frm As New frmLOG
        frm.Show()
        Assert.Contains(frm.dgvGRADE.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("complemento").Value) = "registro do teste B")
        frm.Close()
    End Sub

    ''' <summary>The download window saves the file, closes itself and answers OK; a missing folder is ErroCaminhoLocal.</summary>
    <Fact>
    Public Sub Download_SalvaArquivo_RecusaPastaInexistente()
        Dim origem As String = Path.GetTempFileName()
        File.WriteAllText(origem, "instalador")
        Dim destino As String = origem & ".exe"

        Dim frm As New frmDOWNLOAD
        frm.Show()
        frm.IniciaDownload(New Uri(origem).AbsoluteUri, destino)
        Dim limite As Date = Now.AddSeconds(20)
        While Not frm.IsDisposed AndAlso Now < limite
            Application.DoEvents()
        End While
        Assert.Equal(Download.RespostaDownloadArquivo.OK, frm.ResultadoDownload)
        Assert.Equal("instalador", File.ReadAllText(destino))

        Dim semPasta As New frmDOWNLOAD
        semPasta.Show()
        semPasta.IniciaDownload(New Uri(origem).AbsoluteUri, Path.Combine(origem & "_nao_existe", "a.exe"))
        Assert.Equal(Download.RespostaDownloadArquivo.ErroCaminhoLocal, semPasta.ResultadoDownload)
        File.Delete(origem)
        File.Delete(destino)
    End Sub

    ''' <summary>The rejected rows of a receive job are shown as they came.</summary>
    <Fact>
    Public Sub Rejeitadas_MostraLinhasRecusadas()
        Dim rejeitados As New DataTableRejeitados(modPRINCIPAL.DLLSessao)
        rejeitados.Rows.Add("123", "01/02/2024", "10:00", "1", "Formato inválido")
        Dim frm As New frmREJEITADAS
        frm.RecebeDados(rejeitados)
        frm.Show()
        Assert.Equal("Formato inválido", CStr(frm.dgvREJEITADOS.Rows(0).Cells("motivo").Value))
        frm.Close()
    End Sub

    ''' <summary>Access detail: release needs an entry event of a person; a non-administrator is offered neither block nor release.</summary>
    <Fact>
    Public Sub AcompAcessosDados_LiberarSoComPessoa_BloquearSoAdmin()
        Dim db = Cria_Database(modPRINCIPAL.DLLSessao)
        db.RetornaTabela("insert into classificacoes (descricao) values ('Acesso Dados')")
        db.RetornaTabela("insert into pessoas (nome, estado, empresa_id, classificacao_id) select 'Rui Acesso', 0, 1, max(id) from classificacoes")
        Dim rui = CInt(Valor("select id from pessoas where nome = 'Rui Acesso'"))
        Dim entrada = CInt(Galnelia.Estacionamento.EventosRegistrosEstacionamento.TipoRegistro.AcessoEntrada)
        db.RetornaTabela("insert into eventos_registros (data, hora, descricao, tipo, pessoa_id, n_identificador) values ('2024-05-02', 36000, 'Entrada Rui', " & entrada & ", " & rui & ", '7301'), ('2024-05-02', 36060, 'Entrada sem pessoa', " & entrada & ", null, '7302')")
        Dim comPessoa = CInt(Valor("select id from eventos_registros where descricao = 'Entrada Rui'"))
        Dim semPessoa = CInt(Valor("select id from eventos_registros where descricao = 'Entrada sem pessoa'"))

        ' As the access follow-up does: show the detail window, then load the event into it.
        Dim frm As New frmACOMP_ACESSOS_DADOS
        frm.Show()
        frm.CarregarDados(comPessoa)
        Assert.True(frm.btnLIBERAR.Enabled)
        frm.CarregarDados(semPessoa)
        Assert.False(frm.btnLIBERAR.Enabled)
        frm.Close()

        modPRINCIPAL.DLLSessao.DadosUsuario = New Usuarios.stuUSUARIOS With {.ID = 9046}
        Dim usuario As New frmACOMP_ACESSOS_DADOS
        usuario.Show()
        usuario.CarregarDados(comPessoa)
        Assert.False(usuario.btnBLOQUEAR.Visible)
        Assert.False(usuario.btnLIBERAR.Visible)
        usuario.Close()
    End Sub

    ''' <summary>A search refused for its start date leaves the last search in place: printing reports the tickets shown.</summary>
    <Fact>
    Public Sub ManutencaoTickets_BuscaRecusadaImprimeUltimaBusca()
        Call New Consultas(modPRINCIPAL.DLLSessao).RetornaTabela("insert into tickets (n_identificador, estado, entrada_data_hora, cancelado) values ('TK4701', 0, '2024-06-03 09:00', false)")
        Dim id = CInt(Valor("select id from tickets where n_identificador = 'TK4701'"))
        Dim frm As New frmMANUTENCAO_TICKETS
        frm.Show()
        frm.mskDATA_INI.Text = "01/06/2024"
        frm.mskDATA_FIM.Text = "30/06/2024"
        frm.btnATUALIZAR.PerformClick()
        Assert.Equal(1, frm.dgvGRADE.Rows.Count)

        frm.mskDATA_INI.Text = "32/06/2024"
        Assert.Contains("data de início", Responde(Sub() frm.btnATUALIZAR.PerformClick()).Mensagem)
        Dim relatorio = Responde(Sub() frm.btnIMPRIMIR.PerformClick()).Relatorio
        Assert.Equal({id}, relatorio.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ticket_id"))).Distinct())
        frm.Close()
    End Sub

End Class
