' Provides a Windows Forms screen that imports data from an external SQL Server, Oracle, Firebird
' or SQL Server CE database into the running system through
' Galnelia.Estacionamento.ImportacaoBanco. The chosen database type drives which connection fields
' are enabled. ProcessarImportacao copies those fields into a BancoExternoImportacao and runs the
' import synchronously on the UI thread. The importer's Progresso event updates the progress panel
' and pumps messages with Application.DoEvents, which is how the cancel button and form closing
' can reach CancelarImportacao while the import is still running. The optional restart settings
' pass a starting step and line to the importer.
Imports Galnelia.ControlsNet.modHELPERS
Imports Galnelia.Estacionamento
Imports Galnelia.Comum

Public Class frmIMPORTAR_BANCOS

    ''' <summary>
    ''' Declared WithEvents so objIMPORTAR_Progresso receives Progresso. A new instance is created
    ''' on every import run, and CancelarImportacao calls Cancelar on the most recent one.
    ''' </summary>
    Private WithEvents _importacaoBanco As Galnelia.Estacionamento.ImportacaoBanco

    Private Sub cmdIMPORTAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIMPORTAR.Click

        ProcessarImportacao()

    End Sub

#Region " objIMPORTAR "

    ''' <summary>
    ''' Raised by the importer while ImportarEstacionamentoNet is still running. For example, Passo
    ''' 12 and Total 40 show "12 / 40" under the message and set the bar to 12 of 40.
    ''' </summary>
    Private Sub objIMPORTAR_Progresso(ByVal Mensagem As String, ByVal Passo As Integer, ByVal Total As Integer) Handles _importacaoBanco.Progresso

        lblPROC_AVISO.Text = Mensagem & vbCrLf & Passo.ToString & " / " & Total.ToString

        ' Maximum is set before Value on every call, so a step count larger than the previous
        ' total is accepted as long as Passo does not exceed the new Total.
        prbPROC.Maximum = Total
        prbPROC.Value = Passo
        pnlPROCESSANDO.Refresh()
        ' The import blocks the UI thread, so this message pump is what lets the panel repaint and
        ' lets a click on cmdCANCELAR or a close request run during the import.
        Application.DoEvents()

    End Sub

