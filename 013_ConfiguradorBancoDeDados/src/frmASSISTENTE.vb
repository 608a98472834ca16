''' <summary>
''' Runs a two-page wizard that either hands off to the configuration form or creates a database and
''' writes its connection settings. The type combo's SelectedIndexChanged handler reshapes the form
''' for each engine and proposes a database name. The authentication handler locks user and password
''' where they do not apply. CarregaVariavelConexao copies the form into dadosArquivo and builds a
''' fresh session with a connection string, which frmEXEC_SCRIPT then uses; SalvaDados runs only
''' after that form reports success and writes the file. With the -forcasqlce argument the whole SQL
''' Server CE path runs unattended from Load, and -criacao skips past the choice page.
''' </summary>
Public Class frmASSISTENTE
    ''' <summary>
    ''' Connection settings shared by CarregaVariavelConexao, SalvaDados and frmEXEC_SCRIPT. They
    ''' are refilled from the controls just before each use, but fields one method does not set keep
    ''' the value another method left.
    ''' </summary>
    Private dadosArquivo As New Galnelia.Comum.ConexaoBancoDeDados.stuCONFIG_BANCO
    ''' <summary>
    ''' Session used for translation and handed to frmEXEC_SCRIPT. CarregaVariavelConexao replaces
    ''' it with a new instance, and on that one only CaminhoApp, NomeSistema, TipoBancoDeDados and
    ''' the connection string are set.
    ''' </summary>
    Private mSessao As New Galnelia.Comum.Sessao

    Private Sub frmASSISTENTE_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'Atualiza a página de configuração do banco de dados
        Me.Size = New System.Drawing.Size(597, 329)
        Me.CenterToScreen()

        'Coloca o painel configuração invisível
        Me.pnlESCOLHA.Location = New System.Drawing.Point(12, 12)
        Me.pnlESCOLHA.Visible = True
        Me.pnlCONFIG.Visible = False

        'TRADUÇÃO DOS CONTROLES
        CaminhoApp = System.Windows.Forms.Application.StartupPath & "\"
        mSessao.CaminhoApp = CaminhoApp
        mSessao.LerArquivoIdioma()
        mSessao.TraduzTela(Me, Me.ToolTip1, False, False)

        ' The order of this list fixes the indexes used everywhere: 0 SQL Server, 1 Oracle, 2
        ' Firebird, 3 SQL Server CE, 4 PostgreSQL. Reordering it breaks every SelectedIndex test
        ' here and the type mapping in SalvaDados.
        Me.cboTIPO_DB.DataSource = New String() {"SQL Server", "Oracle", "Firebird", "SQL Server CE", "PostgreSQL"}
        Me.cboTIPO_DB.SelectedIndex = 0

        ' Runs after the combo is bound, so it overwrites whatever name the index-0 handler left
        ' and the first screen starts with the default name.
        Me.txtNOME_BANCO.Text = NomeBancoPadrao()

        'INICIALIZA ASSISTENTE DE CONFIGURAÇÃO DO BANCO DE DADOS AUTOMATICAMENTE
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Only the first argument is examined, trimmed and lower-cased; any other value leaves
            ' the wizard interactive.
            If My.Application.CommandLineArgs(0).ToLower.Trim = "-forcasqlce" Then
                Me.Visible = False
                ' Setting index 3 raises cboTIPO_DB_SelectedIndexChanged, which fills the .sdf
                ' file name and clears user and password; CarregaVariavelConexao must come after
                ' it to read those values.
                Me.cboTIPO_DB.SelectedIndex = 3

                'LISTA VARIAVEIS DE CONEXÃO
                CarregaVariavelConexao()

                Dim frmEXEC_SCRIPT = New frmEXEC_SCRIPT

                ' An existing .sdf with the default name in the application folder means update;
                ' otherwise the database is created.
                If IO.File.Exists(String.Concat(CaminhoApp, NomeBancoPadrao, ".sdf")) Then
                    frmEXEC_SCRIPT.InformaAcao(mSessao, frmEXEC_SCRIPT.TAcao.AtualizarBanco, Me.dadosArquivo)
                Else
                    frmEXEC_SCRIPT.InformaAcao(mSessao, frmEXEC_SCRIPT.TAcao.CriarBanco, Me.dadosArquivo)
                End If

                frmEXEC_SCRIPT.IniciarExecucaoAutomatica() = True
                frmEXEC_SCRIPT.ShowDialog()

                ' The settings file is written only when the script form reports success, but the
                ' wizard closes either way, which ends the unattended run.
                If frmEXEC_SCRIPT.CriouBancoComSucesso = True Then
                    SalvaDados()
                End If

                frmEXEC_SCRIPT = Nothing
                Me.Close()

            ElseIf My.Application.CommandLineArgs(0).ToLower.Trim = "-criacao" Then
                ' PerformClick runs btnCONCLUIR_Click while pnlCONFIG is still hidden, so it takes
                ' the choice-page branch as if the user had pressed the button. Hiding Anterior
                ' afterwards keeps the user from going back.
                Me.btnINICIAR.PerformClick()
                Me.btnANTERIOR.Visible = False
            End If
        End If
    End Sub

    Private Sub btnFECHAR_Click(sender As System.Object, e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub cboTIPO_DB_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboTIPO_DB.SelectedIndexChanged

        'LABELS NOME DO BANCO EM PORTUGUES
        Me.lblNOME_BANCO.Text = mSessao.TraduzPalavra("Nome do banco", False, False)

        'AJUSTA TAMANHOS
        Me.txtNOME_BANCO.Width = Me.txtUSUARIO.Width
        ' Label, width and browse button are reset first, so only the Firebird branch below widens
        ' the name box and shows browsing.
        Me.btnPROCURAR_BANCO.Visible = False

        'AJUSTA DISPONIBILIDADE DOS CONTROLES
        Me.cboAUTENTICACAO.Enabled = True

        ' This first check only switches enablement between CE and the other engines; the
        ' engine-specific layout comes from the second If chain below.
        If Me.cboTIPO_DB.SelectedIndex = 3 Then

            'SQL SERVER CE
            Me.pnlSQLCE.Visible = True
            Me.txtSERVIDOR.Text = ""
            ' Called directly because the authentication combo itself does not change here; with
            ' index 3 the handler always clears and disables user and password.
            cboAUTENTICACAO_SelectedIndexChanged(Nothing, Nothing)
            Me.txtSERVIDOR.Enabled = False
            Me.txtNOME_BANCO.ReadOnly = True

        Else

            'OUTROS
            Me.pnlSQLCE.Visible = False
            Me.txtSERVIDOR.Enabled = True
            Me.txtUSUARIO.Enabled = True
            Me.txtNOME_BANCO.ReadOnly = False
            Me.txtSENHA.Enabled = True

        End If

        If Me.cboTIPO_DB.SelectedIndex() = 0 Then

            'SQL SERVER
            Me.lblSERVIDOR.Text = mSessao.TraduzPalavra("Servidor", False, False) & "\" & mSessao.TraduzPalavra("Instância", False, False)
            Me.lblAUTENTICACAO.Text = mSessao.TraduzPalavra("Autenticação", False, False)
            Me.cboAUTENTICACAO.DataSource = New String() {mSessao.TraduzPalavra("Modo Windows", False, False), mSessao.TraduzPalavra("Modo SQL Server", False, False)}

            ' A blank name, or one ending in .fdb or .sdf, is left over from a file-based engine.
            ' For example, switching from Firebird with x.fdb restores NomeBancoPadrao, while a
            ' typed server database name is kept.
            If Me.txtNOME_BANCO.Text.EndsWith(".fdb", StringComparison.CurrentCultureIgnoreCase) = True Or Me.txtNOME_BANCO.Text.EndsWith(".sdf", StringComparison.CurrentCultureIgnoreCase) Or Me.txtNOME_BANCO.Text.Trim = "" Then
                Me.txtNOME_BANCO.Text = NomeBancoPadrao()
            End If

            Me.txtNOME_BANCO.Enabled = True
            Me.btnLISTA_DB.Enabled = True

        ElseIf Me.cboTIPO_DB.SelectedIndex() = 1 Then

            'ORACLE
            Me.lblSERVIDOR.Text = mSessao.TraduzPalavra("Servidor", False, False) & "\" & mSessao.TraduzPalavra("Nome", False, False)
            Me.lblAUTENTICACAO.Text = mSessao.TraduzPalavra("Provedor", False, False)
            Me.cboAUTENTICACAO.DataSource = New String() {"Microsoft", "Oracle Client"}

            If Me.txtNOME_BANCO.Text.EndsWith(".fdb", StringComparison.CurrentCultureIgnoreCase) = True Or Me.txtNOME_BANCO.Text.EndsWith(".sdf", StringComparison.CurrentCultureIgnoreCase) Or Me.txtNOME_BANCO.Text.Trim = "" Then
                Me.txtNOME_BANCO.Text = NomeBancoPadrao()
            End If

            ' Oracle takes no database name: the box ends up empty and disabled, whatever the
            ' check above set.
            Me.txtNOME_BANCO.Enabled = False
            Me.txtNOME_BANCO.Text = ""
            Me.btnLISTA_DB.Enabled = False

        ElseIf Me.cboTIPO_DB.SelectedIndex() = 4 Then

            'POSTGRESQL
            Me.lblSERVIDOR.Text = mSessao.TraduzPalavra("Servidor", False, False)
            ' PostgreSQL has no authentication choice, so the combo is emptied and disabled.
            Me.cboAUTENTICACAO.DataSource = Nothing
            Me.cboAUTENTICACAO.Enabled = False

            If Me.txtNOME_BANCO.Text.EndsWith(".fdb", StringComparison.CurrentCultureIgnoreCase) = True Or Me.txtNOME_BANCO.Text.EndsWith(".sdf", StringComparison.CurrentCultureIgnoreCase) Or Me.txtNOME_BANCO.Text.Trim = "" Then
                Me.txtNOME_BANCO.Text = NomeBancoPadrao()
            End If

            Me.txtNOME_BANCO.Enabled = True
            Me.btnLISTA_DB.Enabled = False

        ElseIf Me.cboTIPO_DB.SelectedIndex() = 2 Or Me.cboTIPO_DB.SelectedIndex() = 3 Then

            'FIREBIRD e SQL SERVER CE
            Me.lblNOME_BANCO.Text = mSessao.TraduzPalavra("Caminho do banco", False, False)
            Me.lblSERVIDOR.Text = mSessao.TraduzPalavra("Servidor", False, False) & "\" & mSessao.TraduzPalavra("Nome", False, False)
            Me.cboAUTENTICACAO.DataSource = Nothing
            Me.cboAUTENTICACAO.Enabled = False

            If Me.cboTIPO_DB.SelectedIndex() = 2 Then
                Me.txtNOME_BANCO.Enabled = True
                Me.btnPROCURAR_BANCO.Visible = True
                Me.txtNOME_BANCO.Width = txtSERVIDOR.Width
            End If

            ' Probes the application folder for one executable after another, and the first match
            ' picks the file name. CE gets a bare file name, Firebird a full path under
            ' CaminhoApp. Any name typed earlier is replaced.
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\ClubeNet.exe") = True Then

                ' EhSistemaPersonalizado chooses between the two naming families for each
                ' executable.
                If EhSistemaPersonalizado() Then
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "SistemaDeClube.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "SistemaDeClube.fdb"
                    End If
                Else
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "GalneliaClubeNet.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "GalneliaClubeNet.fdb"
                    End If
                End If

            ElseIf System.IO.File.Exists(CaminhoApp & "\AcademiaNet.exe") = True Then

                If EhSistemaPersonalizado() Then
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "SistemaDeAcademia.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "SistemaDeAcademia.fdb"
                    End If
                Else
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "GalneliaAcademiaNet.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "GalneliaAcademiaNet.fdb"
                    End If
                End If

            ElseIf System.IO.File.Exists(CaminhoApp & "\EscolaNet.exe") = True Then

                If EhSistemaPersonalizado() Then
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "SistemaDeEscola.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "SistemaDeEscola.fdb"
                    End If
                Else
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "GalneliaEscolaNet.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "GalneliaEscolaNet.fdb"
                    End If
                End If

            ElseIf System.IO.File.Exists(CaminhoApp & "MiniFolhaNet.exe") = True Then

                If EhSistemaPersonalizado() Then
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "SistemaDeFolha.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "SistemaDeFolha.fdb"
                    End If
                Else
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "GalneliaMiniFolhaNet.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "GalneliaMiniFolhaNet.fdb"
                    End If
                End If

            ElseIf System.IO.File.Exists(CaminhoApp & "EstacionamentoNet.exe") = True Then

                If EhSistemaPersonalizado() Then
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "SistemaDeEstacionamento.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "SistemaDeEstacionamento.fdb"
                    End If
                Else
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "GalneliaEstacionamentoNet.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "GalneliaEstacionamentoNet.fdb"
                    End If
                End If

            Else

                ' When none of the probed executables exists, this pair of names is the fallback.
                If EhSistemaPersonalizado() Then

                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "SistemaDeAcesso.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "SistemaDeAcesso.fdb"
                    End If
                Else
                    If Me.cboTIPO_DB.SelectedIndex() = 3 Then
                        Me.txtNOME_BANCO.Text = "GalneliaAcessoNet.sdf"
                    Else
                        Me.txtNOME_BANCO.Text = CaminhoApp & "GalneliaAcessoNet.fdb"
                    End If
                End If

            End If


            Me.btnLISTA_DB.Enabled = False

        End If

        'CREDENCIAS DO FIREBIRD A NAO SER QUE TENHA INFORMADO ALGO ANTERIORMENTE
        If Me.cboTIPO_DB.SelectedIndex() = 2 Then
            ' Firebird defaults go only into empty boxes, so values typed before switching engines
            ' survive.
            If Me.txtUSUARIO.Text = "" Then Me.txtUSUARIO.Text = "sysdba"
            If Me.txtSENHA.Text = "" Then Me.txtSENHA.Text = "masterkey"

        ElseIf Me.cboTIPO_DB.SelectedIndex() = 0 Then
            ' SQL Server starts with the first entry, Windows mode, selected.
            Me.cboAUTENTICACAO.SelectedIndex = 0

        End If

    End Sub

    Private Sub cboAUTENTICACAO_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboAUTENTICACAO.SelectedIndexChanged
        Dim Trava As Boolean = False

        ' And binds tighter than Or, so this reads as (Windows mode and SQL Server) or CE. For
        ' example, SQL Server with index 1 unlocks the boxes, while CE locks them whatever the
        ' combo shows.
        If Me.cboAUTENTICACAO.SelectedIndex = 0 And Me.cboTIPO_DB.SelectedIndex() = 0 Or Me.cboTIPO_DB.SelectedIndex = 3 Then
            Trava = True
        End If

        If Trava = True Then
            Me.txtSENHA.Enabled = False
            Me.txtSENHA.Text = ""
            Me.txtUSUARIO.Enabled = False
            Me.txtUSUARIO.Text = ""
        Else
            Me.txtSENHA.Enabled = True
            Me.txtUSUARIO.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the controls into dadosArquivo and writes it to conexao_db.ini in the application
    ''' folder. It sets SQLServerAutenticacaoWindows only for SQL Server and Oracle; for the other
    ''' engines it relies on CarregaVariavelConexao having run first and left the flag False, as
    ''' both callers do.
    ''' </summary>
    Private Sub SalvaDados()

        'SALVA AS PROPRIEDADES DE CONEXÃO DO BANCO DE DADOS
        Dim ConfigBanco = New Galnelia.Comum.ConexaoBancoDeDados(mSessao)

        'CARREGA INFORMAÇÕES NA VARIAVEL
        dadosArquivo.NomeBanco = Me.txtNOME_BANCO.Text
        dadosArquivo.NomeServidor = Me.txtSERVIDOR.Text
        dadosArquivo.Senha = Me.txtSENHA.Text
        dadosArquivo.Usuario = Me.txtUSUARIO.Text

        'VERIFICA QUAL O TIPO DE BANCO SELECIONADO
        If Me.cboTIPO_DB.SelectedIndex = 0 Then
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.SQLServer
            ' True only when the first entry, Windows mode, is selected.
            Me.dadosArquivo.SQLServerAutenticacaoWindows = (Me.cboAUTENTICACAO.SelectedIndex = 0)

        ElseIf Me.cboTIPO_DB.SelectedIndex = 1 Then
            Me.dadosArquivo.SQLServerAutenticacaoWindows = False

            ' For Oracle the second combo holds the provider: index 0 maps to OracleMS and index 1
            ' to OracleClient.
            If Me.cboAUTENTICACAO.SelectedIndex = 0 Then
                dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.OracleMS
            Else
                dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.OracleClient
            End If

        ElseIf Me.cboTIPO_DB.SelectedIndex = 2 Then
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.Firebird

        ElseIf Me.cboTIPO_DB.SelectedIndex = 3 Then
            ' CE stores the file name as the server name as well, matching what
            ' CarregaVariavelConexao handed to the script form.
            dadosArquivo.NomeServidor = dadosArquivo.NomeBanco
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.SQLServerCE

        ElseIf Me.cboTIPO_DB.SelectedIndex = 4 Then
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.PostgreSQL

        End If

        ConfigBanco.SalvaArquivo(dadosArquivo, CaminhoApp & "conexao_db.ini")

    End Sub

    ''' <summary>
    ''' Fills dadosArquivo from the controls with the same type mapping as SalvaDados, resetting the
    ''' Windows-authentication flag first. It then builds a new session whose connection string
    ''' frmEXEC_SCRIPT will use. Both callers pass the default SemBancoDefinido = True through to
    ''' RetornaStringConexao.
    ''' </summary>
    Private Sub CarregaVariavelConexao(Optional ByVal SemBancoDefinido As Boolean = True)

        'CARREGA INFORMAÇÕES NA VARIAVEL
        dadosArquivo.SQLServerAutenticacaoWindows = False
        dadosArquivo.NomeServidor = Me.txtSERVIDOR.Text
        dadosArquivo.NomeBanco = Me.txtNOME_BANCO.Text
        dadosArquivo.Usuario = Me.txtUSUARIO.Text
        dadosArquivo.Senha = Me.txtSENHA.Text

        'VERIFICA QUAL O TIPO DE BANCO SELECIONADO
        If Me.cboTIPO_DB.SelectedIndex = 0 Then
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.SQLServer

            If Me.cboAUTENTICACAO.SelectedIndex = 0 Then
                dadosArquivo.SQLServerAutenticacaoWindows = True
            End If

        ElseIf Me.cboTIPO_DB.SelectedIndex = 1 Then

            If Me.cboAUTENTICACAO.SelectedIndex = 0 Then
                dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.OracleMS
            Else
                dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.OracleClient
            End If

        ElseIf Me.cboTIPO_DB.SelectedIndex = 2 Then
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.Firebird

        ElseIf Me.cboTIPO_DB.SelectedIndex = 3 Then
            dadosArquivo.NomeServidor = Me.txtNOME_BANCO.Text
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.SQLServerCE

        ElseIf Me.cboTIPO_DB.SelectedIndex = 4 Then
            dadosArquivo.TipoBancoDados = Galnelia.Comum.TiposBancoDeDados.PostgreSQL
        End If

        'VARIAVEIS DE SESSAO
        mSessao = New Galnelia.Comum.Sessao()
        mSessao.CaminhoApp = CaminhoApp
        mSessao.NomeSistema = mSessao.TraduzPalavra("Configurador do Banco de Dados", False, False)
        mSessao.TipoBancoDeDados = dadosArquivo.TipoBancoDados

        Dim ConfigBanco = New Galnelia.Comum.ConexaoBancoDeDados(mSessao)
        mSessao.ConexaoBancoDeDados = ConfigBanco.RetornaStringConexao(dadosArquivo, SemBancoDefinido)

    End Sub

    ''' <summary>
    ''' Handles btnINICIAR. On the configuration page it creates the database; otherwise it advances
    ''' from the choice page.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnINICIAR.Click

        If Me.pnlCONFIG.Visible = True Then

            'LISTA VARIAVEIS DE CONEXÃO
            CarregaVariavelConexao()

            Dim frmEXEC_SCRIPT = New frmEXEC_SCRIPT

            ' The interactive path always asks for creation; only the -forcasqlce path can pick
            ' update.
            frmEXEC_SCRIPT.InformaAcao(mSessao, frmEXEC_SCRIPT.TAcao.CriarBanco, Me.dadosArquivo)
            frmEXEC_SCRIPT.IniciarExecucaoAutomatica() = True
            frmEXEC_SCRIPT.ShowDialog()

            ' On failure nothing is written and the wizard stays on the configuration page, so the
            ' user can correct the fields and try again.
            If frmEXEC_SCRIPT.CriouBancoComSucesso = True Then
                frmEXEC_SCRIPT.Close()
                SalvaDados()
                Me.Close()
            Else
                frmEXEC_SCRIPT.Close()
            End If
            frmEXEC_SCRIPT = Nothing

        Else
            'AVANÇAR PARA A PAGINA DE CONFIGURAÇÃO DA CONEXÃO
            If Me.rdbCRIAR.Checked = True Then

                'PÁGINA DE CRIAÇÃO DO BANCO
                Me.pnlESCOLHA.Visible = False
                Me.pnlCONFIG.Visible = True
                Me.pnlCONFIG.Location = New System.Drawing.Point(12, 12)

                Me.btnANTERIOR.Visible = True
                Me.btnINICIAR.Visible = True

                'TRADUZ OS BOTÕES DE ACORDO COM O ÚLTIMO IDIOMA CONFIGURADO
                Me.btnINICIAR.Text = mSessao.TraduzPalavra("Iniciar", False, False)

            Else

                'PÁGINA DE CONFIGURADOR DO BANCO
                frmCONFIG.Show()
                Me.Close()
            End If
        End If

    End Sub

    Private Sub btnANTERIOR_Click(sender As System.Object, e As System.EventArgs) Handles btnANTERIOR.Click
        Me.pnlESCOLHA.Location = New System.Drawing.Point(12, 12)
        Me.pnlESCOLHA.Visible = True
        Me.pnlCONFIG.Visible = False
        Me.btnANTERIOR.Visible = False
        ' Back on the choice page, the button again reads Próximo.
        Me.btnINICIAR.Text = mSessao.TraduzPalavra("Próximo", False, False)
    End Sub

    Private Sub rdbCRIAR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbCRIAR.CheckedChanged
        ' The caption names the next action: advance to the creation page, or open the
        ' configurator.
        If Me.rdbCRIAR.Checked = True Then
            Me.btnINICIAR.Text = mSessao.TraduzPalavra("Próximo", False, False)
        Else
            Me.btnINICIAR.Text = mSessao.TraduzPalavra("Configurar", False, False)
        End If
    End Sub

    Private Sub frmASSISTENTE_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        'Atualiza a página de configuração do banco de dados
        Me.Size = New System.Drawing.Size(597, 329)
        ' Repeats the Load sizing and centring once the form is actually displayed.
        Me.CenterToScreen()

    End Sub

    Private Sub btnLISTA_DB_Click(sender As System.Object, e As System.EventArgs) Handles btnLISTA_DB.Click
        Dim frmLISTA_DB = New frmLISTA_DB

        If frmLISTA_DB.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Length is an Integer converted to Boolean, so 0 (no instance) is False. Server SRV
            ' with instance INST gives SRV\INST, while a default instance gives just SRV.
            If frmLISTA_DB.NomeInstancia.Length Then
                Me.txtSERVIDOR.Text = frmLISTA_DB.NomeServidor & "\" & frmLISTA_DB.NomeInstancia
            Else
                Me.txtSERVIDOR.Text = frmLISTA_DB.NomeServidor
            End If
        End If

        ' The dialog is disposed explicitly, since a form shown with ShowDialog is not disposed
        ' when it closes.
        frmLISTA_DB.Dispose()

    End Sub

End Class
