' Provides a form for configuring the fixed-width layout used to import people: each layout entry
' maps a field to a start position and a length. Load creates the ImportacaoPessoas helper,
' translates the screen, fills the field combo and the grid, then draws the column ruler. Clicking
' a grid row loads it into the editors and enables them. Saving or deleting goes through
' ImportacaoPessoas and reloads the grid, which disables the editors again. Selecting text in the
' sample-file preview can fill the start and length after btnSEL shows the hint panel.
Imports Galnelia.Comum
Imports Galnelia.Estacionamento
Imports System.IO
Imports System.Text

Public Class frmIMPORTAR_PESSOAS_CONFIG

    Private m_mensagem As String
    ''' <summary>
    ''' Set once the screen is translated; the Resize handler does nothing until then, so layout
    ''' events raised before Load finishes leave the ruler labels alone.
    ''' </summary>
    Private m_traduziuTela As Boolean
    Private m_importacaoPessoa As ImportacaoPessoas

    Private Sub AjustarTela()
        DLLSessao.TraduzTela(Me, toolTipImportacao)
        m_traduziuTela = True

        ' This long counter text is replaced by the Resize handler, which Load calls at its end.
        lblCONT_CARACTERES.Text = "123456789|123456789|123456789|123456789|123456789|123456789|123456789|123456789|123456789|123456789|"

        ' The sample file's path comes from the "ImpPesArquivo" setting. If the file does not
        ' exist, the preview stays empty.
        Dim nomeArquivoConfig As String = DLLSessao.LerConfig("ImpPesArquivo")

        If (File.Exists(nomeArquivoConfig)) Then
            Try
                Dim sr As StreamReader = New StreamReader(nomeArquivoConfig)

                ' Loads the file's first 11 lines into the preview, each followed by CR LF, so
                ' column positions can be read against the ruler.
                For i As Integer = 0 To 10
                    txtARQUIVO.Text &= sr.ReadLine() & vbCrLf
                Next

                sr.Close()
            Catch ex As Exception
                Throw
            End Try
        End If

        m_mensagem = DLLSessao.TraduzPalavra("Selecione no arquivo o local")

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from layout_importacao_pessoa ordered by position. The stored numeric
    ''' field id goes into a hidden column, and ImportacaoPessoas supplies the readable field name.
    ''' </summary>
    Private Sub AtualizarGrade()

        Dim consulta As Consultas = New Consultas(DLLSessao)
        Dim SQL As StringBuilder = New StringBuilder()
        Dim tabela As DataTable = New DataTable()
        Dim tabelaFinal As DataTable = New DataTable()

        SQL.Append("SELECT campo, posicao, tamanho ")
        SQL.Append("FROM layout_importacao_pessoa ")
        SQL.Append("ORDER BY posicao")

        tabela = consulta.RetornaTabela(SQL.ToString())

        With tabelaFinal
            .Columns.Add("Campo_id")
            .Columns.Add("Campo")
            .Columns.Add("Posicao")
            .Columns.Add("Tamanho")

            For Each itemRow As DataRow In tabela.Rows
                .Rows.Add(itemRow("campo").ToString(), m_importacaoPessoa.RetornarDescricaoCampo(CInt(itemRow("campo"))), itemRow("posicao").ToString(), itemRow("tamanho").ToString())
            Next

            ' A trailing "<Adicionar>" row with an empty id is what the user clicks to enter a new
            ' layout entry.
            .Rows.Add("", "<" & DLLSessao.TraduzPalavra("Adicionar") & ">", "", "")
        End With

        With dgvGRADE

            .DataSource = tabelaFinal

            .Columns("Campo_id").HeaderText = "campo_id"
            .Columns("Campo").HeaderText = DLLSessao.TraduzPalavra("Campo")
            .Columns("Posicao").HeaderText = DLLSessao.TraduzPalavra("Posição")
            .Columns("Tamanho").HeaderText = DLLSessao.TraduzPalavra("Tamanho")

            .Columns("Campo_id").Visible = False
            .Columns("Campo").Width = 250
            .Columns("Posicao").Width = 100
            .Columns("Tamanho").Width = 100

        End With

        ' The editors stay disabled after each reload until a grid row is clicked.
        HabilitarDesabilitarCampos(False)

    End Sub

    Private Sub EncherCombos()

        Dim SQL As StringBuilder = New StringBuilder()
        Dim campoTextoCombo As String

        ' Rebinding the combo would lose what it showed. The current text is kept, matched exactly
        ' against the new list, and restored as plain text when no item matches.
        With cboCAMPO
            campoTextoCombo = .Text
            .DataSource = m_importacaoPessoa.RetornarCamposLayout()
            .DisplayMember = "nome"
            .ValueMember = "id"
            .SelectedIndex = cboCAMPO.FindStringExact(campoTextoCombo)

            If (.SelectedIndex = -1) Then
                .Text = campoTextoCombo
            End If
        End With

    End Sub

    ''' <summary>
    ''' Requires a selected field and integer start and length values. Zero and negative numbers
    ''' pass; text such as "abc" fails TryParse and returns False.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        If (cboCAMPO.SelectedIndex = -1) Then
            Return False
        End If

        Dim valor As Integer

        If (txtINI.Text.Trim() = String.Empty Or Not Integer.TryParse(txtINI.Text, valor)) Then
            Return False
        End If

        If (txtTAM.Text.Trim() = String.Empty Or Not Integer.TryParse(txtTAM.Text, valor)) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Validates the input, builds a DadosLayout from the editors, then inserts or alters the
    ''' entry.
    ''' </summary>
    Private Function SalvarDados() As Boolean

        Dim dadosLayout As ImportacaoPessoas.DadosLayout = New ImportacaoPessoas.DadosLayout()

        If (Not ConsistirDados()) Then
            Return False
        End If

        dadosLayout.Campo = CInt(cboCAMPO.SelectedValue)
        dadosLayout.Posicao = CInt(txtINI.Text)
        dadosLayout.Tamanho = CInt(txtTAM.Text)

        If (dgvGRADE.CurrentRow Is Nothing) Then
            Beep()
            Return False
        End If

        Dim resultado As ImportacaoPessoas.ResultadoGravacaoLayout

        ' The id in the current row's first cell decides the call: the blank id of the
        ' "<Adicionar>" row leads to IncluirCampo, any other value to AlterarCampo.
        If (dgvGRADE.CurrentRow.Cells(0).Value Is "") Then
            resultado = m_importacaoPessoa.IncluirCampo(dadosLayout)
        Else
            resultado = m_importacaoPessoa.AlterarCampo(dadosLayout)
        End If

        ' Only the duplicate-field and duplicate-position results are treated as failures. Any
        ' other result counts as saved.
        Select Case resultado
            Case ImportacaoPessoas.ResultadoGravacaoLayout.CpoJaIncluiado
                Return False
            Case ImportacaoPessoas.ResultadoGravacaoLayout.PosicaoJaIncluiada
                Return False
        End Select

        Return True

    End Function

    Private Sub HabilitarDesabilitarCampos(ByVal habilitar As Boolean)

        cboCAMPO.Enabled = habilitar
        txtINI.Enabled = habilitar
        txtTAM.Enabled = habilitar
        btnSALVAR.Enabled = habilitar
        btnEXCLUIR.Enabled = habilitar
        btnSEL.Enabled = habilitar

    End Sub

    ''' <summary>
    ''' Order matters: the helper must exist before the combo and grid use it, and AjustarTela sets
    ''' the flag the Resize call checks.
    ''' </summary>
    Private Sub frmIMPORTAR_PESSOAS_CONFIG_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        m_importacaoPessoa = New ImportacaoPessoas(DLLSessao)

        AjustarTela()
        EncherCombos()
        AtualizarGrade()
        frmIMPORTAR_PESSOAS_CONFIG_Resize(Nothing, Nothing)

    End Sub

    Private Sub dgvGRADE_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGRADE.CellClick

        If (dgvGRADE.CurrentRow Is Nothing) Then
            Beep()
            Return
        End If

        ' The blank-id row resets the editors to the first field and empty numbers. A stored row
        ' copies its id, position (cell 2) and length (cell 3).
        With dgvGRADE.CurrentRow()
            If (.Cells(0).Value Is String.Empty) Then
                cboCAMPO.SelectedIndex = 0
                txtINI.Text = String.Empty
                txtTAM.Text = String.Empty
            Else
                cboCAMPO.SelectedValue = CInt(.Cells(0).Value)
                txtINI.Text = .Cells(2).Value.ToString
                txtTAM.Text = .Cells(3).Value.ToString
            End If
        End With

        HabilitarDesabilitarCampos(True)
    End Sub

    Private Sub btnEXCLUIR_Click(sender As Object, e As EventArgs) Handles btnEXCLUIR.Click

        If Not dgvGRADE.CurrentRow.Cells(0).Value.ToString() Is "" Then
            ' Deletes by the field chosen in the combo. The grid is then cleared and reloaded,
            ' which also disables the editors.
            m_importacaoPessoa.ExcluirCampo(CInt(cboCAMPO.SelectedValue))
            cboCAMPO.SelectedIndex = -1
            txtINI.Text = ""
            txtTAM.Text = ""
            AtualizarGrade()
        End If

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnSALVAR_Click(sender As Object, e As EventArgs) Handles btnSALVAR.Click

        If (Not ConsistirDados()) Then
            Return
        End If

        ' After a successful save the grid reloads and the editors reset, ready for another entry.
        If (SalvarDados()) Then
            AtualizarGrade()
            cboCAMPO.SelectedIndex = 0
            txtINI.Text = String.Empty
            txtTAM.Text = String.Empty

        End If

    End Sub

    Private Sub frmIMPORTAR_PESSOAS_CONFIG_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        If (Not m_traduziuTela) Then Return

        ' Builds two matching rulers ten characters per step: the counter repeats "|123456789" and
        ' the upper label shows "+10", "+20" and so on. The two-digit form drops one space so each
        ' step stays ten characters. Each step adds 70 pixels until the width reaches the
        ' preview's. For a 300-pixel preview, widths go 70, 140, 210, 280, 350, giving marks +10
        ' to +40 and a 49-character counter. Both labels are then clipped to 300.
        Dim i As Integer = 1

        lblPOSICOES_DEZ_EM_DEZ.Text = "         "
        lblCONT_CARACTERES.Text = "123456789"
        lblPOSICOES_DEZ_EM_DEZ.Width = 70

        Do While (lblPOSICOES_DEZ_EM_DEZ.Width < txtARQUIVO.Width)
            If (Len(CStr(i)) = 1) Then
                lblPOSICOES_DEZ_EM_DEZ.Text = lblPOSICOES_DEZ_EM_DEZ.Text & "|   +" & i & "0   "
            Else
                lblPOSICOES_DEZ_EM_DEZ.Text = lblPOSICOES_DEZ_EM_DEZ.Text & "|  +" & i & "0   "
            End If
            lblCONT_CARACTERES.Text = lblCONT_CARACTERES.Text & "|123456789"
            lblPOSICOES_DEZ_EM_DEZ.Width = lblPOSICOES_DEZ_EM_DEZ.Width + 70
            i = i + 1
        Loop

        lblPOSICOES_DEZ_EM_DEZ.Width = txtARQUIVO.Width
        lblCONT_CARACTERES.Width = lblPOSICOES_DEZ_EM_DEZ.Width
    End Sub

    Private Sub txtARQUIVO_MouseUp(sender As Object, e As MouseEventArgs) Handles txtARQUIVO.MouseUp

        ' The hint panel works as a one-shot mode: btnSEL shows it, and the next mouse-up in the
        ' preview copies the selection into the start and length fields and hides it.
        If (pnlDICA.Visible) Then
            ' SelectionStart is zero-based and counts from the start of the whole preview, so the
            ' offset of the last line feed before it is subtracted, giving a one-based column like
            ' the ruler. For example, a selection starting at the fifth character of any line gives
            ' Início 5.
            Dim ini As Integer = txtARQUIVO.SelectionStart - txtARQUIVO.Text.Substring(0, txtARQUIVO.SelectionStart).LastIndexOf(ControlChars.Lf)
            ' The length is the raw selection length, so a selection crossing a line break also
            ' counts the CR and LF characters.
            Dim tam As Integer = txtARQUIVO.SelectionLength

            txtINI.Text = ini.ToString
            txtTAM.Text = tam.ToString
            pnlDICA.Visible = False
        End If

    End Sub

    Private Sub btnSEL_Click(sender As Object, e As EventArgs) Handles btnSEL.Click

        ' Chooses the connecting word for the hint by field type. The listed types use "da", the
        ' four vehicle entry and exit types use "do (a)", and all others use "do". The field's
        ' combo text is then appended.
        Select Case CType(cboCAMPO.SelectedValue, ImportacaoPessoas.TipoCampo)
            Case ImportacaoPessoas.TipoCampo.Estado
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.Admissao
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.TituloEleitor
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.Nascimento
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.UsaCotaAlmoco
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.EmitTicketAlmoco
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.CartaoDeCredito
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.ValidadeCartao
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case ImportacaoPessoas.TipoCampo.Veiculo1Entrada
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("do (a)") & " "

            Case ImportacaoPessoas.TipoCampo.Veiculo1Saida
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("do (a)") & " "

            Case ImportacaoPessoas.TipoCampo.Veiculo2Entrada
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("do (a)") & " "

            Case ImportacaoPessoas.TipoCampo.Veiculo2Saida
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("do (a)") & " "

            Case ImportacaoPessoas.TipoCampo.FoneCodigo
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("da") & " "

            Case Else
                lblDICA.Text = m_mensagem & " " & DLLSessao.TraduzPalavra("do") & " "
        End Select

        lblDICA.Text &= cboCAMPO.Text
        pnlDICA.Visible = True
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        ' Opens the help page specific to importing people through the session object.
        DLLSessao.AbrirAjudaEspecifica("importacaodepessoas.html")
    End Sub

End Class
