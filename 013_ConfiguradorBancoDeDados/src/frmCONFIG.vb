' Edits the database connection settings file kept in the application folder, loading it into the
' form and writing it back from the form's controls. The type combo's index picks the database
' kind, and the provider/authentication combo refines it, so the load, save and
' connection-building routines all decode the same index pairs. _dadosArquivo holds the working
' settings and _sessao holds the connection string used by every database call, so
' CarregaVariavelConexao must run before any query, test or script form. A second panel behind a
' technical password runs ad hoc SQL on a worker thread and shows messages and result tables.
' Other links open dialogs to create or update the database, install SQL Server and import
' backups, and a "-s" command-line argument runs an unattended update and exits.
Imports Galnelia.Comum
Imports Galnelia.DBA
Imports System.IO
Imports System.Text
Imports Galnelia.ControlsNet
Imports System.ComponentModel

Public Class frmCONFIG

#Region "Declarações"

    ''' <summary>
    ''' Consultas raises its events on the script worker thread, so these delegates let the handlers
    ''' pass the data to the UI thread through Invoke.
    ''' </summary>
    Private Delegate Sub dlgEscreveMensagem(ByVal comando As String, ByVal descricao As String, ByVal erro As Boolean)
    Private Delegate Sub dlgMostraTabela(ByVal xDT As DataTable)

    ''' <summary>
    ''' Always combined with CaminhoApp, which Load sets to the startup folder with a trailing
    ''' backslash, so loading and saving use the same full path.
    ''' </summary>
    Private Const ARQUIVO_CONFIG As String = "conexao_db.ini"
    Private Const USUARIO_FIREBIRD As String = "sysdba"
    ''' <summary>
    ''' WithEvents makes each new Consultas assigned here pick up the Mensagem and RecebeTabela
    ''' handlers, so a new instance for each script run or SQL CE import needs no manual wiring.
    ''' </summary>
    Private WithEvents _consultas As Consultas
    ''' <summary>
    ''' The working copy of the settings. SalvaDados and CarregaVariavelConexao refill it from the
    ''' controls, and VersaoDataAccess is set only by loading, by SalvarDados or by a successful
    ''' Oracle version lookup during a connection test.
    ''' </summary>
    Private _dadosArquivo As New ConexaoBancoDeDados.stuCONFIG_BANCO
    ''' <summary>
    ''' Shared with every helper and child form here; it carries the application path, the language
    ''' data, the database type and the current connection string.
    ''' </summary>
    Private _sessao As New Sessao
    ''' <summary>
    ''' Once set it stays True for the life of the form, so the technical password is asked at most
    ''' once per session.
    ''' </summary>
    Dim acertou_senha_tecnica As Boolean = False

#End Region

#Region "Métodos Públicos"
    ''' <summary>
    ''' Only the version comes from the caller. Every other field is read from the controls as they
    ''' are now, and the file is written with no connection test.
    ''' </summary>
    Public Sub SalvarDados(ByVal versaoDataAccess As String)
        _dadosArquivo.VersaoDataAccess = versaoDataAccess
        SalvaDados(False)
    End Sub

    ''' <summary>
    ''' Setting the type index fires the type-change handler, which replaces the authentication
    ''' list. That is why the authentication index is set after the type index, and why the text
    ''' boxes filled below overwrite the default file names that handler writes.
    ''' </summary>
    Public Sub CarregarArquivo()

        Dim ObjetoConexao As New ConexaoBancoDeDados(_sessao)
        Dim dadosConexao As ConexaoBancoDeDados.stuCONFIG_BANCO
        dadosConexao = ObjetoConexao.CarregaArquivo(CaminhoApp & ARQUIVO_CONFIG)

        ' Reverses the mapping in SalvaDados. Oracle9I is type 1 with provider 1 and OracleADO is
        ' type 1 with provider 0. Firebird, SQL Server CE and PostgreSQL set no provider index
        ' because the handler clears that list for them. An unrecognised type leaves both combos
        ' unchanged.
        If dadosConexao.TipoBancoDados = TiposBancoDeDados.SqlServer Then
            cboTIPO_DB.SelectedIndex = 0
            If dadosConexao.SQLServerAutenticacaoWindows Then
                cboAUTENTICACAO.SelectedIndex = 0
            Else
                cboAUTENTICACAO.SelectedIndex = 1
            End If
        ElseIf dadosConexao.TipoBancoDados = TiposBancoDeDados.Oracle9I Then
            cboTIPO_DB.SelectedIndex = 1
            cboAUTENTICACAO.SelectedIndex = 1
        ElseIf dadosConexao.TipoBancoDados = TiposBancoDeDados.OracleADO Then
            cboTIPO_DB.SelectedIndex = 1
            cboAUTENTICACAO.SelectedIndex = 0
        ElseIf dadosConexao.TipoBancoDados = TiposBancoDeDados.Firebird Then
            cboTIPO_DB.SelectedIndex = 2
        ElseIf dadosConexao.TipoBancoDados = TiposBancoDeDados.SQLServerCE Then
            cboTIPO_DB.SelectedIndex = 3
        ElseIf dadosConexao.TipoBancoDados = TiposBancoDeDados.PostgreSQL Then
            cboTIPO_DB.SelectedIndex = 4
        End If

        ' SalvaDados copies the SQL Server CE file path into NomeServidor, so here that field goes
        ' back into the name box and the server box stays blank.
        If dadosConexao.TipoBancoDados = TiposBancoDeDados.SQLServerCE Then
            txtSERVIDOR.Text = ""
            txtNOME_BANCO.Text = dadosConexao.NomeServidor
        Else
            txtSERVIDOR.Text = dadosConexao.NomeServidor
            txtNOME_BANCO.Text = dadosConexao.NomeBanco
        End If

        txtUSUARIO.Text = dadosConexao.Usuario
        txtSENHA.Text = dadosConexao.Senha
        txtCAMINHO_NBACKUP.Text = dadosConexao.CaminhoNBackup

        ' Kept so that a later save writes the same version back.
        _dadosArquivo.VersaoDataAccess = dadosConexao.VersaoDataAccess

        ' When the file gives no database name, NomeBancoPadrao supplies one so the box is never
        ' left empty after loading.
        If txtNOME_BANCO.Text = "" Then txtNOME_BANCO.Text = NomeBancoPadrao()

        ' Called with the default True for SemBancoDefinido, so the session holds a connection
        ' string even before anything else runs.
        CarregaVariavelConexao()

    End Sub
#End Region

