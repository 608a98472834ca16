Imports Galnelia.Comum

Public Class frmPLANTA_BAIXA_DADOS

    ''' <summary>0 while a new floor plan is typed; otherwise the one loaded by CarregaDados.</summary>
    Dim xID_PLANTA As Integer = 0
    ''' <summary>The equipments and cameras on the plan; Concluir writes them again.</summary>
    Private dtItens As DataTable

    ''' <summary>
    ''' Uses dtItens and the cboTAMANHO list, which are both built in Load, so it is meant to run
    ''' after Load. When the plan is found, it fills the fields and adds one row per stored item.
    ''' Each item keeps its Config unchanged, so Concluir writes it back as it was read.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)

        Dim dados As New PlantasBaixas.stuPLANTABAIXA

        ' When the plan is not found, nothing is filled and xID_PLANTA stays 0, so Concluir would
        ' insert a new plan.
        If New PlantasBaixas(DLLSessao).LocalizarPlantaBaixa(xID, dados) Then
            xID_PLANTA = xID
            txtNOME.Text = dados.Nome
            picCOR.BackColor = dados.CorFundo
            ' Cast to Integer to match the id column of the size table, which holds the enum
            ' values.
            cboTAMANHO.SelectedValue = CInt(dados.TamanhoImagem)
            picIMAGEM.Image = dados.ImagemPlanta
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            Dim bll As New PlantasBaixas(DLLSessao)
            ' Equipment and camera items keep their ID inside Config, and it is read back here
            ' only to build the row's description.
            For Each item As PlantasBaixas.stuITEM_PLANTA In bll.RetornaItensPlantaBaixa(xID)
                If item.Tipo = PlantasBaixas.TipoItemPlantaBaixa.Equipamento Then
                    AdicionaItem(item.Tipo, bll.RetornaConfigEquipamento(item.Config).EquipamentoID, item.Localizacao, item.Config)
                Else
                    AdicionaItem(item.Tipo, bll.RetornaConfigCamera(item.Config).CameraID, item.Localizacao, item.Config)
                End If
            Next
        End If

    End Sub

    Private Sub frmPLANTA_BAIXA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DLLSessao.TraduzTela(Me)
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' The rows hold the enum values in id, so SelectedValue converts straight back to
        ' TipoTamanhoImagem in Concluir.
        Dim tamanhos As New DataTable
        tamanhos.Columns.Add("id", GetType(Integer))
        tamanhos.Columns.Add("descricao", GetType(String))
        tamanhos.Rows.Add(PlantasBaixas.TipoTamanhoImagem.Original, DLLSessao.TraduzPalavra("Original"))
        tamanhos.Rows.Add(PlantasBaixas.TipoTamanhoImagem.Ajustada, DLLSessao.TraduzPalavra("Ajustada"))
        cboTAMANHO.DataSource = tamanhos
        cboTAMANHO.DisplayMember = "descricao"
        cboTAMANHO.ValueMember = "id"

        ' In the order of PlantasBaixas.TipoItemPlantaBaixa and PlantaConfigEquipSentidos.
        cboITEM_TIPO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Equipamento"), DLLSessao.TraduzPalavra("Câmera")})
        cboSENTIDO.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Todos"), DLLSessao.TraduzPalavra("Entrada"), DLLSessao.TraduzPalavra("Saída")})
        cboSENTIDO.SelectedIndex = 0
        ' Setting the index raises SelectedIndexChanged, which fills cboITEM with equipments and
        ' enables the equipment-only fields.
        cboITEM_TIPO.SelectedIndex = 0

        ' Tipo and config are hidden, but Concluir saves them along with x and y. Descricao is
        ' only shown.
        dtItens = New DataTable
        dtItens.Columns.Add("tipo", GetType(Integer))
        dtItens.Columns.Add("config", GetType(String))
        dtItens.Columns.Add("descricao", GetType(String))
        dtItens.Columns.Add("x", GetType(Integer))
        dtItens.Columns.Add("y", GetType(Integer))
        dgvITENS.DataSource = dtItens
        dgvITENS.Columns("tipo").Visible = False
        dgvITENS.Columns("config").Visible = False
        dgvITENS.Columns("descricao").HeaderText = DLLSessao.TraduzPalavra("Item")
        dgvITENS.Columns("descricao").Width = 250
        dgvITENS.Columns("x").HeaderText = "X"
        dgvITENS.Columns("x").Width = 60
        dgvITENS.Columns("y").HeaderText = "Y"
        dgvITENS.Columns("y").Width = 60

    End Sub

    Private Sub cboITEM_TIPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboITEM_TIPO.SelectedIndexChanged
        ' Relies on the combo order set in Load matching the enum values.
        Dim equipamento As Boolean = cboITEM_TIPO.SelectedIndex = PlantasBaixas.TipoItemPlantaBaixa.Equipamento

        ' The table name is one of two literals. Rebinding replaces the list, so the chosen item
        ' resets whenever the type changes.
        cboITEM.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, descricao from " & If(equipamento, "equipamentos", "cameras") & " order by descricao")
        cboITEM.DisplayMember = "descricao"
        cboITEM.ValueMember = "id"

        ' Only an equipment shows its accesses and a notice.
        txtACESSOS.Enabled = equipamento
        cboSENTIDO.Enabled = equipamento
        txtAVISO.Enabled = equipamento
    End Sub

    Private Sub AdicionaItem(ByVal Tipo As PlantasBaixas.TipoItemPlantaBaixa, ByVal ID As Integer, ByVal Local As Point, ByVal Config As String)
        Dim descricao As String
        If Tipo = PlantasBaixas.TipoItemPlantaBaixa.Equipamento Then
            descricao = DLLSessao.TraduzPalavra("Equipamento") & ": " & New Equipamentos(DLLSessao).RetornaDescricao(ID)
        Else
            descricao = DLLSessao.TraduzPalavra("Câmera") & ": " & New Cameras(DLLSessao).RetornaDescricao(ID)
        End If
        ' Only the in-memory table changes, and nothing reaches the database before Concluir.
        dtItens.Rows.Add(Tipo, Config, descricao, Local.X, Local.Y)
    End Sub

    Private Sub btnITEM_ADICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnITEM_ADICIONAR.Click
        ' Both X and Y must pass IsNumeric, because CInt below would throw on plain text.
        If cboITEM.SelectedIndex = -1 OrElse Not IsNumeric(txtPOS_X.Text) OrElse Not IsNumeric(txtPOS_Y.Text) Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o item e a posição"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim tipo As PlantasBaixas.TipoItemPlantaBaixa = CType(cboITEM_TIPO.SelectedIndex, PlantasBaixas.TipoItemPlantaBaixa)
        Dim id As Integer = CInt(cboITEM.SelectedValue)
        ' As PlantasBaixas.RetornaConfigEquipamento / RetornaConfigCamera read it back.
        Dim config As String = id.ToString
        If tipo = PlantasBaixas.TipoItemPlantaBaixa.Equipamento Then
            ' Joins id, accesses, direction index and notice with ";". For example, id 5, accesses
            ' "3", Saída (index 2) and notice "Gate" give "5;3;2;Gate". Val reads only a leading
            ' number, so text such as "abc" counts as 0 accesses.
            config = String.Join(";", id, CInt(Val(txtACESSOS.Text)), cboSENTIDO.SelectedIndex, txtAVISO.Text)
        End If

        AdicionaItem(tipo, id, New Point(CInt(txtPOS_X.Text), CInt(txtPOS_Y.Text)), config)
    End Sub

    Private Sub btnITEM_REMOVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnITEM_REMOVER.Click
        ' Removes the item from the list only. The stored items are replaced on Concluir.
        If dgvITENS.CurrentRow IsNot Nothing Then dtItens.Rows.RemoveAt(dgvITENS.CurrentRow.Index)
    End Sub

    Private Sub btnCOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCOR.Click
        Using dlg As New ColorDialog With {.Color = picCOR.BackColor}
            If dlg.ShowDialog = DialogResult.OK Then picCOR.BackColor = dlg.Color
        End Using
    End Sub

    Private Sub btnIMAGEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMAGEM.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = DLLSessao.TraduzPalavra("Arquivos de imagem") & " (*.gif; *.jpg; *.jpeg; *.bmp; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.png"
            dlg.Title = DLLSessao.TraduzPalavra("Selecione um arquivo") & "..."
            If dlg.ShowDialog = DialogResult.OK Then picIMAGEM.Image = modPUBLICO.AbrirImagem(dlg.FileName)
        End Using
    End Sub

    Private Sub btnIMAGEM_LIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMAGEM_LIMPAR.Click
        picIMAGEM.Image = Nothing
    End Sub

    ''' <summary>
    ''' The plan is saved first and its items only afterwards, since a new plan needs its ID before
    ''' items can refer to it.
    ''' </summary>
    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        If txtNOME.Text.Trim = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Nome"), MsgBoxStyle.Exclamation)
            txtNOME.Focus()
            Exit Sub
        End If

        Dim dados As New PlantasBaixas.stuPLANTABAIXA
        dados.Nome = txtNOME.Text.Trim
        dados.CorFundo = picCOR.BackColor
        dados.TamanhoImagem = CType(CInt(cboTAMANHO.SelectedValue), PlantasBaixas.TipoTamanhoImagem)
        dados.ImagemPlanta = picIMAGEM.Image

        Dim bll As New PlantasBaixas(DLLSessao)
        ' xID_PLANTA decides between insert and update, with 0 meaning insert.
        Dim gravou As Boolean = If(xID_PLANTA = 0, bll.IncluirPlantaBaixa(dados), bll.AlterarPlantaBaixa(xID_PLANTA, dados))

        ' The business class refuses an empty or repeated name and invalid characters alike.
        If Not gravou Then
            MsgBox(DLLSessao.TraduzPalavra("Já existe uma planta com este nome ou o nome contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
            txtNOME.Focus()
            Exit Sub
        End If

        ' Finding the new plan by its name depends on names being unique, which the save above
        ' enforces.
        If xID_PLANTA = 0 Then xID_PLANTA = bll.RetornaID(dados.Nome)
        ' Every stored item is deleted and written again from dtItens, so removals take effect
        ' here and an empty list leaves the plan with no items.
        bll.ApagarItensPlantaBaixa(xID_PLANTA)
        For Each linha As DataRow In dtItens.Rows
            bll.IncluiItensPlantaBaixa(New PlantasBaixas.stuITEM_PLANTA With {.PlantaBaixaID = xID_PLANTA,
                                                                              .Tipo = CType(linha("tipo"), PlantasBaixas.TipoItemPlantaBaixa),
                                                                              .Localizacao = New Point(CInt(linha("x")), CInt(linha("y"))),
                                                                              .Config = linha("config").ToString})
        Next

        ' The list form is reloaded only if its window exists, so a closed list is not loaded just
        ' to refresh it.
        If frmPLANTA_BAIXA.IsHandleCreated Then frmPLANTA_BAIXA.CarregaLista()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without saving, so changes to fields and items are lost.
    ''' </summary>
    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
