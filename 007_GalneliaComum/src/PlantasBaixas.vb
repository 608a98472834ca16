Imports System.IO
Imports Galnelia.DBA

''' <summary>
''' Plantas baixas: imagem de fundo com ícones de equipamentos e câmeras posicionados
''' (plantas_baixas_itens). A configuração de cada ícone fica em texto no item; RetornaConfig*
''' a lê de volta.
''' </summary>
Public Class PlantasBaixas

    ''' <summary>
    ''' These codes are passed to GeraLog when a plant is included, altered or excluded; item
    ''' changes write no log.
    ''' </summary>
    Private Const LOG_INCLUSAO As Integer = 621
    Private Const LOG_ALTERACAO As Integer = 622
    Private Const LOG_EXCLUSAO As Integer = 623

    ''' <summary>Separador dos campos da configuração de um item.</summary>
    Private Const SEPARADOR_CONFIG As Char = ";"c

    ''' <summary>
    ''' Each method opens its own connection from this session, so no connection is kept between
    ''' calls.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' The type is stored as an integer in plantas_baixas_itens.tipo. It decides whether Config is
    ''' read with RetornaConfigEquipamento or with RetornaConfigCamera.
    ''' </summary>
    Public Enum TipoItemPlantaBaixa
        Equipamento = 0
        Camera = 1
    End Enum

    ''' <summary>Original: imagem no tamanho dela; Ajustada: ampliada ao painel.</summary>
    Public Enum TipoTamanhoImagem
        ''' <summary>
        ''' Stored as the text of the integer value in tamanho_imagem. When the column is not
        ''' numeric, it reads back as Original.
        ''' </summary>
        Original = 0
        Ajustada = 1
    End Enum

    ''' <summary>Quais acessos o ícone de um equipamento mostra; Todos: entradas, saídas e negados.</summary>
    Public Enum PlantaConfigEquipSentidos
        Todos = 0
        Entrada = 1
        Saida = 2
    End Enum

    Public Structure stuPLANTABAIXA
        Public ID As Integer
        Public Nome As String
        ''' <summary>
        ''' CorFundo is stored as ARGB integer text. ImagemPlanta is stored as PNG bytes, and
        ''' Nothing is stored as null.
        ''' </summary>
        Public CorFundo As Color
        Public TamanhoImagem As TipoTamanhoImagem
        Public ImagemPlanta As Image
    End Structure

    Public Structure stuITEM_PLANTA
        Public PlantaBaixaID As Integer
        Public Localizacao As Point
        Public Tipo As TipoItemPlantaBaixa
        ''' <summary>Texto "EquipamentoID;QuantidadeExibirAcessos;ExibirSentido;AvisoAcesso" ou "CameraID".</summary>
        Public Config As String
    End Structure

    Public Structure stuPLANTA_CONFIG_EQUIP
        Public EquipamentoID As Integer
        Public QuantidadeExibirAcessos As Integer
        Public ExibirSentido As PlantaConfigEquipSentidos
        Public AvisoAcesso As String
    End Structure

    Public Structure stuPLANTA_CONFIG_CAMERA
        Public CameraID As Integer
    End Structure

    ''' <summary>
    ''' The name is trimmed first, so " Hall " and "Hall" count as the same name. An empty name, a
    ''' name flagged by AntiSQLIn, or a name already in use returns False without writing anything.
    ''' After the insert, the new id is looked up by name for the log entry.
    ''' </summary>
    Public Function IncluirPlantaBaixa(ByVal Dados As stuPLANTABAIXA) As Boolean
        Dados.Nome = If(Dados.Nome, "").Trim
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        If Dados.Nome = "" OrElse DB.AntiSQLIn(Dados.Nome) OrElse RetornaID(Dados.Nome) <> 0 Then Return False

        DB.Inicia_Insert("plantas_baixas")
        InsereCampos(DB, Dados)
        If DB.Atualiza() = 0 Then Return False
        GeraLog(minhaSESSAO, LOG_INCLUSAO, "ID " & RetornaID(Dados.Nome).ToString)
        Return True
    End Function

    Public Function AlterarPlantaBaixa(ByVal PlantaID As Integer, ByVal Dados As stuPLANTABAIXA) As Boolean
        Dados.Nome = If(Dados.Nome, "").Trim
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        If Dados.Nome = "" OrElse DB.AntiSQLIn(Dados.Nome) Then Return False
        ' The uniqueness check leaves out the plant being altered, so it may keep its own name but
        ' cannot take the name of another plant.
        If ExisteComParametros(DB, "select id from plantas_baixas where nome = @p0 and id <> @p1", Dados.Nome, PlantaID) Then Return False

        DB.Inicia_Update("plantas_baixas")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", PlantaID, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return False
        GeraLog(minhaSESSAO, LOG_ALTERACAO, "ID " & PlantaID.ToString)
        Return True
    End Function

    ''' <summary>Exclui a planta e os itens dela.</summary>
    Public Function ExcluirPlantaBaixa(ByVal PlantaID As Integer) As Boolean
        ' Items are deleted first and without any check. A call with an id that does not exist
        ' still runs the item delete, and then returns False.
        ApagarItensPlantaBaixa(PlantaID)

        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("plantas_baixas")
        DB.Insere_Where("id", PlantaID, TiposCampos.Inteiro)
        If DB.Atualiza() = 0 Then Return False
        GeraLog(minhaSESSAO, LOG_EXCLUSAO, "ID " & PlantaID.ToString)
        Return True
    End Function

    Public Function LocalizarPlantaBaixa(ByVal PlantaID As Integer, ByRef Dados As stuPLANTABAIXA) As Boolean
        ' When no row is found, the method returns False and Dados is untouched. Otherwise every
        ' field is overwritten, including ImagemPlanta, which is reset to Nothing so a null blob
        ' does not leave the caller's earlier image in place.
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from plantas_baixas where id = @p0", PlantaID)
            If dt.Rows.Count = 0 Then Return False
            With dt.Rows(0)
                Dados.ID = CInt(.Item("id"))
                Dados.Nome = TextoDe(.Item("nome"))
                ' Color.FromArgb reverses the ToArgb used in InsereCampos, so alpha is kept; for
                ' example, a stored "-1" reads back as opaque white. A value that is not numeric
                ' falls back to White.
                Dados.CorFundo = If(IsNumeric(.Item("cor_fundo")), Color.FromArgb(CInt(.Item("cor_fundo"))), Color.White)
                Dados.TamanhoImagem = If(IsNumeric(.Item("tamanho_imagem")), CType(CInt(.Item("tamanho_imagem")), TipoTamanhoImagem), TipoTamanhoImagem.Original)
                Dados.ImagemPlanta = Nothing
                If Not IsDBNull(.Item("imagem_planta")) Then
                    ' The stream stays open: GDI+ reads from it while the Bitmap is in use.
                    Dados.ImagemPlanta = New Bitmap(New MemoryStream(CType(.Item("imagem_planta"), Byte())))
                End If
            End With
        End Using
        Return True
    End Function

    Public Function RetornaID(ByVal Nome As String) As Integer
        ' The name is trimmed in the same way IncluirPlantaBaixa trims it before saving.
        ' IncluirPlantaBaixa treats a result of 0 as no plant having that name.
        Return RetornaInteiroComParametros(Cria_Database(minhaSESSAO), "select id from plantas_baixas where nome = @p0", If(Nome, "").Trim)
    End Function

