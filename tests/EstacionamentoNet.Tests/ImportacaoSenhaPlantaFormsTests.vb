Imports System.IO
Imports System.Reflection
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.EstacionamentoWinforms

''' <summary>
''' Screens of the people import layout, the password gate, receiving a file
''' of accesses, a group of extra authorizations and the floor plans, each through its own buttons.
''' </summary>
<Collection("BancoEstacionamento")>
Public Class ImportacaoSenhaPlantaFormsTests

    Public Sub New(ByVal banco As BancoEstacionamentoFixture)
        Assert.True(banco.CriouBanco)
        EntraComoAdmin()
    End Sub

    ''' <summary>A click on a grid cell, as the user's (DataGridView has no public way to raise it).</summary>
    Private Shared Sub ClicaCelula(ByVal grade As DataGridView, ByVal linha As Integer)
        grade.CurrentCell = grade.Rows(linha).Cells(1)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grade, {New DataGridViewCellEventArgs(1, linha)})
    End Sub

    ''' <summary>The layout screen opens and a field added on its "&lt;Adicionar&gt;" row is saved and listed.</summary>
    <Fact>
    Public Sub ImportacaoPessoasConfig_AbreEIncluiCampo()
        Dim frm As New frmIMPORTAR_PESSOAS_CONFIG
        frm.Show()
        ClicaCelula(frm.dgvGRADE, frm.dgvGRADE.Rows.Count - 1)
        frm.cboCAMPO.SelectedIndex = frm.cboCAMPO.FindStringExact("Nome")
        frm.txtINI.Text = "6"
        frm.txtTAM.Text = "20"
        frm.btnSALVAR.PerformClick()

        Assert.Equal(20, CInt(Valor("select tamanho from layout_importacao_pessoa where campo = " & CInt(ImportacaoPessoas.TipoCampo.Nome) & " and posicao = 6")))
        Assert.Contains(frm.dgvGRADE.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("Campo").Value) = "Nome")
        frm.Close()
    End Sub

    ''' <summary>The special settings' gate asks the user's change password: a wrong one is refused.</summary>
    <Fact>
    Public Sub SenhaUsuario_ConfigEspecialPedeSenhaDeAlteracao()
        Dim usuario = modPRINCIPAL.DLLSessao.DadosUsuario
        usuario.SenhaAlteracao = "cfg123"
        modPRINCIPAL.DLLSessao.DadosUsuario = usuario

        Using frm As New frmSENHA_USUARIO
            Assert.True(frm.InformarTipoSenha(Usuarios.TipoSenha.CONFIG_ESPECIAL))
            frm.Show()
            frm.txtSENHA.Text = "errada"
            Assert.Contains("Senha inválida", Responde(Sub() frm.btnOK.PerformClick()).Mensagem)
            Assert.False(frm.LoginSucceeded)
            frm.txtSENHA.Text = "cfg123"
            frm.btnOK.PerformClick()
            Assert.True(frm.LoginSucceeded)
        End Using
    End Sub

    ''' <summary>"Não renomear o arquivo após a importação" unchecked renames the imported file; checked keeps it.</summary>
    <Fact>
    Public Sub ReceberArquivo_RenomeiaSoSemANaoRenomear()
        Dim db = Cria_Database(modPRINCIPAL.DLLSessao)
        db.RetornaTabela("insert into equipamentos (codigo, descricao, tipo) values ('7', 'Catraca Arquivo', 1)")
        db.RetornaTabela("insert into pessoas (nome, n_identificador) values ('Rui Arquivo', '7001')")
        Call New ArquivoImportacao(modPRINCIPAL.DLLSessao).SalvarConfigLayout(New ArquivoImportacao.stuLAYOUT With {
            .MatriculaInicio = 1, .MatriculaTamanho = 4, .DataInicio = 6, .DataTamanho = 10, .HoraInicio = 17, .HoraTamanho = 5})
        Dim arquivo = Path.GetTempFileName()

        For Each naoRenomear In {False, True}
            File.Delete(arquivo & ".importado")
            File.WriteAllText(arquivo, "7001 10/12/2025 0" & If(naoRenomear, "9", "8") & ":15" & vbLf)
            Dim frm As New frmRECEBER_ARQUIVO
            frm.Show()
            frm.txtARQUIVO.Text = arquivo
            frm.chkRENOMEAR_ARQ.Checked = naoRenomear
            ' The import thread's own work, run here so its message box is answered.
            Assert.Contains("êxito", Responde(Sub() GetType(frmRECEBER_ARQUIVO).GetMethod("ReceberArquivo", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)).Mensagem)
            Assert.Equal(naoRenomear, File.Exists(arquivo))
            Assert.Equal(Not naoRenomear, File.Exists(arquivo & ".importado"))
            frm.Close()
        Next
        Assert.Equal(2, CInt(Valor("select count(*) from eventos_registros e inner join pessoas p on p.id = e.pessoa_id where p.n_identificador = '7001'")))
        File.Delete(arquivo)
    End Sub

    ''' <summary>A group saved from 00:00 keeps that time, and Alterar lists its people by name.</summary>
    <Fact>
    Public Sub GrupoLiberacaoExtra_MeiaNoiteENomeAoAlterar()
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into pessoas (nome) values ('Lia Madrugada')")
        Dim pessoa = CInt(Valor("select id from pessoas where nome = 'Lia Madrugada'"))
        Dim frm As New frmLIBERACAOEXTRA_DADOS
        frm.Show()
        frm.txtDESCRICAO.Text = "Madrugada"
        frm.mskHORA_FIM.Text = "0600"
        CType(frm.dgvPESSOAS.DataSource, DataTable).Rows.Add(pessoa, "Lia Madrugada")
        frm.btnCONCLUIR.PerformClick()
        Assert.Equal("00:00", CStr(Valor("select hora_inicio from liberacoes_extras where pessoa_id = " & pessoa)))

        frm = New frmLIBERACAOEXTRA_DADOS
        frm.Show()
        frm.Carrega_dados(CInt(Valor("select id from liberacoes_extras_grupo where descricao = 'Madrugada'")))
        Assert.Equal("Lia Madrugada", CStr(frm.dgvPESSOAS.Rows(0).Cells("nome").Value))
        frm.Close()
    End Sub

    ''' <summary>
    ''' The "Configurar" link opens the plans panel; a plan made there with two equipments is shown
    ''' with both.
    ''' </summary>
    <Fact>
    Public Sub PlantaBaixa_ConfigurarIncluiPlantaComDoisEquipamentos()
        Cria_Database(modPRINCIPAL.DLLSessao).RetornaTabela("insert into equipamentos (codigo, descricao, tipo) values ('81', 'Cancela Oeste', 1), ('82', 'Cancela Leste', 1)")
        Dim frm = Galnelia.EstacionamentoWinforms.My.Forms.frmPLANTA_BAIXA
        frm.Show()
        ' A click on the link's text, at its left end.
        Dim ponto As New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.lnkCONFIGURAR, {ponto})
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.lnkCONFIGURAR, {ponto})
        Assert.True(frm.pnlCONFIG.Visible)

        frm.btnINCLUIR.PerformClick()
        Dim dados = Galnelia.EstacionamentoWinforms.My.Forms.frmPLANTA_BAIXA_DADOS
        dados.txtNOME.Text = "Estacionamento"
        dados.picIMAGEM.Image = New Drawing.Bitmap(400, 300)
        For Each equipamento In {"Cancela Oeste", "Cancela Leste"}
            dados.cboITEM.SelectedIndex = dados.cboITEM.FindStringExact(equipamento)
            dados.txtPOS_X.Text = If(equipamento = "Cancela Oeste", "40", "300")
            dados.txtPOS_Y.Text = "100"
            dados.btnITEM_ADICIONAR.PerformClick()
        Next
        dados.btnCONCLUIR.PerformClick()

        Assert.Equal(2, CInt(Valor("select count(*) from plantas_baixas_itens i inner join plantas_baixas p on p.id = i.planta_baixa_id where p.nome = 'Estacionamento' and i.tipo = 0")))
        Assert.Equal(2, frm.pnlPLANTA.Controls.Cast(Of Control).Count(Function(c) c.Name.StartsWith("equip")))
        frm.Close()
    End Sub

    ''' <summary>A selection on the second line of the import preview gives its column in that line.</summary>
    <Fact>
    Public Sub ReceberArquivoConfig_CampoNaSegundaLinhaGuardaAColunaDaLinha()
        Dim arquivo = Path.GetTempFileName()
        File.WriteAllText(arquivo, "7000 09/12/2025 07:00" & vbLf & "7001 10/12/2025 08:15" & vbLf)
        modPRINCIPAL.DLLSessao.SalvarConfig("ImpRegArquivo", arquivo)
        Dim frm As New frmRECEBER_ARQUIVO_CONFIG
        frm.Show()
        frm.btnSEL_DATA.PerformClick()
        frm.txtARQUIVO.Select(frm.txtARQUIVO.Text.IndexOf("10/12/2025"), 10)
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.txtARQUIVO, {New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0)})
        frm.btnOK.PerformClick()

        Dim layout = New ArquivoImportacao(modPRINCIPAL.DLLSessao).RetornaLayout()
        Assert.Equal(6, layout.DataInicio)
        Assert.Equal(10, layout.DataTamanho)
        File.Delete(arquivo)
    End Sub

    ''' <summary>A selection on the second line of the people import preview gives its column in that line.</summary>
    <Fact>
    Public Sub ImportacaoPessoasConfig_CampoNaSegundaLinhaDaAColunaDaLinha()
        Dim arquivo = Path.GetTempFileName()
        File.WriteAllText(arquivo, "0001 Ana" & vbLf & "0002 Bruno Lima" & vbLf)
        modPRINCIPAL.DLLSessao.SalvarConfig("ImpPesArquivo", arquivo)
        Using frm As New frmIMPORTAR_PESSOAS_CONFIG
            frm.Show()
            ClicaCelula(frm.dgvGRADE, frm.dgvGRADE.Rows.Count - 1)
            frm.btnSEL.PerformClick()
            frm.txtARQUIVO.Select(frm.txtARQUIVO.Text.IndexOf("Bruno"), 10)
            GetType(Control).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm.txtARQUIVO, {New MouseEventArgs(MouseButtons.Left, 1, 3, 3, 0)})
            Assert.Equal("6", frm.txtINI.Text)
            Assert.Equal("10", frm.txtTAM.Text)
        End Using
        File.Delete(arquivo)
    End Sub

End Class
