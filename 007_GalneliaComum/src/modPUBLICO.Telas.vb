Imports System.Drawing.Imaging
Imports System.IO
Imports Galnelia.DBA

Partial Public Module modPUBLICO

#Region "Telas"

    ''' <summary>
    ''' Pesquisa rápida numa grade: mostra só as linhas em que alguma coluna de texto contém o
    ''' texto (sem diferença de maiúsculas); texto vazio mostra todas.
    ''' </summary>
    Public Sub AplicarFiltrosPesquisaRapida(ByVal Grade As DataGridView, ByVal Texto As String)
        Dim visao As DataView = TryCast(Grade.DataSource, DataView)
        If visao Is Nothing Then
            Dim tabela As DataTable = TryCast(Grade.DataSource, DataTable)
            If tabela Is Nothing Then Exit Sub
            visao = tabela.DefaultView
        End If
        If String.IsNullOrEmpty(Texto) Then
            visao.RowFilter = ""
            Exit Sub
        End If
        Dim valor As String = CorrigeCharsRowFilter(Texto)
        Dim filtro = visao.Table.Columns.Cast(Of DataColumn).
            Where(Function(coluna) coluna.DataType Is GetType(String) AndAlso coluna.ColumnMapping <> MappingType.Hidden).
            Select(Function(coluna) "[" & coluna.ColumnName & "] like '%" & valor & "%'")
        visao.RowFilter = String.Join(" or ", filtro)
    End Sub

    ''' <summary>Mostra o painel à frente dos outros controles da tela.</summary>
    Public Sub MostrarPainel(ByVal Painel As Control)
        Painel.Visible = True
        Painel.BringToFront()
        Painel.Refresh()
    End Sub

    ''' <summary>Todos os controles da tela, os de dentro dos outros também.</summary>
    Public Function ObterControlesESubControlesRecursivo(ByVal Controle As Control) As IEnumerable(Of Control)
        Dim lista As New List(Of Control)
        For Each filho As Control In Controle.Controls
            lista.Add(filho)
            lista.AddRange(ObterControlesESubControlesRecursivo(filho))
        Next
        Return lista
    End Function

    ''' <summary>Tira a máscara de CEP brasileiro do campo (fora do português o CEP é livre).</summary>
    Public Function LimparMascaraCep(Of T As MaskedTextBox)(ByVal Campo As T) As T
        Dim texto As String = Campo.Text
        Campo.Mask = ""
        Campo.Text = texto.Trim
        Return Campo
    End Function

#End Region

#Region "Imagens"

    ''' <summary>
    ''' Abre a imagem do arquivo sem deixá-lo preso (cópia em memória); Nothing quando não existe
    ''' ou não é imagem.
    ''' </summary>
    Public Function AbrirImagem(ByVal Arquivo As String) As Image
        Dim caminho As String = ConexaoBancoDeDados.CaminhoLocal(Arquivo)
        If String.IsNullOrEmpty(caminho) OrElse Not File.Exists(caminho) Then Return Nothing
        Try
            Return ImagemDeBytes(File.ReadAllBytes(caminho))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Cria a pasta de fotos do programa (CaminhoApp\fotos\) e a grava na configuração
    ''' PastaFotos quando ela está vazia.
    ''' </summary>
    Public Sub CriaDiretorioFotos(ByVal Sessao As Sessao)
        Dim pasta As String = Sessao.CaminhoApp & "fotos\"
        Directory.CreateDirectory(ConexaoBancoDeDados.CaminhoLocal(pasta))
        If Sessao.LerConfig("PastaFotos").Trim.Length = 0 Then Sessao.SalvarConfig("PastaFotos", pasta)
    End Sub

    ''' <summary>
    ''' Grava a imagem no banco (tabela arquivo_fotos), com o nome do arquivo como chave (ex.:
    ''' "125-3.jpg"); imagem Nothing apaga a gravada. Formato Nothing grava em JPEG.
    ''' </summary>
    Public Sub IncluirImagemBD(ByVal Sessao As Sessao, ByVal Arquivo As String, ByVal Imagem As Image, ByVal Formato As ImageFormat)
        Dim chave As String = ChaveImagem(Arquivo)
        Dim db As IDBConnection = Cria_Database(Sessao)
        db.Inicia_Delete("arquivo_fotos")
        db.Insere_Where("chave", chave, TiposCampos.Texto)
        db.Atualiza()
        If Imagem Is Nothing Then Exit Sub
        Using ms As New MemoryStream
            Imagem.Save(ms, If(Formato, ImageFormat.Jpeg))
            db.Inicia_Insert("arquivo_fotos")
            db.Insere_Campo("chave", chave, TiposCampos.Texto)
            db.Insere_Campo("dados", ms.ToArray)
            db.Atualiza()
        End Using
    End Sub

    ''' <summary>Imagem gravada no banco com o nome do arquivo (IncluirImagemBD); Nothing quando não há.</summary>
    Public Function RetornaImagemBD(ByVal Sessao As Sessao, ByVal Arquivo As String) As Image
        Dim db As IDBConnection = Cria_Database(Sessao)
        db.PreparaSelectComando("select dados from arquivo_fotos where chave = @chave", 1)
        db.Insere_Parametro("@chave", ChaveImagem(Arquivo), TiposCampos.Texto)
        Using dt As DataTable = db.RetornaSelectComando()
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
            Try
                Return ImagemDeBytes(CType(dt.Rows(0)(0), Byte()))
            Catch ex As Exception
                Return Nothing
            End Try
        End Using
    End Function

    Private Function ChaveImagem(ByVal Arquivo As String) As String
        Dim nome As String = If(Arquivo, "")
        Return nome.Substring(Math.Max(nome.LastIndexOf("\"c), nome.LastIndexOf("/"c)) + 1)
    End Function

    Private Function ImagemDeBytes(ByVal dados As Byte()) As Image
        Using ms As New MemoryStream(dados)
            Using original As Image = Image.FromStream(ms)
                Return New Bitmap(original)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reduz a imagem para caber no tamanho, mantendo a proporção (a imagem é trocada pela
    ''' reduzida). Imagem menor fica como está.
    ''' </summary>
    Public Sub RedimencionarImagem(ByRef Imagem As Image, ByVal Tamanho As Size)
        If Imagem Is Nothing OrElse (Imagem.Width <= Tamanho.Width AndAlso Imagem.Height <= Tamanho.Height) Then Exit Sub
        Dim escala As Double = Math.Min(Tamanho.Width / Imagem.Width, Tamanho.Height / Imagem.Height)
        Dim reduzida As New Bitmap(Math.Max(1, CInt(Imagem.Width * escala)), Math.Max(1, CInt(Imagem.Height * escala)))
        Using g As Graphics = Graphics.FromImage(reduzida)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(Imagem, 0, 0, reduzida.Width, reduzida.Height)
        End Using
        Imagem = reduzida
    End Sub

    ''' <summary>Imagem em Base64, no formato informado (sem formato ou formato de memória: JPEG).</summary>
    Public Function ImagemParaBase64String(ByVal Imagem As Image, Optional ByVal Formato As ImageFormat = Nothing) As String
        If Imagem Is Nothing Then Return ""
        If Formato Is Nothing OrElse Formato.Guid = ImageFormat.MemoryBmp.Guid Then Formato = ImageFormat.Jpeg
        Using ms As New MemoryStream
            Imagem.Save(ms, Formato)
            Return Convert.ToBase64String(ms.ToArray)
        End Using
    End Function

    ''' <summary>
    ''' Logotipo do sistema com o nome no idioma da sessão. As imagens traduzidas do produto não
    ''' estão no repositório: a imagem traz só o nome traduzido, sobre fundo transparente.
    ''' </summary>
    Public Function BuscarCuboSistemaTraduzido(ByVal Sessao As Sessao) As Bitmap
        Dim logo As New Bitmap(128, 128)
        Using g As Graphics = Graphics.FromImage(logo), fonte As New Font(FontFamily.GenericSansSerif, 11, FontStyle.Bold)
            g.Clear(Color.Transparent)
            Dim formato As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            g.DrawString(Sessao.TituloAplicacao, fonte, Brushes.DimGray, New RectangleF(0, 0, logo.Width, logo.Height), formato)
        End Using
        Return logo
    End Function

#End Region

End Module
