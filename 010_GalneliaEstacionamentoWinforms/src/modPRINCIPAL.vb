' Holds the process-wide Sessao in DLLSessao along with helpers the WinForms client shares.
' Inicia_APP must run first: it builds the session, reads the language file, loads the database
' connection from conexao_db.ini and settles the program and window titles, ending the process
' when setup cannot continue. Many other routines dereference DLLSessao, and Finaliza_APP logs
' out, drops the session and exits, so it must be the last call. The rest are lookups over combos,
' tables and grids, error logging, titled message boxes and launching external programs, including
' a photo capture that hands its image back through a file.
Imports System.Threading
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports Galnelia.Comum.Usuarios
Imports Galnelia.Comum.CLASSE_CF8X
Imports System.IO

Module modPRINCIPAL

    Public Const NomeCurtoPrograma As String = "Estacionamento.Net"
    Public NomePrograma As String = "Galnelia Estacionamento.Net"
    ''' <summary>
    ''' Set by Inicia_APP and cleared by Finaliza_APP; a helper called outside that span finds it
    ''' Nothing.
    ''' </summary>
    Public DLLSessao As Sessao

    Public Sub Finaliza_APP()
        ' Logout runs only when a user is logged in, which is tested as a non-zero ID.
        If DLLSessao.DadosUsuario.ID <> 0 Then DLLSessao.FazerLogout()
        DLLSessao = Nothing
        GC.Collect()
        Application.Exit()
    End Sub

    Public Sub Inicia_APP()

        DLLSessao = New Sessao
        DLLSessao.TipoSistema = TiposSistema.Estacionamento
        DLLSessao.CaminhoApp = My.Application.Info.DirectoryPath & "\"
        DLLSessao.LerArquivoIdioma()
        frmSPLASH.Show()
        ' Shows the splash and pumps messages for about 1.5 seconds (3 × 500 ms) so it paints
        ' before the blocking setup work.
        For passo As Integer = 1 To 3
            Application.DoEvents()
            Thread.Sleep(500)
        Next
        DLLSessao.NomeSistema = "Sistema Principal"

        ' Without conexao_db.ini there is no connection to build, so the splash closes, the
        ' configurator is launched and End stops this process at once.
        If Not IO.File.Exists(DLLSessao.CaminhoApp & "conexao_db.ini") Then
            frmSPLASH.DoClose()
            MsgBox("A conexão com o banco de dados ainda não foi configurada. O sistema irá abrir o configurador de banco de dados agora.", MsgBoxStyle.Critical)
            Process.Start(DLLSessao.CaminhoApp & "ConfiguradorBancoDeDados.exe")
            End
        End If

        Dim dadosBanco As New ConexaoBancoDeDados(DLLSessao)
        Dim dadosBancoStruct As ConexaoBancoDeDados.stuCONFIG_BANCO = dadosBanco.CarregaArquivo(DLLSessao.CaminhoApp & "conexao_db.ini")

        DLLSessao.TipoBancoDeDados = dadosBancoStruct.TipoBancoDados
        DLLSessao.ConexaoBancoDeDados = dadosBanco.RetornaStringConexao(dadosBancoStruct, False)

        ' A path starting with \\ is a UNC share, which marks the session as running over the
        ' network.
        If DLLSessao.CaminhoApp.StartsWith("\\") Then
            'Localização de rede
            DLLSessao.ExecutandoViaRede = True
        End If

        'Execução através de computador remoto não é possível com Compact Edition!
        If DLLSessao.ExecutandoViaRede And DLLSessao.TipoBancoDeDados = TiposBancoDeDados.SQLServerCompact Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível executar o sistema através de um computador remoto utilizando SQL Server Compact Edition", False, False), MsgBoxStyle.Exclamation)
            End
        End If

        If IO.File.Exists(DLLSessao.CaminhoApp & "Stimulsoft.Localization.xml") Then
            'Definindo tradução de mensagens padrões do componente de relatório
            Stimulsoft.Report.StiConfig.LoadLocalization(DLLSessao.CaminhoApp & "Stimulsoft.Localization.xml")
        End If

        ' The title starts as the config value "tipo" and is settled by the branch below.
        DLLSessao.TituloAplicacao = DLLSessao.LerConfig("tipo")

        DLLSessao.TestaRegistroSistema()

        DLLSessao.IniciaEspeciais()
        ' ESPECIAL_MODO_BILHETERIA is read only after IniciaEspeciais has run.
        If ESPECIAL_MODO_BILHETERIA Then
            NomePrograma = "Galnelia " & DLLSessao.TraduzPalavra("Controle de Bilheteria", False, False)
        Else
            NomePrograma = "Galnelia " & DLLSessao.TraduzPalavra(modPRINCIPAL.NomeCurtoPrograma, False, False)
        End If

        ' There are three cases. A title equal to the short name, ignoring case, is replaced by
        ' its translation. An empty title gets the translated default for the current mode. Any
        ' other title is treated as custom and also replaces NomePrograma. For example,
        ' "ESTACIONAMENTO.NET" takes the first branch, and NomePrograma stays "Galnelia " plus the
        ' translated short name.
        If DLLSessao.TituloAplicacao.ToUpper = modPRINCIPAL.NomeCurtoPrograma.ToUpper Then
            DLLSessao.TituloAplicacao = DLLSessao.TraduzPalavra(modPRINCIPAL.NomeCurtoPrograma, False, False)
        ElseIf String.IsNullOrEmpty(DLLSessao.TituloAplicacao) Then
            If ESPECIAL_MODO_BILHETERIA Then
                DLLSessao.TituloAplicacao = DLLSessao.TraduzPalavra("Controle de Bilheteria", False, False)
            Else
                DLLSessao.TituloAplicacao = DLLSessao.TraduzPalavra(modPRINCIPAL.NomeCurtoPrograma, False, False)
            End If
        Else
            ' está utilizando versão personalizada do programa
            NomePrograma = DLLSessao.TituloAplicacao
        End If

        DLLSessao.InserirValoresIniciais()
        DLLSessao.TraduzDadosPadroesBD()

    End Sub

    ''' <summary>
    ''' Appends one block to Log-Erros.txt in the startup folder: a 30-dash separator, the time, the
    ''' message, the inner exception or a blank line, the source and the stack trace.
    ''' </summary>
    Public Sub GravaErro(ByVal e As Exception)
        Dim msg As New Text.StringBuilder
        msg.AppendLine(StrDup(30, "-"c))
        msg.AppendLine(Now.ToString())
        msg.AppendLine(e.Message)
        If IsNothing(e.InnerException) Then
            msg.AppendLine("")
        Else
            msg.AppendLine(e.InnerException.ToString)
        End If
        msg.AppendLine(e.Source)
        msg.AppendLine(e.StackTrace)

        ' Up to 10 attempts 500 ms apart, about 5 seconds at most, let a write succeed after a
        ' transient failure such as the file being in use; if every attempt throws, the entry is
        ' dropped without notice.
        For i As Integer = 1 To 10
            Try
                Dim stream As New StreamWriter(System.Windows.Forms.Application.StartupPath & "\Log-Erros.txt", True)
                stream.WriteLine(msg)
                stream.Close()
                stream.Dispose()
                Exit For
            Catch ex As Exception
                Thread.Sleep(500)
            End Try
        Next
    End Sub

    Public Sub Abre_Form(ByVal xFORM As System.Windows.Forms.Form)

        ' Every form opened this way becomes an MDI child of frmPRINCIPAL's default instance.
        xFORM.MdiParent = frmPRINCIPAL
        xFORM.Show()

    End Sub

    ''' <summary>
    ''' Builds a translated hint listing the SQL keywords and symbols to look for, one item per
    ''' line; only the labels are translated, and the keywords stay as written.
    ''' </summary>
    Public Function MsgCaracteresInvalidos() As String

        Dim msg As New Text.StringBuilder

        msg.AppendLine(DLLSessao.TraduzPalavra("Verifique a existência destas palavras/letras: ", False, False))
        msg.AppendLine("FROM, ")
        msg.AppendLine("SELECT, ")
        msg.AppendLine("INSERT, ")
        msg.AppendLine("DELETE, ")
        msg.AppendLine("DROP, ")
        msg.AppendLine("; (" & DLLSessao.TraduzPalavra("ponto-vírgula", False, False) & "), ")
        msg.AppendLine("' (" & DLLSessao.TraduzPalavra("aspas simples", False, False) & "), ")
        msg.AppendLine("* (" & DLLSessao.TraduzPalavra("asterisco", False, False) & "), ")
        msg.AppendLine("-- (" & DLLSessao.TraduzPalavra("hífens", False, False) & ")")

        Return msg.ToString

    End Function

    ''' <summary>
    ''' Clears the selection first, so a miss leaves SelectedIndex at -1. Items must be DataRowView
    ''' rows; the first column of each is compared as text with exact, case-sensitive equality, and
    ''' the first hit is selected.
    ''' </summary>
    Public Function Procura_Item_Combo(ByRef xCOMBO As ControlsNet.secCOMBOBOX, ByVal xTEXTO As String) As Boolean

        'Zerando index
        xCOMBO.SelectedIndex = -1

        Dim i As Integer
        Dim Achei As Boolean = False
        Dim row As DataRowView

        For i = 0 To xCOMBO.Items.Count - 1

            row = xCOMBO.Items(i)

            If row.Row(0).ToString = xTEXTO Then
                xCOMBO.SelectedIndex = i
                Achei = True
                Exit For
            End If

        Next

        Return Achei

    End Function

    ''' <summary>
    ''' Opens the person search modally and returns whatever PESSOA_ID the form holds after it
    ''' closes.
    ''' </summary>
    Public Function AbrePessoasProcura(Optional ByVal ClassificacaoID As Integer = 0, Optional viaContasReceber As Boolean = False) As Integer

        Dim frmBuscaPessoa As New frmPESSOA_BUSCA

        frmBuscaPessoa.ClassificacaoID = ClassificacaoID
        frmBuscaPessoa.ViaContasReceber = viaContasReceber
        frmBuscaPessoa.ShowDialog()

        Return frmBuscaPessoa.PESSOA_ID

    End Function

    ''' <summary>
    ''' Returns the index of the first row whose column value equals xVALOR after trimming both
    ''' sides, or -1; for example, " ABC " matches "ABC". CStr throws on DBNull, so the column must
    ''' hold no nulls before a match.
    ''' </summary>
    Public Function Procura_Item_Datatable(ByRef xDT As DataTable, ByVal xCOLUNA As String, ByVal xVALOR As String) As Integer
        Dim i As Integer
        Dim index As Integer = -1
        For i = 0 To xDT.Rows.Count - 1
            If CStr(xDT.Rows(i)(xCOLUNA)).Trim = xVALOR.Trim Then
                index = i
                Exit For
            End If
        Next
        Return index
    End Function

    ''' <summary>
    ''' Compares cell and value by ToString without trimming and returns the first matching row
    ''' index or -1; a cell holding Nothing before the match makes ToString throw.
    ''' </summary>
    Public Function Procura_Item_Datagrid(ByRef xGRID As DataGridView, ByVal xCOLUNA As String, ByVal xVALOR As Object) As Integer
        For i As Integer = 0 To xGRID.Rows.Count - 1
            If xGRID.Rows(i).Cells(xCOLUNA).Value.ToString = xVALOR.ToString Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Centers controle inside pai using integer halves, first taking 34 off the height when pai's
    ''' class derives directly from Form. Example: a 600×400 form and a 200×100 control give Ajuste
    ''' 366 and Location (200, 133). Any exception is ignored, and the control stays where it was.
    ''' </summary>
    Public Sub CentralizaObjeto(ByVal controle As Control, ByVal pai As Control)

        Dim Ajuste As Integer = pai.Height

        If pai.GetType.BaseType Is GetType(Form) Then
            Ajuste -= 34
        End If

        Try
            With controle
                .Location = New Point((pai.Width \ 2) - (.Width \ 2), (Ajuste \ 2) - (.Height \ 2))
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True without prompting when InformarTipoSenha returns False; otherwise it shows the
    ''' password dialog and returns LoginSucceeded. The dialog is disposed on both paths.
    ''' </summary>
    Public Function Testa_Senha(ByVal tipo As TipoSenha) As Boolean
        Dim res As Boolean
        Dim Senha As New frmSENHA_USUARIO
        If Senha.InformarTipoSenha(tipo) Then
            Senha.ShowDialog()
            res = Senha.LoginSucceeded
        Else
            res = True
        End If

        Senha.Dispose()
        Senha = Nothing

        Return res
    End Function

    ''' <summary>
    ''' Matches by each open form's Name property, with case-sensitive comparison.
    ''' </summary>
    Public Function VerificaFormAberto(ByVal form As String) As Boolean
        For Each i As Form In Application.OpenForms
            If i.Name = form Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Closes the first open form named frmSPLASH through its DoClose; nothing happens when no
    ''' splash is open.
    ''' </summary>
    Public Sub TestaFecharSplash()
        For i As Integer = 0 To Application.OpenForms.Count - 1
            If Application.OpenForms.Item(i).Name = "frmSPLASH" Then
                Dim frm_Splash As Form = Application.OpenForms.Item(i)
                DirectCast(frm_Splash, frmSPLASH).DoClose()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' A name with no backslash is taken from the application folder, so "Tool.exe" becomes
    ''' CaminhoApp &amp; "Tool.exe"; a name with any backslash is used as given. A missing file
    ''' shows a message and starts nothing.
    ''' </summary>
    Public Sub ExecutarPrograma(ByVal programa As String, Optional ByVal parametro As String = "")
        If programa.IndexOf("\") = -1 Then programa = DLLSessao.CaminhoApp & programa
        If Not File.Exists(programa) Then
            MsgBox("Arquivo não encontrado" & vbCrLf & programa, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Process.Start(programa, parametro)
    End Sub

    ''' <summary>
    ''' Returns True for digits and for control characters such as backspace, so editing keys pass
    ''' along with numbers.
    ''' </summary>
    Function CharsPermitidos(ByVal key As Char) As Boolean
        Return Char.IsDigit(key) OrElse Char.IsControl(key)
    End Function

    ''' <summary>
    ''' Applies only to PostgreSQL, SQL Server 2000 and SQL Server 2008. It adds a checkbox column
    ''' bound to the same data property, copying header text, width, display position and header
    ''' alignment, then hides the original column. Other database types leave the grid untouched.
    ''' The column named nome_coluna must already exist.
    ''' </summary>
    Public Sub AddColunaCheckBox(ByRef grid As DataGridView, ByVal nome_coluna As String)
        If DLLSessao.TipoBancoDeDados = TiposBancoDeDados.PostGreSQL Or _
            DLLSessao.TipoBancoDeDados = TiposBancoDeDados.SQLServer2000 Or _
            DLLSessao.TipoBancoDeDados = TiposBancoDeDados.SQLServer2008 Then
            Dim CheckBoxColumn As New DataGridViewCheckBoxColumn With {.DataPropertyName = nome_coluna}
            With CheckBoxColumn
                .HeaderText = grid.Columns(nome_coluna).HeaderText
                .Width = grid.Columns(nome_coluna).Width
                .DisplayIndex = grid.Columns(nome_coluna).DisplayIndex
                .HeaderCell.Style.Alignment = grid.Columns(nome_coluna).HeaderCell.Style.Alignment
            End With
            grid.Columns.Add(CheckBoxColumn)
            grid.Columns(nome_coluna).Visible = False
        End If
    End Sub

    Public Sub MsgTestaSistemaRegistrado()

        If Not DLLSessao.EhSistemaRegistrado() Then
            MsgBox(DLLSessao.TraduzPalavra("Esse sistema ainda não está registrado!", False, False) & vbCrLf & _
                   DLLSessao.TraduzPalavra("Registre o programa para continuar o uso.", False, False), MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Expects "id;target". The part after the first semicolon is opened with Process.Start, and
    ''' the part before it is parsed as an integer and recorded as the click. Text after a second
    ''' semicolon is ignored, so a target containing ";" is cut there; fewer than two parts or a
    ''' non-numeric id throws.
    ''' </summary>
    Public Sub ProcessaClickPropaganda(ByVal id_e_link As String)
        Dim aux() As String = id_e_link.Split(";"c)
        Process.Start(aux(1))
        Dim servicos As ServicosOnline = New ServicosOnline(DLLSessao)
        servicos.SalvaClickPropaganda(CInt(aux(0)))
    End Sub

    Public Function EhPersonalizado() As Boolean
        ' This compares against the same translated titles that Inicia_APP assigns by default: the
        ' short name, or the ticket office name when that mode is on.
        Return DLLSessao.TituloAplicacao <> DLLSessao.TraduzPalavra(modPRINCIPAL.NomeCurtoPrograma, False, False) AndAlso _
            (Not ESPECIAL_MODO_BILHETERIA OrElse DLLSessao.TituloAplicacao <> DLLSessao.TraduzPalavra("Controle de Bilheteria", False, False))
    End Function

    ''' <summary>
    ''' These overloads title every box with TituloAplicacao; Interaction is named explicitly so the
    ''' call does not resolve back to them.
    ''' </summary>
    Public Function MsgBox(ByVal Mensagem As String, ByVal Botoes As MsgBoxStyle) As MsgBoxResult
        Return Interaction.MsgBox(Mensagem, Botoes, DLLSessao.TituloAplicacao)
    End Function

    Public Function MsgBox(ByVal Mensagem As String) As MsgBoxResult
        Return Interaction.MsgBox(Mensagem, MsgBoxStyle.OkOnly, DLLSessao.TituloAplicacao)
    End Function

    ''' <summary>
    ''' Runs CapturaFoto.exe and returns the image it leaves as foto.bmp. It returns Nothing when no
    ''' file appears or when an error occurs, in which case the error is logged and shown.
    ''' </summary>
    Public Function CapturaFotoExterno(Optional ByVal ehBioWeb As Boolean = False) As Drawing.Image

        Dim foto As Drawing.Image = Nothing
        Try
            ' Any stale foto.bmp is deleted first, so an earlier capture is never returned.
            If File.Exists(DLLSessao.CaminhoApp & "foto.bmp") Then File.Delete(DLLSessao.CaminhoApp & "foto.bmp")
            Using pr As New Process
            ' Arguments are "admin" for administrators and " inclusaobioweb" when ehBioWeb is set;
            ' an administrator with ehBioWeb gives "admin inclusaobioweb".
            pr.StartInfo = New ProcessStartInfo(DLLSessao.CaminhoApp & "CapturaFoto.exe", (If(DLLSessao.DadosUsuario.Administrador, "admin", String.Empty) & If(ehBioWeb, " inclusaobioweb", String.Empty)))
            pr.Start()
            ' Polls every 50 ms while pumping messages, so the UI stays responsive while waiting
            ' for the capture program to exit.
            Do Until pr.HasExited
                Application.DoEvents()
                Thread.Sleep(50)
            Loop
            End Using

            If File.Exists(DLLSessao.CaminhoApp & "foto.bmp") Then
                ' The file is copied into a byte array and the image is built from a MemoryStream,
                ' so the file handle is released and the file can be deleted. The memory stream
                ' stays open, as Image.FromStream requires for the image's lifetime.
                Using MyFile As New FileStream(DLLSessao.CaminhoApp & "foto.bmp", FileMode.Open)
                    Dim ArrayBinario(MyFile.Length - 1) As Byte
                    MyFile.Read(ArrayBinario, 0, CInt(MyFile.Length))
                    foto = Drawing.Image.FromStream(New MemoryStream(ArrayBinario))
                End Using
                Thread.Sleep(50)
                File.Delete(DLLSessao.CaminhoApp & "foto.bmp")
            End If
        Catch ex As Exception
            GravaErro(ex)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        Return foto

    End Function

End Module