#End Region

    Private Sub frmIMPORTAR_BANCOS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' A visible processing panel means an import is under way, so closing the form first asks
        ' the importer to stop.
        If (pnlPROCESSANDO.Visible) Then
            CancelarImportacao()
        End If

    End Sub

    Private Sub frmIMPORTAR_BANCOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Centres the progress panel and keeps it above the other controls, so it covers the form
        ' whenever ProcessarImportacao shows it.
        modPRINCIPAL.CentralizaObjeto(pnlPROCESSANDO, Me)
        pnlPROCESSANDO.BringToFront()

        ' Traduz os objetos do formulário
        modPRINCIPAL.DLLSessao.TraduzTela(Me, ControleToolTip)

        With cboPROGRAMA.Items
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Estacionamento.Net"))
            ' Moving from no selection to index 0 raises cboPROGRAMA_SelectedIndexChanged, which
            ' already fills both combos once before the explicit calls below run.
            cboPROGRAMA.SelectedIndex = 0
        End With

        PreencherTiposBancos()

        ' Must run before AlterarCamposReinicio, because that method sets
        ' cmbRE_PASSO.SelectedIndex to 0 and so needs the step list to contain items.
        CorrigirComboReinicio()

        Me.Location = New System.Drawing.Point(30, 30)

        AlterarCamposReinicio()

    End Sub

    ''' <summary>
    ''' The indices handled here (0 SQL Server, 1 Oracle, 2 Firebird, 3 SQL Server CE) follow the
    ''' order used in PreencherTiposBancos and must match the mapping in ProcessarImportacao.
    ''' </summary>
    Private Sub cboTIPO_BANCO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTIPO_BANCO.SelectedIndexChanged

        Dim indstype As Integer = cboTIPO_BANCO.SelectedIndex

        lblSERVIDOR.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Servidor")
        lblNOME_BANCO.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Nome do banco")

        'Botão para abrir caixa de diálogo para localização de arquivo:
        btnABRIR.Enabled = False
        ' By default the file button sits beside the server field and is disabled. Only the
        ' file-based types move it beside the database field and enable it.
        btnABRIR.Top = txtSERVIDOR.Top

        'Servidor:
        txtSERVIDOR.Enabled = True

        If indstype = 0 Then
            txtBANCO.Enabled = True
            txtUSUARIO.Enabled = True
            txtSENHA.Enabled = True
        ElseIf indstype = 1 Then
            ' For Oracle the database name is cleared and locked, so an empty NomeBanco is what
            ' reaches the importer.
            txtBANCO.Enabled = False
            txtBANCO.Text = String.Empty
            txtUSUARIO.Enabled = True
            txtSENHA.Enabled = True
        ElseIf indstype = 2 Then

            lblNOME_BANCO.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Caminho do banco")
            txtBANCO.Enabled = True
            txtUSUARIO.Enabled = True
            txtSENHA.Enabled = True
            btnABRIR.Top = txtBANCO.Top
            btnABRIR.Enabled = True

        ElseIf indstype = 3 Then

            lblNOME_BANCO.Text = modPRINCIPAL.DLLSessao.TraduzPalavra("Caminho do banco")
            txtBANCO.Enabled = True
            txtUSUARIO.Enabled = False
            txtSENHA.Enabled = False
            ' SQL Server CE needs only the file path, so the server, user and password fields are
            ' disabled. Any text they already hold is still copied in ProcessarImportacao.
            txtSERVIDOR.Enabled = False
            btnABRIR.Top = txtBANCO.Top
            btnABRIR.Enabled = True

        End If

    End Sub

    Private Sub btnABRIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnABRIR.Click

        Dim indstype As Integer = cboTIPO_BANCO.SelectedIndex

        Using objOPENDIALOG As New OpenFileDialog

            ' The dialog filter is set only for Firebird and SQL Server CE. Those are the only
            ' types that enable btnABRIR.
            If indstype = 2 Then
                objOPENDIALOG.Filter = modPRINCIPAL.DLLSessao.TraduzPalavra("Arquivo FDB") & " (*.fdb)|*.fdb|" & modPRINCIPAL.DLLSessao.TraduzPalavra("Todos os arquivos") & " (*.*)|*.*"
            ElseIf indstype = 3 Then
                objOPENDIALOG.Filter = modPRINCIPAL.DLLSessao.TraduzPalavra("Arquivo SDF") & " (*.sdf)|*.sdf|" & modPRINCIPAL.DLLSessao.TraduzPalavra("Todos os arquivos") & " (*.*)|*.*"
            End If

            If objOPENDIALOG.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtBANCO.Text = objOPENDIALOG.FileName
            End If
        End Using

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click

        Me.Close()

    End Sub

    Private Sub cmdCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCELAR.Click
        CancelarImportacao()
    End Sub

    Private Sub cboPROGRAMA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPROGRAMA.SelectedIndexChanged

        CorrigirComboReinicio()

        PreencherTiposBancos()

    End Sub

    Private Sub chkREINICIO_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkREINICIO.CheckedChanged

        AlterarCamposReinicio()

    End Sub

    Private Sub btnREINICIO_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnREINICIO_FECHAR.Click
        pnlREINICIO.Visible = False
    End Sub

    Private Sub lnkREINICIO_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkREINICIO.LinkClicked

        modPRINCIPAL.CentralizaObjeto(pnlREINICIO, Me)

        pnlREINICIO.Visible = True

    End Sub

    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click

        modPRINCIPAL.DLLSessao.AbrirAjudaEspecifica("importarbancodedados.html")

    End Sub

    Private Sub CancelarImportacao()
        cmdCANCELAR.Enabled = False
        _importacaoBanco.Cancelar()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds the connection description from the form, shows the progress panel and runs the whole
    ''' import before returning. Import is disabled until the end so that a second run cannot start
    ''' from the DoEvents pumping inside the progress handler.
    ''' </summary>
    Private Sub ProcessarImportacao()

        Dim indstype As Integer = cboTIPO_BANCO.SelectedIndex

        cmdIMPORTAR.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        Dim clsBD As New BancoExternoImportacao
        ' If no type is selected, none of the branches applies and Tipo keeps its default value.
        If indstype = 0 Then
            clsBD.Tipo = TiposBancoDeDados.SQLServer
        ElseIf indstype = 1 Then
            clsBD.Tipo = TiposBancoDeDados.Oracle
        ElseIf indstype = 2 Then
            clsBD.Tipo = TiposBancoDeDados.Firebird
        ElseIf indstype = 3 Then
            clsBD.Tipo = TiposBancoDeDados.SQLServerCE
        End If
        clsBD.NomeBanco = txtBANCO.Text
        clsBD.Usuario = txtUSUARIO.Text
        clsBD.Senha = txtSENHA.Text
        clsBD.Servidor = txtSERVIDOR.Text
        clsBD.CaminhoFotos = txtCAMINHO_FOTO.Text

        cmdCANCELAR.Enabled = True
        lblPROC_AVISO.Text = ""
        prbPROC.Value = 0
        ' Showing and refreshing the panel before the importer starts makes the progress display
        ' visible; it also marks the import as running for FormClosing.
        pnlPROCESSANDO.Visible = True
        pnlPROCESSANDO.Refresh()
        Application.DoEvents()

        _importacaoBanco = New Galnelia.Estacionamento.ImportacaoBanco(modPRINCIPAL.DLLSessao, clsBD)

        If chkREINICIO.Checked Then
            ' Steps are numbered from 1, one above the list index. For example, choosing
            ' "Empresas" (index 1) sends step 2. Inserting or reordering entries in
            ' CorrigirComboReinicio therefore shifts every later step number.
            _importacaoBanco.PassoInicialImportacao = cmbRE_PASSO.SelectedIndex + 1
        End If

        Dim Linha As Integer
        ' Text that does not parse leaves Linha at 0. The Integer-to-Boolean test treats any
        ' nonzero value as true, so "10" sends 9, while "0" or invalid text sends nothing.
        Integer.TryParse(txtRE_LINHA.Text, Linha)
        If Linha Then
            Linha = Linha - 1
            _importacaoBanco.LinhaInicialImportacao = Linha
        End If

        Dim msgErro As String

        ' An empty returned string is treated as success. Any other text is shown to the user as
        ' the error.
        msgErro = _importacaoBanco.ImportarEstacionamentoNet()

        If msgErro.Length <> 0 Then
            modPRINCIPAL.MsgBox(msgErro, MsgBoxStyle.Critical)
        Else
            modPRINCIPAL.MsgBox(modPRINCIPAL.DLLSessao.TraduzPalavra("Importação concluída com êxito. Para que algumas configurações tenham efeito, será necessário reiniciar o sistema."), MsgBoxStyle.Information)
        End If

        ' Reached after either outcome. It hides the panel and restores the import button and
        ' cursor so another run can start.
        pnlPROCESSANDO.Visible = False

        cmdIMPORTAR.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The list is rebuilt on every call and SQL Server CE is offered only when the session's own
    ''' database is not SQL Server CE, so index 3 exists only in that case.
    ''' </summary>
    Private Sub PreencherTiposBancos()

        Dim types As New List(Of String)

        types.Add("Microsoft SQL Server")
        types.Add("Oracle")
        types.Add("Firebird")

        If modPRINCIPAL.DLLSessao.TipoBancoDeDados <> TiposBancoDeDados.SqlServerCE Then
            types.Add("SQL Server CE")
        End If

        Dim arr As String() = types.ToArray()
        cboTIPO_BANCO.DataSource = arr

        ' Binding and selecting the first entry lead to cboTIPO_BANCO_SelectedIndexChanged, which
        ' sets the connection fields for SQL Server.
        cboTIPO_BANCO.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Rebuilds the translated list of restart steps. The item order defines the step number
    ''' ProcessarImportacao passes to the importer, so this list must stay aligned with the
    ''' importer's step sequence.
    ''' </summary>
    Private Sub CorrigirComboReinicio()

        With cmbRE_PASSO.Items
            .Clear()

            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Modelos de Equipamentos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Empresas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Ambientes"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Câmeras"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tipos de Veículos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Processos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Equipamentos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Consistências"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Feriados"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Classificações"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Bancos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Layouts de Boletos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Contas Correntes"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Impostos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Usuários"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Números Especiais"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Agendamento de Comunicação"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Horários"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Níveis de Acesso"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Estados Civis"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Filtro de Pessoas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tipos de Fotos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Pessoas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Arquivos Fotos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Biometrias"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Perguntas Adicionais"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Liberações Extras"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Bloqueios Extras"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Histórico de Números"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Veículos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Convênios"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tarifas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Estações"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tickets"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Eventos Registros"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tipos de Serviços"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Serviços"))
            ' Combines two translated words rather than one phrase, giving a label of the form
            ' "Pessoas x Serviços" in the current language.
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Pessoas") & " x " & modPRINCIPAL.DLLSessao.TraduzPalavra("Serviços"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Detalhamento de Ocorrências"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Ocorrências de Retorno"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Boletos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Histórico de Boletos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Layouts de Retornos de Boletos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Histórico de Retornos de Boletos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tipos de Produtos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Produtos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Estoque"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Contas a Receber"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Contas a Pagar"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Agendamento de Tarefas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Relatórios Personalizados"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Padrões de Cadastro"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Lançamentos de Caixas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Layout de Tickets"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Layout de Importação de Pessoas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Layout de Exportação de Acessos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Mensagens Específicas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Layout de Exportação de Tickets Pagos"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Plantas Baixas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Etiquetas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Imagens"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Histórico de Estados"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Tipos de Ocorrências"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Locais"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Ocorrências"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Contas a Receber Excluídas"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Cheques"))
            .Add(modPRINCIPAL.DLLSessao.TraduzPalavra("Estações Liberação Equipamento"))

        End With

    End Sub

    ''' <summary>
    ''' Unchecking resets the step to the first entry and the line to "0". As a result,
    ''' ProcessarImportacao sends no starting line, and it never sets a starting step while the box
    ''' is unchecked.
    ''' </summary>
    Private Sub AlterarCamposReinicio()

        If chkREINICIO.Checked Then
            cmbRE_PASSO.Enabled = True
            txtRE_LINHA.Enabled = True
        Else
            cmbRE_PASSO.Enabled = False
            cmbRE_PASSO.SelectedIndex = 0
            txtRE_LINHA.Enabled = False
            txtRE_LINHA.Text = "0"
        End If

    End Sub

End Class
