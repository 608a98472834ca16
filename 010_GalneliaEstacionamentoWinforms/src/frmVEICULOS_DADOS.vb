' Provides the form for creating or editing one vehicle (plate, brand, model, colour, type, notes)
' and the list of people linked to it. Load builds the people grid and fills the combos.
' CarregaDados can then switch the form to edit mode by setting VeiculoID. The Concluir handler
' validates the type, inserts or updates the vehicle, and then rewrites its person links from
' dtPessoas. The field dtPessoas is shared state: the Incluir and Remover buttons edit it, and the
' save step reads it.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.Estacionamento
Imports System.Windows.Forms

Public Class frmVEICULOS_DADOS
    ''' <summary>
    ''' Zero means a new vehicle. CarregaDados sets it for an edit, and a successful insert fills it
    ''' so the person links can be saved against the new record.
    ''' </summary>
    Private VeiculoID As Integer
    ''' <summary>
    ''' Holds the linked people as id, name and classification, in that column order. It is bound to
    ''' dgvGRADE and is the only source used when links are saved.
    ''' </summary>
    Private dtPessoas As DataTable

    Public ReadOnly Property IDVeiculo As Integer
        Get
            Return Me.VeiculoID
        End Get
    End Property
    ''' <summary>
    ''' Uses dtPessoas, which AjustaTela creates during Load, so the form must have loaded before
    ''' this is called. If the vehicle is not found, nothing changes and VeiculoID stays 0, so
    ''' Concluir would insert a new record.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)

        Dim obj As New Veiculos(DLLSessao)
        Dim objVeiculo As New Veiculos.stuVEICULO

        If obj.LocalizarVeiculo(xID, objVeiculo) Then
            'Carrega os dados do membro na tela para alterar
            Me.VeiculoID = xID
            txtPLACA.Text = objVeiculo.Placa
            cboMARCA.Text = objVeiculo.Marca
            cboMODELO.Text = objVeiculo.Modelo
            cboCOR.Text = objVeiculo.Cor
            txtOBS.Text = objVeiculo.Obs
            Procura_Item_Combo(cboTIPO, objVeiculo.TipoVeiculoID.ToString)

            ' The returned string is placed directly after "in", so it must already be a
            ' parenthesised id list. An empty string means the vehicle has no linked people and
            ' the query is skipped.
            Dim ligacoes As String = obj.RetornaLigacoesPessoas(xID)
            If ligacoes <> "" Then
                Dim objConsultas As New Consultas(DLLSessao)
                Using dtRESULTADO As DataTable = objConsultas.RetornaTabela("select p.id, p.nome, c.descricao as classif from pessoas p, classificacoes c where p.id in " & ligacoes & " and p.classificacao_id = c.id order by p.nome")
                    For Each drPESSOA As DataRow In dtRESULTADO.Rows
                        ' Rows are added by position, so the query's column order must match
                        ' dtPessoas (id, nome, classificacao), even though the alias names differ.
                        dtPessoas.Rows.Add(drPESSOA("id"), drPESSOA("nome"), drPESSOA("classif"))
                    Next
                End Using
                dgvGRADE.Columns(0).Visible = False
            End If

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
            txtPLACA.Focus()

            Dim objRestricoes As New RestricoesCadastros(DLLSessao)
            ' Concluir stays disabled for users with an edit restriction on vehicles. A new record
            ' never passes through here, so the button keeps its enabled state.
            btnCONCLUIR.Enabled = Not objRestricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.VEICULOS, RestricoesCadastros.TiposAcao.EDICAO)
        End If

    End Sub

    Private Sub frmVEICULOS_DADOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmVEICULOS_DADOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AjustaTela()
        EncheCombos()

        ' Binding a DataSource selects the first item by default, so all four combos are cleared
        ' to make a new record start blank.
        cboMODELO.SelectedIndex = -1
        cboMARCA.SelectedIndex = -1
        cboCOR.SelectedIndex = -1
        cboTIPO.SelectedIndex = -1

    End Sub

    Private Sub AjustaTela()
        ' A fixed offset is used only when the form is hosted inside another control.
        If Me.Parent IsNot Nothing Then
            Me.Location = New Point(30, 30)
        End If

        CentralizaObjeto(pnlPESSOAS, Me)

        ' Column order matters because the grid hides column 0 (id), btnREMOVER reads the id from
        ' Cells(0), and row additions are positional.
        dtPessoas = New DataTable
        dtPessoas.Columns.Add("id", GetType(Integer))
        dtPessoas.Columns.Add("nome", GetType(String))
        dtPessoas.Columns.Add("classificacao", GetType(String))
        dgvGRADE.DataSource = dtPessoas

        dgvGRADE.Columns(0).Visible = False

        dgvGRADE.Columns(1).HeaderText = "Nome"
        dgvGRADE.Columns(1).Width = 330

        dgvGRADE.Columns(2).HeaderText = "Classificação"
        dgvGRADE.Columns(2).Width = 150

        DLLSessao.TraduzTela(Me, ToolTipPessoas)
        Me.Text = Me.Text & " " & DLLSessao.TraduzPalavra("Veículos")

        ' Runs after TraduzTela so that Label1.Width reflects the translated text before the
        ' status label is placed beside it.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8
        DLLSessao.TraduzGrid(dgvGRADE)
    End Sub

    Private Sub EncheCombos()

        Dim objConsultas As New Consultas(DLLSessao)

        ' Each combo captures its text before rebinding and reselects it by exact match
        ' afterwards. Text with no match in the new list gives index -1.
        Dim sel As String = cboMARCA.Text
        cboMARCA.DataSource = objConsultas.RetornaTabela("select distinct marca from veiculos order by marca")
        cboMARCA.DisplayMember = "marca"
        cboMARCA.SelectedIndex = cboMARCA.FindStringExact(sel)

        sel = cboMODELO.Text
        cboMODELO.DataSource = objConsultas.RetornaTabela("select distinct modelo from veiculos order by modelo")
        cboMODELO.DisplayMember = "modelo"
        cboMODELO.SelectedIndex = cboMODELO.FindStringExact(sel)

        sel = cboCOR.Text
        cboCOR.DataSource = objConsultas.RetornaTabela("select distinct cor from veiculos order by cor")
        cboCOR.DisplayMember = "cor"
        cboCOR.SelectedIndex = cboCOR.FindStringExact(sel)

        EncheComboTipoVeiculo()

    End Sub

    Private Sub EncheComboTipoVeiculo()
        Dim objConsultas As New Consultas(DLLSessao)

        Dim sel As String = cboTIPO.Text
        ' ValueMember is set to id so that SelectedValue supplies TipoVeiculoID when the vehicle
        ' is saved.
        cboTIPO.DataSource = objConsultas.RetornaTabela("select id, descricao from tipos_veiculos order by ordem")
        cboTIPO.DisplayMember = "descricao"
        cboTIPO.ValueMember = "id"
        cboTIPO.SelectedIndex = cboTIPO.FindStringExact(sel)
    End Sub

    Private Sub lnkPESSOAS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPESSOAS.LinkClicked
        pnlPESSOAS.BringToFront()
        pnlPESSOAS.Visible = True
    End Sub

    Private Sub btnPESSOAS_FECHAR_Click(sender As Object, e As EventArgs) Handles btnPESSOAS_FECHAR.Click
        pnlPESSOAS.Visible = False
    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnCONCLUIR_Click(sender As Object, e As EventArgs) Handles btnCONCLUIR.Click
        Dim restricoes As RestricoesCadastros = New RestricoesCadastros(DLLSessao)

        ' Stops the save entirely if the registration password check fails.
        If Testa_Senha(Usuarios.TipoSenha.SenhaCadastro) = False Then Exit Sub

        ' FindStringExact is case-insensitive, so typing "fiat" when the list holds "Fiat" selects
        ' that item and the list's text is the one saved.
        cboMARCA.SelectedIndex = cboMARCA.FindStringExact(cboMARCA.Text)
        cboMODELO.SelectedIndex = cboMODELO.FindStringExact(cboMODELO.Text)
        cboCOR.SelectedIndex = cboCOR.FindStringExact(cboCOR.Text)

        ' A type not in the list is either rejected when the text is blank or created on the spot.
        ' For example, typing "Van" inserts a new type, and the reload then finds "Van" by text,
        ' giving SelectedValue its new id.
        If cboTIPO.FindStringExact(cboTIPO.Text) = -1 Then
            If cboTIPO.Text = "" Then
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o tipo de veículo corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cboTIPO.Focus()
                Exit Sub
            Else
                Dim objTiposVeiculos As New TiposVeiculos(DLLSessao)
                Dim objTipoVeiculo As New TiposVeiculos.stuTIPO_VEICULO
                objTipoVeiculo.Descricao = cboTIPO.Text

                ' OrElse means no insert is attempted when the user has an inclusion restriction
                ' on vehicle types. A blocked insert and a failed insert show the same warning.
                If restricoes.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.TIPOS_VEICULOS, RestricoesCadastros.TiposAcao.INCLUSAO) OrElse objTiposVeiculos.IncluirTipoVeiculo(objTipoVeiculo) <> TiposVeiculos.ResultadoGravacaoTipoVeiculo.OK Then
                    MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o tipo de veículo corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cboTIPO.Focus()
                    Exit Sub
                End If

                ' Reloading keeps the typed text selected, which is what gives SelectedValue a
                ' value for the CInt below.
                EncheComboTipoVeiculo()
            End If
        Else
            cboTIPO.SelectedIndex = cboTIPO.FindStringExact(cboTIPO.Text)
        End If

        Cursor.Current = Cursors.WaitCursor
        ' The button is disabled only while the insert or update runs, and is re-enabled before
        ' the result is examined.
        btnCONCLUIR.Enabled = False

        Dim obj As New Veiculos(DLLSessao)
        Dim objVeiculo As New Veiculos.stuVEICULO
        objVeiculo.Placa = txtPLACA.Text
        objVeiculo.Marca = cboMARCA.Text
        objVeiculo.Modelo = cboMODELO.Text
        objVeiculo.Cor = cboCOR.Text
        objVeiculo.Obs = txtOBS.Text
        objVeiculo.TipoVeiculoID = CInt(cboTIPO.SelectedValue)

        Dim res As Veiculos.ResultadoGravacaoVeiculo
        ' VeiculoID decides between insert and update.
        If VeiculoID = 0 Then
            res = obj.IncluirVeiculo(objVeiculo)
        Else
            res = obj.AlterarVeiculo(VeiculoID, objVeiculo)
        End If

        btnCONCLUIR.Enabled = True
        Cursor.Current = Cursors.Default

        ' Each failure code shows a translated message and, where one field is at fault, focuses
        ' it. The form stays open so the user can correct the data.
        Select Case res
            Case Veiculos.ResultadoGravacaoVeiculo.CampoCorInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Cor") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos"), MsgBoxStyle.Exclamation)
                cboCOR.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.CampoMarcaInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Marca") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos"), MsgBoxStyle.Exclamation)
                cboMARCA.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.CampoModeloInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Modelo") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos"), MsgBoxStyle.Exclamation)
                cboMODELO.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.CampoObservacoesInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Observações") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos"), MsgBoxStyle.Exclamation)
                txtOBS.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.CampoPlacaInvalido
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Placa") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos"), MsgBoxStyle.Exclamation)
                txtPLACA.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.CamposRepetidos
                MsgBox(DLLSessao.TraduzPalavra("Já existe um veículo cadastrado com esta placa"), MsgBoxStyle.Exclamation)
                txtPLACA.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.PreenchaCampoOBrigatorio
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " '" & DLLSessao.TraduzPalavra("Placa") & "'", MsgBoxStyle.Exclamation)
                txtPLACA.Focus()
            Case Veiculos.ResultadoGravacaoVeiculo.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case Veiculos.ResultadoGravacaoVeiculo.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case Veiculos.ResultadoGravacaoVeiculo.OK

                If VeiculoID = 0 Then
                    ' IncluirVeiculo returns only a result code, so the new id is looked up by
                    ' plate, which the CamposRepetidos case shows is unique.
                    VeiculoID = obj.RetornaID(objVeiculo.Placa)
                End If

                ' Links are replaced in full: all existing ones are deleted and every row now in
                ' dtPessoas is inserted again, so removals made in the grid take effect.
                obj.ApagaVeiculosPessoas(VeiculoID)

                For Each drPESSOAS As DataRow In dtPessoas.Rows
                    obj.IncluiVeiculosPessoas(VeiculoID, drPESSOAS("id"))
                Next

                ' The vehicle list is refreshed only if it has a window handle, meaning it has
                ' been created.
                If frmVEICULOS.IsHandleCreated Then frmVEICULOS.AtualizaGrade()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select

    End Sub

    Private Sub btnREMOVER_Click(sender As Object, e As EventArgs) Handles btnREMOVER.Click
        ' Nothing happens when the grid has no current row.
        If dgvGRADE.CurrentRow Is Nothing Then
            Exit Sub
        End If

        For Each dr As DataRow In dtPessoas.Rows
            ' Matches on the hidden id in column 0. Leaving the loop right after Remove keeps the
            ' enumeration from continuing over a collection that has just changed.
            If CInt(dr("id")) = CInt(dgvGRADE.CurrentRow.Cells(0).Value) Then
                dtPessoas.Rows.Remove(dr)
                Exit For
            End If
        Next
    End Sub

    Private Sub btnINCLUIR_Click(sender As Object, e As EventArgs) Handles btnINCLUIR.Click
        ' A result of 0 is treated as no person chosen.
        Dim PessoaID As Integer = AbrePessoasProcura(0)
        If PessoaID <> 0 Then

            ' The same person cannot be added twice. A duplicate shows a warning and nothing is
            ' added.
            For Each dr As DataRow In dtPessoas.Rows
                If CInt(dr("id")) = PessoaID Then
                    MsgBox(DLLSessao.TraduzPalavra("Esta pessoa já está na lista"), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next

            Dim obj As New Pessoas(DLLSessao)
            Dim objPESSOA As New Pessoas.stuPESSOA
            Dim objClassificacoes As New Classificacoes(DLLSessao)

            ' The row is added only if the person is found, using the classification's description
            ' rather than its id.
            If obj.LocalizarPessoa(PessoaID, objPESSOA) Then
                dtPessoas.Rows.Add(PessoaID, objPESSOA.Nome, objClassificacoes.RetornaDescricao(objPESSOA.ClassificacaoID))
            End If
        End If
    End Sub

    Private Sub frmVEICULOS_DADOS_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Focus is set again on Shown because the Focus call in CarregaDados can run before the
        ' form is visible.
        txtPLACA.Focus()
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("veculos.html")
    End Sub
End Class
