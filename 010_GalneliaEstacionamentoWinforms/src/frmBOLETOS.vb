''' <summary>
''' Lets the user choose a current account that generates boletos, build the list of boletos to
''' export to a file or print, and run that work on a background thread. Two DataTables keyed on
''' "id" back the two grids: _tabelaBoletos holds the boletos to process and
''' _tabelaBoletosNaoAdicionados holds the candidates. Rows move between the tables by id, and the
''' running total and count fields are adjusted on each move. Export and print start a worker thread
''' that calls _boletos, pump messages until it ends, then read a result string: empty means
''' success, and the main grid is then reloaded with the processed boletos. Progress events are
''' marshalled back to the UI thread with Invoke.
''' </summary>
Public Class frmBOLETOS

    ''' <summary>
    ''' Built with DLLSessao when the form is created and used for every query, file generation,
    ''' printing and cancellation; its Progresso event is handled by Boletos_Progresso.
    ''' </summary>
    Private WithEvents _boletos As New Galnelia.Comum.Boletos(DLLSessao)

    ''' <summary>
    ''' Running value total and row count of the main grid. Moves adjust them one row at a time,
    ''' LimparGrade zeroes them and CarregarValoresIniciais recomputes them from the table.
    ''' </summary>
    Private _totalGeral As Double
    Private _quantidade As Integer

    ''' <summary>
    ''' Written by the worker thread and read on the UI thread only after the thread has ended; an
    ''' empty string means success, any other text is the message shown.
    ''' </summary>
    Private _retornoGravacao As String
    Private _retornoImpressao As String
    ''' <summary>
    ''' Set each time the account combo changes; every table filter, generation and print call uses
    ''' it.
    ''' </summary>
    Private _contaCorrenteId As Integer

    Private _tabelaBoletos As DataTable
    Private _tabelaBoletosNaoAdicionados As DataTable

