' Runs the price-table editing form: on Load it builds the item grid's backing DataTable with one
' starter row, binds the lookup lists and combos, and defaults the validity period to every day
' plus holidays from 00:00 to 23:59. Carrega_dados then, for an ID that LocalizarTabelaDePreco
' finds, replaces those defaults with the stored header, item ranges, vehicle types, audit data
' and validity settings. It needs Ajusta_Tela's columns and EncheCombos' bindings to exist
' already, since it adds rows by column name and assigns SelectedValue. dtITENS is shared by
' loading, the grid and closing, where it is disposed.
Imports System.Windows.Forms

Imports Galnelia.Estacionamento
Imports Galnelia.Comum.modPUBLICO

Partial Public Class frmTABELA_PRECOS_DADOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks all seven weekdays and the holiday entry as selected and sets a whole-day window, then
    ''' rebuilds the validity description from these values.
    ''' </summary>
    Private Sub PreencherValoresPadraoVigencia()

        Me._diasSemanaMarcados.Add(DiaSemana.Domingo, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Segunda, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Terca, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Quarta, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Quinta, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Sexta, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Sabado, True)
        Me._diasSemanaMarcados.Add(DiaSemana.Feriado, True)

        Me.mskINICIO.Text = "00:00"
        Me.mskFIM.Text = "23:59"
        Me.PreencherDescricaoVigencia()

    End Sub

    ''' <summary>
    ''' When no table matches xID, nothing on the form changes except the cursor, which still
    ''' returns to default at the end.
    ''' </summary>
    Public Sub Carrega_dados(xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim objTab As New TabelaPrecos(DLLSessao)
        Dim stuTab As New TabelaPrecos.stuTABELA_PRECOS
        Dim objConsulta As New Comum.Consultas(DLLSessao)
        Dim objTabItens As New TabelaPrecosItens(DLLSessao)
        Dim stuItens As New TabelaPrecosItens.stuTABELAITENS

        If objTab.LocalizarTabelaDePreco(xID, stuTab) Then

            Me.xID_TABELA = xID
            Me.txtDESCRICAO.Text = stuTab.Descricao
            Me.chkDESATIVADO.Checked = stuTab.Desativado

            ' A stored maximum of zero leaves the field untouched, so "no maximum" shows as blank
            ' instead of 0.
            If stuTab.ValorMaximo <> 0 Then
                Me.txtVALOR_MAXIMO.Text = AcertaSeparador(stuTab.ValorMaximo)
            End If

            Me.txtTOLERANCIA.Text = stuTab.Tolerancia.ToString

            Me.mskINICIO.Text = HoraMinutos(stuTab.Inicio)
            Me.mskFIM.Text = HoraMinutos(stuTab.Fim)

            ' Removes every row, including the starter row from Ajusta_Tela, before the stored
            ' ranges are added.
            Me.dtITENS.Rows.Clear()

            ' Sorting by start time, then id, keeps the ranges in sequence, so the last row read
            ' is the final range.
            Dim dtbItens As DataTable = objConsulta.RetornaTabela("SELECT id, valor, fracao, repetir_a_cada, de, ate, tipo_valor, tarifa_faixa_id FROM tabela_precos_itens WHERE tabela_precos_id = " + Me.xID_TABELA.ToString + " order by de, id")

            For Each dtrLINHA As DataRow In dtbItens.Rows

                stuItens.ID = CType(dtrLINHA("id"), Integer)
                stuItens.TabelaPrecosID = xID_TABELA
                stuItens.De = dtrLINHA("de").ToString
                stuItens.Ate = dtrLINHA("ate").ToString
                stuItens.Valor = CDbl(dtrLINHA("valor"))
                stuItens.TipoValor = CByte(dtrLINHA("tipo_valor"))

                ' A null fracao or repetir_a_cada is stored as 0 in the item structure.
                If IsDBNull(dtrLINHA("fracao")) = False Then
                    stuItens.Fracao = CDbl(dtrLINHA("fracao"))
                Else
                    stuItens.Fracao = 0
                End If

                If IsDBNull(dtrLINHA("repetir_a_cada")) = False Then
                    stuItens.RepetirACada = CDbl(dtrLINHA("repetir_a_cada"))
                Else
                    stuItens.RepetirACada = 0
                End If

                Dim dtrNEW As DataRow = Me.dtITENS.NewRow
                dtrNEW.Item("valor") = AcertaSeparador(stuItens.Valor)

                ' For now "repetir" holds the raw tarifa_faixa_id from the database, or 0 when
                ' null; the last row's value is turned into a position further down.
                If IsDBNull(dtrLINHA("tarifa_faixa_id")) = False Then
                    dtrNEW.Item("repetir") = CType(dtrLINHA("tarifa_faixa_id"), Integer)
                Else
                    dtrNEW.Item("repetir") = 0
                End If

                dtrNEW.Item("estrutura") = stuItens

                Me.dtITENS.Rows.Add(dtrNEW)

            Next

            AjustaTabelaFaixasPrecos()

            ' Only the last range's repeat target is resolved. Once AjustaTabelaFaixasPrecos has
            ' run, the stored faixa id is mapped to its order number, the range combo is reloaded
            ' and selected, and the table is adjusted again. If LocalizarOrdemFaixaPorId maps id
            ' 57 to 2, "repetir" becomes 2 and cboFAIXA selects 2.
            Dim dtrLastRow As DataRow = Me.dtITENS.Rows.Cast(Of DataRow)().Last

            Dim repetirFaixaId As Integer = dtrLastRow.Item("repetir")

            If (repetirFaixaId > 0) Then
                Dim ordem As Integer = Me.LocalizarOrdemFaixaPorId(repetirFaixaId)

                dtrLastRow.Item("repetir") = ordem
                Me.CarregarComboFaixas()
                Me.cboFAIXA.SelectedValue = ordem
                AjustaTabelaFaixasPrecos()
            End If

            CarregarDadosVigencia(stuTab)

            ' The returned string is placed straight after IN, so it must already be a
            ' parenthesized id list. Length is used as a Boolean, so an empty string skips the
            ' lookup and leaves the text PreencheTextoTipoVeiculos set.
            Dim xID_TIPOS_VEICULOS As String = objTab.RetornaTabelaPrecoTipoVeiculo(Me.xID_TABELA)

            If xID_TIPOS_VEICULOS.Length Then

                Dim dtbTIPOS_VEICULOS As DataTable = objConsulta.RetornaTabela("SELECT descricao FROM tipos_veiculos WHERE id IN " + xID_TIPOS_VEICULOS)

                Me.txtTIPOS_VEICULOS.Text = ""

                For Each dtrLINHA As DataRow In dtbTIPOS_VEICULOS.Rows

                    ' Adds a separator before every name except the first, so "Carro" then "Moto"
                    ' gives "Carro, Moto".
                    If Me.txtTIPOS_VEICULOS.Text.Length Then Me.txtTIPOS_VEICULOS.Text += ", "
                    Me.txtTIPOS_VEICULOS.Text += dtrLINHA.Item(0).ToString

                Next

            End If

            Dim objUsuarios As New Comum.Usuarios(DLLSessao)

            Me.txtINCLUIDO.Text = objUsuarios.RetornaNome(stuTab.ControleReg.CriacaoIDUsuario) + " - " + stuTab.ControleReg.CriacaoData.ToString("dd/MM/yyyy HH:mm:ss")

            ' A user id of zero is read as False, meaning the record was never altered, and
            ' txtALTERADO stays empty.
            If stuTab.ControleReg.AlteracaoIDUsuario Then
                Me.txtALTERADO.Text = objUsuarios.RetornaNome(stuTab.ControleReg.AlteracaoIDUsuario) + " - " + stuTab.ControleReg.AlteracaoData.ToString("dd/MM/yyyy HH:mm:ss")
            End If

            Me.pnlUSUARIOS.Visible = True
            Me.lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            Me.txtDESCRICAO.Focus()

            Dim objRestricoesCadastros = New Galnelia.Comum.RestricoesCadastros(DLLSessao)
            ' The confirm button stays enabled only when the current user has no edit restriction
            ' on price-table records.
            Me.btnCONCLUIR.Enabled = Not (
                objRestricoesCadastros.VerificaRestricaoCadastro(
                    DLLSessao.DadosUsuario.ID,
                    Comum.RestricoesCadastros.TiposTelasCadastro.TabelaPreco,
                    Comum.RestricoesCadastros.TiposAcao.Edicao))

            ' A ConvenioId of 0 selects the "Nenhum" row that EncheCombos inserts at the top.
            Me.cboCONVENIO.SelectedValue = stuTab.ConvenioId
            Me.SelecionarDiasSemanaVigencia()
            Me.PreencherDescricaoVigencia()
            Me.cboBASEAR.SelectedValue = stuTab.BasearEm

            ' A TarifaId of zero means no linked tarifa, so chkTARIFA and cboTARIFA keep their
            ' current state.
            If stuTab.TarifaId <> 0 Then
                Me.chkTARIFA.Checked = True
                Me.cboTARIFA.SelectedValue = stuTab.TarifaId
            End If

            Me.chkREINICIAR_TARIFA_MEIA_NOITE.Checked = stuTab.ReiniciarTarifaMeiaNoite

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub frmTABELA_PRECOS_DADOS_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Releases the shared item table when the form closes and then forces a garbage
        ' collection.
        Me.dtITENS.Dispose()
        GC.Collect()

    End Sub

    Private Sub frmTABELA_PRECOS_DADOS_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Order matters: Ajusta_Tela creates the table columns and starter row, and EncheCombos
        ' binds the lists before the default validity values are applied.
        Me.Ajusta_Tela()
        Me.EncheCombos()
        Me.PreencheTextoTipoVeiculos()
        Me.PreencherValoresPadraoVigencia()

    End Sub

    Private Sub Ajusta_Tela()

        DLLSessao.TraduzTela(Me, ToolTip)

        Me.Top = 30
        Me.Left = 110

        ' The grid column indexes below and the positional Rows.Add follow this column order. The
        ' last three columns, estrutura, ordem and repetir, are hidden bookkeeping.
        With Me.dtITENS

            .Columns.Add("periodo", GetType(String))
            .Columns.Add("tipo_valor", GetType(String))
            .Columns.Add("valor", GetType(Double))
            .Columns.Add("opcoes", GetType(String))
            .Columns.Add("estrutura", GetType(TabelaPrecosItens.stuTABELAITENS))
            .Columns.Add("ordem", GetType(Int32))
            .Columns.Add("repetir", GetType(Int32))

        End With

        With Me.dgvGRADE

            .DataSource = Me.dtITENS

            .Columns(0).Width = 150
            .Columns(0).HeaderText = "Período"

            .Columns(1).Width = 50
            .Columns(1).HeaderText = "Tipo"

            .Columns(2).Width = 100
            .Columns(2).HeaderText = "Valor"
            .Columns(2).DefaultCellStyle.Format = "0.00"

            .Columns(3).Width = 380
            .Columns(3).HeaderText = "Opções"

            .Columns(4).Visible = False
            .Columns(5).Visible = False
            .Columns(6).Visible = False

        End With

        ' Starter range: it begins at 00:00 with an open end, type "=", a value of 0 and no
        ' repeat.
        Dim stuUltimo As New TabelaPrecosItens.stuTABELAITENS

        stuUltimo.De = "00:00"
        stuUltimo.Ate = ""

        Me.dtITENS.Rows.Add(
            "",
            "=",
            0, "",
            stuUltimo,
            0,
            0
        )

        Me.AjustaTabelaFaixasPrecos()

        ' Calls the resize handler directly so the layout fits the form's current size before it
        ' is first shown.
        Me.frmTABELA_PRECOS_DADOS_Resize(Nothing, Nothing)

        Me.Text += " " + DLLSessao.TraduzPalavra("Tarifas")
        DLLSessao.TraduzGrid(Me.dgvGRADE)

        Me.lblSTATUS.Left = Label1.Left + Label1.Width + 8
        Me.mskDE.Enabled = False

        ' Replaces each weekday entry in place with its translated text while keeping the list
        ' order.
        For i As Integer = 0 To lstSEMANA.Items.Count - 1
            lstSEMANA.Items(i) = DLLSessao.TraduzPalavra(lstSEMANA.Items(i).ToString())
        Next

    End Sub

    Private Sub EncheCombos()

        Dim objConsulta As New Comum.Consultas(DLLSessao)

        Me.lstTIPOS_VEICULOS.DataSource = objConsulta.RetornaTabela("select id, descricao from tipos_veiculos order by ordem")
        Me.lstTIPOS_VEICULOS.DisplayMember = "descricao"
        Me.lstTIPOS_VEICULOS.ValueMember = "id"

        Me.cboTIPO.Items.Clear()

        ' The item positions matter: index 0 means an exact value and index 1 means the value is
        ' added to the previous range's value.
        Me.cboTIPO.Items.Add(DLLSessao.TraduzPalavra("Valor exato"))
        Me.cboTIPO.Items.Add(DLLSessao.TraduzPalavra("Somado ao valor da faixa anterior"))

        'Tipos padrao: Personalizado e Diário
        Dim dtbBaseAr As New DataTable
        ' The column is typed with the BasearEm enum, so assigning stuTab.BasearEm to
        ' SelectedValue in Carrega_dados matches a row.
        dtbBaseAr.Columns.Add("valor", GetType(TabelaPrecos.BasearEm))
        dtbBaseAr.Columns.Add("descricao", GetType(String))

        dtbBaseAr.Rows.Add(TabelaPrecos.BasearEm.HoraPagamento, DLLSessao.TraduzPalavra(Galnelia.Comum.modPUBLICO.RetornaDescricaoValorEnum(TabelaPrecos.BasearEm.HoraPagamento)))
        dtbBaseAr.Rows.Add(TabelaPrecos.BasearEm.HoraEntrada, DLLSessao.TraduzPalavra(Galnelia.Comum.modPUBLICO.RetornaDescricaoValorEnum(TabelaPrecos.BasearEm.HoraEntrada)))

        Me.cboBASEAR.DisplayMember = "descricao"
        Me.cboBASEAR.ValueMember = "valor"
        Me.cboBASEAR.DataSource = dtbBaseAr

        Me.cboTARIFA.DisplayMember = "descricao"
        Me.cboTARIFA.ValueMember = "id"
        Me.cboTARIFA.DataSource = objConsulta.RetornaTabela("select id, descricao from tabela_precos order by descricao")

        Dim dtbConvenio As DataTable = objConsulta.RetornaTabela("select id, descricao from convenios order by descricao")

        ' Adds a "Nenhum" choice with id 0 in first position, for tables without a convenio.
        Dim drNew As DataRow = dtbConvenio.NewRow
        drNew("descricao") = DLLSessao.TraduzPalavra("Nenhum")
        drNew("id") = 0
        dtbConvenio.Rows.InsertAt(drNew, 0)

        Me.cboCONVENIO.DisplayMember = "descricao"
        Me.cboCONVENIO.ValueMember = "id"
        Me.cboCONVENIO.DataSource = dtbConvenio

    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click

        ' Closing raises FormClosed, which disposes dtITENS.
        Me.Close()

    End Sub

End Class
