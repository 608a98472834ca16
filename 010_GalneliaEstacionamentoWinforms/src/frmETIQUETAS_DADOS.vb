Imports Galnelia.Estacionamento

''' <summary>
''' Makes or alters a label layout (ConfigEtiquetas): the sheet, the label sizes and the fields
''' placed on a label. The Etiquetas screen opens it and prints from the saved layout.
''' </summary>
Public Class frmETIQUETAS_DADOS

    ''' <summary>0 while a new layout is typed; otherwise the one loaded by CarregaDados.</summary>
    Dim xID_ETIQUETA As Integer = 0
    ''' <summary>The fields on the label, in the grid's order; Concluir writes them again.</summary>
    Private itens As New List(Of ConfigEtiquetas.stuETIQUETA_ITEM)
    ''' <summary>
    ''' Display rows of the grid, one for each entry of itens at the same index; btnITEM_REMOVER
    ''' relies on that pairing.
    ''' </summary>
    Private dtItens As DataTable
    ''' <summary>
    ''' Field types (id, descricao) from RetornaDtTiposCampos; the table feeds cboCAMPO and the
    ''' descriptions AdicionaItem writes.
    ''' </summary>
    Private dtCampos As DataTable

    ''' <summary>
    ''' The form's Load must have run first, since this uses dtCampos, dtItens and the cboFOLHA
    ''' items. When LocalizarEtiqueta finds nothing, the screen stays a new layout with id 0. Items
    ''' are appended to whatever the lists already hold.
    ''' </summary>
    Public Sub CarregaDados(ByVal xID As Integer)

        Dim etiquetas As New ConfigEtiquetas(DLLSessao)
        Dim dados As New ConfigEtiquetas.stuETIQUETA

        If etiquetas.LocalizarEtiqueta(xID, dados) Then
            xID_ETIQUETA = xID
            txtNOME.Text = dados.Nome
            ' The stored TFolha value is used as the combo index, which works because Load adds
            ' Letter, A4 and Custom in the enum's order. The change also runs
            ' cboFOLHA_SelectedIndexChanged, which enables the sheet size boxes for Custom alone.
            cboFOLHA.SelectedIndex = dados.TipoFolha
            txtFOLHA_ALTURA.Text = dados.FolhaAltura.ToString
            txtFOLHA_LARGURA.Text = dados.FolhaLargura.ToString
            txtMARGEM_SUPERIOR.Text = dados.MargemSuperior.ToString
            txtMARGEM_ESQUERDA.Text = dados.MargemEsquerda.ToString
            txtETIQUETA_ALTURA.Text = dados.EtiquetaAltura.ToString
            txtETIQUETA_LARGURA.Text = dados.EtiquetaLargura.ToString
            txtHORIZONTAIS.Text = dados.EtiquetasHorizontais.ToString
            txtVERTICAIS.Text = dados.EtiquetasVerticais.ToString
            chkPAISAGEM.Checked = dados.Paisagem
            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar")

            ' Saved items go through AdicionaItem so that itens and the grid get the same rows in
            ' the same order.
            For Each item In etiquetas.RetornaItensEtiqueta(xID)
                AdicionaItem(item)
            Next
        End If

    End Sub

    Private Sub frmETIQUETAS_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DLLSessao.TraduzTela(Me)
        ' Placed after TraduzTela, so it sits 8 pixels right of Label1 at the label's translated
        ' width.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

        ' In the order of ConfigEtiquetas.TFolha.
        cboFOLHA.Items.AddRange(New Object() {DLLSessao.TraduzPalavra("Carta"), "A4", DLLSessao.TraduzPalavra("Personalizado")})
        ' A4 is the default. Setting it runs cboFOLHA_SelectedIndexChanged, which disables the
        ' sheet height and width.
        cboFOLHA.SelectedIndex = ConfigEtiquetas.TFolha.A4

        dtCampos = New ConfigEtiquetas(DLLSessao).RetornaDtTiposCampos
        cboCAMPO.DisplayMember = "descricao"
        cboCAMPO.ValueMember = "id"
        ' DataSource is set after the members, so the selection events it raises already yield the
        ' id. The handler then shows the help text for the first field type.
        cboCAMPO.DataSource = dtCampos

        ' Only the display columns live here; the full items, with their text and image, are kept
        ' in itens.
        dtItens = New DataTable
        dtItens.Columns.Add("campo", GetType(String))
        dtItens.Columns.Add("topo", GetType(Double))
        dtItens.Columns.Add("esquerda", GetType(Double))
        dtItens.Columns.Add("altura", GetType(Double))
        dtItens.Columns.Add("largura", GetType(Double))
        dgvITENS.DataSource = dtItens
        dgvITENS.Columns("campo").HeaderText = DLLSessao.TraduzPalavra("Campo")
        dgvITENS.Columns("campo").Width = 210
        dgvITENS.Columns("topo").HeaderText = DLLSessao.TraduzPalavra("Topo")
        dgvITENS.Columns("esquerda").HeaderText = DLLSessao.TraduzPalavra("Esquerda")
        dgvITENS.Columns("altura").HeaderText = DLLSessao.TraduzPalavra("Altura")
        dgvITENS.Columns("largura").HeaderText = DLLSessao.TraduzPalavra("Largura")
        For Each coluna In {"topo", "esquerda", "altura", "largura"}
            dgvITENS.Columns(coluna).Width = 60
        Next

    End Sub

    Private Sub cboFOLHA_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFOLHA.SelectedIndexChanged
        ' Only a custom sheet has sizes of its own; Letter and A4 take the paper's.
        txtFOLHA_ALTURA.Enabled = cboFOLHA.SelectedIndex = ConfigEtiquetas.TFolha.Personalizado
        txtFOLHA_LARGURA.Enabled = txtFOLHA_ALTURA.Enabled
    End Sub

    Private Sub cboCAMPO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCAMPO.SelectedIndexChanged
        ' SelectedValue can be Nothing while the list is empty or not yet bound.
        If cboCAMPO.SelectedValue Is Nothing Then Exit Sub
        Dim campo = CType(CInt(cboCAMPO.SelectedValue), ConfigEtiquetas.TCampoEtiqueta)
        lblAJUDA.Text = New ConfigEtiquetas(DLLSessao).RetornaAjuda(campo)
        ' The text box is enabled for TextoFixo alone and the image button for ImagemFixa alone.
        txtTEXTO.Enabled = campo = ConfigEtiquetas.TCampoEtiqueta.TextoFixo
        btnIMAGEM.Enabled = campo = ConfigEtiquetas.TCampoEtiqueta.ImagemFixa
    End Sub

    Private Function Numero(ByVal campo As Control) As Double
        ' Any text that is not numeric reads as 0: "" or "abc" gives 0. CDbl follows the current
        ' culture, so "12.5" is 12.5 only where the dot is the decimal sign.
        Return If(IsNumeric(campo.Text), CDbl(campo.Text), 0)
    End Function

    Private Sub AdicionaItem(ByVal item As ConfigEtiquetas.stuETIQUETA_ITEM)
        ' Looks up the type's description in dtCampos. The type must be present, or indexing (0)
        ' on the empty result throws. A TextoFixo item with the text "VIP" shows as the
        ' description followed by ": VIP".
        Dim descricao = dtCampos.Select("id = " & CInt(item.TipoCampo))(0)("descricao").ToString
        If item.TipoCampo = ConfigEtiquetas.TCampoEtiqueta.TextoFixo Then descricao &= ": " & item.Texto
        ' The item is appended to both at once, so grid row i and itens(i) stay the same item.
        itens.Add(item)
        dtItens.Rows.Add(descricao, item.Topo, item.Esquerda, item.Altura, item.Largura)
    End Sub

    Private Sub btnIMAGEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIMAGEM.Click
        Using dlg As New OpenFileDialog
            ' The filter gives the extensions twice: the text shown to the user and, after the
            ' bar, the pattern applied.
            dlg.Filter = DLLSessao.TraduzPalavra("Arquivos de imagem") & " (*.gif; *.jpg; *.jpeg; *.bmp; *.png)|*.gif; *.jpg; *.jpeg; *.bmp; *.png"
            dlg.Title = DLLSessao.TraduzPalavra("Selecione um arquivo") & "..."
            ' Read from the file's bytes, so the image keeps the format IncluirItemEtiqueta saves
            ' it in (the stream stays open for as long as the image lives).
            If dlg.ShowDialog = DialogResult.OK Then picIMAGEM.Image = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(dlg.FileName)))
        End Using
    End Sub

    Private Sub btnITEM_ADICIONAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnITEM_ADICIONAR.Click
        Dim item As New ConfigEtiquetas.stuETIQUETA_ITEM
        ' The type, position and size come from the boxes, with non-numeric entries read as 0; the
        ' text is copied whatever the type.
        item.TipoCampo = CType(CInt(cboCAMPO.SelectedValue), ConfigEtiquetas.TCampoEtiqueta)
        item.Topo = Numero(txtTOPO)
        item.Esquerda = Numero(txtESQUERDA)
        item.Altura = Numero(txtALTURA)
        item.Largura = Numero(txtLARGURA)
        item.Texto = txtTEXTO.Text

        ' A fixed image is saved with its bytes, so it needs one.
        If item.TipoCampo = ConfigEtiquetas.TCampoEtiqueta.ImagemFixa Then
            If picIMAGEM.Image Is Nothing Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione a imagem"), MsgBoxStyle.Exclamation)
                btnIMAGEM.Focus()
                Exit Sub
            End If
            ' The item keeps the picture now shown. Choosing another file later gives picIMAGEM a
            ' new Image and leaves this item's image as it was.
            item.Imagem = picIMAGEM.Image
        End If

        AdicionaItem(item)
    End Sub

    Private Sub btnITEM_REMOVER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnITEM_REMOVER.Click
        If dgvITENS.CurrentRow Is Nothing Then Exit Sub
        ' The item is removed from itens first, while CurrentRow still points at the chosen row.
        ' Removing the table row first would move CurrentRow and take a different item out of
        ' itens.
        itens.RemoveAt(dgvITENS.CurrentRow.Index)
        dtItens.Rows.RemoveAt(dgvITENS.CurrentRow.Index)
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        Dim dados As New ConfigEtiquetas.stuETIQUETA
        dados.Nome = txtNOME.Text
        dados.TipoFolha = CType(cboFOLHA.SelectedIndex, ConfigEtiquetas.TFolha)
        ' The sheet height and width are sent for a custom sheet alone; for Letter and A4 they
        ' stay at the structure's defaults.
        If dados.TipoFolha = ConfigEtiquetas.TFolha.Personalizado Then
            dados.FolhaAltura = Numero(txtFOLHA_ALTURA)
            dados.FolhaLargura = Numero(txtFOLHA_LARGURA)
        End If
        dados.MargemSuperior = Numero(txtMARGEM_SUPERIOR)
        dados.MargemEsquerda = Numero(txtMARGEM_ESQUERDA)
        dados.EtiquetaAltura = Numero(txtETIQUETA_ALTURA)
        dados.EtiquetaLargura = Numero(txtETIQUETA_LARGURA)
        ' CByte rounds and limits the counts to 0–255: 3.6 becomes 4, while 300 raises an
        ' OverflowException.
        dados.EtiquetasHorizontais = CByte(Numero(txtHORIZONTAIS))
        dados.EtiquetasVerticais = CByte(Numero(txtVERTICAIS))
        dados.Paisagem = chkPAISAGEM.Checked

        Dim etiquetas As New ConfigEtiquetas(DLLSessao)
        Dim resultado As ConfigEtiquetas.ResultadoGravacaoEtiqueta
        ' Id 0 means a new layout, which is inserted; otherwise the loaded layout is altered.
        If xID_ETIQUETA = 0 Then
            resultado = etiquetas.IncluirEtiqueta(dados)
        Else
            resultado = etiquetas.AlterarEtiqueta(xID_ETIQUETA, dados)
        End If

        ' Each refusal shows its message and, where one field is at fault, focuses it. The form
        ' stays open, and no item is written until the layout itself saves.
        Select Case resultado
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.NomeVazio
                MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra("Nome"), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.NomeJaExiste
                MsgBox(DLLSessao.TraduzPalavra("Já existe um") & " '" & DLLSessao.TraduzPalavra("Layout") & "' " & DLLSessao.TraduzPalavra("cadastrado com este nome"), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.NomeCaracsInvalidos
                MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Nome") & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos") & Chr(13) & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtNOME.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.FolhaAlturaMenorSeis
                MsgBox(DLLSessao.TraduzPalavra("A altura da folha deve ser de no mínimo 6"), MsgBoxStyle.Exclamation)
                txtFOLHA_ALTURA.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.FolhaLarguraMenorIgualZero
                MsgBox(DLLSessao.TraduzPalavra("A largura da folha deve ser maior que zero"), MsgBoxStyle.Exclamation)
                txtFOLHA_LARGURA.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.MargemSuperiorMenorZero
                MsgBox(DLLSessao.TraduzPalavra("A margem superior não pode ser menor que zero"), MsgBoxStyle.Exclamation)
                txtMARGEM_SUPERIOR.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.MargemEsquerdaMenorZero
                MsgBox(DLLSessao.TraduzPalavra("A margem esquerda não pode ser menor que zero"), MsgBoxStyle.Exclamation)
                txtMARGEM_ESQUERDA.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.AlturaMenorIgualZero
                MsgBox(DLLSessao.TraduzPalavra("A altura da etiqueta deve ser maior que zero"), MsgBoxStyle.Exclamation)
                txtETIQUETA_ALTURA.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.LarguraMenorIgualZero
                MsgBox(DLLSessao.TraduzPalavra("A largura da etiqueta deve ser maior que zero"), MsgBoxStyle.Exclamation)
                txtETIQUETA_LARGURA.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.NumeroEtiquetasHorizontalMenorIgualZero
                MsgBox(DLLSessao.TraduzPalavra("O número de etiquetas horizontais deve ser maior que zero"), MsgBoxStyle.Exclamation)
                txtHORIZONTAIS.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.NumeroEtiquetasVerticalMenorIgualZero
                MsgBox(DLLSessao.TraduzPalavra("O número de etiquetas verticais deve ser maior que zero"), MsgBoxStyle.Exclamation)
                txtVERTICAIS.Focus()
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.RegistroNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado"), MsgBoxStyle.Exclamation)
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.UsuarioNaoEncontrado
                MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado"), MsgBoxStyle.Exclamation)
            Case ConfigEtiquetas.ResultadoGravacaoEtiqueta.OK
                ' The items are written again as the grid holds them.
                If xID_ETIQUETA = 0 Then xID_ETIQUETA = etiquetas.RetornaID(dados.Nome.Trim)
                ' All stored items are deleted and itens is written back in order, so both
                ' removals and additions made in the grid take effect.
                etiquetas.ApagarItensEtiqueta(xID_ETIQUETA)
                For Each item In itens
                    etiquetas.IncluirItemEtiqueta(xID_ETIQUETA, item)
                Next

                ' The list is refreshed and the saved layout selected only when the Etiquetas
                ' screen has a window.
                If frmETIQUETAS.IsHandleCreated Then
                    frmETIQUETAS.CarregaLayouts()
                    frmETIQUETAS.cboLAYOUT.SelectedValue = xID_ETIQUETA
                End If
                Me.Close()
        End Select

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
