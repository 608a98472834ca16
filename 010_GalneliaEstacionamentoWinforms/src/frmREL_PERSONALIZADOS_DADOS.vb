' Edits the name, SQL command and layout of one custom report and saves it. InformarDados looks up
' the report by id into the shared _dadosRelatorio object and enables Concluir according to the
' user's restrictions. The SQL link and the layout link both work on that same data object. Salvar
' copies the typed name into it, saves it, and turns each save result into a message or a refresh
' of other forms. InformarDados should run before editing, since it decides between edit and new
' mode.
Imports Galnelia.Comum
Imports Galnelia.Comum.RelatoriosPersonalizados
Imports Galnelia.Comum.RelatoriosPersonalizados.DadosRelatorioPersonalizado

Public Class frmREL_PERSONALIZADOS_DADOS

    ''' <summary>
    ''' Both objects are built when the form is created, using the current session.
    ''' </summary>
    Private _relatorios As Galnelia.Comum.RelatoriosPersonalizados = New Galnelia.Comum.RelatoriosPersonalizados(DLLSessao)
    ''' <summary>
    ''' _dadosRelatorio holds the report being edited, and the SQL link and the layout link both
    ''' work through it.
    ''' </summary>
    Private _dadosRelatorio As DadosRelatorioPersonalizado = New DadosRelatorioPersonalizado With {
        .DadosSql = New DadosSql(DLLSessao)
    }

    Public Sub InformarDados(ByVal id As Integer)
        ' Localizar reports whether the id exists and, if it does, fills _dadosRelatorio. When it
        ' does not, the name and subtitle are left unchanged and the form acts as a new-report
        ' entry.
        Dim encontrado As Boolean = _relatorios.Localizar(id, _dadosRelatorio)
        If encontrado Then
            txtNOME.Text = _dadosRelatorio.Nome
            lblSUBTITULO.Text = DLLSessao.TraduzPalavra("Editar")
        End If


        Dim rest As New Comum.RestricoesCadastros(DLLSessao)
        ' Save is disabled when the user has the Alterar restriction (existing report) or the
        ' Incluir restriction (new report) for custom reports.
        btnCONCLUIR.Enabled = Not rest.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.ReportsPersonalizados, If(encontrado, Comum.RestricoesCadastros.TiposAcao.Alterar, Comum.RestricoesCadastros.TiposAcao.Incluir))
    End Sub

    Private Sub frmREL_PERSONALIZADOS_DADOS_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub lnkEDITAR_SQL_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkEDITAR_SQL.LinkClicked
        ' The SQL form is opened first and then receives the current report data.
        Abre_Form(frmREL_PERSONALIZADOS_DADOS_SQL)
        frmREL_PERSONALIZADOS_DADOS_SQL.InformarDados(_dadosRelatorio)
    End Sub

    Private Sub lnkEDITAR_MRT_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkEDITAR_MRT.LinkClicked
        ' EditarMrt returns an error text; Nothing or an empty string means the layout edit went
        ' through.
        Dim erro As String = _relatorios.EditarMrt(_dadosRelatorio)

        If Not String.IsNullOrEmpty(erro) Then
            MsgBox(erro, MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCONCLUIR.Click
        Salvar()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnHELP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("relatorios_personalizados_cadastro.html")
    End Sub

    Private Sub AjustarTela()
        ' The form always opens at a fixed offset from the screen origin, whatever its previous
        ' position.
        Me.Location = New Point(30, 40)
        DLLSessao.TraduzTela(Me, ToolTip1)
    End Sub

    Private Sub Salvar()
        ' The name is read at save time, so the latest text in the box is what gets validated.
        _dadosRelatorio.Nome = txtNOME.Text

        ' Name failures return focus to the name box. SQL and layout failures only show a message,
        ' because those parts are edited through the links.
        Select Case _relatorios.Salvar(_dadosRelatorio)
            Case ResultadoGravacaoRelatorioPersonalizado.NomeNaoPreenchido
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case ResultadoGravacaoRelatorioPersonalizado.NomeInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case ResultadoGravacaoRelatorioPersonalizado.NomeExistente
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " " & DLLSessao.TraduzPalavra("relatório").ToLower() & " " & DLLSessao.TraduzPalavra("cadastrado com este nome"), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case ResultadoGravacaoRelatorioPersonalizado.CodigoSqlNaoPreenchido
                MsgBox(DLLSessao.TraduzPalavra("Preencha o") & " " & DLLSessao.TraduzPalavra("Comando SQL") & " " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            Case ResultadoGravacaoRelatorioPersonalizado.MrtNaoPreenchido
                MsgBox(DLLSessao.TraduzPalavra("Configure o") & " " & DLLSessao.TraduzPalavra("Layout do relatório") & " " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
            Case ResultadoGravacaoRelatorioPersonalizado.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case ResultadoGravacaoRelatorioPersonalizado.Sucesso
                ' On success the form closes, then the report list grid and the main menu's report
                ' entries are refreshed so they show the new or renamed report.
                Me.Close()
                frmREL_PERSONALIZADOS.AtualizarGrade()
                frmPRINCIPAL.AjustarMenusRelatoriosPersonalizados()
        End Select
    End Sub
End Class
