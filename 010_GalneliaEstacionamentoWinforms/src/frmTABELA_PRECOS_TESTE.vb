' Lets a user try out the price table: they pick a vehicle type and an agreement, enter entry and
' exit date and time, and get the stay length, the table used and the amount due. On load the form
' is positioned and translated, both dates default to today and both combos are filled from
' queries. A single control, mc, serves both date buttons, and its Tag records which field
' receives the chosen date. Calculating always runs ConsisteDados first, then joins each date and
' hour into one Date and passes them to CalculaTarifaTicket.
Imports Galnelia.Comum

Public Class frmTABELA_PRECOS_TESTE

    Private Sub frmTABELA_PRECOS_TESTE_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    Private Sub frmTABELA_PRECOS_TESTE_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AjustaTela()
        EncheCombos()
    End Sub

#Region "Ajuste da tela"

    Private Sub AjustaTela()
        Location = New System.Drawing.Point(110, 30)
        DLLSessao.TraduzTela(Me, ToolTipTabela_Precos_Teste)

        ' Both dates start as today, so a same-day test needs an exit hour later than the entry
        ' hour or ConsisteDados rejects it.
        mskENTRADA_DATA.Text = Now.ToString("dd/MM/yyyy")
        mskSAIDA_DATA.Text = Now.ToString("dd/MM/yyyy")

        ' When this flag is set only the label text changes to the translated "Tipo de Ingresso";
        ' the combo is still filled from tipos_veiculos.
        If ESPECIAL_MODO_BILHETERIA Then
            lblTIPO_VEICULO.Text = DLLSessao.TraduzPalavra("Tipo de Ingresso")
        End If
    End Sub

    Private Sub EncheCombos()
        'Tipos de veiculo
        Dim objCon As New Comum.Consultas(DLLSessao)
        Dim dt As DataTable
        dt = objCon.RetornaTabela("select descricao, id from tipos_veiculos order by ordem", TipoRetorno.TabelaEmpresa, False)

        cboTIPO.DataSource = dt
        cboTIPO.DisplayMember = "descricao"
        cboTIPO.ValueMember = "id"
        ' No type is preselected, so the user must choose one; an empty choice gives SelectedIndex
        ' -1, which ConsisteDados rejects.
        cboTIPO.SelectedIndex = -1

        'Convenio
        Dim dtConvenio As DataTable
        dtConvenio = objCon.RetornaTabela("select id, descricao from convenios order by descricao")

        Dim drNovo As DataRow
        ' A translated "Nenhum" row with id 0 goes first, so calculating without an agreement
        ' passes 0 to CalculaTarifaTicket.
        drNovo = dtConvenio.NewRow
        drNovo("descricao") = DLLSessao.TraduzPalavra("Nenhum")
        drNovo("id") = 0
        dtConvenio.Rows.InsertAt(drNovo, 0)

        cboCONVENIO.DisplayMember = "descricao"
        cboCONVENIO.ValueMember = "id"

        ' DataSource is assigned after DisplayMember and ValueMember, and no SelectedIndex reset
        ' follows, so the first row, "Nenhum", starts selected.
        cboCONVENIO.DataSource = dtConvenio
    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Private Sub btnENTRADA_DATA_Click(sender As System.Object, e As System.EventArgs) Handles btnENTRADA_DATA.Click
        ' Both date buttons place mc at the same spot; it is preloaded only when the field holds a
        ' parseable date, and the Tag set below tells mc_DateSelected where to write.
        mc.Location = New System.Drawing.Point(160, 140)
        If IsDate(mskENTRADA_DATA.Text) Then
            mc.SetDate(CDate(mskENTRADA_DATA.Text))
        End If
        mc.Visible = True
        mc.BringToFront()
        mc.Tag = "entrada"
        mc.Focus()
    End Sub

    Private Sub btnSAIDA_DATA_Click(sender As System.Object, e As System.EventArgs) Handles btnSAIDA_DATA.Click
        mc.Location = New System.Drawing.Point(160, 140)
        If IsDate(mskSAIDA_DATA.Text) Then
            mc.SetDate(CDate(mskSAIDA_DATA.Text))
        End If
        mc.Visible = True
        mc.BringToFront()
        mc.Tag = "saida"
        mc.Focus()
    End Sub

    Private Sub mc_DateSelected(sender As System.Object, e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The Tag picks the target field; writing dd/MM/yyyy keeps the format used when the form
        ' loads.
        Select Case CStr(mc.Tag)
            Case "entrada"
                mskENTRADA_DATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "saida"
                mskSAIDA_DATA.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        mc.Visible = False
    End Sub

    ''' <summary>
    ''' Leaving mc without picking a date hides it and leaves both fields unchanged.
    ''' </summary>
    Private Sub mc_LostFocus(sender As Object, e As System.EventArgs) Handles mc.LostFocus
        mc.Visible = False
    End Sub

#End Region

#Region "Calcular"

    Private Sub lnkCALCULAR_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCALCULAR.LinkClicked
        If Not ConsisteDados() Then Exit Sub

        Dim objTab As New Estacionamento.TabelaPrecos(DLLSessao)
        Dim retornoEstadia As Estacionamento.TabelaPrecos.stuCALCULO_TARIFA

        Dim Entrada As Date
        Dim Saida As Date

        ' Date and hour are joined with a space and parsed by CDate with the current culture, e.g.
        ' "05/03/2024" and "14:30" become one Date.
        Entrada = CDate(mskENTRADA_DATA.Text & " " & mskENTRADA_HORA.Text)
        Saida = CDate(mskSAIDA_DATA.Text & " " & mskSAIDA_HORA.Text)

        ' The exit time is passed as both the third and fourth arguments; the agreement value is 0
        ' when "Nenhum" is chosen.
        retornoEstadia = objTab.CalculaTarifaTicket(CInt(cboTIPO.SelectedValue), Entrada, Saida, Saida, CInt(cboCONVENIO.SelectedValue))

        If retornoEstadia.HouveErro Then
            MsgBox(DLLSessao.TraduzPalavra("Houve um erro ao calcular a tarifa para esta situação"), vbCritical)
        Else
            txtTEMPO_ESTADIA.Text = retornoEstadia.TempoEstadiaExtenso
            txtTABELA.Text = retornoEstadia.TabelaPrecoDescricao

            ' The range name is appended only when present, giving text such as "Table - Range".
            If (Not (retornoEstadia.FaixaPrecoNome) Is Nothing) Then
                txtTABELA.Text &= " - " & retornoEstadia.FaixaPrecoNome
            End If

            ' Shows the amount after discount, not the gross value.
            txtVALOR.Text = AcertaSeparador(retornoEstadia.ValorPagarComDesconto)
        End If
    End Sub

    Private Function ConsisteDados() As Boolean
        ' Re-selecting by exact text turns a typed value that matches no item, such as "Carr" for
        ' "Carro", into index -1 so it is rejected.
        cboTIPO.SelectedIndex = cboTIPO.FindStringExact(cboTIPO.Text)
        If cboTIPO.SelectedIndex = -1 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o tipo de veículo corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboTIPO.Focus()
            Return False
        End If

        cboCONVENIO.SelectedIndex = cboCONVENIO.FindStringExact(cboCONVENIO.Text)
        If cboCONVENIO.SelectedIndex = -1 Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha o convênio corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboCONVENIO.Focus()
            Return False
        End If

        ' Checks run in order (type, agreement, dates, hours); the first failure shows a message,
        ' focuses that field and stops.
        If Not IsDate(mskENTRADA_DATA.Text) Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mskENTRADA_DATA.Focus()
            Return False
        End If

        If Not IsDate(mskSAIDA_DATA.Text) Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a data corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mskSAIDA_DATA.Focus()
            Return False
        End If

        If Not IsDate(mskENTRADA_HORA.Text) Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mskENTRADA_HORA.Focus()
            Return False
        End If

        If Not IsDate(mskSAIDA_HORA.Text) Then
            MessageBox.Show(DLLSessao.TraduzPalavra("Preencha a hora corretamente"), DLLSessao.TituloAplicacao, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mskSAIDA_HORA.Focus()
            Return False
        End If

        Dim dtEntrada As Date = CDate(mskENTRADA_DATA.Text & " " & mskENTRADA_HORA.Text)
        Dim dtSaida As Date = CDate(mskSAIDA_DATA.Text & " " & mskSAIDA_HORA.Text)

        ' Equal times are rejected as well, e.g. entry and exit both at 10:00 on the same day.
        If dtEntrada >= dtSaida Then
            MsgBox(DLLSessao.TraduzPalavra("A data inicial não pode ser maior do que a data final"), vbExclamation)
            mskENTRADA_DATA.Focus()
            Return False
        End If

        Return True
    End Function

#End Region

    Private Sub btnHELP_Click(sender As System.Object, e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("testartarifas.html")
    End Sub

End Class