#Region "Métodos Privados"


    ''' <summary>
    ''' Copies the controls into _dadosArquivo and writes the file. When TestarConexao is True it
    ''' then rebuilds the connection string and runs a one-row query. The file is written before the
    ''' test, so a failed test still leaves the new settings on disk.
    ''' </summary>
    Private Sub SalvaDados(ByVal TestarConexao As Boolean)

        Dim ObjetoConexao As New ConexaoBancoDeDados(_sessao)

        _dadosArquivo.NomeBanco = txtNOME_BANCO.Text
        _dadosArquivo.NomeServidor = txtSERVIDOR.Text
        _dadosArquivo.Senha = txtSENHA.Text
        _dadosArquivo.Usuario = txtUSUARIO.Text
        If cboTIPO_DB.SelectedIndex = 0 Then
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.SqlServer
            ' SQL Server uses Windows authentication only when provider index 0 ("Modo Windows")
            ' is selected.
            _dadosArquivo.SQLServerAutenticacaoWindows = (cboAUTENTICACAO.SelectedIndex = 0)
            '*********** MODO: Autenticação do SQL Server ******************
        ElseIf cboTIPO_DB.SelectedIndex = 1 Then

            ' Oracle never uses Windows authentication. The provider index alone picks between the
            ' two Oracle types.
            _dadosArquivo.SQLServerAutenticacaoWindows = False

            If cboAUTENTICACAO.SelectedIndex = 0 Then
                _dadosArquivo.TipoBancoDados = TiposBancoDeDados.OracleADO
            Else
                _dadosArquivo.TipoBancoDados = TiposBancoDeDados.Oracle9I
            End If

        ElseIf cboTIPO_DB.SelectedIndex = 2 Then

            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.Firebird
            ' The NBackup path is copied only for Firebird. Other types keep the value already
            ' held in _dadosArquivo, which is then written back unchanged.
            _dadosArquivo.CaminhoNBackup = txtCAMINHO_NBACKUP.Text

        ElseIf cboTIPO_DB.SelectedIndex = 3 Then
            ' SQL Server CE keeps its file path in both name fields so it survives the load
            ' mapping above.
            _dadosArquivo.NomeServidor = _dadosArquivo.NomeBanco
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.SQLServerCE
        ElseIf cboTIPO_DB.SelectedIndex = 4 Then
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.PostgreSQL
        End If

        ObjetoConexao.SalvaArquivo(_dadosArquivo, CaminhoApp & ARQUIVO_CONFIG)

        ' tempFunciona stays False unless the test query succeeds. objBanco stays Nothing when no
        ' test runs, and the photo check below uses it only after tempFunciona became True.
        Dim tempFunciona As Boolean
        Dim objBanco As Galnelia.DBA.IDBConnection = Nothing

        If TestarConexao Then

            ' Passes False for SemBancoDefinido, unlike the load-time default, before the test
            ' connects.
            CarregaVariavelConexao(False)

            Try

                Dim versaoDA As String
                ' An empty result keeps the current version. The new value is kept only in memory
                ' because the file was written above, so it reaches disk on the next save.
                versaoDA = ObjetoConexao.RetornarVersaoDataAccessOracle(_dadosArquivo)

                If Not String.IsNullOrEmpty(versaoDA) Then
                    _dadosArquivo.VersaoDataAccess = versaoDA
                End If

                objBanco = Cria_Database(_sessao)

                'esse trecho de teste não pode trazer tabelas muito grandes, pois ele é muito demorado para checar
                objBanco.RetornaTabela("select valor from configs", 1)

                MsgBox(_sessao.TraduzPalavra("Teste de conexão realizado com êxito"), MsgBoxStyle.Information)

                tempFunciona = True

            Catch ex As Exception

                ' The parentheses warning is shown only for the two Oracle types when the
                ' application path contains "(" or ")". The generic failure message below follows
                ' it in every failure case.
                If OracleCaminhoParenteses() Then
                    MsgBox(_sessao.TraduzPalavra("O sistema foi instalado em um caminho que possui parênteses") + " (" + _sessao.CaminhoApp + ")." _
                                & vbNewLine & vbNewLine & _sessao.TraduzPalavra("Algumas versões do provedor de conexão com o Oracle possui problemas conhecidos nesta situação.") _
                                & vbNewLine & vbNewLine & _sessao.TraduzPalavra("Caso você tenha problemas com a conexão, recomendamos que você reinstale o sistema em um diretório que não possua parênteses.") _
                                , MsgBoxStyle.Exclamation)
                End If

                MsgBox(_sessao.TraduzPalavra("Falha ao conectar com o banco de dados"), MsgBoxStyle.Critical)

            End Try

        End If

        ' Runs only after a successful test with the OracleADO provider. It reads the photo table
        ' and accepts the provider only if the first column comes back as a byte array. Any
        ' exception or any other column type shows the warning.
        If tempFunciona = True And _dadosArquivo.TipoBancoDados = TiposBancoDeDados.OracleADO Then

            tempFunciona = False

            Try
                Dim Tabela As System.Data.DataTable = objBanco.RetornaTabela("select dados from arquivo_fotos", 0)

                If Tabela.Columns(0).DataType Is GetType(System.Byte()) Then
                    tempFunciona = True
                End If
            Catch ex As Exception
            End Try

            If tempFunciona = False Then
                MsgBox(_sessao.TraduzPalavra("O provedor escolhido para o banco de dados pode não funcionar corretamente para armazenamento de fotos no sistema. Crie o banco de dados com os scripts atualizados"), MsgBoxStyle.Exclamation)
            End If

        End If


    End Sub

#End Region

#Region "Eventos Formulários"

    Private Sub frmCONFIG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Ctrl+F opens the grid search only while the script panel is showing.
        If e.Control And e.KeyCode = Keys.F And pnlCONSULTAS.Visible = True Then
            btnPESQUISAR_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Both panels get the same location, so switching panels is just a matter of toggling Visible.
    ''' The session path and language must be set before TraduzTela, and before CarregarArquivo
    ''' reads the settings file.
    ''' </summary>
    Private Sub frmCONFIG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        pnlCONFIG.Location = New System.Drawing.Point(195, 12)
        pnlCONSULTAS.Location = New System.Drawing.Point(195, 12)

        pnlCONFIG.Visible = True
        CentralizaObjeto(pnlPROCESSANDO, Me)
        VerificarTipoSistema(_sessao)

        ' The trailing backslash lets file names be appended directly, for example "C:\App\" plus
        ' the settings file name.
        CaminhoApp = Application.StartupPath & "\"

        'Inicializa classes sessao
        _sessao.CaminhoApp = CaminhoApp
        _sessao.LerArquivoIdioma()
        _sessao.TraduzTela(Me, ToolTip1, False)

        ' The order of this list defines the type indices decoded in every routine of the form.
        cboTIPO_DB.DataSource = {"SQL Server", "Oracle", "Firebird", "SQL Server CE", "PostgreSQL"}
        cboTIPO_DB.SelectedIndex = 0

        ' Runs after the list is bound so the SelectedIndex values it assigns are valid.
        CarregarArquivo()

        'Tratando parâmetros da linha de comando
        If My.Application.CommandLineArgs.Count > 0 AndAlso My.Application.CommandLineArgs(0).ToLower() = "-s" Then

            CarregaVariavelConexao(False)

            Using formAguarde As New frmAGUARDE
                formAguarde.Show()
                Using formExecScript As New frmEXEC_SCRIPT
                    formExecScript.InformaAcao(_sessao, frmEXEC_SCRIPT.TAcao.AtualizarBanco, _dadosArquivo)
                    formExecScript.cmdEXECUTA(Nothing, Nothing, True)
                End Using
                formAguarde.Close()
            End Using

            Application.Exit()
            End
        End If

    End Sub