#Region "ITENS"
    ''' <summary>
    ''' This writes one row per call. The class offers no update for items, so changing a plant's
    ''' items means deleting them with ApagarItensPlantaBaixa and inserting each one again.
    ''' </summary>
    Public Sub IncluiItensPlantaBaixa(ByVal Item As stuITEM_PLANTA)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("plantas_baixas_itens")
        DB.Insere_Campo("planta_baixa_id", Item.PlantaBaixaID, TiposCampos.Inteiro)
        DB.Insere_Campo("pos_esquerda", Item.Localizacao.X, TiposCampos.Inteiro)
        DB.Insere_Campo("pos_topo", Item.Localizacao.Y, TiposCampos.Inteiro)
        DB.Insere_Campo("tipo", CInt(Item.Tipo), TiposCampos.Inteiro)
        DB.Insere_Campo("config", TextoOuNulo(Item.Config), TiposCampos.Texto)
        DB.Atualiza()
    End Sub

    Public Sub ApagarItensPlantaBaixa(ByVal PlantaID As Integer)
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Delete("plantas_baixas_itens")
        DB.Insere_Where("planta_baixa_id", PlantaID, TiposCampos.Inteiro)
        DB.Atualiza()
    End Sub

    ''' <summary>Itens da planta; um vetor vazio quando não há.</summary>
    Public Function RetornaItensPlantaBaixa(ByVal PlantaID As Integer) As stuITEM_PLANTA()
        Dim itens As New List(Of stuITEM_PLANTA)
        ' A null position column gives 0, and a null tipo gives Equipamento, so every item read
        ' back has a usable point and type.
        Using dt As DataTable = SelecionaComParametros(Cria_Database(minhaSESSAO), "select * from plantas_baixas_itens where planta_baixa_id = @p0", PlantaID)
            For Each r As DataRow In dt.Rows
                itens.Add(New stuITEM_PLANTA With {
                    .PlantaBaixaID = PlantaID,
                    .Localizacao = New Point(If(IsDBNull(r("pos_esquerda")), 0, CInt(r("pos_esquerda"))), If(IsDBNull(r("pos_topo")), 0, CInt(r("pos_topo")))),
                    .Tipo = If(IsDBNull(r("tipo")), TipoItemPlantaBaixa.Equipamento, CType(CInt(r("tipo")), TipoItemPlantaBaixa)),
                    .Config = TextoDe(r("config"))})
            Next
        End Using
        Return itens.ToArray
    End Function

    ''' <summary>Lê "EquipamentoID;QuantidadeExibirAcessos;ExibirSentido;AvisoAcesso"; campos ausentes ficam zerados.</summary>
    Public Function RetornaConfigEquipamento(ByVal Config As String) As stuPLANTA_CONFIG_EQUIP
        ' The split limit of 4 keeps any further ";" inside AvisoAcesso. For example,
        ' "12;5;1;Aviso;x" gives 12, 5, Entrada and "Aviso;x", while "12;x" gives 12 and leaves
        ' the rest at 0.
        Dim partes() As String = If(Config, "").Split(New Char() {SEPARADOR_CONFIG}, 4)
        Dim retorno As New stuPLANTA_CONFIG_EQUIP With {.AvisoAcesso = ""}
        If partes.Length > 0 AndAlso IsNumeric(partes(0)) Then retorno.EquipamentoID = CInt(partes(0))
        If partes.Length > 1 AndAlso IsNumeric(partes(1)) Then retorno.QuantidadeExibirAcessos = CInt(partes(1))
        If partes.Length > 2 AndAlso IsNumeric(partes(2)) Then retorno.ExibirSentido = CType(CInt(partes(2)), PlantaConfigEquipSentidos)
        If partes.Length > 3 Then retorno.AvisoAcesso = partes(3)
        Return retorno
    End Function

    Public Function RetornaConfigCamera(ByVal Config As String) As stuPLANTA_CONFIG_CAMERA
        Dim retorno As New stuPLANTA_CONFIG_CAMERA
        ' The trimmed text must be numeric as a whole. For example, " 7 " gives CameraID 7, while
        ' "" or Nothing gives 0.
        If IsNumeric(If(Config, "").Trim) Then retorno.CameraID = CInt(Config.Trim)
        Return retorno
    End Function
#End Region

#Region "PRIVADO"
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuPLANTABAIXA)
        DB.Insere_Campo("nome", Dados.Nome, TiposCampos.Texto)
        ' The color is written as ARGB integer text, for example "-1" for opaque white, and the
        ' size is written as "0" or "1". LocalizarPlantaBaixa parses both back.
        DB.Insere_Campo("cor_fundo", Dados.CorFundo.ToArgb.ToString, TiposCampos.Texto)
        DB.Insere_Campo("tamanho_imagem", CInt(Dados.TamanhoImagem).ToString, TiposCampos.Texto)
        If Dados.ImagemPlanta Is Nothing Then
            DB.Insere_Campo("imagem_planta", DBNull.Value, TiposCampos.Blob)
        Else
            Using ms As New MemoryStream
                ' The image is re-encoded as PNG whatever format it had, so the stored blob is
                ' always PNG bytes.
                Dados.ImagemPlanta.Save(ms, Imaging.ImageFormat.Png)
                DB.Insere_Campo("imagem_planta", ms.ToArray, TiposCampos.Blob)
            End Using
        End If
    End Sub
#End Region

End Class
