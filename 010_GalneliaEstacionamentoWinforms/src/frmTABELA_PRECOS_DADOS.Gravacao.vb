' Saves a price table and its price bands from this form, and drives the panel used to add or edit
' one band. btnCONCLUIR_Click first writes the table header through TabelaPrecos. It then writes
' each dtITENS row through TabelaPrecosItens, the deletions in m_listaIdFaixasExcluidos, the last
' band's repetition link and the chosen vehicle types, in that order, because each later step
' needs the table ID the header save provides. The band panel keeps its target in
' pnlFAIXA_PRECO.Tag: -1 for a new band, or the dtITENS row index when editing. Its layout depends
' on whether the band is the last, open-ended one.
Imports Galnelia.Estacionamento
Imports Galnelia.Estacionamento.TabelaPrecos
Imports Galnelia.Estacionamento.TabelaPrecosItens
Imports Galnelia.Comum

Partial Public Class frmTABELA_PRECOS_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only after the price-table password check and the general checks pass. A header error
    ''' from the library is shown and leaves the form open. Any other result counts as success and
    ''' goes on to the bands. A band error stops part way, with the header and the earlier bands
    ''' already saved.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If Testa_Senha(Comum.Usuarios.TipoSenha.TabelaPrecos) = False Then Exit Sub
        If ConsisteDadosGeral() = False Then Exit Sub

        Dim dllTabelaPrecos As TabelaPrecos = New TabelaPrecos(DLLSessao)
        Dim stuTABELA_PRECOS As TabelaPrecos.stuTABELA_PRECOS = New TabelaPrecos.stuTABELA_PRECOS
        Dim retorno As ResultadoGravacaoTabelaDePreco

        Dim dllTABELAITENS As TabelaPrecosItens = New TabelaPrecosItens(DLLSessao)
        Dim stuTABELAITENS As TabelaPrecosItens.stuTABELAITENS = New TabelaPrecosItens.stuTABELAITENS
        Dim retornoTABELAITENS As TabelaPrecosItens.ResultadoGravacaoItensTabelaPrecos

        Dim dllConsultas As Consultas = New Consultas(DLLSessao)

        stuTABELA_PRECOS.Descricao = txtDESCRICAO.Text.Trim()
        stuTABELA_PRECOS.Desativado = chkDESATIVADO.Checked

        ' An empty field leaves ValorMaximo or Tolerancia as the new structure holds it. CDbl and
        ' CByte throw on non-numeric text, and CByte also throws outside 0 to 255, e.g. a
        ' tolerance of 300.
        If txtVALOR_MAXIMO.Text <> "" Then stuTABELA_PRECOS.ValorMaximo = CDbl(txtVALOR_MAXIMO.Text)
        If txtTOLERANCIA.Text <> "" Then stuTABELA_PRECOS.Tolerancia = CByte(txtTOLERANCIA.Text)
        ' Start and end are stored as the minute counts that Minutos returns for the masked text.
        stuTABELA_PRECOS.Inicio = modPUBLICO.Minutos(mskINICIO.Text)
        stuTABELA_PRECOS.Fim = modPUBLICO.Minutos(mskFIM.Text)

        ' Each day flag, holiday included, comes from _diasSemanaMarcados indexed by DiaSemana; a
        ' DiasNaoSelecionados result is handled below.
        stuTABELA_PRECOS.Segunda = _diasSemanaMarcados(DiaSemana.segunda)
        stuTABELA_PRECOS.Terca = _diasSemanaMarcados(DiaSemana.terca)
        stuTABELA_PRECOS.Quarta = _diasSemanaMarcados(DiaSemana.quarta)
        stuTABELA_PRECOS.Quinta = _diasSemanaMarcados(DiaSemana.quinta)
        stuTABELA_PRECOS.Sexta = _diasSemanaMarcados(DiaSemana.sexta)
        stuTABELA_PRECOS.Sabado = _diasSemanaMarcados(DiaSemana.sabado)
        stuTABELA_PRECOS.Domingo = _diasSemanaMarcados(DiaSemana.domingo)
        stuTABELA_PRECOS.Feriado = _diasSemanaMarcados(DiaSemana.feriado)
        ' DirectCast needs SelectedValue to hold a boxed BasearEm; a value of another type, such
        ' as a plain Integer, throws.
        stuTABELA_PRECOS.BasearEm = DirectCast(cboBASEAR.SelectedValue, Galnelia.Estacionamento.TabelaPrecos.BasearEm)

        ' With the tariff box unchecked, the ID is stored as 0 whatever the combo shows.
        If chkTARIFA.Checked Then
            stuTABELA_PRECOS.TarifaId = CInt(cboTARIFA.SelectedValue)
        Else
            stuTABELA_PRECOS.TarifaId = 0
        End If

        ' CInt of a null SelectedValue yields 0.
        stuTABELA_PRECOS.ConvenioId = CInt(cboCONVENIO.SelectedValue)
        stuTABELA_PRECOS.ReiniciarTarifaMeiaNoite = chkREINICIAR_TARIFA_MEIA_NOITE.Checked

        btnCONCLUIR.Enabled = False
        ' An xID_TABELA of 0 means the table is new and is inserted; otherwise the row with that
        ' ID is updated.
        If xID_TABELA = 0 Then
            retorno = dllTabelaPrecos.IncluirTabelaDePreco(stuTABELA_PRECOS)
        Else
            retorno = dllTabelaPrecos.AlterarTabelaDePreco(xID_TABELA, stuTABELA_PRECOS)
        End If

        btnCONCLUIR.Enabled = True

        ' Only the listed codes are errors; every other value falls to Case Else and is treated as
        ' saved.
        Select Case retorno
            Case Galnelia.Estacionamento.TabelaPrecos.ResultadoGravacaoTabelaDePreco.DescricaoCaracsInvalidos
                MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Descrição", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & modPRINCIPAL.MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()

            Case Galnelia.Estacionamento.TabelaPrecos.ResultadoGravacaoTabelaDePreco.DescricaoJaExistente
                MessageBox.Show(DLLSessao.TraduzPalavra("Já existe uma Tarifa cadastrado com esta Descrição", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()

            Case Galnelia.Estacionamento.TabelaPrecos.ResultadoGravacaoTabelaDePreco.DescricaoVazio
                MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Descrição", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtDESCRICAO.Focus()

            Case Galnelia.Estacionamento.TabelaPrecos.ResultadoGravacaoTabelaDePreco.RegistroNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Galnelia.Estacionamento.TabelaPrecos.ResultadoGravacaoTabelaDePreco.UsuarioNaoEncontrado
                MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case Galnelia.Estacionamento.TabelaPrecos.ResultadoGravacaoTabelaDePreco.DiasNaoSelecionados
                MessageBox.Show(DLLSessao.TraduzPalavra("Informe ao menos um dia no campo vigência", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Reopens the validity panel so the days can be picked again.
                pnlVIGENCIA.Visible = True
            Case Else

                If xID_TABELA = 0 Then
                    ' A new table's ID is looked up by the trimmed description just saved. Keeping
                    ' it in xID_TABELA also makes any later save from this form an update.
                    xID_TABELA = dllTabelaPrecos.RetornaID(stuTABELA_PRECOS.Descricao)
                End If

                btnCONCLUIR.Enabled = False

                Dim linha As Int32

                ' Every band is saved with the table ID, whether the table is new or existing;
                ' each row holds its structure in the "estrutura" column.
                For linha = 0 To dtITENS.Rows.Count - 1

                    stuTABELAITENS = CType(dtITENS.Rows(linha)("estrutura"), stuTABELAITENS)
                    stuTABELAITENS.TabelaPrecosID = xID_TABELA
                    retornoTABELAITENS = dllTABELAITENS.SalvarItemTabela(stuTABELAITENS)

                    ' On a band error the message names the field, AvisoInconsistencia receives
                    ' the row and the control, and the method returns with the button re-enabled.
                    Select Case retornoTABELAITENS
                        Case ResultadoGravacaoItensTabelaPrecos.AteCaracsInvalidos
                            MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Até", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & modPRINCIPAL.MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            AvisoInconsistencia(linha, mskATE)
                            btnCONCLUIR.Enabled = True
                            Exit Sub

                        Case ResultadoGravacaoItensTabelaPrecos.DeCaracsInvalidos
                            MessageBox.Show(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("De", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & modPRINCIPAL.MsgCaracteresInvalidos, DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            AvisoInconsistencia(linha, mskDE)
                            btnCONCLUIR.Enabled = True
                            Exit Sub

                        Case ResultadoGravacaoItensTabelaPrecos.DeVazio
                            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("De", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            AvisoInconsistencia(linha, mskDE)
                            btnCONCLUIR.Enabled = True
                            Exit Sub

                        Case ResultadoGravacaoItensTabelaPrecos.RegistroNaoEncontrado
                            MessageBox.Show(DLLSessao.TraduzPalavra("Registro não Encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            btnCONCLUIR.Enabled = True
                            Exit Sub

                        Case ResultadoGravacaoItensTabelaPrecos.UsuarioNaoEncontrado
                            MessageBox.Show(DLLSessao.TraduzPalavra("Usuário não Encontrado", False, False), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            btnCONCLUIR.Enabled = True
                            Exit Sub
                    End Select

                    ' A row with ID 0 is new. Its ID is read as the last band ID, so this call
                    ' must come straight after a successful SalvarItemTabela.
                    If stuTABELAITENS.ID = 0 Then
                        stuTABELAITENS.ID = dllTABELAITENS.RetornarUltimoIDFaixas()
                    End If

                    ' Writing the structure back keeps the new ID in the row, so a second save
                    ' updates the band instead of inserting it, and the repetition step below can
                    ' read it.
                    dtITENS.Rows(linha)("estrutura") = stuTABELAITENS
                Next

                ' Removed bands are deleted only after all remaining bands are saved.
                For Each id In m_listaIdFaixasExcluidos
                    Dim retornoExclusao = dllTABELAITENS.ExcluirItemTabela(id)

                    If retornoExclusao = ResultadoExclusaoItensTabelaPrecos.TarifaFaixaVinculada Then
                        MessageBox.Show(DLLSessao.TraduzPalavra("Não é possivel excluir a faixa pois ela já está sendo utilizada.", False, False),
                                   DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        btnCONCLUIR.Enabled = True
                        ' Exit Select leaves the outer Select Case. The remaining deletions, the
                        ' repetition link, the vehicle types and the closing are skipped, and the
                        ' form stays open.
                        Exit Select
                    End If
                Next

                ' The last row's "repetir" holds the order of the band it repeats from, with 0
                ' meaning no repetition. This needs at least one band: with none, the index is -1
                ' and throws.
                Dim ordemRepetir = CInt(dtITENS.Rows(dtITENS.Rows.Count - 1)("repetir"))

                ' After the loop, stuTABELAITENS holds the last row's structure with its ID, so an
                ' order of 0 clears the repetition on the last band.
                If (ordemRepetir = 0) Then
                    dllTABELAITENS.AlterarRepeticaoFaixa(stuTABELAITENS.ID, 0)
                ElseIf dtITENS.Rows.Count >= 2 Then
                    ' Finds the earlier band whose order matches. If none matches, no link is
                    ' written.
                    Dim linhaRepetida = dtITENS.Rows.Cast(Of DataRow)().
                        FirstOrDefault(Function(dr) CInt(dr("ordem")) = ordemRepetir)
                    If linhaRepetida IsNot Nothing Then
                        ' Rereads the last row and links its ID to the ID of the band it repeats.
                        ' Example: with orders 1, 2, 3 and repetir 2 on the last row, band 3 is
                        ' set to repeat band 2's ID.
                        stuTABELAITENS = CType(dtITENS.Rows(dtITENS.Rows.Count - 1)("estrutura"), stuTABELAITENS)
                        Dim estruturaRepetida As stuTABELAITENS = CType(linhaRepetida("estrutura"), stuTABELAITENS)
                        dllTABELAITENS.AlterarRepeticaoFaixa(stuTABELAITENS.ID, estruturaRepetida.ID)
                    End If
                End If

                AjustaSelecaoTipoVeiculos()

                ' primeiro apaga os tipos de veiculos da tabela
                dllTabelaPrecos.ApagaTabelaPrecoTipoVeiculo(xID_TABELA)

                ' Inclui os tipos de veiculos da tabela selecionados
                If optTIPO_VEICULO_LISTA.Checked Then
                    ' Inserts only when the list option is chosen. Column 0 of each checked
                    ' DataRowView is taken as the vehicle type ID.
                    Dim linhaTV As DataRowView
                    Dim intLinhas As Integer = lstTIPOS_VEICULOS.CheckedItems.Count - 1

                    For linha = 0 To intLinhas
                        linhaTV = CType(lstTIPOS_VEICULOS.CheckedItems(linha), DataRowView)
                        dllTabelaPrecos.IncluiTabelaPrecoTipoVeiculo(xID_TABELA, CInt(linhaTV(0)))
                    Next
                End If

                btnCONCLUIR.Enabled = True

                ' Refreshes the list form's grid through its default instance before this form
                ' closes.
                frmTABELA_PRECOS.Atualiza_Grade()
                Me.Close()

        End Select

    End Sub

    Private Sub btnVIGENCIA_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVIGENCIA_FECHAR.Click
        pnlVIGENCIA.Visible = False
    End Sub

    ''' <summary>
    ''' Checks the band panel before a band is kept, returning False and focusing the first wrong
    ''' field. Até is checked only while visible, i.e. for a band that is not the open-ended last
    ''' one. De equal to Até passes (08:00 to 08:00), while 09:00 to 08:00 fails on the minute
    ''' comparison.
    ''' </summary>
    Private Function ConsisteDadosFaixaPreco() As Boolean

        If ConsistirHoraFaixaItem(mskDE.Text) = False Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("De", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            mskDE.Focus()
            Return False
        End If

        If mskATE.Visible = True Then

            If ConsistirHoraFaixaItem(mskATE.Text) = False Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Até", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                mskATE.Focus()
                Return False
            End If

            If modPUBLICO.Minutos(mskDE.Text) > modPUBLICO.Minutos(mskATE.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("A Hora Inicial deve ser menor que a Hora Final", False, False), MsgBoxStyle.Exclamation)
                mskATE.Focus()
                Return False
            End If

        End If

        ' The trimmed values are written back into the boxes, so the checks and any later reads
        ' see the same text.
        txtVALOR.Text = txtVALOR.Text.Trim()
        txtFRACAO.Text = txtFRACAO.Text.Trim()
        txtREPETIR.Text = txtREPETIR.Text.Trim()

        If IsNumeric(txtVALOR.Text) = False OrElse CDbl(txtVALOR.Text) < 0 Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Valor", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
            txtVALOR.Focus()
            Return False
        End If

        ' This reads as (Text = "") = False, i.e. the field is not empty. Fração is optional and
        ' is checked by its text, not its checkbox; when given it must be numeric and above 1, so
        ' 1 fails and 1.5 passes.
        If txtFRACAO.Text = "" = False Then

            If IsNumeric(txtFRACAO.Text) = False Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Fração", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtFRACAO.Focus()
                Return False
            End If

            If CDbl(txtFRACAO.Text) <= 1 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Fração", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtFRACAO.Focus()
                Return False
            End If

        End If

        ' Repetition minutes are optional. When given they must be numeric and above 0, and not
        ' below the fração when one is set: fração 15 with 10 minutes fails, while 15 with 15
        ' passes.
        If txtREPETIR.Text = "" = False Then

            If IsNumeric(txtREPETIR.Text) = False Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Minutos", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtREPETIR.Focus()
                Return False
            End If

            If CDbl(txtREPETIR.Text) <= 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Minutos", False, False) & " " & DLLSessao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                txtREPETIR.Focus()
                Return False
            End If

            If txtFRACAO.Text = "" = False AndAlso CDbl(txtREPETIR.Text) < CDbl(txtFRACAO.Text) Then
                MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " " & DLLSessao.TraduzPalavra("Minutos", False, False) & " " & DLLSessao.TraduzPalavra("deve ser maior que o campo", False, False) & " " & DLLSessao.TraduzPalavra("Fração", False, False), MsgBoxStyle.Exclamation)
                txtREPETIR.Focus()
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Opens the panel for a new band, marked by Tag -1. The band starts with the Até field shown
    ''' and without the repetition choice.
    ''' </summary>
    Private Sub btnADICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADICIONAR.Click

        limpa_tela()
        mskDE.Text = BuscaProximoDe()

        AjustaCamposPanelItens(False)
        AjustaTamanhoPanelFaixaItem(False)

        pnlFAIXA_PRECO.Tag = -1

        ' Runs the checkbox handlers directly so the controls that depend on them follow the
        ' states limpa_tela just set.
        chkFRACAO_CheckedChanged(Nothing, Nothing)
        chkREPETIR_CheckedChanged(Nothing, Nothing)
        chkFAIXA_CheckedChanged(Nothing, Nothing)

        CarregarComboFaixas()

        pnlFAIXA_PRECO.Visible = True
        ' Repetition is switched off again after the handlers ran, since they may have changed it.
        chkREPETIR.Enabled = False
        txtREPETIR.Enabled = False
        ' With exactly one existing row the type keeps index 0 from limpa_tela; with any other
        ' count it becomes index 1.
        If dtITENS.Rows.Count <> 1 Then cboTIPO.SelectedIndex = 1

    End Sub

    ''' <summary>
    ''' Fills cboFAIXA with every band except the last (rows 0 to Count-2), using ordem as the value
    ''' and periodo as the text, so the last band can only point to an earlier one. With one row or
    ''' none the list is empty.
    ''' </summary>
    Private Sub CarregarComboFaixas()
        Dim stuTABELAITENS As New TabelaPrecosItens.stuTABELAITENS
        Dim dt As New DataTable()

        dt.Columns.Add("valor", GetType(Integer))
        dt.Columns.Add("descricao", GetType(String))

        For linha = 0 To dtITENS.Rows.Count - 2
            dt.Rows.Add(New Object() {
                CInt(dtITENS.Rows(linha).Item("ordem")), dtITENS.Rows(linha).Item("periodo").ToString()
            })
        Next

        cboFAIXA.DisplayMember = "descricao"
        cboFAIXA.ValueMember = "valor"
        cboFAIXA.DataSource = dt
    End Sub


    ''' <summary>
    ''' Returns the De field of the last row's structure; with an empty dtITENS the index is -1 and
    ''' throws.
    ''' </summary>
    Private Function BuscaProximoDe() As String
        Dim stuTABELAITEMS As TabelaPrecosItens.stuTABELAITENS
        'O proximo DE é o Ate do anterior
        stuTABELAITEMS = CType(dtITENS.Rows(dtITENS.Rows.Count - 1).Item("estrutura"), TabelaPrecosItens.stuTABELAITENS)
        Return stuTABELAITEMS.De
    End Function

    ''' <summary>
    ''' Resets the panel; the fração and repetir texts keep their content, and only their checkboxes
    ''' are cleared.
    ''' </summary>
    Private Sub limpa_tela()
        mskDE.Clear()
        mskATE.Clear()
        txtVALOR.Clear()
        chkFRACAO.Checked = False
        chkREPETIR.Checked = False
        cboTIPO.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens the panel on the double-clicked band. The grid row index is used directly as the
    ''' dtITENS row index and kept in the panel's Tag, so the grid must list the rows in dtITENS
    ''' order.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick

        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        limpa_tela()

        Dim x As Integer = dgvGRADE.CurrentRow.Index
        pnlFAIXA_PRECO.Tag = x
        Dim ETI As TabelaPrecosItens.stuTABELAITENS = CType(Me.dtITENS.Rows(x).Item("estrutura"), TabelaPrecosItens.stuTABELAITENS)

        mskDE.Text = ETI.De
        mskATE.Text = ETI.Ate
        txtVALOR.Text = modPUBLICO.AcertaSeparador(ETI.Valor)
        ' TipoValor is used as the combo index, so the combo items must follow the enum's order.
        cboTIPO.SelectedIndex = CInt(ETI.TipoValor)

        ' A zero fração or repetition leaves its checkbox unchecked from limpa_tela.
        If ETI.Fracao <> 0 Then
            chkFRACAO.Checked = True
            txtFRACAO.Text = ETI.Fracao.ToString
        End If

        If ETI.RepetirACada <> 0 Then
            chkREPETIR.Checked = True
            txtREPETIR.Text = ETI.RepetirACada.ToString
        End If

        ' An empty Até marks the open-ended band: Até is hidden, the label reads "Acima de", and
        ' the repetition controls are shown.
        AjustaCamposPanelItens(ETI.Ate = "")

        CarregarComboFaixas()

        If ETI.Ate = "" Then
            AjustaTamanhoPanelFaixaItem(True)
        Else
            AjustaTamanhoPanelFaixaItem(False)
        End If

        ' Only the last row carries a repetition. Its "repetir" value is an ordem matched against
        ' the combo's value column, with 0 meaning none.
        If (x = dtITENS.Rows.Count - 1) Then

            Dim idFaixa = CInt(dtITENS.Rows(x).Item("repetir"))

            If (idFaixa <> 0) Then
                chkFAIXA.Checked = True
                cboFAIXA.SelectedValue = idFaixa
            Else
                chkFAIXA.Checked = False
            End If

            chkFRACAO_CheckedChanged(Nothing, Nothing)
            chkREPETIR_CheckedChanged(Nothing, Nothing)
        Else
            chkFRACAO.Enabled = True
        End If

        pnlFAIXA_PRECO.Visible = True

    End Sub

    ''' <summary>
    ''' Returns the ordem of the first row whose structure has this ID, or 0 when none matches,
    ''' which is the same value used for no repetition.
    ''' </summary>
    Private Function LocalizarOrdemFaixaPorId(faixaID As Integer) As Integer

        For Each row As DataRow In dtITENS.Rows
            If (DirectCast(row.Item("estrutura"), TabelaPrecosItens.stuTABELAITENS).ID = faixaID) Then
                Return CInt(row.Item("ordem"))
            End If
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Height 312 gives the short layout and 381 the layout with the repetition controls; the panel
    ''' is re-centred on the form after each resize.
    ''' </summary>
    Private Sub AjustaTamanhoPanelFaixaItem(ByVal ultimaLinha As Boolean)
        If Not ultimaLinha Then
            pnlFAIXA_PRECO.Height = 312
            chkFAIXA.Visible = False
            cboFAIXA.Visible = False
            lblFAIXAS.Visible = False
        Else
            pnlFAIXA_PRECO.Height = 381
            chkFAIXA.Visible = True
            cboFAIXA.Visible = True
            lblFAIXAS.Visible = True
        End If
        CentralizaObjeto(pnlFAIXA_PRECO, Me)
    End Sub

    ''' <summary>
    ''' For the last, open-ended band Até is hidden and the repetition fields are enabled; for any
    ''' other band they are disabled. Focus moves to the first field to fill.
    ''' </summary>
    Private Sub AjustaCamposPanelItens(ByVal UltimaLinha As Boolean)
        If UltimaLinha = True Then
            mskATE.Visible = False
            Label10.Visible = False
            Label20.Text = DLLSessao.TraduzPalavra("Acima de", False, False)
            txtVALOR.Focus()
        Else
            mskATE.Visible = True
            Label10.Visible = True
            Label20.Text = DLLSessao.TraduzPalavra("De", False, False)
            mskATE.Focus()
        End If

        chkREPETIR.Enabled = UltimaLinha
        txtREPETIR.Enabled = UltimaLinha
    End Sub


    Private Sub lstSEMANA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSEMANA.LostFocus

        ' Clears the list's selection highlight once focus leaves it.
        lstSEMANA.SelectedIndex = -1

    End Sub

End Class
