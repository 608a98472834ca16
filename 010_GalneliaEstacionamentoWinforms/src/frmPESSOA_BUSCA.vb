''' <summary>
''' Person lookup dialog: the user fills any of several search boxes, picks how text must match, and
''' runs a query whose rows fill the grid. Choosing a row stores its id in PESSOA_ID and closes the
''' form, while cancelling sets PESSOA_ID to 0. The caller sets ClassificacaoID and ViaContasReceber
''' before showing it, because Load reads them. ClassificacaoID limits the search to one
''' classification and recolours and retitles the screen, and ViaContasReceber shows the
''' account-number panel. Labels, layout and masking come from session configuration read once at
''' load. The match-mode combo drives Coincidir for every text filter when the query is built.
''' </summary>
Public Class frmPESSOA_BUSCA
    ''' <summary>
    ''' Result for the caller after the form closes. Returning a row sets it from the hidden first
    ''' grid column, and Cancel sets it to 0; closing the form any other way leaves whatever value
    ''' it held.
    ''' </summary>
    Public PESSOA_ID As Integer
    ''' <summary>
    ''' Set by the caller before showing. A value of 0 means no classification filter. Any other
    ''' value themes the screen at load and adds an equality test on classificacao_id to the query.
    ''' </summary>
    Public ClassificacaoID As Integer

    ''' <summary>
    ''' When true, Load shows the panel holding the account-number option.
    ''' </summary>
    Public Property ViaContasReceber As Boolean

    ''' <summary>
    ''' Set in Ajusta_tela only when the setting reads exactly "True". When set, the identifier box
    ''' hides typed characters and the identifier column is hidden in the results.
    ''' </summary>
    Private UsarMascaraNIdentificador As Boolean = False

    Private Sub frmPESSOA_BUSCA_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        'traduz os objetos do formulario
        Ajusta_tela()

        If ClassificacaoID <> 0 Then
            AtivarFiltroClassificacoes()
        End If

        pnlOPCOES_CONTA.Visible = ViaContasReceber

        Me.txtN_IDENTIFICADOR.Focus()
    End Sub

    Private Sub Ajusta_tela()
        DLLSessao.TraduzTela(Me)
        ' The comparison is exact and case-sensitive, so any other text, including "true", leaves
        ' masking off.
        UsarMascaraNIdentificador = DLLSessao.LerConfig("UsarMascaraNIdentificador").Equals("True")

        'coloca os nomes escolhidos para os campos
        Me.lblN_IDENTIFICADOR.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
        Me.lblN_FOLHA.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", Me.lblN_FOLHA.Text)
        Me.lblPROVISORIO.Text = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")

        If UsarMascaraNIdentificador Then
            Me.txtN_IDENTIFICADOR.UseSystemPasswordChar = True
        End If

        'trata o controle de veiculos
        If DLLSessao.LerConfig("UsarControleVeiculos").Equals("True") = True Then
            Me.lblPLACA.Visible = True
            Me.txtPLACA.Visible = True
        Else
            Me.lblPLACA.Visible = False
            Me.txtPLACA.Visible = False
        End If

        ' When the plate row is hidden, the controls below it move up 27 pixels to close the gap.
        ' This runs only from Load, so the shift happens once per form.
        If Me.lblPLACA.Visible = False Then
            Me.lblCOINCIDIR.Top = Me.lblCOINCIDIR.Top - 27
            Me.cboCOINCIDIR.Top = Me.cboCOINCIDIR.Top - 27
            Me.pnlOPCOES_CONTA.Top = Me.pnlOPCOES_CONTA.Top - 27
        End If

        Me.Enche_combos()
    End Sub

    Private Sub Enche_combos()
        With cboCOINCIDIR
            .BeginUpdate()
            .Items.Clear()
            'enche o combo
            .Items.Add(DLLSessao.TraduzPalavra("Campo Inteiro", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Início do Campo", False, False))
            .Items.Add(DLLSessao.TraduzPalavra("Qualquer parte do campo", False, False))
            ' Index 1 (start of field) is the default, so a search made without touching the combo
            ' is a prefix match. The item order must stay in step with the cases in Coincidir.
            .SelectedIndex = 1
            .EndUpdate()
        End With
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Dim sCOMANDO As New System.Text.StringBuilder
        ' Each text box is checked in turn before any SQL is built. The first one that fails shows
        ' a message, takes focus and ends the click. The grid has already been cleared, so earlier
        ' results are gone either way.
        Dim objCONSULTAS As New Galnelia.Comum.Consultas(DLLSessao)

        '********************
        'limpa o datagrid se for uma nova consulta
        Me.dgvGRADE.DataSource = Nothing

        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtRAMAL.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & DLLSessao.TraduzPalavra("Ramal") & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtRAMAL.Focus()
            Exit Sub
        End If

        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtN_FOLHA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório")) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtN_FOLHA.Focus()
            Exit Sub
        End If
        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtN_IDENTIFICADOR.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra(DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtN_IDENTIFICADOR.Focus()
            Exit Sub
        End If

        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtNOME.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " 'Nome' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtNOME.Focus()
            Exit Sub
        End If
        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtPROVISORIO.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtPROVISORIO.Focus()
            Exit Sub
        End If

        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtRG.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " 'RG' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtRG.Focus()
            Exit Sub
        End If

        'verifica se o texto digitado passa nu teste de antiSQLinjection
        If objCONSULTAS.TestaAntiSQLInjection(Me.txtPLACA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " 'Placa veículo' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtPLACA.Focus()
            Exit Sub
        End If

        If objCONSULTAS.TestaAntiSQLInjection(Me.txtN_CONTA.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nº Conta") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos, MsgBoxStyle.Exclamation)
            Me.txtN_CONTA.Focus()
            Exit Sub
        End If

        ' The wait cursor and the disabled OK button last for the whole query. The Finally block
        ' restores both even when the query or grid setup throws, and the exception still leaves
        ' the handler.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.btnOK.Enabled = False
        Try

        '********************
        'faz a pesquisa

        sCOMANDO.Length = 0
        ' The column order here fixes the grid indexes used below: 0 is id, 1 is identifier, 2 is
        ' name, 3 is classification description and 4 is extension.
        sCOMANDO.Append("Select pessoas.id ,pessoas.n_identificador,pessoas.nome, classificacoes.descricao, pessoas.ramal ")
        sCOMANDO.Append(" from pessoas, classificacoes")

        ' Tables joined here need the join conditions added below. Both must use the same
        ' test or the query gets a cross join.
        If Me.txtPLACA.Text.Length <> 0 Then sCOMANDO.Append(", pessoas_veiculos, veiculos")
        If Me.txtN_CONTA.Text.Length > 0 Then
            sCOMANDO.Append(", contas_receber")
        End If

        sCOMANDO.Append(" where pessoas.classificacao_id = classificacoes.id")
        sCOMANDO.Append(" and pessoas.estado <> ")
        sCOMANDO.Append(EstadoPessoa.Inativo.ToString())

        ' Each non-empty box adds one ANDed LIKE test against the upper-cased column, so filters
        ' combine and an empty box leaves its column unfiltered. Coincidir adds the wildcards and
        ' upper-cases the typed text to match.
        If Me.txtN_IDENTIFICADOR.Text.Length <> 0 Then sCOMANDO.Append(" and ucase(n_identificador) like '" & Coincidir(Me.txtN_IDENTIFICADOR.Text) & "'")
        If Me.txtPROVISORIO.Text.Length <> 0 Then sCOMANDO.Append(" and ucase(n_provisorio) like '" & Coincidir(Me.txtPROVISORIO.Text) & "'")
        If Me.txtRG.Text.Length <> 0 Then sCOMANDO.Append(" and ucase(rg) like '" & Coincidir(Me.txtRG.Text) & "'")
        If Me.txtNOME.Text.Length <> 0 Then sCOMANDO.Append(" and ucase(nome) like '" & Coincidir(Me.txtNOME.Text) & "'")
        If Me.txtN_FOLHA.Text.Length <> 0 Then sCOMANDO.Append(" and ucase(n_folha) like '" & Coincidir(Me.txtN_FOLHA.Text) & "'")
        If Me.txtRAMAL.Text.Length <> 0 Then sCOMANDO.Append(" and ucase(ramal) like '" & Coincidir(Me.txtRAMAL.Text) & "'")

        If Me.txtPLACA.Text.Length <> 0 Then sCOMANDO.Append(" and pessoas_veiculos.pessoa_id = pessoas.id and pessoas_veiculos.veiculo_id = veiculos.id and ucase(veiculos.placa) like '" & Coincidir(Me.txtPLACA.Text) & "'")

        Dim objUSUARIOS As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim strRestricao As String

        ' The returned text is appended straight after IN, so it must be a complete bracketed
        ' list. An empty string means no restriction, and no clause is added. The company
        ' restriction below follows the same rule.
        strRestricao = objUSUARIOS.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
        If strRestricao <> "" Then
            sCOMANDO.Append(" and classificacao_id in ")
            sCOMANDO.Append(strRestricao)
        End If

        strRestricao = objUSUARIOS.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)

        If strRestricao <> "" Then
            sCOMANDO.Append(" and empresa_id in ")
            sCOMANDO.Append(strRestricao)
        End If

        If ClassificacaoID <> 0 Then
            sCOMANDO.Append(" and classificacao_id = ")
            sCOMANDO.Append(ClassificacaoID.ToString())
            sCOMANDO.Append(" "c)
        End If

        If Me.txtN_CONTA.Text.Length > 0 Then
            sCOMANDO.Append(" and contas_receber.pessoa_id = pessoas.id ")
            sCOMANDO.Append(" and ucase(contas_receber.id) = ")
            ' The account box is cleaned by its TextChanged handler on every edit, so this
            ' conversion receives the output of Somente_Numeros and TiraZerosEsquerda.
            sCOMANDO.Append(Convert.ToInt64(Me.txtN_CONTA.Text))
        End If

        Dim dt As DataTable = objCONSULTAS.RetornaTabela(sCOMANDO.ToString)

        'quando id 1 está como hidden nada acontece, só fica oculta
        'então oculto a coluna na grade
        Me.dgvGRADE.DataSource = dt
        If UsarMascaraNIdentificador Then
            Me.dgvGRADE.Columns(1).Visible = False
        End If
        With Me.dgvGRADE
            .Columns(1).HeaderText = DLLSessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório")
            .Columns(2).HeaderText = "Nome"
            .Columns(3).HeaderText = "Classificação"
            .Columns(4).HeaderText = "Ramal"
            .Columns(0).Visible = False
            .Columns(1).Width = 125
            .Columns(3).Width = 120
            ' The name column takes the leftover width. The fixed columns use 125 + 120 + 60 =
            ' 305, and 30 more is reserved, so a grid 800 wide gives the name 465. dgvGRADE_Resize
            ' repeats this rule.
            .Columns(2).Width = .Width - 335
            .Columns(4).Width = 60

            ' Return is enabled only when the query found rows.
            If .Rows.Count <> 0 Then
                Me.btnRETORNAR.Enabled = True
            Else
                Me.btnRETORNAR.Enabled = False
            End If
            .Focus()
        End With

        'traduz o grid
        DLLSessao.TraduzGrid(dgvGRADE)

        Finally
        'muda o formato do cursor para indicar que é possivel clicar
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Me.btnOK.Enabled = True
        End Try

    End Sub

    Private Function Coincidir(ByVal valor As String) As String
        'devolve o texto montado dependendo do combo
        Dim nomeada As String = ""
        Select Case Me.cboCOINCIDIR.SelectedIndex
            Case 0 'campo inteiro
                nomeada = valor
            Case 1 'inicio do campo
                nomeada = valor & "%"
            Case 2 'qualquer parte do campo
                nomeada = "%" & valor & "%"
        End Select
        ' Quotes are doubled after upper-casing so the value stays inside its quoted literal. For
        ' example, index 2 with d'ana gives %D''ANA%. With SelectedIndex outside 0 to 2, nomeada
        ' stays empty and an empty pattern is returned.
        Return nomeada.ToUpper.Replace("'", "''")
    End Function

    Private Sub btnCANCELAR_Click(sender As Object, e As System.EventArgs) Handles btnCANCELAR.Click
        ' Zeroing the result tells the caller that nothing was chosen, even if an earlier return
        ' had set it.
        Me.PESSOA_ID = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the id from hidden column 0 of the current row into PESSOA_ID and closes the form.
    ''' With no current row it does nothing. Double-clicking a cell also reaches this handler.
    ''' </summary>
    Private Sub btnRETORNAR_Click(sender As Object, e As System.EventArgs) Handles btnRETORNAR.Click
        'verifica se existe algum registro a ser retornado
        If Me.dgvGRADE.CurrentRow Is Nothing Then
            Exit Sub
        End If

        'seleciona o valor a ser apresentado
        Me.PESSOA_ID = CInt(Me.dgvGRADE.CurrentRow.Cells(0).Value)

        '***** fecha o form ***********
        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles dgvGRADE.KeyPress

        'verifica se a tecla pressionada foi o ENTER
        If e.KeyChar = Chr(13) Then
            ' Enter in the grid only moves focus to Return; the user then presses it to choose the
            ' row.
            Me.btnRETORNAR.Focus()
        End If
    End Sub


    Private Sub dgvGRADE_Resize(sender As Object, e As System.EventArgs) Handles dgvGRADE.Resize
        Try
            ' Uses the same width rule as the query setup. Before any results are bound the grid
            ' has no column 2, and the resulting error is swallowed.
            Me.dgvGRADE.Columns(2).Width = dgvGRADE.Width - 335
        Catch ex As Exception
            'gambiarra, as vezes o resize não acontece por ter o datagridview vazio
        End Try
    End Sub


    Private Sub AtivarFiltroClassificacoes()
        Dim objClassificacoes As New Galnelia.Comum.Classificacoes(DLLSessao)

        ' The description feeds the window title and Label1 below.
        Dim nomeClassificacao As String = objClassificacoes.RetornaDescricao(ClassificacaoID)
        Dim objConfigTelasPessoas As Galnelia.Comum.ConfigTelasPessoas = New Galnelia.Comum.ConfigTelasPessoas(DLLSessao)
        Dim dadosTela As Galnelia.Comum.ConfigTelasPessoas.stuConfigTela = objConfigTelasPessoas.RetornaConfigTela(ClassificacaoID)

        ' The background changes only when the stored colour is set and its ARGB value is not
        ' zero; otherwise the default stays.
        If Not dadosTela.CorFundoTela.IsEmpty() And dadosTela.CorFundoTela.ToArgb() <> 0 Then
            Me.BackColor = dadosTela.CorFundoTela
        End If

        Me.Text = "Pesquisa Rápida de " & nomeClassificacao
        Me.Label1.Text = nomeClassificacao & " |"
        ' The status label is placed 5 pixels right of Label1 after Label1's text changes, so it
        ' follows the classification name.
        Me.lblSTATUS.Left = Me.Label1.Left + Me.Label1.Width + 5
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' Passes Nothing for both arguments; btnRETORNAR_Click does not use them.
        btnRETORNAR_Click(Nothing, Nothing)
    End Sub

    Private Sub txtN_CONTA_TextChanged(sender As Object, e As System.EventArgs) Handles txtN_CONTA.TextChanged
        ' Cleans the text on every change, so by the time OK is clicked the box holds only what
        ' Somente_Numeros and TiraZerosEsquerda leave.
        txtN_CONTA.Text = Galnelia.Comum.modPUBLICO.TiraZerosEsquerda(Galnelia.Comum.modPUBLICO.Somente_Numeros(txtN_CONTA.Text))
    End Sub
End Class
