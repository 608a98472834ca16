' Lists the parking stations in a grid and lets the user search, add, edit and delete them, or
' open the help page. Load positions and translates the screen and turns the Include and Delete
' buttons on or off from the user's registration restrictions. Shown then fills the grid through
' Atualiza_Grade, which builds a display table from the estacoes query, formats its columns and
' reapplies the quick-search filter. Adding and editing both open frmESTACOES_DADOS. Deleting, by
' button or Delete key, needs a password check and a confirmation, deletes row by row and then
' refreshes the grid.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.Text

Public Class frmESTACOES

    ''' <summary>
    ''' The grid is filled only after the form is displayed, so Ajusta_Tela in Load has already run.
    ''' </summary>
    Private Sub frmESTACOES_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Atualiza_Grade()

    End Sub

    Private Sub frmESTACOES_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmESTACOES_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Cursor.Current = Cursors.WaitCursor

        Ajusta_Tela()

        Cursor.Current = Cursors.Default

    End Sub

    Sub Ajusta_Tela()
        Try
            Me.Top = 10
            Me.Left = 10

            DLLSessao.TraduzTela(Me, ToolTipEstacoes)

            Me.Text &= " " & DLLSessao.TraduzPalavra("Estações")

            ' Label2 is placed after translation so it sits 8 pixels to the right of Label1's
            ' final width.
            Label2.Left = Label1.Left + Label1.Width + 8

            txtPESQUISA_RAPIDA.TextoPadrao = DLLSessao.TraduzPalavra("Pesquisa Rápida")

            Dim rest As New RestricoesCadastros(DLLSessao)

            ' Each button is enabled only when no restriction is recorded for this user and action
            ' on the station data screen.
            btnINCLUIR.Enabled = Not rest.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.frmESTACOES_DADOS, RestricoesCadastros.TiposAcao.Incluir)
            btnEXCLUIR.Enabled = Not rest.VerificaRestricaoCadastro(DLLSessao.DadosUsuario.ID, RestricoesCadastros.TiposTelasCadastro.frmESTACOES_DADOS, RestricoesCadastros.TiposAcao.Excluir)

        Catch ex As Exception
            ' Any failure here ends the whole application with End, not just this form.
            MsgBox("Erro ao redimensionar a tela" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            End
        End Try
    End Sub

    Public Sub Atualiza_Grade()

        ' Clearing the source first makes the grid regenerate its columns, so indexes 0 to 3 match
        ' the four columns built in DadosGrade.
        dgvGRADE.DataSource = Nothing

        With dgvGRADE
            .DataSource = DadosGrade()
            ' Column 0 holds the station id; it stays hidden but is read by double-click and
            ' delete.
            .Columns(0).Visible = False
            .Columns(1).HeaderText = "Nome"
            .Columns(2).HeaderText = "Endereço"
            .Columns(3).HeaderText = "Último Login"
            .Columns(1).Width = 200
            .Columns(2).Width = 200
            .Columns(3).Width = 210
        End With

        ' Reapplying the filter keeps the current search text in effect after every refresh. It
        ' must come after binding, because AplicaFiltro reads the table from DataSource.
        AplicaFiltro()

        DLLSessao.TraduzGrid(dgvGRADE)

    End Sub

    Private Function DadosGrade() As DataTable

        'tabela que será retornada
        Dim tabela As DataTable
        ' Builds a display table of id, name, joined address and last login. Only id is Integer,
        ' so AplicaFiltro searches the other three columns.
        Dim endereco_tabela = New DataTable

        Dim usu As New Usuarios(DLLSessao)
        Dim con As New Consultas(DLLSessao)

        ' instrucao first holds the SQL, then is reused for each row's address; auxiliar holds the
        ' last-login text.
        Dim instrucao As New StringBuilder
        Dim auxiliar As New StringBuilder

        instrucao.Append("SELECT ID, nome, endereco, bairro, cidade, login_usu_id, login_data ")
        instrucao.Append("FROM estacoes ")
        instrucao.Append("ORDER BY nome ")
        tabela = con.RetornaTabela(instrucao.ToString)

        With endereco_tabela.Columns
            .Add("id", GetType(Integer))
            .Add("nome", GetType(String))
            .Add("endereco", GetType(String))
            .Add("ultimo_login", GetType(String))
        End With

        For Each linha As DataRow In tabela.Rows

            instrucao.Clear()

            ' A DBNull endereco becomes an empty string. The separator is added only when text
            ' already exists, e.g. endereco "Rua A", null bairro and cidade "X" give "Rua A - X",
            ' while an empty endereco with bairro "B" gives just "B".
            instrucao.Append(linha("endereco").ToString)

            If Not IsDBNull(linha("bairro")) Then
                If instrucao.Length <> 0 Then
                    instrucao.Append(" - ")
                End If
                instrucao.Append(linha("bairro"))
            End If

            If Not IsDBNull(linha("cidade")) Then
                If instrucao.Length <> 0 Then
                    instrucao.Append(" - ")
                End If
                instrucao.Append(linha("cidade").ToString)
            End If

            auxiliar.Clear()

            ' With a login user the text becomes "Name - dd/MM/yyyy HH:mm"; without one it stays
            ' an empty string.
            If Not IsDBNull(linha("login_usu_id")) Then
                auxiliar.Append(usu.RetornaNome(CInt(linha("login_usu_id"))))
                auxiliar.Append(" - ")
                auxiliar.Append(CDate(linha("login_data")).ToString("dd/MM/yyyy HH:mm"))
            End If

            endereco_tabela.Rows.Add(linha("id"), linha("nome"), instrucao.ToString, auxiliar.ToString)
        Next

        Return endereco_tabela

    End Function

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        ' Also reached from btnALTERAR with Nothing arguments, which works because sender and e
        ' are never used.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' The data form is opened first so that Carrega_dados runs on the instance being shown.
        Abre_Form(frmESTACOES_DADOS)

        Dim Codigo_Selecionado As Integer = CInt(dgvGRADE.CurrentRow.Cells(0).Value)

        frmESTACOES_DADOS.Carrega_dados(Codigo_Selecionado)

    End Sub

    Private Sub btnEXCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnEXCLUIR.Click

        Dim msg As String = "        "

        If dgvGRADE.SelectedRows.Count = 0 Then
            Beep()
            Exit Sub
        ElseIf dgvGRADE.SelectedRows.Count = 1 Then
            msg = DLLSessao.TraduzPalavra("Deseja excluir o") & " '" & dgvGRADE.SelectedRows.Item(0).Cells(1).Value.ToString & "' ? "
        Else
            msg = DLLSessao.TraduzPalavra("Deseja excluir todos os registros selecionados?")
        End If

        ' The password is checked before the confirmation; a failed check cancels silently.
        If Testa_Senha(Usuarios.TipoSenha.Exclusão) = False Then
            Exit Sub
        End If

        If MessageBox.Show(msg, DLLSessao.TituloAplicacao, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            Cursor.Current = Cursors.WaitCursor
            ' The button stays disabled during deletion, which also blocks the Delete key through
            ' dgvGRADE_KeyDown.
            btnEXCLUIR.Enabled = False

            Dim datEXCLUSAO = New Estacoes(DLLSessao)
            Dim Resultado As Estacoes.ResultadoExclusaoEstacao

            ' Rows are deleted one at a time. The first result other than OK shows its message and
            ' stops the loop, so rows already deleted stay deleted and later rows are not tried.
            ' The grid is refreshed in either case.
            For Each cod As DataGridViewRow In dgvGRADE.SelectedRows
                Resultado = datEXCLUSAO.ExcluirEstacao(CInt(cod.Cells(0).Value))
                Select Case Resultado
                    Case Estacoes.ResultadoExclusaoEstacao.RegistroEmTickets
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir esta") & " " & DLLSessao.TraduzPalavra("estação").ToLower & ", " & DLLSessao.TraduzPalavra("pois há registros em") & " " & DLLSessao.TraduzPalavra("tickets") & " " & DLLSessao.TraduzPalavra("ligados à ela"), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacoes.ResultadoExclusaoEstacao.OK
                        'Não faz nada
                    Case Estacoes.ResultadoExclusaoEstacao.RegistroEmLancamentosCaixas
                        MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir esta") & " " & DLLSessao.TraduzPalavra("estação").ToLower & ", " & DLLSessao.TraduzPalavra("pois há lançamentos de caixa") & " " & DLLSessao.TraduzPalavra("ligados à ela"), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacoes.ResultadoExclusaoEstacao.RegistroNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
                        Exit For
                    Case Estacoes.ResultadoExclusaoEstacao.UsuarioNaoEncontrado
                        MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
                        Exit For
                End Select
            Next

            Atualiza_Grade()

            btnEXCLUIR.Enabled = True

            Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click

        Abre_Form(frmESTACOES_DADOS)

    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click

        dgvGRADE_CellDoubleClick(Nothing, Nothing)

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub dgvGRADE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGRADE.KeyDown
        ' The Delete key follows the same restriction as the button by checking whether the button
        ' is enabled.
        If Not btnEXCLUIR.Enabled Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            btnEXCLUIR_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub txtPESQUISA_RAPIDA_Pesquisa(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPESQUISA_RAPIDA.Pesquisa

        AplicaFiltro()

    End Sub

    Private Sub AplicaFiltro()

        Dim dt As DataTable = CType(dgvGRADE.DataSource, DataTable)
        ' Emptiness is tested on the raw text, but the expression uses the text returned by
        ' CorrigeCharsRowFilter.
        Dim textoFiltro As String = CorrigeCharsRowFilter(txtPESQUISA_RAPIDA.Text)

        If Not String.IsNullOrEmpty(txtPESQUISA_RAPIDA.Text) Then

            Dim textSearchQuery = New StringBuilder()

            For Each coluna As DataColumn In dt.Columns

                If coluna.DataType Is GetType(String) Then
                    If textSearchQuery.Length > 0 Then
                        textSearchQuery.Append(" or ")
                    End If
                    ' For example, "ana" gives "nome like '%ana%' or endereco like '%ana%' or
                    ' ultimo_login like '%ana%'".
                    textSearchQuery.Append(coluna.ColumnName & " like '%" & textoFiltro & "%'")
                End If

            Next

            dt.DefaultView.RowFilter = textSearchQuery.ToString

        Else
            ' An empty search clears the filter so every row shows again.
            dt.DefaultView.RowFilter = ""
        End If

        dgvGRADE.DataSource = dt

    End Sub

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("estaes.html")
    End Sub

End Class
