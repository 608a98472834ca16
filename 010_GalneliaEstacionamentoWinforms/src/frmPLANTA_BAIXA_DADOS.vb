Imports Galnelia.Comum

Public Class frmPLANTA_BAIXA_DADOS

    ''' <summary>0 while a new floor plan is typed; otherwise the one loaded by CarregaDados.</summary>
    Dim xID_PLANTA As Integer = 0

    Public Sub CarregaDados(ByVal xID As Integer)

        Dim dados As New PlantasBaixas.stuPLANTABAIXA

        If New PlantasBaixas(DLLSessao).LocalizarPlantaBaixa(xID, dados) Then
            xID_PLANTA = xID
            txtNOME.Text = dados.Nome
            picCOR.BackColor = dados.CorFundo
            cboTAMANHO.SelectedValue = CInt(dados.TamanhoImagem)
            picIMAGEM.Image = dados.ImagemPlanta
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")
        End If

    End Sub

    Private Sub frmPLANTA_BAIXA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DLLSessao.TraduzTela(Me)
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        Dim tamanhos As New DataTable
        tamanhos.Columns.Add("id", GetType(Integer))
        tamanhos.Columns.Add("descricao", GetType(String))
        tamanhos.Rows.Add(PlantasBaixas.TipoTamanhoImagem.Original, DLLSessao.TraduzPalavra("Original"))
        tamanhos.Rows.Add(PlantasBaixas.TipoTamanhoImagem.Ajustada, DLLSessao.TraduzPalavra("Ajustada"))
        cboTAMANHO.DataSource = tamanhos
        cboTAMANHO.DisplayMember = "descricao"
        cboTAMANHO.ValueMember = "id"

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
        Dim gravou As Boolean = If(xID_PLANTA = 0, bll.IncluirPlantaBaixa(dados), bll.AlterarPlantaBaixa(xID_PLANTA, dados))

        ' The business class refuses an empty or repeated name and invalid characters alike.
        If Not gravou Then
            MsgBox(DLLSessao.TraduzPalavra("Já existe uma planta com este nome ou o nome contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
            txtNOME.Focus()
            Exit Sub
        End If

        If frmPLANTA_BAIXA.IsHandleCreated Then frmPLANTA_BAIXA.CarregaLista()
        Me.Close()

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
