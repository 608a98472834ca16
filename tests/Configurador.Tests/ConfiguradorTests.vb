Imports System.Reflection
Imports ConfiguradorBancoDeDados
Imports Galnelia.Comum

''' <summary>
''' Tests of the configurator's forms and script runner against the database that
''' BancoConfiguradorFixture provides. xUnit builds that fixture once for the class and passes the
''' same instance to the constructor of every test.
''' </summary>
Public Class ConfiguradorTests
    Implements IClassFixture(Of BancoConfiguradorFixture)

    Private ReadOnly _banco As BancoConfiguradorFixture

    Public Sub New(ByVal banco As BancoConfiguradorFixture)
        _banco = banco
    End Sub

    <Fact>
    Public Sub CriarBanco_RodaCriacaoEAtualizacao()
        ' Fails here, with a clear cause, when the fixture could not create the database, instead
        ' of failing later on a query.
        Assert.True(_banco.CriouBanco)
        ' The fixed user 1 of the create script, on the database named in the settings.
        Assert.True(Cria_Database(BancoConfiguradorFixture.Sessao(BancoConfiguradorFixture.DadosConexao(), False)).TemRegistros("select id from usuarios where id = 1"))
        ' The update script runs again over an existing database without errors.
        Assert.True(_banco.ExecutaScripts(frmEXEC_SCRIPT.TAcao.AtualizarBanco))
    End Sub

    <Fact>
    Public Sub TestarConexao_SenhaErrada_InformaFalhaEGravaIni()
        ' PastaPrograma is joined by plain concatenation, so it has to end in a separator. The
        ' Finally block turns each backslash into the platform separator before deleting the file.
        Dim ini As String = BancoConfiguradorFixture.PastaPrograma & "conexao_db.ini"
        Using frm As New frmCONFIG
            frm.Show()
            Preenche(frm, "senha_errada")
            ' The private click handler is called by reflection with Nothing for sender and
            ' arguments. RespondeMensagem closes the message box the handler raises, so the test
            ' gets the box's text instead of blocking on it.
            Dim mensagem = RespondeMensagem(Sub() Chama(frm, "lnkTESTAR_CONEXAO_LinkClicked", Nothing, Nothing))
            Assert.Contains("Falha ao conectar com o banco de dados", mensagem)
        End Using
        ' The ini file is deleted in Finally, so a failed assertion does not leave behind a
        ' connection file with a wrong password for later tests.
        Try
            ' The file is written before the test; the form reads it back with PostgreSQL chosen.
            Dim dados = New ConexaoBancoDeDados(New Sessao).CarregaArquivo(ini)
            Assert.Equal(TiposBancoDeDados.PostgreSQL, dados.TipoBancoDados)
            Assert.Equal("senha_errada", dados.Senha)
            Using frm As New frmCONFIG
                frm.Show()
                ' CarregarArquivo takes its folder from CaminhoApp, so that value is set before
                ' the call.
                CaminhoApp = BancoConfiguradorFixture.PastaPrograma
                frm.CarregarArquivo()
                Assert.Equal("PostgreSQL", frm.cboTIPO_DB.Text)
                Assert.Equal(BancoConfiguradorFixture.NomeBanco, frm.txtNOME_BANCO.Text)
                Assert.Equal("senha_errada", frm.txtSENHA.Text)
            End Using
        Finally
            IO.File.Delete(ini.Replace("\", IO.Path.DirectorySeparatorChar))
        End Try
    End Sub

    <Fact>
    Public Sub ConsultaSQL_MostraAsLinhas()
        Assert.True(_banco.CriouBanco)
        Using frm As New frmCONFIG
            frm.Show()
            Preenche(frm, BancoConfiguradorFixture.DadosConexao().Senha)
            ' The panel that SecFLATBOTAO1 opens after frmSENHA_TECNICA.
            frm.pnlCONFIG.Visible = False
            frm.pnlCONSULTAS.Visible = True
            frm.txtSCRIPT.Text = "select id, nome from usuarios"
            Chama(frm, "btnEXECUTAR_Click", Nothing, Nothing)
            ' The form's result text is the assertion message, so a failing query shows the error
            ' the form displayed.
            Assert.True(frm.dgvRESULTADO.Visible, frm.txtRESULTADO.Text)
            Assert.True(CType(frm.dgvRESULTADO.DataSource, DataTable).Rows.Count > 0)
        End Using
    End Sub

    <Fact>
    Public Sub CriarBanco_DepoisDeUmaFalha_RodaAAtualizacao()
        Dim dados = BancoConfiguradorFixture.DadosConexao()
        ' The admin connection points at the postgres database, because a database cannot be
        ' dropped from a connection to itself.
        Dim admin = Cria_Database(BancoConfiguradorFixture.Sessao(BancoConfiguradorFixture.DadosConexao("postgres"), False))
        Using frm As New frmEXEC_SCRIPT
            frm.InformaAcao(BancoConfiguradorFixture.Sessao(dados, True), frmEXEC_SCRIPT.TAcao.CriarBanco, dados)
            ' The private CaminhoAPP field is set by reflection so the form reads its scripts from
            ' the program folder. GetField matches the name with case, so it must stay exactly
            ' CaminhoAPP.
            GetType(frmEXEC_SCRIPT).GetField("CaminhoAPP", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, BancoConfiguradorFixture.PastaPrograma)
            ' The tables exist, so this creation fails; the database is then dropped and the user starts again.
            frm.cmdEXECUTA(Nothing, Nothing, True)
            Assert.False(frm.CriouBancoComSucesso)
            ' Clears pooled client connections before the drop, so none is left pointing at the
            ' dropped database.
            admin.LimparPoolDeConexoes()
            admin.RetornaTabela("DROP DATABASE IF EXISTS " & BancoConfiguradorFixture.NomeBanco & " WITH (FORCE)")
            ' The same form instance runs again, and the test expects CriouBancoComSucesso to
            ' reflect this second run.
            frm.cmdEXECUTA(Nothing, Nothing, True)
            Assert.True(frm.CriouBancoComSucesso)
        End Using
        ' The stored procedures come from the update script.
        Assert.True(Cria_Database(BancoConfiguradorFixture.Sessao(dados, False)).TemRegistros("select proname from pg_proc where proname = 'spo_ticket_entrada'"), "spo_ticket_entrada")
    End Sub

    ''' <summary>
    ''' Fills the connection fields as a user would: PostgreSQL and the fixture's server, database
    ''' and user. Only the password is chosen by the caller.
    ''' </summary>
    Private Shared Sub Preenche(ByVal frm As frmCONFIG, ByVal senha As String)
        Dim dados = BancoConfiguradorFixture.DadosConexao()
        CaminhoApp = BancoConfiguradorFixture.PastaPrograma
        frm.cboTIPO_DB.Text = "PostgreSQL"
        frm.txtSERVIDOR.Text = dados.NomeServidor
        frm.txtNOME_BANCO.Text = dados.NomeBanco
        frm.txtUSUARIO.Text = dados.Usuario
        frm.txtSENHA.Text = senha
    End Sub

    ''' <summary>
    ''' Calls a non-public instance method by name. An unknown name makes GetMethod return Nothing
    ''' and the call fail with a null reference. Exceptions thrown inside the method arrive wrapped
    ''' in a TargetInvocationException.
    ''' </summary>
    Private Shared Sub Chama(ByVal frm As Form, ByVal metodo As String, ParamArray argumentos As Object())
        frm.GetType.GetMethod(metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, argumentos)
    End Sub

    ''' <summary>
    ''' Runs the action, closes the first message box it opens and returns that box's text.
    ''' </summary>
    Private Shared Function RespondeMensagem(ByVal acao As Action) As String
        Dim texto As String = ""
        ' A Windows Forms timer ticks on the UI thread through the message loop that the modal box
        ' runs, so it fires while acao is still blocked.
        Using relogio As New Timer With {.Interval = 100}
            AddHandler relogio.Tick,
                Sub()
                    ' Boxes are found by a type name containing MessageBox. ToList copies the
                    ' matches because closing a window changes Application.OpenForms during the
                    ' loop.
                    For Each janela In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name.Contains("MessageBox")).ToList
                        ' The text joins every private string field of the box, which may include
                        ' more than the message, so callers check it with Assert.Contains.
                        texto = String.Join(" ", janela.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                                                Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(janela))))
                        ' The timer stops before the close, so later boxes are not read.
                        relogio.Stop()
                        janela.Close()
                    Next
                End Sub
            relogio.Start()
            acao()
        End Using
        ' Stays an empty string when no box opened before acao returned.
        Return texto
    End Function

End Class