#End Region

#Region "Configuração da conexão"

    ''' <summary>
    ''' Saves without testing the connection and then confirms the save.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        SalvaDados()
        MsgBox(_sessao.TraduzPalavra("Dados foram salvos com êxito"), MsgBoxStyle.Information)
    End Sub

    Private Sub SalvaDados()
        ' Parameterless overload kept for callers that only need a save with no connection test.
        SalvaDados(False)
    End Sub

    ''' <summary>
    ''' Rebuilds the session's database type and connection string from the controls without
    ''' touching the file or the NBackup path. SemBancoDefinido defaults to True and is passed
    ''' through unchanged to RetornaStringConexao.
    ''' </summary>
    Private Sub CarregaVariavelConexao(Optional ByVal SemBancoDefinido As Boolean = True)

        ' Reset first so that only SQL Server with provider index 0 turns Windows authentication
        ' on. A setting left over from an earlier selection can never carry over.
        _dadosArquivo.SQLServerAutenticacaoWindows = False

        _dadosArquivo.NomeServidor = txtSERVIDOR.Text
        _dadosArquivo.NomeBanco = txtNOME_BANCO.Text
        _dadosArquivo.Usuario = txtUSUARIO.Text
        _dadosArquivo.Senha = txtSENHA.Text

        ' Index order must match the DataSource set in Load: 0 SQL Server, 1 Oracle, 2 Firebird, 3
        ' SQL Server CE, 4 PostgreSQL. For Oracle, auth index 0 ("Microsoft") is OracleADO and 1 ("Oracle
        ' Client") is Oracle9I.
        If cboTIPO_DB.SelectedIndex = 0 Then
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.SqlServer
            If cboAUTENTICACAO.SelectedIndex = 0 Then
                _dadosArquivo.SQLServerAutenticacaoWindows = True
            End If
        ElseIf cboTIPO_DB.SelectedIndex = 1 Then
            If cboAUTENTICACAO.SelectedIndex = 0 Then
                _dadosArquivo.TipoBancoDados = TiposBancoDeDados.OracleADO
            Else
                _dadosArquivo.TipoBancoDados = TiposBancoDeDados.Oracle9I
            End If
        ElseIf cboTIPO_DB.SelectedIndex = 2 Then
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.Firebird
        ElseIf cboTIPO_DB.SelectedIndex = 3 Then
            ' Same rule as SalvaDados: the SQL Server CE file path is also used as the server
            ' name.
            _dadosArquivo.NomeServidor = txtNOME_BANCO.Text
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.SQLServerCE
        ElseIf cboTIPO_DB.SelectedIndex = 4 Then
            _dadosArquivo.TipoBancoDados = TiposBancoDeDados.PostgreSQL
        End If

        _sessao.TipoBancoDeDados = _dadosArquivo.TipoBancoDados
        ' Every later database call reads this string from the session, so it must be rebuilt
        ' after any change to the controls.
        _sessao.ConexaoBancoDeDados = (New ConexaoBancoDeDados(_sessao)).RetornaStringConexao(_dadosArquivo, SemBancoDefinido)

    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments by the type handler. It clears and disables the
    ''' user and password for SQL Server in Windows mode and for SQL Server CE, and enables the
    ''' Oracle options link only for the Oracle Client provider.
    ''' </summary>
    Private Sub cboAUTENTICACAO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAUTENTICACAO.SelectedIndexChanged

        Dim xOpcao As Boolean = False

        ' Example: type 0 with provider 0 gives True, type 0 with provider 1 gives False, and type
        ' 3 gives True whatever the provider index is.
        If (cboAUTENTICACAO.SelectedIndex = 0 And cboTIPO_DB.SelectedIndex = 0) Or cboTIPO_DB.SelectedIndex = 3 Then
            xOpcao = True
        End If

        'Oracle
        If cboTIPO_DB.SelectedIndex = 1 AndAlso cboAUTENTICACAO.SelectedIndex = 1 Then
            lnkOPCOES.Enabled = True
        Else
            lnkOPCOES.Enabled = False
        End If

        If xOpcao Then
            txtSENHA.Enabled = False : txtSENHA.Text = ""
            txtUSUARIO.Enabled = False : txtUSUARIO.Text = ""
        Else
            txtSENHA.Enabled = True
            txtUSUARIO.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The chosen server and instance are joined with a backslash, for example "SRV" and
    ''' "SQLEXPRESS" give "SRV\SQLEXPRESS". An empty instance leaves the server name alone.
    ''' Cancelling leaves the box as it was.
    ''' </summary>
    Private Sub btnLISTA_DB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLISTA_DB.Click

        Dim frm As New frmLISTA_DB

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If frm.NomeInstancia.Length <> 0 Then
                txtSERVIDOR.Text = frm.NomeServidor & "\" & frm.NomeInstancia
            Else
                txtSERVIDOR.Text = frm.NomeServidor
            End If

        End If

        frm.Dispose()

    End Sub

    ''' <summary>
    ''' First resets the shared controls to a neutral state, then applies the layout for the
    ''' selected type. Assigning cboAUTENTICACAO.DataSource fires that combo's handler, which
    ''' updates the user and password boxes.
    ''' </summary>
    Private Sub cboTIPO_DB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_DB.SelectedIndexChanged

        lblNOME_BANCO.Text = _sessao.TraduzPalavra("Nome do banco")
        txtNOME_BANCO.Width = txtUSUARIO.Width
        btnPROCURAR_BANCO.Visible = False
        cboAUTENTICACAO.Enabled = True

        ' For SQL Server CE the authentication handler is called explicitly so the user and
        ' password are cleared and disabled, because the provider list is set to Nothing further
        ' down.
        If cboTIPO_DB.SelectedIndex = 3 Then
            pnlSQLCE.Visible = True
            txtSERVIDOR.Text = ""
            cboAUTENTICACAO_SelectedIndexChanged(Nothing, Nothing)
            txtSERVIDOR.Enabled = False
            txtNOME_BANCO.ReadOnly = True
        Else
            pnlSQLCE.Visible = False
            txtSERVIDOR.Enabled = True
            txtUSUARIO.Enabled = True
            txtNOME_BANCO.ReadOnly = False
            txtSENHA.Enabled = True
        End If

        lnkIMPORTAR_BACKUP_SQL_SERVER.Visible = False
        lnkIMPORTAR_BACKUP_SQL_CE.Visible = False

        'SQL SERVER
        If cboTIPO_DB.SelectedIndex = 0 Then

            lblSERVIDOR.Text = _sessao.TraduzPalavra("Servidor") & "\" & _sessao.TraduzPalavra("Instância")
            lblAUTENTICACAO.Text = _sessao.TraduzPalavra("Autenticação")
            cboAUTENTICACAO.DataSource = {_sessao.TraduzPalavra("Modo Windows"), _sessao.TraduzPalavra("Modo SQL Server")}

            ' A name that looks like a file database (.fdb or .sdf) or is blank is replaced by the
            ' default, so switching from Firebird or SQL Server CE does not leave a file path as
            ' the SQL Server database name.
            If (txtNOME_BANCO.Text.EndsWith(".fdb", StringComparison.CurrentCultureIgnoreCase) _
                Or txtNOME_BANCO.Text.EndsWith(".sdf", StringComparison.CurrentCultureIgnoreCase) _
                Or txtNOME_BANCO.Text.Trim = "") Then

                txtNOME_BANCO.Text = NomeBancoPadrao()

            End If

            txtNOME_BANCO.Enabled = True
            btnLISTA_DB.Enabled = True

            pnlAUTENTICACAO.Visible = True
            txtCAMINHO_NBACKUP.Visible = False

            lnkOPCOES.Enabled = False

            lnkIMPORTAR_BACKUP_SQL_SERVER.Visible = True

            'ORACLE
        ElseIf cboTIPO_DB.SelectedIndex = 1 Then

            lblSERVIDOR.Text = _sessao.TraduzPalavra("Servidor") & "\" & _sessao.TraduzPalavra("Nome")
            lblAUTENTICACAO.Text = _sessao.TraduzPalavra("Provedor")
            cboAUTENTICACAO.DataSource = {"Microsoft", "Oracle Client"}

            If (txtNOME_BANCO.Text.EndsWith(".fdb", StringComparison.CurrentCultureIgnoreCase) _
                Or txtNOME_BANCO.Text.EndsWith(".sdf", StringComparison.CurrentCultureIgnoreCase) _
                Or txtNOME_BANCO.Text.Trim = "") Then

                txtNOME_BANCO.Text = NomeBancoPadrao()
            End If

            ' Oracle always ends with an empty, disabled name box and no server list button, and
            ' the connection target is typed into the server box.
            txtNOME_BANCO.Enabled = False
            txtNOME_BANCO.Text = ""
            pnlAUTENTICACAO.Visible = True
            btnLISTA_DB.Enabled = False
            pnlAUTENTICACAO.Visible = True
            txtCAMINHO_NBACKUP.Visible = False

            'POSTGRESQL
        ElseIf cboTIPO_DB.SelectedIndex = 4 Then

            ' PostgreSQL has no provider list, so the user and password stay enabled from the
            ' reset above.
            lblSERVIDOR.Text = _sessao.TraduzPalavra("Servidor")
            cboAUTENTICACAO.DataSource = Nothing
            cboAUTENTICACAO.Enabled = False

            If (txtNOME_BANCO.Text.EndsWith(".fdb", StringComparison.CurrentCultureIgnoreCase) _
                Or txtNOME_BANCO.Text.EndsWith(".sdf", StringComparison.CurrentCultureIgnoreCase) _
                Or txtNOME_BANCO.Text.Trim = "") Then

                txtNOME_BANCO.Text = NomeBancoPadrao()
            End If

            txtNOME_BANCO.Enabled = True
            btnLISTA_DB.Enabled = False
            pnlAUTENTICACAO.Visible = True
            txtCAMINHO_NBACKUP.Visible = False
            lnkOPCOES.Enabled = False

        ElseIf cboTIPO_DB.SelectedIndex = 2 Or cboTIPO_DB.SelectedIndex = 3 Then

            ' Firebird and SQL Server CE share the path label and the default file name logic
            ' below.
            lblNOME_BANCO.Text = _sessao.TraduzPalavra("Caminho do banco")
            lblSERVIDOR.Text = _sessao.TraduzPalavra("Servidor") & "\" & _sessao.TraduzPalavra("Nome")
            cboAUTENTICACAO.DataSource = Nothing
            cboAUTENTICACAO.Enabled = False

            ' Firebird alone gets the browse button, a wider name box, no authentication panel and
            ' the NBackup path field.
            If cboTIPO_DB.SelectedIndex = 2 Then
                txtNOME_BANCO.Enabled = True
                btnPROCURAR_BANCO.Visible = True
                txtNOME_BANCO.Width = txtSERVIDOR.Width
                pnlAUTENTICACAO.Visible = False
                txtCAMINHO_NBACKUP.Visible = True
                lnkOPCOES.Enabled = False
            End If

            If cboTIPO_DB.SelectedIndex = 3 Then
                ' The import link is moved to a fixed position inside the SQL Server CE layout.
                lnkIMPORTAR_BACKUP_SQL_CE.Location = New System.Drawing.Point(47, 437)
                lnkIMPORTAR_BACKUP_SQL_CE.Visible = True

                pnlAUTENTICACAO.Visible = True
                txtCAMINHO_NBACKUP.Visible = False
                lnkOPCOES.Enabled = False
            End If

            'NOMENCLATURA PADRÃO DE BANCO

            'SE INSTALADO NA MESMA PASTA DA APLICAÇÃO
            If System.IO.File.Exists(Application.StartupPath & "\ClubeNet.exe") Then

                If EhSistemaPersonalizado() Then
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "SistemaDeClube.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "SistemaDeClube.fdb"
                    End If
                Else
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "GalneliaClubeNet.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "GalneliaClubeNet.fdb"
                    End If
                End If


            ElseIf System.IO.File.Exists(Application.StartupPath & "\AcademiaNet.exe") Then

                If EhSistemaPersonalizado() Then
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "SistemaDeAcademia.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "SistemaDeAcademia.fdb"
                    End If
                Else
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "GalneliaAcademiaNet.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "GalneliaAcademiaNet.fdb"
                    End If
                End If


            ElseIf System.IO.File.Exists(Application.StartupPath & "\EscolaNet.exe") Then

                If EhSistemaPersonalizado() Then
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "SistemaDeEscola.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "SistemaDeEscola.fdb"
                    End If
                Else
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "GalneliaEscolaNet.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "GalneliaEscolaNet.fdb"
                    End If
                End If


            ElseIf System.IO.File.Exists(Application.StartupPath & "\EstacionamentoNet.exe") Then

                If EhSistemaPersonalizado() Then
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "SistemaDeEstacionamento.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "SistemaDeEstacionamento.fdb"
                    End If
                Else
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "GalneliaEstacionamentoNet.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "GalneliaEstacionamentoNet.fdb"
                    End If
                End If

            Else 'AcessoNet

                If EhSistemaPersonalizado() Then
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "SistemaDeAcesso.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "SistemaDeAcesso.fdb"
                    End If
                Else
                    If cboTIPO_DB.SelectedIndex = 3 Then
                        txtNOME_BANCO.Text = "GalneliaAcessoNet.sdf"
                    Else
                        txtNOME_BANCO.Text = CaminhoApp & "GalneliaAcessoNet.fdb"
                    End If
                End If

            End If

            ' A file database has no server list to pick from.
            btnLISTA_DB.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' CheckFileExists is off, so a path for a database that does not exist yet can be entered.
    ''' </summary>
    Private Sub btnPROCURAR_BANCO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR_BANCO.Click

        Dim dlg As New OpenFileDialog

        If cboTIPO_DB.SelectedIndex = 3 Then
            dlg.Filter = _sessao.TraduzPalavra("Banco de dados SQL Server CE") + "|*.sdf|" + _sessao.TraduzPalavra("Todos os arquivos") + "|*.*"
        Else
            dlg.Filter = _sessao.TraduzPalavra("Banco de dados Firebird") + "|*.fdb|" + _sessao.TraduzPalavra("Todos os arquivos") + "|*.*"
        End If

        dlg.CheckFileExists = False

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtNOME_BANCO.Text = dlg.FileName
        End If

    End Sub

    Private Sub lnkTESTAR_CONEXAO_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTESTAR_CONEXAO.LinkClicked

        ' The link is disabled and DoEvents repaints it before the blocking test, so the user
        ' cannot start a second test from the link while one is running.
        lnkTESTAR_CONEXAO.Enabled = False
        Application.DoEvents()

        ' Saves the file and then runs the connection test.
        SalvaDados(True)

        lnkTESTAR_CONEXAO.Enabled = True

    End Sub

#End Region

#Region "Configuração da base"

    ''' <summary>
    ''' Reads with Encoding.Default, the same encoding the save button writes with, so a script
    ''' round-trips unchanged.
    ''' </summary>
    Private Sub btnABRIR_SCRIPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnABRIR_SCRIPT.Click

        Using dlg As New OpenFileDialog
            dlg.Filter = "Scripts SQL|*.sql|" & _sessao.TraduzPalavra("Todos os arquivos") & "|*.*"

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Try

                    Using objStreamReader As New StreamReader(dlg.FileName, Encoding.Default)
                        txtSCRIPT.Text = objStreamReader.ReadToEnd()
                        ' Close inside Using is redundant but harmless, since Dispose closes the
                        ' reader anyway.
                        objStreamReader.Close()
                    End Using

                Catch ex As Exception
                    MsgBox(_sessao.TraduzPalavra("Falha ao carregar arquivo"), MsgBoxStyle.Critical)
                End Try

            End If
        End Using

    End Sub

    Private Sub btnSALVAR_SCRIPT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR_SCRIPT.Click

        Using dlg As New SaveFileDialog
            dlg.Filter = "Scripts SQL|*.sql|" & _sessao.TraduzPalavra("Todos os arquivos") & "|*.*"

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Try

                    Using objStreamWriter As New StreamWriter(dlg.FileName, False, Encoding.Default)
                        ' Bare line feeds are expanded to CRLF so the saved file has Windows line
                        ' ends.
                        objStreamWriter.Write(txtSCRIPT.Text.Replace(vbLf, vbCrLf))
                        objStreamWriter.Close()
                    End Using

                Catch ex As Exception
                    MsgBox(_sessao.TraduzPalavra("Falha ao salvar arquivo"), MsgBoxStyle.Critical)
                End Try

            End If
        End Using

    End Sub

    Private Sub lnkCRIAR_BANCO_DE_DADOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCRIAR_BANCO_DE_DADOS.LinkClicked

        ' Unlike the update link, this keeps the default True for SemBancoDefinido when building
        ' the connection string.
        CarregaVariavelConexao()

        Dim frm As New frmEXEC_SCRIPT

        frm.InformaAcao(_sessao, frmEXEC_SCRIPT.TAcao.CriarBanco, _dadosArquivo)
        frm.ShowDialog()

        ' The settings file is written only when the creation form reports success.
        If frm.CriouBancoComSucesso Then
            SalvaDados()
        End If

        frm = Nothing

    End Sub

    Private Sub lnkATUALIZAR_BANCO_DE_DADOS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkATUALIZAR_BANCO_DE_DADOS.LinkClicked

        Dim frm As New frmEXEC_SCRIPT
        ' Builds the connection string with SemBancoDefinido off before the update form runs its
        ' scripts.
        CarregaVariavelConexao(False)
        frm.InformaAcao(_sessao, frmEXEC_SCRIPT.TAcao.AtualizarBanco, _dadosArquivo)
        frm.ShowDialog()

        frm = Nothing

    End Sub

    Private Sub btnSALVAR_RESULTADO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSALVAR_RESULTADO.Click

        Dim dlg As New SaveFileDialog

        ' When the grid is showing, its table is saved as XML. Otherwise the message log is saved
        ' as RTF. The grid's DataSource is always a DataTable because only MostraTabela assigns
        ' it.
        If dgvRESULTADO.Visible Then
            dlg.Filter = _sessao.TraduzPalavra("Arquivo XML") + "|*.xml|" + _sessao.TraduzPalavra("Todos os arquivos") + "|*.*"

            Dim tDT As DataTable = CType(dgvRESULTADO.DataSource, DataTable)

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Try
                    ' A fixed TableName gives the XML elements a stable name whatever query
                    ' produced the table.
                    tDT.TableName = "ConfiguradorBancoDeDados"
                    tDT.WriteXml(dlg.FileName, XmlWriteMode.IgnoreSchema)
                Catch ex As Exception
                    MsgBox(_sessao.TraduzPalavra("Erro ao salvar arquivo") & " XML", MsgBoxStyle.Critical)
                End Try

            End If

        Else
            dlg.Filter = _sessao.TraduzPalavra("Arquivo RTF") + "|*.rtf|" + _sessao.TraduzPalavra("Todos os arquivos") + "|*.*"

            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Try
                    txtRESULTADO.SaveFile(dlg.FileName, RichTextBoxStreamType.RichText)
                Catch ex As Exception
                    MsgBox(_sessao.TraduzPalavra("Erro ao salvar arquivo") & " RTF", MsgBoxStyle.Critical)
                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Disables the run, search and save controls, enables Cancel, starts the script on a worker
    ''' thread, and pumps the message loop every 50 ms until the thread ends. That pumping lets the
    ''' Invoke calls from the event handlers and the Cancel click get through.
    ''' </summary>
    Private Sub btnEXECUTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXECUTAR.Click

        btnPESQUISAR.Enabled = False
        btnSALVAR_RESULTADO.Enabled = False

        lblPROC.Visible = True
        imgPROC.Visible = True
        btnCANCELAR.Enabled = True

        dgvRESULTADO.Visible = False
        btnEXECUTAR.Enabled = False

        CarregaVariavelConexao(False)

        txtRESULTADO.Text = ""

        ' Two slots, indices 0 and 1.
        Dim parametros(1) As String

        ' A non-empty selection runs only the selected text; otherwise the whole script runs.
        If txtSCRIPT.SelectedText <> "" Then
            parametros(0) = txtSCRIPT.SelectedText
        Else
            parametros(0) = txtSCRIPT.Text
        End If

        parametros(1) = txtNOME_BANCO.Text

        ' The script runs on a worker thread so Cancel stays clickable. parametros(0) is the script text
        ' and parametros(1) the database name, unpacked in the same order by ExecutaScriptPersonalizado.
        Dim threadScript As New Threading.Thread(AddressOf ExecutaScriptPersonalizado)
        threadScript.Start(parametros)

        Do While threadScript.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop

        btnEXECUTAR.Enabled = True
        lblPROC.Visible = False
        imgPROC.Visible = False
        btnCANCELAR.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. A new Consultas for each run rebinds the WithEvents handlers, and
    ''' the timeout of 300 is passed as is to that class.
    ''' </summary>
    Private Sub ExecutaScriptPersonalizado(ByVal objeto As Object)

        _consultas = New Consultas(_sessao)
        _consultas.TimeOutResposta = 300
        _consultas.ExecutaScripts(CType(objeto, String())(0), CType(objeto, String())(1))

    End Sub

    Private Sub objConsulta_Mensagem(ByVal Comando As String, ByVal Descricao As String, ByVal Erro As Boolean) Handles _consultas.Mensagem
        ' Invoke blocks the worker until the UI thread has run EscreveMensagem, which the DoEvents
        ' loop in btnEXECUTAR_Click allows.
        Invoke(New dlgEscreveMensagem(AddressOf EscreveMensagem), Comando, Descricao, Erro)
    End Sub


    Private Sub objConsulta_RecebeTabela(ByVal xDT As System.Data.DataTable) Handles _consultas.RecebeTabela
        ' The table is handed to the UI thread because the grid may only be touched there.
        Invoke(New dlgMostraTabela(AddressOf MostraTabela), xDT)
    End Sub

    ''' <summary>
    ''' Replaces each binary column with a text column holding a hex string, then binds the grid.
    ''' Each original column is renamed with a "_" suffix, a string column with the original name is
    ''' added at the end, filled row by row, and the renamed column is removed. Converted columns
    ''' therefore move to the right of the table.
    ''' </summary>
    Private Sub MostraTabela(ByVal xDT As DataTable)

        ' Columns size to their cells while the data is bound, and are switched back to None at
        ' the end so later scrolling does not resize them.
        dgvRESULTADO.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        Dim colunasBinarias As List(Of String) = New List(Of String)
        Dim nomeColunaSemSufixo As List(Of String) = New List(Of String)

        Dim retorno As String = ""

        For Each coluna As DataColumn In xDT.Columns
            If coluna.DataType.Name = "Byte[]" Then
                colunasBinarias.Add(coluna.ColumnName)
            End If
        Next

        'converte para string os campos byte[] do tipo bytea
        If colunasBinarias.Count > 0 Then

            For i As Integer = 0 To colunasBinarias.Count - 1

                xDT.Columns(colunasBinarias(i)).ColumnName = colunasBinarias(i) & "_"

                xDT.Columns.Add(colunasBinarias(i), GetType(String))

            Next

            For Each linha As DataRow In xDT.Rows

                For j As Integer = 0 To colunasBinarias.Count - 1

                    Dim bytesColuna As Byte() = CType(linha(colunasBinarias(j) & "_"), Byte())

                    ' Reset for every cell. Only the first 100 bytes are shown: bytes 0A FF give
                    ' "0x0AFF", and a 150-byte value gives "0x" followed by 200 hex digits.
                    retorno = "0x"

                    For e As Integer = 0 To bytesColuna.Length - 1

                        If e < 100 Then
                            retorno = retorno & bytesColuna(e).ToString("X2")
                        Else
                            Exit For
                        End If

                    Next

                    linha(colunasBinarias(j)) = retorno

                Next

            Next


            For i As Integer = 0 To colunasBinarias.Count - 1

                xDT.Columns.Remove(colunasBinarias(i) & "_")

            Next

        End If

        dgvRESULTADO.DataSource = xDT
        dgvRESULTADO.Visible = True

        btnPESQUISAR.Enabled = True
        btnSALVAR_RESULTADO.Enabled = True

        dgvRESULTADO.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

    End Sub

    Private Sub EscreveMensagem(ByVal comando As String, ByVal descricao As String, ByVal erro As Boolean)

        ' Each message is appended on its own line. Search stays disabled because the grid is not
        ' showing a result, while saving the log is allowed.
        txtRESULTADO.Text += descricao & vbNewLine
        btnPESQUISAR.Enabled = False
        btnSALVAR_RESULTADO.Enabled = True

        ' For an error the last occurrence of the trimmed text is selected and turned red. If it
        ' is not found, the colour applies to whatever the current selection is.
        If erro Then
            If txtRESULTADO.Find(descricao.Trim(), RichTextBoxFinds.Reverse) > -1 Then
                txtRESULTADO.SelectionStart = txtRESULTADO.Find(descricao.Trim(), RichTextBoxFinds.Reverse)
                txtRESULTADO.SelectionLength = descricao.Length
            End If
            txtRESULTADO.SelectionColor = Color.Red
        End If

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click

        btnCANCELAR.Enabled = True
        ' Asks the Consultas instance of the current run to stop its script.
        _consultas.CancelaExecucaoScript()

    End Sub

    Private Sub txtSCRIPT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSCRIPT.KeyDown
        ' Checking Enabled keeps F5 from starting a second run while a script is running, because
        ' btnEXECUTAR stays disabled until the worker ends.
        If e.KeyCode = Keys.F5 And btnEXECUTAR.Enabled Then
            btnEXECUTAR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnPESQUISAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPESQUISAR.Click

        ' The search dialog opens only when a result grid is bound and visible.
        If (Not dgvRESULTADO.DataSource Is Nothing AndAlso dgvRESULTADO.Visible) Then
            Using frm As New frmPROCURA(dgvRESULTADO)
                frm.ShowDialog()
            End Using
        End If

    End Sub

    Private Sub btnVER_RESULTADOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVER_RESULTADOS.Click
        pnlCONSULTAS.Visible = False
        pnlCONFIG.Visible = True
    End Sub

    ''' <summary>
    ''' The script panel opens only after the technical password has been accepted once; a failed or
    ''' cancelled prompt leaves the configuration panel showing.
    ''' </summary>
    Private Sub SecFLATBOTAO1_Click(sender As Object, e As EventArgs) Handles SecFLATBOTAO1.Click
        If acertou_senha_tecnica = False Then
            Using frm As New frmSENHA_TECNICA()
                frm.ShowDialog()
                If frm.LoginSucceeded Then
                    acertou_senha_tecnica = True
                End If
            End Using

        End If

        If acertou_senha_tecnica Then
            pnlCONFIG.Visible = False
            pnlCONSULTAS.Visible = True
            txtSCRIPT.Focus()
        End If
    End Sub

    Private Sub SecFLATBOTAO2_Click(sender As Object, e As EventArgs) Handles SecFLATBOTAO2.Click
        Me.Close()
    End Sub