#Region "Métodos"

    ''' <summary>
    ''' With a non-empty list of boleto_id values the query is restricted to those boletos, which is
    ''' how the processed boletos are shown again after export or print; with Nothing or an empty
    ''' list, boletos already exported are left out. Clone copies only the schema, so passing True
    ''' leaves an empty candidate table with matching columns, while export passes False and keeps
    ''' the current candidates.
    ''' </summary>
    Private Sub AtualizarGrade(listaBoletos As List(Of Integer), Optional clonarParaNaoAdicionados As Boolean = True)

        Dim filtro As New Galnelia.Comum.Boletos.FiltroTabelaBoletos
        filtro.ContaCorrenteId = _contaCorrenteId

        If listaBoletos IsNot Nothing AndAlso listaBoletos.Count > 0 Then
            filtro.ListaBoletos = listaBoletos
        Else
            filtro.IncluirBoletosJaExportados = False
        End If

        _tabelaBoletos = _boletos.RetornarTabelaBoletos(filtro)
        If clonarParaNaoAdicionados Then
            _tabelaBoletosNaoAdicionados = _tabelaBoletos.Clone
        End If

        ' The key lets RemoverLinhas use Rows.Find and lets AdicionarLinhas and LimparGrade use
        ' Rows.Contains by id; the query result has to be keyed again each time.
        _tabelaBoletos.PrimaryKey = New DataColumn() {_tabelaBoletos.Columns("id")}
        dgvGRADE.DataSource = _tabelaBoletos

        ' Always rebinds the candidate grid, even when its table was not cloned, so both grids are
        ' bound to the current table instances.
        CarregarGradeBoletosNaoAdicionados()

    End Sub

    Private Sub CarregarGradeBoletosNaoAdicionados()
        _tabelaBoletosNaoAdicionados.PrimaryKey = New DataColumn() {_tabelaBoletosNaoAdicionados.Columns("id")}
        dgvGRADE_NAO_ADICIONADOS.DataSource = _tabelaBoletosNaoAdicionados
    End Sub

    Private Sub TraduzirGrade()
        AjustarGrade(dgvGRADE)
        AjustarGrade(dgvGRADE_NAO_ADICIONADOS)
    End Sub

    ''' <summary>
    ''' Every column named here must exist in the bound table, because the grid column indexer
    ''' returns Nothing for a missing name and the property access then fails. The id, boleto_id,
    ''' status_cod and observacao columns stay hidden but are still read by the move methods.
    ''' </summary>
    Private Sub AjustarGrade(grade As DataGridView)

        grade.Columns("id").Visible = False
        grade.Columns("boleto_id").Visible = False
        grade.Columns("status_cod").Visible = False
        grade.Columns("observacao").Visible = False

        grade.Columns("vencimento").HeaderText = DLLSessao.TraduzPalavra("Vencimento")
        grade.Columns("vencimento").Width = 100
        grade.Columns("valor").HeaderText = DLLSessao.TraduzPalavra("Valor")
        ' Two fixed decimals, so a value of 12.5 is shown as 12.50.
        grade.Columns("valor").DefaultCellStyle.Format = "0.00"
        grade.Columns("valor").Width = 100
        grade.Columns("pessoa_nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
        grade.Columns("pessoa_nome").Width = 250
        grade.Columns("servico").HeaderText = DLLSessao.TraduzPalavra("Serviço") & " / " & DLLSessao.TraduzPalavra("Produto")
        grade.Columns("servico").Width = 250
        grade.Columns("numero").HeaderText = DLLSessao.TraduzPalavra("Número")
        grade.Columns("status").HeaderText = DLLSessao.TraduzPalavra("Situação Boleto")
        grade.Columns("status").Width = 200
        grade.Columns("n_folha").HeaderText = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório")

    End Sub

    Private Sub CarregarDados()
        'Conta Corrente
        Dim consulta As New Comum.Consultas(DLLSessao)
        Dim sql = "select id, descricao from contas_correntes where gera_boletos = " & consulta.BooleanSQL(True)
        Dim tabelaContaCorrente = consulta.RetornaTabela(sql)
        ' DisplayMember and ValueMember are set before DataSource, so SelectedValue already holds
        ' the id when binding raises SelectedIndexChanged and the grid reloads for that account.
        cboCONTA_CORRENTE.DisplayMember = "descricao"
        cboCONTA_CORRENTE.ValueMember = "id"
        cboCONTA_CORRENTE.DataSource = tabelaContaCorrente
        If cboCONTA_CORRENTE.Items.Count > 0 Then
            cboCONTA_CORRENTE.SelectedIndex = 0
        End If

        'Tipo de identificação do sacado
        Dim tabelaIdentificacao As New DataTable()
        ' The id column is typed as the enum, so SelectedValue holds TipoSacado values that
        ' CarregarConfiguracoes can assign directly.
        tabelaIdentificacao.Columns.Add("id", GetType(Galnelia.Comum.Boletos.TipoSacado))
        tabelaIdentificacao.Columns.Add("descricao", GetType(String))
        tabelaIdentificacao.Rows.Add(Galnelia.Comum.Boletos.TipoSacado.Ponto, DLLSessao.TraduzPalavra(Galnelia.Comum.modPUBLICO.RetornaDescricaoValorEnum(Galnelia.Comum.Boletos.TipoSacado.Ponto)))
        tabelaIdentificacao.Rows.Add(Galnelia.Comum.Boletos.TipoSacado.NumeroProvisorio, DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório"))
        cboIDENTIFICACAO_SACADO.DataSource = tabelaIdentificacao
        cboIDENTIFICACAO_SACADO.ValueMember = "id"
        cboIDENTIFICACAO_SACADO.DisplayMember = "descricao"
    End Sub

    ''' <summary>
    ''' Must run after CarregarDados, because setting SelectedValue only works once the sacado combo
    ''' has its data source. A stored vias value outside the range allowed by nudVIAS makes the
    ''' Value assignment throw.
    ''' </summary>
    Private Sub CarregarConfiguracoes()
        txtARQUIVO.Text = DLLSessao.LerConfig("Caminho_Geracao_Boletos")
        txtLOTE_REMESSA.Text = DLLSessao.LerConfig("LoteRemessa")
        ' The exact "True" comparison matches Boolean.ToString as written by SalvarConfiguracoes.
        chkINCLUIR_OBSERVACAO.Checked = DLLSessao.LerConfig("BoletoIncluirObservacao").Equals("True")
        Dim quantidadeVias = DLLSessao.LerConfig("BoletoQuantidadeVias")
        Dim tipoSacado = DLLSessao.LerConfig("BoletoTipoSacado")
        If Not String.IsNullOrWhiteSpace(quantidadeVias) Then
            nudVIAS.Value = Convert.ToInt32(quantidadeVias)
        End If
        If Not String.IsNullOrWhiteSpace(tipoSacado) Then
            cboIDENTIFICACAO_SACADO.SelectedValue = CType(CByte(tipoSacado), Galnelia.Comum.Boletos.TipoSacado)
        End If
    End Sub

    ''' <summary>
    ''' Called before each export and print run, so the stored settings match what was on screen
    ''' when that run started.
    ''' </summary>
    Private Sub SalvarConfiguracoes()
        DLLSessao.SalvarConfig("Caminho_Geracao_Boletos", txtARQUIVO.Text.Trim)
        DLLSessao.SalvarConfig("LoteRemessa", txtLOTE_REMESSA.Text)
        DLLSessao.SalvarConfig("BoletoQuantidadeVias", nudVIAS.Value.ToString)
        DLLSessao.SalvarConfig("BoletoIncluirObservacao", chkINCLUIR_OBSERVACAO.Checked.ToString)
        DLLSessao.SalvarConfig("BoletoTipoSacado", cboIDENTIFICACAO_SACADO.SelectedValue.ToString)
    End Sub

    Private Sub AjustarTela()

        Me.Location = New Point(0, 0)
        ' The form fills the main window with margins; for example, a 1280 by 900 main window
        ' gives a size of 1250 by 770.
        Me.Size = New Size(frmPRINCIPAL.Width - 30, frmPRINCIPAL.Height - 130)

        CentralizarPaneis()

        lblBOLETOS_EXPORTACAO.Left = lblBOLETOS.Left + lblBOLETOS.Width + 8

        DLLSessao.TraduzTela(Me, ToolTipBoletos)

        txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

    End Sub

    ''' <summary>
    ''' Three panels are centered on the form and two inside the candidate panel; Resize calls this
    ''' again so they stay centered.
    ''' </summary>
    Private Sub CentralizarPaneis()
        CentralizaObjeto(pnlIMPRIMIR, Me)
        CentralizaObjeto(pnlPROCESSANDO, Me)
        CentralizaObjeto(pnlBOLETOS_NAO_ADICIONADOS, Me)
        CentralizaObjeto(pnlBOLETOS_NAO_DISPONIVEIS, pnlBOLETOS_NAO_ADICIONADOS)
        CentralizaObjeto(pnlFILTROS, pnlBOLETOS_NAO_ADICIONADOS)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The list holds the boleto_id of each main-table row, and the
    ''' result text is left for the UI thread to read.
    ''' </summary>
    Private Sub GerarBoletos()
        Dim listaBoletos = RetornarListaBoletosExportacao()
        _retornoGravacao = _boletos.GerarArquivo(listaBoletos, _contaCorrenteId, txtARQUIVO.Text)
    End Sub

    Private Sub ImprimirBoletos()
        Dim listaBoletos = RetornarListaBoletosExportacao()
        _retornoImpressao = _boletos.Imprimir(listaBoletos, _contaCorrenteId)
    End Sub

    ''' <summary>
    ''' The DoEvents loop keeps the form responsive while printing runs, so the cancel button works
    ''' and progress Invoke calls are processed. After success, the main grid is reloaded with
    ''' exactly the printed boletos and the candidate table is emptied through the clone.
    ''' </summary>
    Private Sub ProcessarImpressaoBoletos()

        Galnelia.Comum.modPUBLICO.MostrarPainel(pnlPROCESSANDO)

        Dim processo As New Threading.Thread(AddressOf ImprimirBoletos)
        processo.Start()
        While processo.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While

        pnlPROCESSANDO.Visible = False

        If _retornoImpressao = String.Empty Then
            MsgBox(DLLSessao.TraduzPalavra("Boletos Impressos com êxito"), MsgBoxStyle.Information)

            Dim listaBoletos = RetornarListaBoletosExportacao()
            If listaBoletos.Count > 0 Then
                AtualizarGrade(listaBoletos, True)
            End If
        Else
            MsgBox(_retornoImpressao, MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' For each selected row, the value is subtracted from the totals, the row is copied into a new
    ''' candidate row and removed from the main table. The copy is inserted at position 0, so
    ''' recently removed rows appear first, and only when VerificarInsercaoBoletoNaoAdicionado
    ''' allows it.
    ''' </summary>
    Private Sub RemoverLinhas()

        Dim linha, linhaPrincipal As DataRow

        For Each row As DataGridViewRow In dgvGRADE.SelectedRows
            _totalGeral -= CDbl(row.Cells("valor").Value)
            _quantidade -= 1

            linha = _tabelaBoletosNaoAdicionados.NewRow
            linha("id") = row.Cells("id").Value
            linha("boleto_id") = row.Cells("boleto_id").Value
            linha("vencimento") = row.Cells("vencimento").Value
            linha("valor") = row.Cells("valor").Value
            linha("n_folha") = row.Cells("n_folha").Value
            linha("pessoa_nome") = row.Cells("pessoa_nome").Value
            linha("numero") = row.Cells("numero").Value
            linha("servico") = row.Cells("servico").Value
            linha("status") = row.Cells("status").Value
            linha("status_cod") = row.Cells("status_cod").Value

            ' The main-table row is located by id before any change, so the key lookup still
            ' matches the grid row being read.
            linhaPrincipal = _tabelaBoletos.Rows.Find(row.Cells("id").Value)

            If VerificarInsercaoBoletoNaoAdicionado(linha) Then
                _tabelaBoletosNaoAdicionados.Rows.InsertAt(linha, 0)
            End If

            _tabelaBoletos.Rows.Remove(linhaPrincipal)

        Next

        dgvGRADE_NAO_ADICIONADOS.Columns("id").Visible = False
        dgvGRADE_NAO_ADICIONADOS.Columns("boleto_id").Visible = False

    End Sub

    ''' <summary>
    ''' A row already present by id is refused. With the already printed box unchecked, only rows
    ''' whose status text equals the translated "A Exportar" go back, so removing an exported boleto
    ''' then drops it from both grids.
    ''' </summary>
    Private Function VerificarInsercaoBoletoNaoAdicionado(linha As DataRow) As Boolean
        If _tabelaBoletosNaoAdicionados.Rows.Contains(linha("id")) Then
            Return False
        Else
            If chkLISTAR_BOLETOS_JA_IMPRESSOS.Checked = True Then
                Return True
            Else
                Return (linha("status").ToString = DLLSessao.TraduzPalavra("A Exportar"))
            End If
        End If
    End Function

    ''' <summary>
    ''' Mirrors RemoverLinhas with no status check: totals change for each selected row, a row with
    ''' an id already in the main table is not inserted again, and the candidate row is removed
    ''' either way.
    ''' </summary>
    Private Sub AdicionarLinhas()

        Dim linha, linhaPrincipal As DataRow

        For Each row As DataGridViewRow In dgvGRADE_NAO_ADICIONADOS.SelectedRows
            _totalGeral += CDbl(row.Cells("valor").Value)
            _quantidade += 1

            linha = _tabelaBoletos.NewRow
            linha("id") = row.Cells("id").Value
            linha("boleto_id") = row.Cells("boleto_id").Value
            linha("vencimento") = row.Cells("vencimento").Value
            linha("valor") = row.Cells("valor").Value
            linha("n_folha") = row.Cells("n_folha").Value
            linha("pessoa_nome") = row.Cells("pessoa_nome").Value
            linha("numero") = row.Cells("numero").Value
            linha("servico") = row.Cells("servico").Value
            linha("status") = row.Cells("status").Value
            linha("status_cod") = row.Cells("status_cod").Value

            linhaPrincipal = _tabelaBoletosNaoAdicionados.Rows.Find(row.Cells("id").Value)

            If Not _tabelaBoletos.Rows.Contains(linha("id")) Then
                _tabelaBoletos.Rows.InsertAt(linha, 0)
            End If

            _tabelaBoletosNaoAdicionados.Rows.Remove(linhaPrincipal)

        Next

    End Sub

    Private Sub HabilitarCampos(habilitar As Boolean)
        btnADICIONAR.Enabled = habilitar
        btnREMOVER.Enabled = habilitar
        btnEXPORTAR.Enabled = habilitar
    End Sub

    Private Sub AtualizarTotais()
        lblTOTAL_GERAL.Text = Galnelia.Comum.modPUBLICO.AcertaSeparador(_totalGeral)
        lblQUANTIDADE_BOLETOS.Text = _quantidade.ToString
    End Sub

    ''' <summary>
    ''' Shows the "none available" panel over the candidate grid when that grid has no rows.
    ''' </summary>
    Private Sub ExibirPanelBoletosNaoDisponiveis()
        If dgvGRADE_NAO_ADICIONADOS.RowCount = 0 Then
            pnlBOLETOS_NAO_DISPONIVEIS.Visible = True
        Else
            pnlBOLETOS_NAO_DISPONIVEIS.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Recomputes from the bound data; for example, rows valued 10.00 and 25.50 give a total of
    ''' 35.5 and a count of 2.
    ''' </summary>
    Private Sub CarregarValoresIniciais()
        _totalGeral = (From x As DataRow In _tabelaBoletos.Rows Select CType(x("valor"), Double)).Sum
        _quantidade = dgvGRADE.Rows.Count
        ExibirPanelBoletosNaoDisponiveis()
    End Sub

    ''' <summary>
    ''' Uses boleto_id, not the row id. The list follows table order, so rows inserted at position 0
    ''' come first.
    ''' </summary>
    Private Function RetornarListaBoletosExportacao() As List(Of Integer)
        Return (From x As DataRow In _tabelaBoletos.Rows Select Convert.ToInt32(x("boleto_id"))).ToList
    End Function

    Private Function ConsistirDados() As Boolean

        Dim consultas As New Comum.Consultas(DLLSessao)

        Dim diretorio = String.Empty

        ' FindStringExact rejects text typed into the combo that matches no account description.
        If cboCONTA_CORRENTE.FindStringExact(cboCONTA_CORRENTE.Text) = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione corretamente a conta corrente"), MsgBoxStyle.Exclamation)
            cboCONTA_CORRENTE.Focus()
            Return False
        End If

        If consultas.TestaAntiSQLInjection(txtARQUIVO.Text) = True Then
            MsgBox(DLLSessao.TraduzPalavra("O campo caminho possui caracteres inválidos"), MsgBoxStyle.Exclamation)
            txtARQUIVO.Focus()
            Return False
        End If

        ' An empty path leaves diretorio empty, and a bare name such as boletos.txt gives an empty
        ' directory; Directory.Exists returns False for both, so both are rejected.
        If Not String.IsNullOrWhiteSpace(txtARQUIVO.Text) Then
            diretorio = IO.Path.GetDirectoryName(txtARQUIVO.Text)
        End If

        If Not IO.Directory.Exists(diretorio) Then
            MsgBox(DLLSessao.TraduzPalavra("Diretório não encontrado"), MsgBoxStyle.Exclamation)
            txtARQUIVO.Focus()
            Return False
        End If

        If consultas.TestaAntiSQLInjection(txtLOTE_REMESSA.Text) = True Then
            MsgBox(DLLSessao.TraduzPalavra("O campo lote remessa possui caracteres inválidos"), MsgBoxStyle.Exclamation)
            txtLOTE_REMESSA.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Raised from the worker thread, so the update goes through Invoke. That call completes only
    ''' because the UI thread is pumping messages in DoEvents; a blocking wait on the thread would
    ''' stall both. Maximum is set before Value so the step stays in range: total 40 and step 7 show
    ''' "7 de 40".
    ''' </summary>
    Private Sub Boletos_Progresso(total As Integer, passo As Integer) Handles _boletos.Progresso
        Me.Invoke(Sub()
                      prgPROC.Maximum = total
                      prgPROC.Value = passo
                      lblTOTAL.Text = passo & " " & DLLSessao.TraduzPalavra("de").ToLower & " " & total
                      Application.DoEvents()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Moves every main-table row to the candidates without the status check in RemoverLinhas.
    ''' ItemArray copies values by column position, which works because both tables come from the
    ''' same query schema. The candidates are then sorted by name.
    ''' </summary>
    Private Sub LimparGrade()

        _totalGeral = 0
        _quantidade = 0

        For Each linha As DataRow In _tabelaBoletos.Rows
            If Not _tabelaBoletosNaoAdicionados.Rows.Contains(linha("id")) Then
                _tabelaBoletosNaoAdicionados.Rows.Add(linha.ItemArray)
            End If
        Next

        _tabelaBoletos.Rows.Clear()

        With dgvGRADE_NAO_ADICIONADOS
            .Sort(.Columns("pessoa_nome"), System.ComponentModel.ListSortDirection.Ascending)
        End With

    End Sub

    ''' <summary>
    ''' When both masks are blank, no date filter is applied and both dates stay at DateTime's
    ''' default. If either mask is filled, both must parse and the start date cannot be later than
    ''' the end date; for example, 10/05/2024 to 01/05/2024 is rejected.
    ''' </summary>
    Private Function FiltrarBoletosNaoAdicionados() As Boolean

        Dim dataInicio As DateTime = Nothing
        Dim dataFim As DateTime = Nothing

        If mskDATA_INI.Text <> "__/__/____" OrElse mskDATA_FIM.Text <> "__/__/____" Then

            If Not DateTime.TryParse(mskDATA_INI.Text, dataInicio) Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data inicial corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_INI.Focus()
                Return False
            End If

            If Not DateTime.TryParse(mskDATA_FIM.Text, dataFim) Then
                MsgBox(DLLSessao.TraduzPalavra("Você deve preencher a data final corretamente"), MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()
                Return False
            End If

            If dataInicio > dataFim Then
                MsgBox(DLLSessao.TraduzPalavra("A data final deve ser maior que a data inicial"), MsgBoxStyle.Exclamation)
                mskDATA_FIM.Focus()
                Return False
            End If

        End If

        ' The query returns a new table instance, so CarregarGradeBoletosNaoAdicionados must
        ' rebind it and set its key again.
        _tabelaBoletosNaoAdicionados.Rows.Clear()

        Dim filtro As New Galnelia.Comum.Boletos.FiltroTabelaBoletos
        filtro.ContaCorrenteId = _contaCorrenteId
        filtro.IncluirBoletosJaExportados = chkLISTAR_BOLETOS_JA_IMPRESSOS.Checked
        filtro.DataInicial = dataInicio
        filtro.DataFinal = dataFim
        ' Excludes boletos already in the main list, matched by their id as strings.
        filtro.BoletosNaoConsiderar = (From linha As DataRow In _tabelaBoletos.Select Select id = linha("id").ToString).ToList

        ' Processa o método do componente requisitado
        _tabelaBoletosNaoAdicionados = _boletos.RetornarTabelaBoletos(filtro)

        CarregarGradeBoletosNaoAdicionados()

        Return True

    End Function

#End Region

#Region "Eventos"

    ''' <summary>
    ''' TraduzirGrade runs last because it needs the grid columns that AtualizarGrade creates.
    ''' CarregarDados can already trigger the account change handler, which loads the grid and
    ''' computes the totals.
    ''' </summary>
    Private Sub frmBOLETOS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        AjustarTela()
        CarregarDados()
        CarregarConfiguracoes()
        AtualizarGrade(Nothing)
        TraduzirGrade()

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub btnABRIR_Click(sender As Object, e As EventArgs) Handles btnABRIR.Click
        Dim abrir = New OpenFileDialog
        If IO.File.Exists(txtARQUIVO.Text) Then
            abrir.FileName = txtARQUIVO.Text
        End If
        abrir.Filter = DLLSessao.TraduzPalavra("Arquivos Texto") & " (*.txt)|*.txt|" & DLLSessao.TraduzPalavra("Todos os arquivos") & " (*.*)|*.*"
        abrir.CheckPathExists = True
        ' With CheckFileExists off, the user can name a new output file, as long as its folder
        ' exists.
        abrir.CheckFileExists = False
        If abrir.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtARQUIVO.Text = abrir.FileName
        End If
        abrir.Dispose()
    End Sub

    ''' <summary>
    ''' Can be clicked during generation because the waiting loop keeps processing messages.
    ''' </summary>
    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        _boletos.CancelarGeracao()
    End Sub

    Private Sub cboCONTA_CORRENTE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCONTA_CORRENTE.SelectedIndexChanged
        ' An index of -1 occurs while the combo has no selection and is ignored.
        If cboCONTA_CORRENTE.SelectedIndex = -1 Then
            Return
        End If
        _contaCorrenteId = CInt(cboCONTA_CORRENTE.SelectedValue)
        HabilitarCampos(True)

        ' Na primeira carga, a lista será vazia
        AtualizarGrade(Nothing)

        ' Atualiza os valores geral da grid
        CarregarValoresIniciais()
        AtualizarTotais()

    End Sub

    Private Sub btnPADROES_Click(sender As Object, e As EventArgs) Handles btnHISTORICO.Click
        Abre_Form(frmBOLETOS_HISTORICO)
    End Sub

    ''' <summary>
    ''' Validation and saving happen before the worker starts. On success the grid shows only the
    ''' exported boletos, and False keeps the current candidate table.
    ''' </summary>
    Private Sub btnEXPORTAR_Click(sender As Object, e As EventArgs) Handles btnEXPORTAR.Click

        If Not ConsistirDados() Then
            Exit Sub
        End If

        pnlPROCESSANDO.Visible = True
        SalvarConfiguracoes()

        Dim processo As New Threading.Thread(AddressOf GerarBoletos)
        processo.Start()
        While processo.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While

        pnlPROCESSANDO.Visible = False

        If _retornoGravacao = String.Empty Then
            MsgBox(DLLSessao.TraduzPalavra("Boletos gerados com êxito"), MsgBoxStyle.Information)
            Dim listaBoletos = RetornarListaBoletosExportacao()
            If listaBoletos.Count > 0 Then
                AtualizarGrade(listaBoletos, False)
            End If
        Else
            MsgBox(_retornoGravacao, MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub btnREMOVER_Click(sender As Object, e As EventArgs) Handles btnREMOVER.Click
        RemoverLinhas()
        AtualizarTotais()
    End Sub

    ''' <summary>
    ''' The Delete key does the same as the remove button.
    ''' </summary>
    Private Sub dgvGRADE_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvGRADE.KeyDown
        If e.KeyCode = Keys.Delete Then
            RemoverLinhas()
            AtualizarTotais()
        End If
    End Sub

    Private Sub btnADICIONAR_Click(sender As Object, e As EventArgs) Handles btnADICIONAR.Click
        pnlBOLETOS_NAO_ADICIONADOS.Visible = True
        ExibirPanelBoletosNaoDisponiveis()
    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        pnlBOLETOS_NAO_ADICIONADOS.Visible = False
    End Sub

    Private Sub btnADICIONAR_REGISTRO_Click(sender As Object, e As EventArgs) Handles btnADICIONAR_REGISTRO.Click
        AdicionarLinhas()
        AtualizarTotais()
    End Sub

    Private Sub btnMARCAR_Click(sender As Object, e As EventArgs) Handles btnMARCAR.Click
        dgvGRADE_NAO_ADICIONADOS.SelectAll()
    End Sub

    Private Sub btnDESMARCAR_Click(sender As Object, e As EventArgs) Handles btnDESMARCAR.Click
        dgvGRADE_NAO_ADICIONADOS.ClearSelection()
    End Sub

    Private Sub dgvGRADE_NAO_ADICIONADOS_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles dgvGRADE_NAO_ADICIONADOS.ColumnWidthChanged
        pnlBOLETOS_NAO_DISPONIVEIS.Refresh()
    End Sub

    Private Sub frmBOLETOS_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        CentralizarPaneis()
    End Sub

    Private Sub btnIMPRIMIR_Click(sender As Object, e As EventArgs) Handles btnIMPRIMIR.Click
        Galnelia.Comum.modPUBLICO.MostrarPainel(pnlIMPRIMIR)
    End Sub

    Private Sub btnOK_IMPRIMIR_Click(sender As Object, e As EventArgs) Handles btnOK_IMPRIMIR.Click
        pnlIMPRIMIR.Visible = False
        SalvarConfiguracoes()

        ' Inicia o processamento
        ProcessarImpressaoBoletos()

    End Sub

    Private Sub btnCANCELAR_IMPRIMIR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_IMPRIMIR.Click
        pnlIMPRIMIR.Visible = False
    End Sub

    Private Sub btnRELATORIO_Click(sender As Object, e As EventArgs) Handles btnRELATORIO.Click
        Abre_Form(frmREL_BOLETOS)
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa1(sender As Object, e As EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa
        ' Filters only the candidate grid.
        Galnelia.Comum.modPUBLICO.AplicarFiltrosPesquisaRapida(dgvGRADE_NAO_ADICIONADOS, txtPESQUISA_RAPIDA.Text)
    End Sub

    Private Sub btnLIMPARLISTA_Click(sender As Object, e As EventArgs) Handles btnLIMPARLISTA.Click
        LimparGrade()

        ' Calcula os Totais
        AtualizarTotais()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim valoresCorretos = FiltrarBoletosNaoAdicionados()

        ExibirPanelBoletosNaoDisponiveis()

        ' The filter panel stays open when validation fails, so the user can correct the dates.
        pnlFILTROS.Visible = Not valoresCorretos

    End Sub

    Private Sub btnFILTRAR_Click(sender As Object, e As EventArgs) Handles btnFILTRAR.Click
        mskDATA_INI.Focus()
        pnlFILTROS.Visible = True
        ' mc is shared by both date buttons and hidden whenever the filter panel opens or closes.
        mc.Visible = False
    End Sub

    Private Sub btnCANCELAR_FILTROS_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_FILTROS.Click
        pnlFILTROS.Visible = False
        mc.Visible = False
    End Sub

    Private Sub btnDATA_INI_Click(sender As Object, e As EventArgs) Handles btnDATA_INI.Click
        mc.BringToFront()
        mc.Left = pnlFILTROS.Left + btnDATA_INI.Left
        mc.Top = pnlFILTROS.Top + btnDATA_INI.Top
        If IsDate(mskDATA_INI.Text) Then
            mc.SetDate(CType(mskDATA_INI.Text, Date))
        End If
        mc.Visible = True
        ' The Tag tells mc_DateSelected which text box receives the chosen date.
        mc.Tag = "ini"
    End Sub

    Private Sub btnDATA_FIM_Click(sender As Object, e As EventArgs) Handles btnDATA_FIM.Click
        mc.BringToFront()
        ' Shifted left by half its width; a width of 230 moves it 115 pixels.
        mc.Left = pnlFILTROS.Left + btnDATA_FIM.Left - (mc.Width \ 2)
        mc.Top = pnlFILTROS.Top + btnDATA_FIM.Top
        If IsDate(mskDATA_FIM.Text) Then
            mc.SetDate(CType(mskDATA_FIM.Text, Date))
        End If
        mc.Visible = True
        mc.Tag = "fim"
    End Sub

    Private Sub mc_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mc.DateSelected
        If mc.Tag.ToString = "ini" Then
            ' Written as dd/MM/yyyy to fit the mask that FiltrarBoletosNaoAdicionados parses.
            mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        Else
            mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End If
        mc.Visible = False
    End Sub

#End Region

End Class
