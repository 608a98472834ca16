' Edits which services are linked to one person, then saves the whole set in one pass.
' InformaPessoa loads the person and their current links into xDT, which backs the grid, and into
' ListaEnvio, a parallel list of link records. The include panel, the double-click edit and the
' remove button change both collections together, always matching rows by service ID. Nothing is
' written until the conclude button deletes every stored link of the person, reinserts each
' ListaEnvio entry and, when the grid has rows, generates receivables. The closing handler cancels
' closing while the person's classification demands services and none are stored.
Imports Galnelia.Comum

Public Class frmPESSOA_SERVICOS


    ''' <summary>
    ''' Holds the service last loaded by the combo's selection handler. ConsisteDados and the
    ''' special-values checkbox handler read its Geracao to decide whether a due day applies.
    ''' InformaPessoa declares a local of the same name, so that method leaves this field untouched.
    ''' </summary>
    Private stSERV_INC As New Galnelia.Comum.Servicos.stuSERVICO
    ''' <summary>
    ''' Backing table for the grid, with text columns servico, vencimento and valor and an integer
    ''' id column. The grid is bound to a copy, so changes here only show after atualiza_grade runs.
    ''' </summary>
    Private xDT As New DataTable

    ''' <summary>
    ''' Set only when InformaPessoa finds the person; otherwise it keeps its default of 0, and
    ''' saving and the closing check use that value.
    ''' </summary>
    Private xID_PESSOA As Integer

    'Lista de serviços que será enviada para o servidor
    Private ListaEnvio As New List(Of Galnelia.Comum.PessoasServicos.stuPESSOAS_SERVICOS)

    ''' <summary>
    ''' Filled by InformaPessoa; FormClosing reads its ClassificacaoID, so it must be set before the
    ''' form closes.
    ''' </summary>
    Private stuPessoa As Galnelia.Estacionamento.Pessoas.stuPESSOA

    ''' <summary>
    ''' AjustaTela runs after InitializeComponent because it moves, translates and enables controls
    ''' created there.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AjustaTela()

    End Sub

    ''' <summary>
    ''' Loads person xID and their service links. If the person is not found, it shows a message and
    ''' returns with the grid empty and xID_PESSOA unchanged.
    ''' </summary>
    Public Sub InformaPessoa(xID As Integer)
        Dim Classe As New Galnelia.Estacionamento.Pessoas(DLLSessao)

        Me.stuPessoa = New Galnelia.Estacionamento.Pessoas.stuPESSOA

        If Classe.LocalizarPessoa(xID, Me.stuPessoa) Then
            Me.lblNOME_PESSOA.Text = Me.stuPessoa.Nome
            Me.xID_PESSOA = xID
        Else
            MsgBox(DLLSessao.TraduzPalavra("Pessoa não encontrada"), MsgBoxStyle.Critical)
            Exit Sub
        End If

        'preenchimento da grade de serviços
        Dim ClasseServicos As New Galnelia.Comum.PessoasServicos(DLLSessao)
        Dim stuPESS_SERV As New Galnelia.Comum.PessoasServicos.stuPESSOAS_SERVICOS
        Dim classeServ As New Galnelia.Comum.Servicos(DLLSessao)
        Dim stSERV_INC As New Galnelia.Comum.Servicos.stuSERVICO
        Dim VI() As Integer

        ' The returned IDs are service IDs; each one is then looked up both as this person's link
        ' and as the service itself.
        VI = ClasseServicos.RetornaServicosPessoa(xID)

        'alimenta a grade
        xDT.Columns.Add("servico", GetType(String))
        xDT.Columns.Add("vencimento", GetType(String))
        xDT.Columns.Add("valor", GetType(String))
        xDT.Columns.Add("id", GetType(Integer))

        ' An ID whose link lookup fails is skipped entirely, so it reaches neither the grid nor
        ' ListaEnvio.
        For X As Integer = 0 To VI.Length - 1
            If ClasseServicos.LocalizaPessoasServico(VI(X), xID_PESSOA, stuPESS_SERV) Then
                classeServ.LocalizarServico(VI(X), stSERV_INC)

                ' Without special values, the service's own due day, value, discount, tolerance
                ' and block flag are copied into the link record, so ListaEnvio carries the
                ' effective values in both branches.
                If Not stuPESS_SERV.UsaValoresEspeciais Then

                    stuPESS_SERV.DiaVencimento = stSERV_INC.DiaVencimento
                    stuPESS_SERV.Valor = stSERV_INC.Valor
                    stuPESS_SERV.Desconto = stSERV_INC.Desconto
                    stuPESS_SERV.BloquearTolerancia = stSERV_INC.BloquearTolerancia
                    stuPESS_SERV.BloquearAcesso = stSERV_INC.BloquearAcesso

                    ' Services with automatic generation show an empty due-day cell; the others
                    ' show the service's day.
                    If stSERV_INC.Geracao = Galnelia.Comum.Servicos.TipoGeracao.Automatico Then
                        xDT.Rows.Add(stSERV_INC.Descricao, "", AcertaSeparador(stSERV_INC.Valor), stSERV_INC.ID)
                    Else
                        xDT.Rows.Add(stSERV_INC.Descricao, stSERV_INC.DiaVencimento, AcertaSeparador(stSERV_INC.Valor), stSERV_INC.ID)
                    End If
                Else
                    ' With special values, the value and due day shown come from the link record
                    ' rather than from the service.
                    If stSERV_INC.Geracao = Galnelia.Comum.Servicos.TipoGeracao.Automatico Then
                        xDT.Rows.Add(stSERV_INC.Descricao, "", AcertaSeparador(stuPESS_SERV.Valor), stuPESS_SERV.ServicoID)
                    Else
                        xDT.Rows.Add(stSERV_INC.Descricao, stuPESS_SERV.DiaVencimento, AcertaSeparador(stuPESS_SERV.Valor), stuPESS_SERV.ServicoID)
                    End If
                End If

                ' Appended in the same branch that adds the grid row, so xDT and ListaEnvio start
                ' with the same set of service IDs.
                ListaEnvio.Add(stuPESS_SERV)
            End If
        Next

        atualiza_grade()
    End Sub

    Private Sub atualiza_grade()
        ' Binding a copy means grid edits never reach xDT. The column indexes follow the order the
        ' columns were added: 0 servico, 1 vencimento, 2 valor, 3 id. Column 3 stays hidden, but
        ' the remove and double-click handlers read it.
        dgvSERVICOS.DataSource = xDT.Copy
        dgvSERVICOS.Columns(0).HeaderText = DLLSessao.TraduzPalavra("Serviço")
        dgvSERVICOS.Columns(1).HeaderText = DLLSessao.TraduzPalavra("Vencimento")
        dgvSERVICOS.Columns(2).HeaderText = DLLSessao.TraduzPalavra("Valor")
        dgvSERVICOS.Columns(0).Width = 250
        dgvSERVICOS.Columns(3).Visible = False
    End Sub

    ''' <summary>
    ''' Called from the constructor, so it runs before Load fills the service combo.
    ''' </summary>
    Private Sub AjustaTela()
        'traduz tela
        DLLSessao.TraduzTela(Me, Me.ToolTip1)

        ' Places the person's name 8 pixels to the right of its caption label, whatever width the
        ' translated caption has.
        Me.lblNOME_PESSOA.Left = Me.Label1.Left + Me.Label1.Width + 8

        CentralizaObjeto(pnlINC_SERVICO, Me)

        ' The default start date is today, written as dd/MM/yyyy to match the masked box and the
        ' CDate parsing used later.
        Me.mskDATA_INI.Text = Now.ToString("dd/MM/yyyy")

        'Desabilita o botão caso o usuário tenha restrição de acesso
        Dim classeRestricoes As New Galnelia.Comum.RestricoesCadastros(DLLSessao)
        ' Conclude is disabled when the current user is restricted from altering person records.
        Me.btnCONCLUIR.Enabled = Not classeRestricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.Pessoas, Galnelia.Comum.RestricoesCadastros.TiposAcao.Alterar)

    End Sub

    Private Sub EncheCombos()

        '--- SERVIÇOS
        Dim ClasseConsultas As New Galnelia.Comum.Consultas(DLLSessao)
        Dim dtCOMBOS As DataTable

        ' Lists every service ordered by description; the id column becomes the combo's
        ' SelectedValue, which the rest of the form converts with CInt.
        dtCOMBOS = ClasseConsultas.RetornaTabela("select id, descricao from servicos order by descricao", 0, False)

        ' ValueMember and DisplayMember are set before DataSource so the binding uses these
        ' columns from the start.
        Me.cboTIPO_SERVICO.ValueMember = "id"
        Me.cboTIPO_SERVICO.DisplayMember = "descricao"
        Me.cboTIPO_SERVICO.DataSource = dtCOMBOS
    End Sub

    Private Sub frmPESSOA_SERVICOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmPESSOA_SERVICOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Filling the combo here can raise SelectedIndexChanged, which loads the first service
        ' into stSERV_INC.
        EncheCombos()

    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As System.Object, e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then finds the xDT row whose id equals hidden column 3 of the focused
    ''' grid row. It removes the matching ListaEnvio entry and then the row, and rebinds the grid.
    ''' </summary>
    Private Sub btnREMOVER_Click(sender As System.Object, e As System.EventArgs) Handles btnREMOVER.Click
        'Verifico se existe registro selecionado
        If Me.dgvSERVICOS.CurrentRow Is Nothing Then
            Exit Sub
        End If

        If MessageBox.Show(DLLSessao.TraduzPalavra("Tem certeza que deseja excluir o registro selecionado?"), DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

        'localiza linha do datable com o ID igual ao da linha focada no datagrid
        For Each x As DataRow In xDT.Rows
            If CInt(x.Item("id")) = CInt(dgvSERVICOS.CurrentRow.Cells(3).Value) Then
                'remover o id correspondente da lista de envio
                For Each y As Galnelia.Comum.PessoasServicos.stuPESSOAS_SERVICOS In ListaEnvio
                    If y.ServicoID = CInt(x.Item("ID")) Then
                        ' Exit For right after Remove is required, because changing a collection
                        ' during For Each makes the next iteration throw.
                        ListaEnvio.Remove(y)
                        Exit For
                    End If
                Next

                ' The same reasoning applies here: xDT.Rows is being enumerated, so the loop must
                ' end immediately after the removal.
                xDT.Rows.Remove(x) : Exit For
            End If
        Next

        atualiza_grade()

    End Sub

    ''' <summary>
    ''' Shows the month calendar over the date button, preset to the typed date when it parses;
    ''' otherwise it keeps its previous selection.
    ''' </summary>
    Private Sub btnVALIDADE_INICIO_Click(sender As System.Object, e As System.EventArgs) Handles btnVALIDADE_INICIO.Click

        Me.mc.Top = Me.btnVALIDADE_INICIO.Top
        Me.mc.Left = Me.btnVALIDADE_INICIO.Left
        If IsDate(Me.mskDATA_INI.Text) Then Me.mc.SetDate(CDate(Me.mskDATA_INI.Text))
        Me.mc.BringToFront()
        Me.mc.Visible = True

    End Sub

    Private Sub mc_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected

        ' The picked date is written back in the same dd/MM/yyyy format, and the calendar is
        ' hidden.
        Me.mskDATA_INI.Text = Me.mc.SelectionStart.ToString("dd/MM/yyyy")

        Me.mc.Visible = False

    End Sub

    ''' <summary>
    ''' Opens the panel in add mode. An empty Tag means add, while "1", set by the double-click
    ''' handler, means edit. The combo is re-enabled because edit mode disables it.
    ''' </summary>
    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        If Me.cboTIPO_SERVICO.Items.Count > 0 Then
            Me.cboTIPO_SERVICO.SelectedIndex = 0
        End If

        Me.btnINCLUIR.Tag = ""
        Me.cboTIPO_SERVICO.Enabled = True


        ' Called directly because setting SelectedIndex to 0 raises no event when it was already
        ' 0, and the fields still need to be refreshed to the service defaults.
        cboTIPO_SERVICO_SelectedIndexChanged(Nothing, Nothing)

        Me.pnlINC_SERVICO.Visible = True
        Me.cboTIPO_SERVICO.Focus()

    End Sub

    ''' <summary>
    ''' Checks the panel fields in a fixed order. At the first rule that fails it shows a message,
    ''' focuses the offending control and returns False. The start date must parse and not be
    ''' earlier than 01/01/1901.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        '--- DATA INICIO
        If Not IsDate(Me.mskDATA_INI.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente"), MsgBoxStyle.Exclamation)
            Me.mskDATA_INI.Focus()
            Return False
        ElseIf CDate(Me.mskDATA_INI.Text) < CDate("01/01/1901") Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha a data inicial corretamente"), MsgBoxStyle.Exclamation)
            Me.mskDATA_INI.Focus()
            Return False
        End If

        '--- SERVIÇO
        If Me.cboTIPO_SERVICO.SelectedIndex = -1 Then
            MsgBox(DLLSessao.TraduzPalavra("Selecione um Serviço corretamente"), MsgBoxStyle.Exclamation)
            Me.cboTIPO_SERVICO.Focus()
            Return False
        End If

        '--- VALOR POSITIVO
        If IsNumeric(Me.txtVALOR.Text) Then
            If CDbl(Me.txtVALOR.Text) < 0 Then
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & DLLSessao.TraduzPalavra("Valor") & " " & DLLSessao.TraduzPalavra("deve ser positivo").ToLower, MsgBoxStyle.Exclamation)
                Me.txtVALOR.Focus()
                Return False
            End If
        End If

        '--- DESCONTO POSITIVO
        If IsNumeric(Me.txtDESCONTO.Text) Then
            If CDbl(Me.txtDESCONTO.Text) < 0 Then
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & DLLSessao.TraduzPalavra("Desconto") & " " & DLLSessao.TraduzPalavra("deve ser positivo").ToLower, MsgBoxStyle.Exclamation)
                Me.txtDESCONTO.Focus()
                Return False
            End If
        End If

        '--- SERVIÇO JA FOI INCLUIDO ?
        If Me.btnINCLUIR.Tag IsNot "1" Then
            For Each x As DataGridViewRow In dgvSERVICOS.Rows
                If CInt(x.Cells("id").Value) = CInt(cboTIPO_SERVICO.SelectedValue) Then
                    MsgBox(DLLSessao.TraduzPalavra("Serviço já cadastrado"), MsgBoxStyle.Exclamation)
                    cboTIPO_SERVICO.Focus()
                    Return False
                End If

            Next
        End If

        '---SERVIÇO DE GERAÇÃO MANUAL NÃO PODE SER INCLUIDO
        If stSERV_INC.Geracao = Galnelia.Comum.Servicos.TipoGeracao.Manual Then
            MsgBox(DLLSessao.TraduzPalavra("Não é possível lançar serviço de geração Manual"), MsgBoxStyle.Exclamation)
            cboTIPO_SERVICO.Focus()
            Return False
        End If

        '--- DATA VENCIMENTO
        If stSERV_INC.Geracao <> Galnelia.Comum.Servicos.TipoGeracao.Automatico Then
            If Not IsNumeric(txtDIA_VENCIMENTO.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("Informe o dia do vencimento corretamente"), MsgBoxStyle.Exclamation)
                txtDIA_VENCIMENTO.Focus()
                Return False
            End If

            If CInt(txtDIA_VENCIMENTO.Text) < 1 Or CInt(txtDIA_VENCIMENTO.Text) > 31 Then
                MsgBox(DLLSessao.TraduzPalavra("Informe o dia do vencimento corretamente"), MsgBoxStyle.Exclamation)
                txtDIA_VENCIMENTO.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Validates the panel and replaces or appends the ListaEnvio entry for the selected service.
    ''' It then adds or updates the matching grid row and hides the panel.
    ''' </summary>
    Private Sub btnINC_VEI_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINC_VEI_OK.Click

        Dim stuPESS_SERV As New Galnelia.Comum.PessoasServicos.stuPESSOAS_SERVICOS

        If Not ConsisteDados() Then Exit Sub

        ' In edit mode the old entry for this service is removed first, so the list keeps one
        ' entry per service ID after the new record is appended.
        If btnINCLUIR.Tag Is "1" Then
            'se esta alterando o vinculo, entao exclui o item identico a esse da lista de envio
            For Each x As Galnelia.Comum.PessoasServicos.stuPESSOAS_SERVICOS In ListaEnvio
                If x.ServicoID = CInt(Me.cboTIPO_SERVICO.SelectedValue) Then
                    ListaEnvio.Remove(x) : Exit For
                End If
            Next
        End If

        stuPESS_SERV.BloquearAcesso = chkBLOQUEAR_ACESSO.Checked
        ' A failed TryParse leaves the field at 0. For example, a tolerance of "300" overflows
        ' Byte and is stored as 0, and a blank due day is stored as 0.
        Byte.TryParse(txtTOLERANCIA.Text, stuPESS_SERV.BloquearTolerancia)
        stuPESS_SERV.DataInicio = CDate(Me.mskDATA_INI.Text)
        Double.TryParse(txtDESCONTO.Text, stuPESS_SERV.Desconto)
        Byte.TryParse(txtDIA_VENCIMENTO.Text, stuPESS_SERV.DiaVencimento)
        stuPESS_SERV.PessoaID = xID_PESSOA
        stuPESS_SERV.ServicoID = CInt(Me.cboTIPO_SERVICO.SelectedValue)
        stuPESS_SERV.UsaValoresEspeciais = chkUTLIZAR_ESPECIAIS.Checked
        Double.TryParse(txtVALOR.Text, stuPESS_SERV.Valor)

        'adiciona a lista de envio
        ListaEnvio.Add(stuPESS_SERV)

        'tratamento da grade
        If btnINCLUIR.Tag IsNot "1" Then 'incluir registro

            ' In add mode the grid row shows the link's own values when special values are
            ' checked; otherwise it shows the service's stored values.
            Dim DL As DataRow = xDT.NewRow
            DL("servico") = cboTIPO_SERVICO.Text

            If chkUTLIZAR_ESPECIAIS.Checked Then
                DL("vencimento") = stuPESS_SERV.DiaVencimento
                DL("valor") = AcertaSeparador(stuPESS_SERV.Valor)
                DL("id") = stuPESS_SERV.ServicoID
            Else
                Dim classeServico As New Galnelia.Comum.Servicos(DLLSessao)
                Dim stuServico As New Galnelia.Comum.Servicos.stuSERVICO

                classeServico.LocalizarServico(stuPESS_SERV.ServicoID, stuServico)

                DL("vencimento") = stuServico.DiaVencimento
                DL("valor") = AcertaSeparador(stuServico.Valor)
                DL("id") = stuServico.ID
            End If

            ' A due day of 0 is shown as a blank cell, matching how InformaPessoa shows automatic
            ' services.
            If DL.Item("vencimento").ToString = "0" Then DL.Item("vencimento") = ""

            ' Inserting at Rows.Count appends the row at the end.
            xDT.Rows.InsertAt(DL, xDT.Rows.Count)

        Else 'alterar registro

            ' In edit mode the matching row gets the raw text from the panel. Unlike the add
            ' branch, its value is not passed through AcertaSeparador.
            For Each DL As DataRow In xDT.Rows
                If CInt(DL("id")) = stuPESS_SERV.ServicoID Then
                    DL("valor") = txtVALOR.Text
                    DL("vencimento") = txtDIA_VENCIMENTO.Text
                    DL("servico") = cboTIPO_SERVICO.Text
                End If
            Next

            ' Returns the form to add mode for the next panel use.
            btnINCLUIR.Tag = ""
        End If

        atualiza_grade()

        Me.pnlINC_SERVICO.Visible = False

    End Sub

    ''' <summary>
    ''' Value, discount and tolerance are editable only with special values checked. The due day
    ''' stays disabled and blank for automatic services. The final call re-applies the tolerance
    ''' rule, which depends on both checkboxes.
    ''' </summary>
    Private Sub chkUTLIZAR_ESPECIAIS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUTLIZAR_ESPECIAIS.CheckedChanged

        txtVALOR.Enabled = chkUTLIZAR_ESPECIAIS.Checked
        txtDESCONTO.Enabled = chkUTLIZAR_ESPECIAIS.Checked
        txtTOLERANCIA.Enabled = chkUTLIZAR_ESPECIAIS.Checked


        If Not chkUTLIZAR_ESPECIAIS.Enabled Then
            chkBLOQUEAR_ACESSO.Checked = False
            txtDIA_VENCIMENTO.Text = ""
            txtDESCONTO.Text = ""
            txtVALOR.Text = ""
        End If

        If stSERV_INC.Geracao = Galnelia.Comum.Servicos.TipoGeracao.Automatico Then
            txtDIA_VENCIMENTO.Enabled = False
            txtDIA_VENCIMENTO.Text = ""
        Else
            txtDIA_VENCIMENTO.Enabled = chkUTLIZAR_ESPECIAIS.Checked
        End If
        chkBLOQUEAR_ACESSO.Enabled = chkUTLIZAR_ESPECIAIS.Checked

        chkBLOQUEAR_ACESSO_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Unchecking special values first means every newly selected service starts from its defaults,
    ''' and that raises CheckedChanged if the box was checked.
    ''' </summary>
    Private Sub cboTIPO_SERVICO_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTIPO_SERVICO.SelectedIndexChanged

        Dim classeServ As New Galnelia.Comum.Servicos(DLLSessao)

        chkUTLIZAR_ESPECIAIS.Checked = False

        If Me.cboTIPO_SERVICO.Items.Count = 0 Then Exit Sub

        ' If the lookup fails, the text boxes keep their previous contents and stSERV_INC keeps
        ' the previous service.
        If classeServ.LocalizarServico(CInt(Me.cboTIPO_SERVICO.SelectedValue.ToString), stSERV_INC) Then
            Me.txtVALOR.Text = stSERV_INC.Valor.ToString("0.00")
            Me.txtDIA_VENCIMENTO.Text = stSERV_INC.DiaVencimento.ToString
            Me.txtTOLERANCIA.Text = stSERV_INC.BloquearTolerancia.ToString
            Me.txtDESCONTO.Text = AcertaSeparador(stSERV_INC.Desconto.ToString)
        End If

        ' A stored due day of 0 is shown as an empty box rather than "0".
        If stSERV_INC.DiaVencimento = 0 Then Me.txtDIA_VENCIMENTO.Text = ""

        ' A nonzero tolerance turns on access blocking. For example, "5" checks the box and "0"
        ' clears it.
        If Me.txtTOLERANCIA.Text <> "0" Then
            chkBLOQUEAR_ACESSO.Checked = True
        Else
            chkBLOQUEAR_ACESSO.Checked = False
        End If

        ' Called directly so the enabled states are refreshed even when the checkbox value did not
        ' change and raised no event.
        chkUTLIZAR_ESPECIAIS_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub chkBLOQUEAR_ACESSO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBLOQUEAR_ACESSO.CheckedChanged
        ' Tolerance is editable only when both blocking and special values are checked, and it is
        ' cleared only when both are unchecked.
        txtTOLERANCIA.Enabled = (chkBLOQUEAR_ACESSO.Checked And chkUTLIZAR_ESPECIAIS.Checked)

        If Not chkBLOQUEAR_ACESSO.Checked And Not chkUTLIZAR_ESPECIAIS.Checked Then txtTOLERANCIA.Text = ""
    End Sub

    Private Sub btnINC_VEI_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINC_VEI_FECHAR.Click
        Me.pnlINC_SERVICO.Visible = False
    End Sub

    ''' <summary>
    ''' Hiding the panel also hides the date calendar, which may be open on top of it.
    ''' </summary>
    Private Sub pnlINC_SERVICO_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlINC_SERVICO.VisibleChanged
        If Not Me.pnlINC_SERVICO.Visible Then
            Me.mc.Visible = False
        End If
    End Sub

    Private Sub txtVALOR_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVALOR.LostFocus
        Me.txtVALOR.Text = AcertaSeparador(Me.txtVALOR.Text)

        ' The first 10 characters are kept to fit MaxLength 10. For example, "123456789,00" (12
        ' characters) becomes "123456789,".
        If Me.txtVALOR.Text.Length > 10 Then
            Me.txtVALOR.Text = Me.txtVALOR.Text.Substring(0, 10)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same separator normalisation and 10-character cut as txtVALOR.
    ''' </summary>
    Private Sub txtDESCONTO_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDESCONTO.LostFocus
        Me.txtDESCONTO.Text = AcertaSeparador(Me.txtDESCONTO.Text)

        If Me.txtDESCONTO.Text.Length > 10 Then
            Me.txtDESCONTO.Text = Me.txtDESCONTO.Text.Substring(0, 10)
        End If
    End Sub

    ''' <summary>
    ''' Opens the panel in edit mode for the double-clicked service. The fields come from the
    ''' matching ListaEnvio entry, using the service's stored values unless the entry uses special
    ''' values.
    ''' </summary>
    Private Sub dgvSERVICOS_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSERVICOS.CellDoubleClick
        If dgvSERVICOS.CurrentRow Is Nothing Then Exit Sub

        'pega ID da linha corrente
        Dim ID As Integer = CInt(dgvSERVICOS.CurrentRow.Cells(3).Value.ToString)
        Dim classeServico As New Galnelia.Comum.Servicos(DLLSessao)
        Dim stuServico As New Galnelia.Comum.Servicos.stuSERVICO

        For Each X In ListaEnvio
            If X.ServicoID = ID Then
                classeServico.LocalizarServico(X.ServicoID, stuServico)
                'preenche campos da tela
                cboTIPO_SERVICO.SelectedValue = X.ServicoID
                mskDATA_INI.Text = X.DataInicio.ToString("dd/MM/yyyy")
                If X.UsaValoresEspeciais Then
                    chkUTLIZAR_ESPECIAIS.Checked = True
                    stuServico.DiaVencimento = X.DiaVencimento
                    stuServico.Valor = X.Valor
                    stuServico.Desconto = X.Desconto
                    stuServico.BloquearTolerancia = X.BloquearTolerancia
                    stuServico.BloquearAcesso = X.BloquearAcesso
                End If
                txtDIA_VENCIMENTO.Text = stuServico.DiaVencimento.ToString
                txtVALOR.Text = AcertaSeparador(stuServico.Valor)
                txtDESCONTO.Text = AcertaSeparador(stuServico.Desconto)
                txtTOLERANCIA.Text = stuServico.BloquearTolerancia.ToString
                chkBLOQUEAR_ACESSO.Checked = stuServico.BloquearAcesso

                ' Both handlers are called explicitly so the enabled and cleared states match the
                ' loaded values, even where setting a checkbox raised no event.
                chkBLOQUEAR_ACESSO_CheckedChanged(Nothing, Nothing)
                chkUTLIZAR_ESPECIAIS_CheckedChanged(Nothing, Nothing)

                pnlINC_SERVICO.Visible = True
                ' The combo is locked so the edited entry keeps the service ID used to find its
                ' grid row and list entry.
                cboTIPO_SERVICO.Enabled = False
            End If
        Next
        ' Set after the loop, so ConsisteDados skips the duplicate check and the OK handler takes
        ' the update branch.
        btnINCLUIR.Tag = "1"

    End Sub

    ''' <summary>
    ''' Deletes every stored link of the person and reinserts each ListaEnvio entry. It stops at the
    ''' first insertion error after showing a message and focusing a field, so entries already
    ''' inserted remain and later ones are not written.
    ''' </summary>
    Private Sub btnCONCLUIR_Click_1(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click

        Dim ClassePessoaServico As New Galnelia.Comum.PessoasServicos(DLLSessao)
        Dim classeServico As New Galnelia.Comum.Servicos(DLLSessao)
        Dim stuServico As New Galnelia.Comum.Servicos.stuSERVICO
        Dim ResultadoExlusao As Galnelia.Comum.PessoasServicos.ResultadoExclusaoPessoasServicos
        Dim ResultadoEnvio As Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos

        'exclui os serviços do usuario
        ResultadoExlusao = ClassePessoaServico.ExcluirPessoaServico(xID_PESSOA)
        ' Only a missing person stops the save here; every other deletion result continues to the
        ' reinsert.
        Select Case ResultadoExlusao
            Case Galnelia.Comum.PessoasServicos.ResultadoExclusaoPessoasServicos.PessoaNaoEncontrada
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Critical)
                Exit Sub
        End Select

        'insere todos os servicos do usuario
        For Each x In ListaEnvio
            ' Entries whose service no longer exists are skipped without a message.
            If classeServico.LocalizarServico(x.ServicoID, stuServico) Then
                ResultadoEnvio = ClassePessoaServico.IncluirPessoaServico(x)
                Select Case ResultadoEnvio
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.DataInicioPreenchaCorretamente
                        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Data Início"), MsgBoxStyle.Exclamation)
                        mskDATA_INI.Focus()
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.DescontoPositivo
                        MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & DLLSessao.TraduzPalavra("Desconto") & " " & DLLSessao.TraduzPalavra("deve ser positivo").ToLower, MsgBoxStyle.Exclamation)
                        txtDESCONTO.Focus()
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.DiaVencimentoPreenchaCorretamente
                        MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Dia do Vencimento") & " " & DLLSessao.TraduzPalavra("corretamente"), MsgBoxStyle.Exclamation)
                        txtDIA_VENCIMENTO.Focus()
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.PessoaNaoEncontrada
                        MsgBox(DLLSessao.TraduzPalavra("Pessoa não encontrada"), MsgBoxStyle.Exclamation)
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.PessoaServicoJaExiste
                        MsgBox(DLLSessao.TraduzPalavra("Serviço já cadastrado"), MsgBoxStyle.Exclamation)
                        pnlINC_SERVICO.Visible = True
                        cboTIPO_SERVICO.Focus()
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.PessoaServicoNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Selecione um serviço corretamente"), MsgBoxStyle.Exclamation)
                        pnlINC_SERVICO.Visible = True
                        cboTIPO_SERVICO.Focus()
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.UsuarioNãoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                        Exit Sub
                    Case Galnelia.Comum.PessoasServicos.ResultadoGravacaoPessoasServicos.ValorPositivo
                        MsgBox(DLLSessao.TraduzPalavra("O campo") & " " & DLLSessao.TraduzPalavra("Valor") & " " & DLLSessao.TraduzPalavra("deve ser positivo").ToLower, MsgBoxStyle.Exclamation)
                        txtVALOR.Focus()
                        Exit Sub
                End Select

            End If
        Next

        ' Receivables are generated only when the grid shows at least one service.
        If dgvSERVICOS.Rows.Count > 0 Then
            Dim ClasseContas As New Galnelia.Comum.ContasReceber(DLLSessao)
            ClasseContas.GerarContas(xID_PESSOA)
            ClasseContas = Nothing
        End If

        ' Closing raises FormClosing, whose check runs against the links just written.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, including cancel. It queries the stored links rather than ListaEnvio.
    ''' If the person's classification requires services and none are stored, closing is cancelled
    ''' and the form stays open.
    ''' </summary>
    Private Sub frmPESSOA_SERVICOS_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim classClassificacoes As New Galnelia.Comum.Classificacoes(DLLSessao)
        Dim classeconsultas As New Galnelia.Comum.Consultas(DLLSessao)

        If classClassificacoes.VerificarExigirServicos(Me.stuPessoa.ClassificacaoID) AndAlso Not classeconsultas.TemRegistros("select pessoa_id from pessoas_servicos where pessoa_id = " & Me.xID_PESSOA.ToString, 0) Then
            MsgBox(DLLSessao.TraduzPalavra("Para utilizar a classificação") & " '" & classClassificacoes.RetornaDescricao(Me.stuPessoa.ClassificacaoID) & "' " & DLLSessao.TraduzPalavra("é necessário vincular a pessoa a um serviço"), MsgBoxStyle.Exclamation)
            e.Cancel = True
        End If

    End Sub
End Class
