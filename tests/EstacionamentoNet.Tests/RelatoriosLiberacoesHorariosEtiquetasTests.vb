Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.EstacionamentoWinforms

''' <summary>Extra grants by end date, schedule distribution and labels: each report through its filter form, down to the rows it shows.</summary>
<Collection("BancoEstacionamento")>
Public Class RelatoriosLiberacoesHorariosEtiquetasTests

    ''' <summary>
    ''' The fixture must have created the database before anything else runs, so every test in the
    ''' class stops here instead of failing later on a missing table; the login then runs again for
    ''' each test instance.
    ''' </summary>
    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraPeloLogin()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as an Integer, so the query must return at least
    ''' one row or the call throws.
    ''' </summary>
    Private Shared Function Valor(ByVal sql As String) As Integer
        Return CInt(New Consultas(modPRINCIPAL.DLLSessao).RetornaTabela(sql).Rows(0)(0))
    End Function

    ''' <summary>A person of company 1 in a classification of its own, in the given state and schedule.</summary>
    Private Shared Function NovaPessoa(ByVal nome As String, ByVal estado As TipoEstadoPessoa, ByVal horarioId As Integer) As Integer
        ' Each person gets a classification of its own, named after the person, so people made
        ' here never share one.
        Dim consultas As New Consultas(modPRINCIPAL.DLLSessao)
        consultas.RetornaTabela("insert into classificacoes (descricao) values ('" & nome & "')")
        ' The person is tied to the classification just inserted through max(id), which relies on
        ' ids growing, and is always placed in company 1 and level 1.
        consultas.RetornaTabela("insert into pessoas (nome, empresa_id, classificacao_id, estado, horario_id, nivel_id) select '" & nome & "', 1, max(id), " & CInt(estado) & ", " & horarioId & ", 1 from classificacoes")
        ' The id is read back by name and Rows(0) takes whichever match comes first, so names must
        ' be unique in the shared database.
        Return Valor("select id from pessoas where nome = '" & nome & "'")
    End Function

    ''' <summary>"Data Final" filters the grants on their end date, "Data Inicial" on their start date.</summary>
    <Fact>
    Public Sub LiberacoesExtras_FiltraPelaDataEscolhida()
        ' Every grant made through inclui gets a new person and lasts one day, from 00:00 to
        ' 23:59, ending the day after its start.
        Dim liberacoes As New LiberacoesExtras(modPRINCIPAL.DLLSessao)
        Dim inclui = Sub(nome As String, inicio As Date) Assert.Equal(LiberacoesExtras.ResultadoGravacaoLibExtra.OK, liberacoes.IncluirLiberacaoExtra(New LiberacoesExtras.stuLIBEXTRA With {
                         .PessoaID = NovaPessoa(nome, TipoEstadoPessoa.Ativo, 1), .DataInicio = inicio, .DataFim = inicio.AddDays(1), .HoraInicio = "00:00", .HoraFim = "23:59"}))
        ' One grant ends on 19/12, the other starts on it.
        inclui("Lia Termina 26", #12/18/2031#)
        ' Lia's grant runs from 18/12 to 19/12 and Leo's from 19/12 to 20/12. Both touch the
        ' filtered day, but through different dates.
        inclui("Leo Comeca 26", #12/19/2031#)
        Dim frm As New frmREL_LIBERACOES_EXTRAS
        frm.Show()
        frm.mskDATA_INI.Text = "19/12/2031"
        frm.mskDATA_FIM.Text = "19/12/2031"
        ' Index 1 filters on the end date. With the period 19/12 to 19/12, Lia's grant ends that
        ' day and is listed, while Leo's ends on 20/12 and is not.
        frm.cboDATA.SelectedIndex = 1
        Assert.Equal({"Lia Termina 26"}, Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nome"))))
        ' Index 0 filters on the start date, so only Leo's grant, which starts on 19/12, is left.
        ' Both assertions compare the whole list, so no other grant in the shared database may
        ' fall on that day.
        frm.cboDATA.SelectedIndex = 0
        Assert.Equal({"Leo Comeca 26"}, Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nome"))))
        frm.Close()
    End Sub

    ''' <summary>Active people, as the person screen saves them with a schedule, are listed under their schedule; one schedule picked lists only its people.</summary>
    <Fact>
    Public Sub DistribuicaoHorarios_ListaAtivosPorHorario()
        Dim consultas As New Consultas(modPRINCIPAL.DLLSessao)
        consultas.RetornaTabela("insert into horarios (nome) values ('Manha 26'), ('Tarde 26')")
        Dim manha = Valor("select id from horarios where nome = 'Manha 26'")
        NovaPessoa("Ana Manha 26", TipoEstadoPessoa.Ativo, manha)
        NovaPessoa("Rui Tarde 26", TipoEstadoPessoa.Ativo, Valor("select id from horarios where nome = 'Tarde 26'"))
        ' Eva is in schedule 1 but blocked, so the listing of active people must leave her out.
        NovaPessoa("Eva Bloqueada 26", TipoEstadoPessoa.Bloqueado, 1)
        Dim frm As New frmREL_DISTRIBUICAO_HORARIOS
        frm.Show()

        ' Only rows whose names end in " 26" are kept, because the shared database also holds
        ' people from other tests. Each row is turned into "name | schedule".
        Dim todos = Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow).
            Where(Function(r) CStr(r("nome")).EndsWith(" 26")).Select(Function(r) CStr(r("nome")) & " | " & CStr(r("horario")))
        ' The rows are sorted before comparing, so the assertion does not depend on the report's
        ' row order.
        Assert.Equal({"Ana Manha 26 | Manha 26", "Rui Tarde 26 | Tarde 26"}, todos.OrderBy(Function(t) t))

        ' This check compares every row the report returns, with no suffix filter, so Ana must be
        ' the only person in the Manha 26 schedule.
        frm.cboHORARIO.SelectedValue = manha
        Assert.Equal({"Ana Manha 26"}, Responde(Sub() frm.btnOK.PerformClick()).Relatorio.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nome"))))
        frm.Close()
    End Sub

    ''' <summary>The screen's Incluir makes a layout with two fields (an empty name is refused first) and the checked people print from it.</summary>
    <Fact>
    Public Sub Etiquetas_LayoutFeitoNaTelaImprimePessoasMarcadas()
        NovaPessoa("Etiqueta Um 26", TipoEstadoPessoa.Ativo, 1)
        NovaPessoa("Etiqueta Dois 26", TipoEstadoPessoa.Ativo, 1)
        ' The test reads both forms through the My.Forms default instances, so it relies on
        ' Incluir opening the very instance that is read at the next step.
        Dim frm = Galnelia.EstacionamentoWinforms.My.Forms.frmETIQUETAS
        frm.Show()
        frm.btnLAYOUT_INCLUIR.PerformClick()
        Dim dados = Galnelia.EstacionamentoWinforms.My.Forms.frmETIQUETAS_DADOS
        dados.txtMARGEM_SUPERIOR.Text = "1"
        dados.txtMARGEM_ESQUERDA.Text = "1"
        dados.txtETIQUETA_ALTURA.Text = "5"
        dados.txtETIQUETA_LARGURA.Text = "9"
        dados.txtHORIZONTAIS.Text = "2"
        dados.txtVERTICAIS.Text = "5"
        ' Two items are added: Nome at top 1 and TextoFixo at top 3. The other values are the same
        ' for both, and the text Visitante is kept for the fixed text.
        For Each campo In {ConfigEtiquetas.TCampoEtiqueta.Nome, ConfigEtiquetas.TCampoEtiqueta.TextoFixo}
            dados.cboCAMPO.SelectedValue = CInt(campo)
            dados.txtTOPO.Text = If(campo = ConfigEtiquetas.TCampoEtiqueta.Nome, "1", "3")
            dados.txtESQUERDA.Text = "1"
            dados.txtALTURA.Text = "1"
            dados.txtLARGURA.Text = "7"
            dados.txtTEXTO.Text = "Visitante"
            dados.btnITEM_ADICIONAR.PerformClick()
        Next
        Dim antes = Valor("select count(*) from etiquetas")
        ' With the name still empty, Concluir must answer with the message and leave the etiquetas
        ' count unchanged.
        Assert.Contains("Preencha o campo Nome", Responde(Sub() dados.btnCONCLUIR.PerformClick()).Mensagem)
        Assert.Equal(antes, Valor("select count(*) from etiquetas"))

        dados.txtNOME.Text = "Cracha 26"
        dados.btnCONCLUIR.PerformClick()
        ' The width and column count in the lookup show that the sheet values typed into the
        ' dialog were saved with the layout.
        Dim layout = Valor("select id from etiquetas where nome = 'Cracha 26' and etiqueta_largura = 9 and etiquetas_horizontais = 2")
        ' Ordered by id, the rows follow the order in which the loop added them. Nome is stored
        ' with tipo_campo 3 and top 1, and the fixed text with 8 and top 3.
        Assert.Equal({"3 1", "8 3"}, New Consultas(modPRINCIPAL.DLLSessao).RetornaTabela("select tipo_campo, topo from etiquetas_itens where etiqueta_id = " & layout & " order by id").
                     Rows.Cast(Of DataRow).Select(Function(r) r("tipo_campo").ToString & " " & CInt(r("topo"))))
        ' The fixed text is stored inside the item's config, between pipe characters.
        Assert.Contains("|Visitante|", BancoTeste.Valor("select config from etiquetas_itens where tipo_campo = 8 and etiqueta_id = " & layout).ToString)

        ' After Concluir, the label form's combo points at the new layout.
        Assert.Equal(layout, CInt(frm.cboLAYOUT.SelectedValue))
        frm.txtNOME.Text = "Etiqueta"
        ' The search on "Etiqueta" must find only the two people made above, since the report must
        ' list exactly those two.
        frm.btnPESQUISAR.PerformClick()
        frm.chkTODAS.Checked = True
        Dim respostas = Responde(Sub() frm.btnOK.PerformClick())
        ' The two names are expected in name order, Dois before Um, not in the order they were
        ' created.
        Assert.Equal({"Etiqueta Dois 26", "Etiqueta Um 26"}, respostas.Relatorio.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nome"))))
        frm.Close()
    End Sub

    ''' <summary>Alterar loads the layout with its fields and saves it again keeping them; Excluir deletes it with its fields.</summary>
    <Fact>
    Public Sub Etiquetas_AlteraEExcluiLayout()
        Dim etiquetas As New ConfigEtiquetas(modPRINCIPAL.DLLSessao)
        Assert.Equal(ConfigEtiquetas.ResultadoGravacaoEtiqueta.OK, etiquetas.IncluirEtiqueta(New ConfigEtiquetas.stuETIQUETA With {
            .Nome = "Carteira 26", .TipoFolha = ConfigEtiquetas.TFolha.A4, .EtiquetaAltura = 5, .EtiquetaLargura = 9, .EtiquetasHorizontais = 2, .EtiquetasVerticais = 5}))
        Dim layout = etiquetas.RetornaID("Carteira 26")
        ' The layout is built through the back end with a single item, so the dialog is expected
        ' to load one grid row.
        etiquetas.IncluirItemEtiqueta(layout, New ConfigEtiquetas.stuETIQUETA_ITEM With {.TipoCampo = ConfigEtiquetas.TCampoEtiqueta.Nome, .Topo = 1, .Largura = 7})
        Dim frm = Galnelia.EstacionamentoWinforms.My.Forms.frmETIQUETAS
        frm.Show()
        frm.cboLAYOUT.SelectedValue = layout

        frm.btnLAYOUT_ALTERAR.PerformClick()
        Dim dados = Galnelia.EstacionamentoWinforms.My.Forms.frmETIQUETAS_DADOS
        Assert.Equal(1, dados.dgvITENS.Rows.Count)
        dados.txtNOME.Text = "Carteira 26 B"
        dados.btnCONCLUIR.PerformClick()
        ' Exactly one item under the new name shows that saving the renamed layout neither dropped
        ' nor repeated its field.
        Assert.Equal(1, Valor("select count(*) from etiquetas_itens i inner join etiquetas e on e.id = i.etiqueta_id where e.nome = 'Carteira 26 B'"))

        ' The layout is picked again before Excluir, so the deletion acts on this id whatever the
        ' combo holds after the save.
        frm.cboLAYOUT.SelectedValue = layout
        ' Answering Yes confirms the deletion dialog.
        Responde(Sub() frm.btnLAYOUT_EXCLUIR.PerformClick(), DialogResult.Yes)
        ' A sum of zero means both the items and the layout row are gone. Alterar kept the same
        ' id, so the id read before the rename still applies.
        Assert.Equal(0, Valor("select count(*) from etiquetas_itens where etiqueta_id = " & layout) + Valor("select count(*) from etiquetas where id = " & layout))
        frm.Close()
    End Sub

End Class