#End Region

#Region "Eventos Compartilhados"

    Private Sub btnPROCURAR_NBACKUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPROCURAR_NBACKUP.Click

        Dim dlg As New OpenFileDialog

        ' The executable filter is set only for Firebird. Otherwise the dialog keeps its default
        ' filter, and CheckFileExists is off as for the database browse.
        If cboTIPO_DB.SelectedIndex = 2 Then
            dlg.Filter = _sessao.TraduzPalavra("Arquivo de backup NBackup.exe") + "|*.exe|" + _sessao.TraduzPalavra("Todos os arquivos") + "|*.*"
        End If

        dlg.CheckFileExists = False

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCAMINHO_NBACKUP.Text = dlg.FileName
        End If

    End Sub

#End Region

#Region "ORACLE"

    ''' <summary>
    ''' Opens the Oracle options dialog modally; nothing is read back from it here.
    ''' </summary>
    Private Sub lnkOPCOES_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOPCOES.LinkClicked
        Dim frmOPCOES_ORACLE As New frmCONFIGURACAO_ORACLE()
        frmOPCOES_ORACLE.ShowDialog()
    End Sub

#End Region

#Region "Instalador SQL Server"
    ''' <summary>
    ''' Shows the busy panel while checking for an existing default instance. The installer opens
    ''' only if no such connection is found, and the settings file is reloaded afterwards so the
    ''' controls show what is on disk once the installer closes.
    ''' </summary>
    Private Sub lnkINSTALADOR_SQL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkINSTALADOR_SQL.LinkClicked

        HabilitarControle(True)
        'verifica se já existe alguma conexão padrão
        If Not TestarConexaoPadrao() Then

            HabilitarControle(False)
            Dim frm As New frmINSTALADOR_SQL
            frm.ShowDialog()

            'carrega os dados do arquivo de conexão
            CarregarArquivo()

        Else

            HabilitarControle(False)

            MsgBox(_sessao.TraduzPalavra("Não é possível instalar novamente o Microsoft SQL Server") & vbCrLf _
                & _sessao.TraduzPalavra("pois você já possui uma instalação dentro dos padrões do fabricante"),
                   MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' Runs the check on a worker thread while the UI keeps pumping messages. retorno is captured
    ''' by the lambda and read only after the thread has ended, so it holds the final result.
    ''' </summary>
    Private Function TestarConexaoPadrao() As Boolean

        Dim retorno As Boolean

        Dim instancia As New InstalacaoSQL

        Dim thread As New System.Threading.Thread(Sub() retorno = instancia.TestarConexaoPadrao())
        thread.Start()

        Do While thread.IsAlive
            System.Threading.Thread.Sleep(50)
            Application.DoEvents()
        Loop

        Return retorno

    End Function

    Private Sub HabilitarControle(ByVal habilitar As Boolean)

        ' BringToFront runs whether the panel is shown or hidden, so it sits above the other
        ' panels the next time it appears.
        pnlPROCESSANDO.Visible = habilitar
        pnlPROCESSANDO.BringToFront()

    End Sub

    ''' <summary>
    ''' True only for the two Oracle types when the session path contains a parenthesis, for example
    ''' "C:\Program Files (x86)\App\".
    ''' </summary>
    Private Function OracleCaminhoParenteses() As Boolean

        If Not (_dadosArquivo.TipoBancoDados = TiposBancoDeDados.OracleADO Or _dadosArquivo.TipoBancoDados = TiposBancoDeDados.Oracle9I) Then
            Return False
        End If

        If _sessao.CaminhoApp.Contains("(") Or _sessao.CaminhoApp.Contains(")") Then
            Return True
        End If

        Return False

    End Function

#End Region

#Region "Importar backup SQL"

    Private Sub lnkIMPORTAR_BACKUP_SQL_SERVER_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIMPORTAR_BACKUP_SQL_SERVER.LinkClicked

        ' The current settings are written to file before the SQL Server backup import dialog
        ' opens.
        SalvaDados(False)

        Dim frm As New frmIMPORTAR_BACKUP_SQL_SERVER
        frm.ShowDialog()

    End Sub

    Private Sub lnkIMPORTAR_BACKUP_SQL_CE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIMPORTAR_BACKUP_SQL_CE.LinkClicked

        Dim nomeProcessoAberto As String

        ' The import is refused while any process related to the system is running, and the first
        ' one found is named in the message. Cancelling the file dialog gives an empty path, which
        ' makes the import do nothing.
        nomeProcessoAberto = ExisteProcessosAbertos()

        If String.IsNullOrEmpty(nomeProcessoAberto) Then

            Dim caminhoImportacao As String

            caminhoImportacao = BuscarCaminhoBackupSqlCe()

            ImportarBackupSQLCE(caminhoImportacao)
        Else
            MsgBox(String.Format(_sessao.TraduzPalavra("O {0} está aberto neste computador. Feche-o para prosseguir com a importação do banco de dados") & ".", nomeProcessoAberto), MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' If the current database file exists and answers a query, the system's services are stopped
    ''' and the connection pool is cleared before the import runs. Each exception type maps to its
    ''' own message, and the success message appears only when no exception was caught.
    ''' </summary>
    Private Sub ImportarBackupSQLCE(caminhoImportacao As String)

        Dim consultas As New ConexaoBancoDeDados(_sessao)
        Dim falhou = False

        If Not String.IsNullOrEmpty(caminhoImportacao) Then

            Cursor = Cursors.WaitCursor

            Try

                If File.Exists(txtNOME_BANCO.Text) Then

                    If ExisteConexaoBanco() Then
                        _consultas = New Consultas(_sessao)

                        PararServicos(CaminhoApp, RetornarNomeServicosPorTipoSistema())
                        _consultas.LimparPoolDeConexoes()
                    End If

                End If

                consultas.ImportarBancoDeDadosSQLCE(caminhoImportacao, CaminhoApp, NomeBancoPadrao())

            Catch ex As TimeoutException
                MsgBox(_sessao.TraduzPalavra("Falha ao importar dados") + ": " + _sessao.TraduzPalavra("Acesso negado"), MsgBoxStyle.Exclamation)
                falhou = True
            Catch ex As UnauthorizedAccessException
                MsgBox(_sessao.TraduzPalavra("Falha ao importar dados") + ": " + _sessao.TraduzPalavra("Acesso negado"), MsgBoxStyle.Exclamation)
                falhou = True
            Catch ex As ArgumentException
                MsgBox(_sessao.TraduzPalavra("Falha ao importar dados") + ": " + _sessao.TraduzPalavra("Diretório inválido"), MsgBoxStyle.Exclamation)
                falhou = True
            Catch ex As IOException
                MsgBox(_sessao.TraduzPalavra("Falha ao importar dados") + ": " + _sessao.TraduzPalavra("O caminho do diretório possui caracteres inválidos"), MsgBoxStyle.Exclamation)
                falhou = True
            Catch ex As Win32Exception
                MsgBox(_sessao.TraduzPalavra("Falha ao importar dados") + ": " + _sessao.TraduzPalavra("O sistema não pode encontrar o arquivo especificado"), MsgBoxStyle.Exclamation)
                falhou = True
            Catch ex As Exception
                MsgBox(_sessao.TraduzPalavra("Processo concluído com falhas"), MsgBoxStyle.Exclamation)
                falhou = True
            End Try

            ' Every exception is caught above, so the cursor is always restored.
            Cursor = Cursors.Default

            If Not falhou Then
                MsgBox(_sessao.TraduzPalavra("Processo concluído com êxito"), MsgBoxStyle.Information)
            End If


        End If

    End Sub

    ''' <summary>
    ''' Returns the first name that has at least one running process, or an empty string when none
    ''' is running. GetProcessesByName expects names without the .exe extension, as listed.
    ''' </summary>
    Private Function ExisteProcessosAbertos() As String
        Dim nomeProcessosSistema() As String
        Dim processos() As Process
        Dim nomeProcesso As String
        Dim existeProcesso = 0

        nomeProcessosSistema = RetornarNomeProcessosPorTipoSistema()

        For Each nome In nomeProcessosSistema

            nomeProcesso = nome

            processos = System.Diagnostics.Process.GetProcessesByName(nomeProcesso)

            existeProcesso = processos.Length

            If existeProcesso > 0 Then
                Return nomeProcesso
            End If

        Next

        Return String.Empty
    End Function

    Private Function BuscarCaminhoBackupSqlCe() As String
        Dim dialog As New OpenFileDialog

        ' Offers .bak files, SQL Server CE files (with a trailing wildcard, so names that start
        ' with .sdf also match) and all files. Cancelling returns an empty string.
        dialog.Filter = _sessao.TraduzPalavra("Arquivos de Backup") + " (*.bak)|*.bak|" + _sessao.TraduzPalavra("Arquivo de backup SQL CE") + "|*.sdf*|" + _sessao.TraduzPalavra("Todos os Arquivos") + "|*.*"

        If dialog.ShowDialog = DialogResult.OK Then
            Return dialog.FileName
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Checks the database with a one-row query and clears the pool so this probe holds no
    ''' connection. Any failure is logged through GravaErro and gives False.
    ''' </summary>
    Private Function ExisteConexaoBanco() As Boolean
        Try
            Dim objBanco As Galnelia.DBA.IDBConnection = Cria_Database(_sessao)
            objBanco.RetornaTabela("select valor from configs", 1)
            objBanco.LimparPoolDeConexoes()
            Return True
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Return False
        End Try
    End Function

    Private Function RetornarNomeProcessosPorTipoSistema() As String()

        ' Lists the process names for each system type; any other type falls back to its own
        ' default list.
        Select Case _sessao.TipoSistema
            Case TiposSistema.AcessoNet
                Return {"AcessoNet", "VisuAcessosNet", "SOnline_Agente", "AcessoNetGerTarefas_Agente"}
            Case TiposSistema.ClubeNet
                Return {"ClubeNet", "ClubeNet_SOnline_Agente", "ClubeNetGerTarefas_Agente"}
            Case TiposSistema.AcademiaNet
                Return {"AcademiaNet", "VisuAcademiaNet", "Consultas", "AcademiaNet_SOnline_Agente", "AcademiaNetGerTarefas_Agente", "Recepcao"}
            Case TiposSistema.EscolaNet
                Return {"EscolaNet", "VisuEscolaNet", "EscolaNet_SOnline_Agente", "EscolaNetGerTarefas_Agente", "Recepcao"}
            Case TiposSistema.EstacionamentoNet
                Return {"EstacionamentoNet", "Estacao", "VisuEstacionamentoNet", "EstacionamentoNet_SOnline_Agente", "EstacionamentoNetGerTarefas_Agente"}
            Case Else
                Return {"AcessoNet", "SOnline_Agente", "AcessoNetGerTarefas_Agente"}
        End Select

    End Function

    Private Function RetornarNomeServicosPorTipoSistema() As String()

        ' Each service name here also appears in the matching process list above; these are the
        ' services stopped before a SQL Server CE import.
        Select Case _sessao.TipoSistema
            Case TiposSistema.AcessoNet
                Return {"AcessoNetGerTarefas_Agente", "SOnline_Agente"}
            Case TiposSistema.ClubeNet
                Return {"ClubeNetGerTarefas_Agente", "ClubeNet_SOnline_Agente"}
            Case TiposSistema.AcademiaNet
                Return {"AcademiaNetGerTarefas_Agente", "AcademiaNet_SOnline_Agente"}
            Case TiposSistema.EscolaNet
                Return {"EscolaNetGerTarefas_Agente", "EscolaNet_SOnline_Agente"}
            Case TiposSistema.EstacionamentoNet
                Return {"EstacionamentoNetGerTarefas_Agente", "EstacionamentoNet_SOnline_Agente"}
            Case Else
                Return {"AcessoNetGerTarefas_Agente", "SOnline_Agente"}
        End Select

    End Function

#End Region

End Class
