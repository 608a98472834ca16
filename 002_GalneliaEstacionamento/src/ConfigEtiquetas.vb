' Stores label-sheet layouts and the fields placed on each label, then turns a stored layout into
' a Stimulsoft report that prints one label per person. A layout record holds the sheet, margins,
' label size and grid. ChecaDados validates it before it is written. Each field item keeps its
' type, position and size in columns, with its style packed into one text column that
' RetornaConfig writes and PreencheConfig reads back. At print time, MontaTabelaImpressao builds
' the data table, and MontaRelatorioEtiqueta must receive that table together with a report whose
' first page already holds a data band named DataBand1. Every database access goes through a
' connection built from the session given to the constructor.
Imports System.Drawing
Imports System.Text
Imports System.IO
Imports Stimulsoft.Report
Imports Stimulsoft.Base.Drawing

Imports Galnelia.Comum
Imports Galnelia.DBA

Public Class ConfigEtiquetas

    ''' <summary>
    ''' Outcome of IncluirEtiqueta and AlterarEtiqueta. ChecaDados returns only the first rule that
    ''' fails, checked in its own order, so a record with several problems reports only one of them.
    ''' </summary>
    Public Enum ResultadoGravacaoEtiqueta As Integer

        OK = 0

        NomeVazio = 1
        NomeJaExiste = 2
        NomeCaracsInvalidos = 3

        FolhaAlturaMenorSeis = 4
        FolhaLarguraMenorIgualZero = 5

        MargemSuperiorMenorZero = 6
        MargemEsquerdaMenorZero = 7

        AlturaMenorIgualZero = 8
        LarguraMenorIgualZero = 9

        NumeroEtiquetasVerticalMenorIgualZero = 10
        NumeroEtiquetasHorizontalMenorIgualZero = 11

        RegistroNaoEncontrado = 12
        UsuarioNaoEncontrado = 13

    End Enum

    ''' <summary>
    ''' Outcome of ExcluirEtiqueta; OK is returned only after the header row was actually deleted.
    ''' </summary>
    Public Enum ResultadoExclusaoEtiqueta As Integer

        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2

    End Enum

    ''' <summary>
    ''' Stored as a byte in the tipo_folha column. Only Personalizado makes the report read
    ''' FolhaAltura and FolhaLargura; the other two map to fixed paper kinds.
    ''' </summary>
    Public Enum TFolha As Byte

        Carta = 0
        A4 = 1
        Personalizado = 2

    End Enum

    ''' <summary>
    ''' Stored as a byte in etiquetas_itens.tipo_campo. The numeric values must stay aligned with
    ''' the ids hard-coded in RetornaDtTiposCampos, which lists them as 0 to 19 in the same order.
    ''' </summary>
    Public Enum TCampoEtiqueta As Byte

        LogoEmpresaPrincipal = 0
        Foto = 1
        NIdentificador = 2
        Nome = 3
        Empresa = 4
        RG = 5
        CPF = 6
        OBS = 7
        TextoFixo = 8
        ImagemFixa = 9
        CodigoDeBarras = 10
        Endereco = 11
        Bairro = 12
        Cidade = 13
        UF = 14
        CEP = 15
        Nascimento = 16
        Filtro1 = 17
        NFolha = 18
        Classificacao = 19

    End Enum

    ''' <summary>
    ''' Written as the second config field of a barcode item. A config without that field loads as
    ''' DoisDeCincoIntercalado.
    ''' </summary>
    Public Enum TipoCodigoBarras As Byte

        DoisDeCincoIntercalado = 0
        Codigo39 = 1
        Codigo128 = 2

    End Enum

    ''' <summary>
    ''' One layout row of the etiquetas table. ID is filled only when loading; inserts let the
    ''' database assign it.
    ''' </summary>
    Public Structure stuETIQUETA

        Dim ID As Integer

        Dim Nome As String

        Dim TipoFolha As TFolha

        ''' <summary>
        ''' Sheet size, used only when TipoFolha is Personalizado. ChecaDados then requires a height
        ''' of at least 6 and a positive width. The insert and update store NULL unless both are
        ''' positive.
        ''' </summary>
        Dim FolhaAltura As Double
        Dim FolhaLargura As Double

        Dim MargemSuperior As Double
        Dim MargemEsquerda As Double

        ''' <summary>
        ''' Size of one label. The width also becomes the report column width, and the base for
        ''' placing text boxes in CalcularLarguraLabel.
        ''' </summary>
        Dim EtiquetaAltura As Double
        Dim EtiquetaLargura As Double

        ''' <summary>
        ''' Grid counts; being Byte, they range from 0 to 255. ChecaDados rejects 0. The horizontal
        ''' count becomes the number of data-band columns.
        ''' </summary>
        Dim EtiquetasHorizontais As Byte
        Dim EtiquetasVerticais As Byte

        Dim Paisagem As Boolean

    End Structure

    ''' <summary>
    ''' One field drawn on a label. Position and size are relative to the label's top-left corner.
    ''' Only the members relevant to TipoCampo are meaningful, as RetornaConfig shows.
    ''' </summary>
    Public Structure stuETIQUETA_ITEM

        Dim EtiquetaID As Integer

        Dim TipoCampo As TCampoEtiqueta

        ''' <summary>
        ''' Left edge of the field, except for right-aligned text, where CalcularLarguraLabel uses
        ''' it as the right edge of the text box.
        ''' </summary>
        Dim Topo As Double
        Dim Esquerda As Double

        Dim Altura As Double
        Dim Largura As Double

        ''' <summary>
        ''' Used only by text fields. Texto is kept only for TextoFixo. A missing colour or font is
        ''' written as black Verdana 8.5 by RetornaConfig.
        ''' </summary>
        Dim CorFonte As Color
        Dim Fonte As Font
        Dim Texto As String

        ''' <summary>
        ''' Imagem is persisted only for ImagemFixa. QuantidadeDigitos is the zero-padded length of
        ''' the barcode value.
        ''' </summary>
        Dim Imagem As Image
        Dim QuantidadeDigitos As Byte

        Dim TipoCodigoBarras As TipoCodigoBarras

        ''' <summary>
        ''' Drives both the text alignment and the box geometry chosen by
        ''' CalcularEspacoEsquerdaLabel and CalcularLarguraLabel.
        ''' </summary>
        Dim AlinhamentoHorizontal As Stimulsoft.Base.Drawing.StiTextHorAlignment

    End Structure

    ''' <summary>
    ''' Session shared by every method: it supplies the connection for Cria_Database, the user ID
    ''' that gates writes, translations and configured field captions.
    ''' </summary>
    Private minhaSESSAO As Comum.Sessao

    Sub New(ByVal SessaoAtual As Comum.Sessao)

        minhaSESSAO = SessaoAtual

    End Sub

    ''' <summary>
    ''' Validates, rejects a duplicate name, inserts the row and logs the new ID. ChecaDados trims
    ''' Dados.Nome in place, so the trimmed name is what gets compared and stored. On any non-OK
    ''' result, nothing is written.
    ''' </summary>
    Public Function IncluirEtiqueta(Dados As stuETIQUETA) As ResultadoGravacaoEtiqueta

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)

        Dim Resultado As ResultadoGravacaoEtiqueta = ChecaDados(Dados, xDB)

        If Resultado = ResultadoGravacaoEtiqueta.OK Then

            ' The name check ignores case: "Cartao" and "CARTAO" count as the same layout.
            If xDB.TemRegistros("select id from etiquetas where ucase(nome) = '" & Dados.Nome.ToUpper & "'", 0) Then

                Return ResultadoGravacaoEtiqueta.NomeJaExiste

            End If

            xDB.Inicia_Insert("etiquetas")

            xDB.Insere_Campo("nome", Dados.Nome, TiposCampos.texto)
            xDB.Insere_Campo("tipo_folha", CByte(Dados.TipoFolha), TiposCampos.inteiro)

            ' Both sheet dimensions must be positive to be stored; otherwise both are NULL.
            ' LoadData reads them back only for Personalizado, which ChecaDados has already forced
            ' to be positive.
            If Dados.FolhaAltura > 0 And Dados.FolhaLargura > 0 Then

                xDB.Insere_Campo("folha_altura", Dados.FolhaAltura, TiposCampos.decimal2casas)
                xDB.Insere_Campo("folha_largura", Dados.FolhaLargura, TiposCampos.decimal2casas)

            Else

                xDB.Insere_Campo("folha_altura", DBNull.Value, TiposCampos.decimal2casas)
                xDB.Insere_Campo("folha_largura", DBNull.Value, TiposCampos.decimal2casas)

            End If

            xDB.Insere_Campo("margem_superior", Dados.MargemSuperior, TiposCampos.decimal2casas)
            xDB.Insere_Campo("margem_esquerda", Dados.MargemEsquerda, TiposCampos.decimal2casas)
            xDB.Insere_Campo("etiqueta_altura", Dados.EtiquetaAltura, TiposCampos.decimal2casas)
            xDB.Insere_Campo("etiqueta_largura", Dados.EtiquetaLargura, TiposCampos.decimal2casas)
            xDB.Insere_Campo("etiquetas_horizontais", Dados.EtiquetasHorizontais, TiposCampos.inteiro)
            xDB.Insere_Campo("etiquetas_verticais", Dados.EtiquetasVerticais, TiposCampos.inteiro)

            xDB.Insere_Campo("paisagem", Dados.Paisagem, TiposCampos.boolean)

            xDB.Atualiza()

            ' Logged after Atualiza, so RetornaUltimoID can return the row just inserted.
            GeraLog(minhaSESSAO, 222, "ID: " & xDB.RetornaUltimoID("etiquetas", "").ToString)

        End If

        Return Resultado

    End Function

    ''' <summary>
    ''' Same flow as IncluirEtiqueta, but it updates the row whose id is xID. The duplicate-name
    ''' check skips that row, so a layout can be saved again under its own name.
    ''' </summary>
    Public Function AlterarEtiqueta(xID As Integer, Dados As stuETIQUETA) As ResultadoGravacaoEtiqueta

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)

        Dim Resultado As ResultadoGravacaoEtiqueta = ChecaDados(Dados, xDB)

        If Resultado = ResultadoGravacaoEtiqueta.OK Then

            ' Excluding its own id lets a rename that only changes letter case pass, because no
            ' other row matches.
            If xDB.TemRegistros("select id from etiquetas where ucase(nome) = '" & Dados.Nome.ToUpper & "' and id <> " & xID.ToString, 0) Then

                Return ResultadoGravacaoEtiqueta.NomeJaExiste

            End If

            xDB.Inicia_Update("etiquetas")

            xDB.Insere_Campo("nome", Dados.Nome, TiposCampos.texto)
            xDB.Insere_Campo("tipo_folha", CByte(Dados.TipoFolha), TiposCampos.inteiro)

            If Dados.FolhaAltura > 0 And Dados.FolhaLargura > 0 Then

                xDB.Insere_Campo("folha_altura", Dados.FolhaAltura, TiposCampos.decimal2casas)
                xDB.Insere_Campo("folha_largura", Dados.FolhaLargura, TiposCampos.decimal2casas)

            Else

                xDB.Insere_Campo("folha_altura", DBNull.Value, TiposCampos.decimal2casas)
                xDB.Insere_Campo("folha_largura", DBNull.Value, TiposCampos.decimal2casas)

            End If

            xDB.Insere_Campo("margem_superior", Dados.MargemSuperior, TiposCampos.decimal2casas)
            xDB.Insere_Campo("margem_esquerda", Dados.MargemEsquerda, TiposCampos.decimal2casas)
            xDB.Insere_Campo("etiqueta_altura", Dados.EtiquetaAltura, TiposCampos.decimal2casas)
            xDB.Insere_Campo("etiqueta_largura", Dados.EtiquetaLargura, TiposCampos.decimal2casas)
            xDB.Insere_Campo("etiquetas_horizontais", Dados.EtiquetasHorizontais, TiposCampos.inteiro)
            xDB.Insere_Campo("etiquetas_verticais", Dados.EtiquetasVerticais, TiposCampos.inteiro)

            xDB.Insere_Campo("paisagem", Dados.Paisagem, TiposCampos.boolean)

            xDB.Insere_Where("id", xID, TiposCampos.inteiro, "=")

            ' A zero result from Atualiza is taken as no row with that id, and the update is then
            ' not logged.
            If xDB.Atualiza() = 0 Then

                Return ResultadoGravacaoEtiqueta.RegistroNaoEncontrado

            End If

            GeraLog(minhaSESSAO, 223, "ID: " & xID.ToString)

        End If

        Return Resultado

    End Function

    ''' <summary>
    ''' Requires a logged-in user, that is, a nonzero user ID. It removes the layout's items and
    ''' then its header row.
    ''' </summary>
    Public Function ExcluirEtiqueta(xID As Integer) As ResultadoExclusaoEtiqueta

        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoEtiqueta.UsuarioNaoEncontrado

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)

        ' Items go first so that no etiquetas_itens rows are left pointing at a deleted layout.
        ' They are deleted even when the header turns out not to exist.
        xDB.Inicia_Delete("etiquetas_itens")
        xDB.Insere_Where("etiqueta_id", xID, TiposCampos.inteiro, "=")
        xDB.Atualiza()

        xDB.Inicia_Delete("etiquetas")
        xDB.Insere_Where("id", xID, TiposCampos.inteiro, "=")
        ' Only the header delete decides RegistroNaoEncontrado; the item delete's count is
        ' ignored.
        If xDB.Atualiza() = 0 Then

            Return ResultadoExclusaoEtiqueta.RegistroNaoEncontrado

        End If

        GeraLog(minhaSESSAO, 224, "ID: " & xID.ToString)

        Return ResultadoExclusaoEtiqueta.OK

    End Function

    ''' <summary>
    ''' Fills Dados through LoadData and returns True when the id exists. Otherwise Dados is left
    ''' untouched and the result is False, which MontaRelatorioEtiqueta uses to skip building the
    ''' report.
    ''' </summary>
    Public Function LocalizarEtiqueta(xID As Integer, ByRef Dados As stuETIQUETA) As Boolean

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)

        Using dtTemp As DataTable = xDB.RetornaTabela("select * from etiquetas where id = " & xID.ToString, 0)

            If dtTemp.Rows.Count > 0 Then

                LoadData(dtTemp.Rows(0), Dados)

                Return True

            End If

        End Using

        Return False

    End Function

    ''' <summary>
    ''' Returns the id of the first layout whose name matches exactly, or 0 when none does. The
    ''' caller must treat 0 as "not found".
    ''' </summary>
    Public Function RetornaID(Nome As String) As Integer

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)
        Dim Result As Integer = 0

        ' Single quotes are doubled so a name such as "O'Neil" stays one SQL literal. Unlike the
        ' duplicate checks, this comparison doesn't upper-case either side.
        Using dtTemp As DataTable = xDB.RetornaTabela("select id from etiquetas where nome = '" & Replace(Nome, "'", "''") & "'", 0)

            If dtTemp.Rows.Count > 0 Then

                Result = CInt(dtTemp.Rows(0)("id"))

            End If

        End Using

        Return Result

    End Function

    ''' <summary>
    ''' Appends one field to a layout. Existing items are not touched, so rewriting a layout means
    ''' calling ApagarItensEtiqueta first. For ImagemFixa, Imagem must be set, because its bytes are
    ''' saved in the imagem column.
    ''' </summary>
    Public Sub IncluirItemEtiqueta(EtiquetaID As Integer, DadosItem As stuETIQUETA_ITEM)

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)

        xDB.Inicia_Insert("etiquetas_itens")

        xDB.Insere_Campo("etiqueta_id", EtiquetaID, TiposCampos.inteiro)
        xDB.Insere_Campo("tipo_campo", CByte(DadosItem.TipoCampo), TiposCampos.inteiro)
        xDB.Insere_Campo("topo", DadosItem.Topo, TiposCampos.decimal2casas)
        xDB.Insere_Campo("esquerda", DadosItem.Esquerda, TiposCampos.decimal2casas)
        xDB.Insere_Campo("altura", DadosItem.Altura, TiposCampos.decimal2casas)
        xDB.Insere_Campo("largura", DadosItem.Largura, TiposCampos.decimal2casas)
        ' Holds the style string. For image fields, RetornaConfig yields Nothing, and
        ' RetornaItensEtiqueta then skips PreencheConfig for a NULL config.
        xDB.Insere_Campo("config", RetornaConfig(DadosItem), TiposCampos.texto)

        If DadosItem.TipoCampo = TCampoEtiqueta.ImagemFixa Then

            Dim msImagem As New MemoryStream()
            ' Saved in the image's own RawFormat, so Image.FromStream can later decode the bytes
            ' into the same kind of image.
            DadosItem.Imagem.Save(msImagem, DadosItem.Imagem.RawFormat)

            xDB.Insere_Campo("imagem", msImagem.ToArray, TiposCampos.imagem)

            msImagem.Close()
            msImagem.Dispose()

        End If

        xDB.Atualiza()

    End Sub

    ''' <summary>
    ''' Deletes every item of the given layout and leaves the header row in place.
    ''' </summary>
    Public Sub ApagarItensEtiqueta(EtiquetaID As Integer)

        Dim xDB As IDBConnection = Cria_Database(minhaSESSAO)

        xDB.Inicia_Delete("etiquetas_itens")

        xDB.Insere_Where("etiqueta_id", EtiquetaID, TiposCampos.inteiro, "=")

        xDB.Atualiza()

    End Sub

    ''' <summary>
    ''' Loads the items in id order, which is their insertion order. Later items are added to the
    ''' band later and are named with higher indexes in MontaRelatorioEtiqueta.
    ''' </summary>
    Public Function RetornaItensEtiqueta(EtiquetaID As Integer) As stuETIQUETA_ITEM()

        Dim TempLista As New List(Of stuETIQUETA_ITEM)

        ' Each row becomes one stuETIQUETA_ITEM. Position and size come from columns; style comes
        ' from config; image bytes are read only for ImagemFixa.
        Using dtItens As DataTable = Cria_Database(minhaSESSAO).RetornaTabela("select * from etiquetas_itens where etiqueta_id = " & EtiquetaID.ToString & " order by id", 0)

            For Each dr As DataRow In dtItens.Rows

                Dim Novo As New stuETIQUETA_ITEM

                Novo.EtiquetaID = EtiquetaID
                Novo.TipoCampo = CType(CByte(dr.Item("tipo_campo")), TCampoEtiqueta)
                Novo.Topo = CDbl(dr.Item("topo"))
                Novo.Esquerda = CDbl(dr.Item("esquerda"))
                Novo.Altura = CDbl(dr.Item("altura"))
                Novo.Largura = CDbl(dr.Item("largura"))

                ' A NULL config leaves the style members at their defaults: an empty colour, no
                ' font and the default alignment.
                If dr.Item("config") IsNot DBNull.Value Then

                    PreencheConfig(Novo, dr.Item("config").ToString)

                End If

                If Novo.TipoCampo = TCampoEtiqueta.ImagemFixa Then

                    Dim Imagem() As Byte = CType(dr.Item("imagem"), Byte())

                    ' The stream is kept open because GDI+ needs an image's source stream for as
                    ' long as the image is used.
                    Dim msImagem As New MemoryStream(Imagem)

                    Novo.Imagem = Image.FromStream(msImagem)

                End If

                TempLista.Add(Novo)

            Next

        End Using

        Return TempLista.ToArray

    End Function

    ''' <summary>
    ''' Foto, LogoEmpresaPrincipal and ImagemFixa are rendered as StiImage and carry no style
    ''' config; every other type except CodigoDeBarras becomes text.
    ''' </summary>
    Public Function EhCampoImagem(Tipo As TCampoEtiqueta) As Boolean

        If Tipo = TCampoEtiqueta.Foto Or Tipo = TCampoEtiqueta.LogoEmpresaPrincipal Or Tipo = TCampoEtiqueta.ImagemFixa Then

            Return True

        Else

            Return False

        End If

    End Function

    ''' <summary>
    ''' The ids equal the TCampoEtiqueta values, so a selected id can be cast straight back to the
    ''' enum. Entries 2, 17 and 18 use the caption configured in the session, falling back to "Nº
    ''' Provisório".
    ''' </summary>
    Public Function RetornaDtTiposCampos() As DataTable

        Dim dtRetorno As New DataTable

        dtRetorno.Columns.Add("id", GetType(Integer))
        dtRetorno.Columns.Add("descricao", GetType(String))

        dtRetorno.Rows.Add(0, minhaSESSAO.TraduzPalavra("Logotipo Empresa Principal", False, False))
        dtRetorno.Rows.Add(1, minhaSESSAO.TraduzPalavra("Foto da Pessoa", False, False))
        ' The caption comes from the configured field name, and the translated suffix is added
        ' after a space.
        dtRetorno.Rows.Add(2, minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da Pessoa", False, False))
        dtRetorno.Rows.Add(3, minhaSESSAO.TraduzPalavra("Nome da Pessoa", False, False))
        dtRetorno.Rows.Add(4, minhaSESSAO.TraduzPalavra("Empresa da Pessoa", False, False))
        dtRetorno.Rows.Add(5, minhaSESSAO.TraduzPalavra("RG da Pessoa", False, False))
        dtRetorno.Rows.Add(6, minhaSESSAO.TraduzPalavra("CPF da Pessoa", False, False))
        dtRetorno.Rows.Add(7, minhaSESSAO.TraduzPalavra("Observação da Pessoa", False, False))
        dtRetorno.Rows.Add(8, minhaSESSAO.TraduzPalavra("Texto Fixo", False, False))
        dtRetorno.Rows.Add(9, minhaSESSAO.TraduzPalavra("Imagem Fixa", False, False))
        dtRetorno.Rows.Add(10, minhaSESSAO.TraduzPalavra("Código de Barras do Nº da Pessoa", False, False))
        dtRetorno.Rows.Add(11, minhaSESSAO.TraduzPalavra("Endereço da Pessoa", False, False))
        dtRetorno.Rows.Add(12, minhaSESSAO.TraduzPalavra("Bairro da Pessoa", False, False))
        dtRetorno.Rows.Add(13, minhaSESSAO.TraduzPalavra("Cidade da Pessoa", False, False))
        dtRetorno.Rows.Add(14, minhaSESSAO.TraduzPalavra("Estado da Pessoa", False, False))
        dtRetorno.Rows.Add(15, minhaSESSAO.TraduzPalavra("CEP da Pessoa", False, False))
        dtRetorno.Rows.Add(16, minhaSESSAO.TraduzPalavra("Data de Nascimento da Pessoa", False, False))
        dtRetorno.Rows.Add(17, minhaSESSAO.RetornaNomeCampo("Nome_Filtro1", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da Pessoa", False, False))
        dtRetorno.Rows.Add(18, minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da Pessoa", False, False))
        dtRetorno.Rows.Add(19, minhaSESSAO.TraduzPalavra("Classificação da Pessoa", False, False))

        Return dtRetorno

    End Function

    ''' <summary>
    ''' Translated help text for a field type. The part after the first sentence tells whether the
    ''' field is resized by its borders or styled with the right button. Unknown values get "".
    ''' </summary>
    Public Function RetornaAjuda(TipoCampo As TCampoEtiqueta) As String

        Select Case TipoCampo

            Case TCampoEtiqueta.LogoEmpresaPrincipal
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o logotipo da empresa principal", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize as bordas para redimensionar a imagem", False, False) & "."
            Case TCampoEtiqueta.Foto
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar a foto da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize as bordas para redimensionar a imagem", False, False) & "."
            Case TCampoEtiqueta.NIdentificador
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o", False, False) & " " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Nome
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o nome da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Empresa
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar a empresa da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.RG
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o RG da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.CPF
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o CPF da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.OBS
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o campo observações da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.TextoFixo
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar um texto fixo", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.ImagemFixa
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar uma imagem fixa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize as bordas para redimensionar a imagem", False, False) & "."
            Case TCampoEtiqueta.CodigoDeBarras
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o", False, False) & " " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da pessoa em código de barras", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar a quantidade de dígitos", False, False) & "."
            Case TCampoEtiqueta.Endereco
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o endereço da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Bairro
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o bairro da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Cidade
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar a cidade da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.UF
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o estado da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.CEP
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o CEP da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Nascimento
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar a data de nascimento da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Filtro1
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o campo", False, False) & " " & minhaSESSAO.RetornaNomeCampo("Nome_Filtro1", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.NFolha
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar o", False, False) & " " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório") & " " & minhaSESSAO.TraduzPalavra("da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case TCampoEtiqueta.Classificacao
                Return minhaSESSAO.TraduzPalavra("Insere um campo que irá representar a classificação da pessoa", False, False) & ". " & minhaSESSAO.TraduzPalavra("Utilize o botão direito para alterar cor e fonte", False, False) & "."
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Placeholder text shown for a field, wrapped as "&lt; name &gt;". TextoFixo, ImagemFixa and
    ''' CodigoDeBarras have no case here and return "".
    ''' </summary>
    Public Function RetornaDescricaoControle(Tipo As TCampoEtiqueta) As String

        Select Case Tipo

            Case TCampoEtiqueta.LogoEmpresaPrincipal
                Return "< " & minhaSESSAO.TraduzPalavra("Logotipo Empresa", False, False) & " >"
            Case TCampoEtiqueta.Foto
                Return "< " & minhaSESSAO.TraduzPalavra("Foto", False, False) & " >"
            Case TCampoEtiqueta.NIdentificador
                Return "< " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "Nº Provisório") & " >"
            Case TCampoEtiqueta.Nome
                Return "< " & minhaSESSAO.TraduzPalavra("Nome", False, False) & " >"
            Case TCampoEtiqueta.Empresa
                Return "< " & minhaSESSAO.TraduzPalavra("Empresa", False, False) & " >"
            Case TCampoEtiqueta.RG
                Return "< " & minhaSESSAO.TraduzPalavra("RG", False, False) & " >"
            Case TCampoEtiqueta.CPF
                Return "< " & minhaSESSAO.TraduzPalavra("CPF", False, False) & " >"
            Case TCampoEtiqueta.OBS
                Return "< " & minhaSESSAO.TraduzPalavra("OBS", False, False) & " >"
            Case TCampoEtiqueta.Endereco
                Return "< " & minhaSESSAO.TraduzPalavra("Endereço", False, False) & " >"
            Case TCampoEtiqueta.Bairro
                Return "< " & minhaSESSAO.TraduzPalavra("Bairro", False, False) & " >"
            Case TCampoEtiqueta.Cidade
                Return "< " & minhaSESSAO.TraduzPalavra("Cidade", False, False) & " >"
            Case TCampoEtiqueta.UF
                Return "< " & minhaSESSAO.TraduzPalavra("Estado", False, False) & " >"
            Case TCampoEtiqueta.CEP
                Return "< " & minhaSESSAO.TraduzPalavra("CEP", False, False) & " >"
            Case TCampoEtiqueta.Nascimento
                Return "< " & minhaSESSAO.TraduzPalavra("Nascimento", False, False) & " >"
            Case TCampoEtiqueta.Filtro1
                Return "< " & minhaSESSAO.RetornaNomeCampo("Nome_Filtro1", "Nº Provisório") & " >"
            Case TCampoEtiqueta.NFolha
                Return "< " & minhaSESSAO.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Provisório") & " >"
            Case TCampoEtiqueta.Classificacao
                Return "< " & minhaSESSAO.TraduzPalavra("Classificação", False, False) & " >"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Builds the table bound as "datatable" in MontaRelatorioEtiqueta. The first IniciarEm - 1
    ''' rows are blank, so printing can start at label position IniciarEm on a partly used sheet;
    ''' for example, IniciarEm = 4 gives 3 blank rows. People follow in name order. Values 1 or less
    ''' add no blank rows.
    ''' </summary>
    Public Function MontaTabelaImpressao(Pessoas As List(Of Integer), IniciarEm As Integer) As DataTable

        Dim dtTemp As New DataTable

        With dtTemp.Columns

            .Add("logo_empresa", GetType(Image))
            .Add("foto", GetType(Image))
            .Add("n_identificador", GetType(String))
            .Add("nome", GetType(String))
            .Add("empresa", GetType(String))
            .Add("rg", GetType(String))
            .Add("cpf", GetType(String))
            .Add("obs", GetType(String))
            .Add("nao_vazio", GetType(Boolean))
            .Add("endereco", GetType(String))
            .Add("bairro", GetType(String))
            .Add("cidade", GetType(String))
            .Add("uf", GetType(String))
            .Add("cep", GetType(String))
            .Add("nascimento", GetType(String))
            .Add("filtro1", GetType(String))
            .Add("n_folha", GetType(String))
            .Add("classificacao", GetType(String))

        End With

        ' Blank rows have nao_vazio = False and a NULL n_identificador. The report expressions
        ' check these to print nothing on the label, not even fixed text, fixed images or a
        ' barcode.
        For intCounter As Integer = 1 To IniciarEm - 1

            dtTemp.Rows.Add(DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, False, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value)

        Next

        ' With an empty list, the result holds only the blank rows, and no query is run.
        If Pessoas.Count > 0 Then

            Dim Consultando As New Consultas(minhaSESSAO)

            Dim SQL = New StringBuilder

            Dim cPessoas As New Pessoas(minhaSESSAO)

            Dim cEmpresas As New Empresas(minhaSESSAO, False, False)

            ' The same logo object is put in every person's row.
            Dim LogoPrincipal = cEmpresas.RetornaLogo(1)

            ' Inner joins drop anyone without a matching empresa or classificacao row; filtro1 is
            ' optional. Ids are written into an IN list, so a person repeated in Pessoas yields
            ' one row.
            SQL.Append("select p.id, p.n_identificador, p.nome, e.nome as empresa, p.rg, p.cpf, p.obs, p.endereco, p.bairro, p.cidade, p.uf, p.cep, p.nascimento, p.n_folha, f.descricao as filtro1, c.descricao as classificacao ")
            SQL.Append("from pessoas p ")
            SQL.Append("inner join empresas e on e.id = p.empresa_id ")
            SQL.Append("left join filtro1 f on f.id = p.filtro1_id ")
            SQL.Append("inner join classificacoes c on c.id = p.classificacao_id ")
            SQL.Append("where p.id in (")

            For xA = 0 To Pessoas.Count - 1

                If xA > 0 Then

                    SQL.Append(", ")

                End If

                SQL.Append(Pessoas.Item(xA).ToString)

            Next

            ' Output order is by name, not the order of Pessoas.
            SQL.Append(") order by p.nome")

            Using dtPessoas As DataTable = Consultando.RetornaTabela(SQL.ToString, 0, False)

                For Each drPessoa As DataRow In dtPessoas.Rows

                    Dim drNovo = dtTemp.NewRow

                    drNovo.Item("logo_empresa") = LogoPrincipal
                    ' The photo is loaded per person through Pessoas.AbreFoto.
                    drNovo.Item("foto") = cPessoas.AbreFoto(CInt(drPessoa.Item("id")), 1)

                    drNovo.Item("n_identificador") = drPessoa.Item("n_identificador")
                    drNovo.Item("nome") = drPessoa.Item("nome")
                    drNovo.Item("empresa") = drPessoa.Item("empresa")
                    drNovo.Item("rg") = drPessoa.Item("rg")
                    drNovo.Item("cpf") = drPessoa.Item("cpf")
                    drNovo.Item("obs") = drPessoa.Item("obs")

                    drNovo.Item("nao_vazio") = True

                    drNovo.Item("endereco") = drPessoa.Item("endereco")
                    drNovo.Item("bairro") = drPessoa.Item("bairro")
                    drNovo.Item("cidade") = drPessoa.Item("cidade")
                    drNovo.Item("uf") = drPessoa.Item("uf")

                    drNovo.Item("cep") = drPessoa.Item("cep")

                    ' A NULL birth date leaves the column NULL. Otherwise it becomes text such as
                    ' "05/03/1990", so the report prints it without its own formatting.
                    If drPessoa.Item("nascimento") IsNot DBNull.Value Then

                        drNovo.Item("nascimento") = CDate(drPessoa.Item("nascimento")).ToString("dd/MM/yyyy")

                    End If

                    drNovo.Item("filtro1") = drPessoa.Item("filtro1")
                    drNovo.Item("n_folha") = drPessoa.Item("n_folha")
                    drNovo.Item("classificacao") = drPessoa.Item("classificacao")

                    dtTemp.Rows.Add(drNovo)

                Next

            End Using

        End If

        Return dtTemp

    End Function

    ''' <summary>
    ''' Configures the first page of Report from layout layoutId and adds one component per stored
    ''' item to DataBand1. It then binds dadosPessoas under the name "datatable" that every
    ''' expression refers to. If the layout is not found, Report is left as it was.
    ''' </summary>
    Public Sub MontaRelatorioEtiqueta(layoutId As Integer,
                                      ByRef Report As StiReport,
                                      dadosPessoas As DataTable)

        Dim dadosEtiqueta As New stuETIQUETA

        ' LocalizarEtiqueta fills dadosEtiqueta; its result is the only guard.
        If LocalizarEtiqueta(layoutId, dadosEtiqueta) Then

            Dim pgEtiquetas = Report.Pages(0)

            If dadosEtiqueta.Paisagem Then

                pgEtiquetas.Orientation = Stimulsoft.Report.Components.StiPageOrientation.Landscape

            Else

                pgEtiquetas.Orientation = Stimulsoft.Report.Components.StiPageOrientation.Portrait

            End If

            ' A TFolha value outside the three cases leaves the template's paper settings
            ' unchanged.
            If dadosEtiqueta.TipoFolha = TFolha.Carta Then

                pgEtiquetas.PaperSize = System.Drawing.Printing.PaperKind.Letter

            ElseIf dadosEtiqueta.TipoFolha = TFolha.A4 Then

                pgEtiquetas.PaperSize = System.Drawing.Printing.PaperKind.A4

            ElseIf dadosEtiqueta.TipoFolha = TFolha.Personalizado Then

                pgEtiquetas.PaperSize = System.Drawing.Printing.PaperKind.Custom
                pgEtiquetas.PageWidth = dadosEtiqueta.FolhaLargura
                pgEtiquetas.PageHeight = dadosEtiqueta.FolhaAltura

            End If

            ' Only the left and top margins come from the layout; the other two are set to zero,
            ' so the label grid starts at the configured corner.
            pgEtiquetas.Margins = New Stimulsoft.Report.Components.StiMargins(dadosEtiqueta.MargemEsquerda, 0, dadosEtiqueta.MargemSuperior, 0)
            pgEtiquetas = Nothing

            ' The template must already contain a data band with this name on page 0. All fields
            ' become children of it, so they repeat once per table row.
            Dim dbdPessoas = CType(Report.Pages(0).Components("DataBand1"), Stimulsoft.Report.Components.StiDataBand)

            dbdPessoas.Parent = Report.Pages(0).Page
            dbdPessoas.ClientRectangle = New Stimulsoft.Base.Drawing.RectangleD(0, 0, dadosEtiqueta.EtiquetaLargura, dadosEtiqueta.EtiquetaAltura)
            ' One band column per horizontal label, each as wide as a label. With 3 columns of
            ' width 63.5, a row of the table fills one of the three slots across the page.
            dbdPessoas.Columns = CInt(dadosEtiqueta.EtiquetasHorizontais)
            dbdPessoas.ColumnWidth = dadosEtiqueta.EtiquetaLargura

            ' Every field item is read again from the database here, including fixed images.
            Dim campos = RetornaItensEtiqueta(layoutId)
            Dim Imagem As Stimulsoft.Report.Components.StiImage
            Dim Label As Stimulsoft.Report.Components.StiText
            Dim BarCode As Stimulsoft.Report.BarCodes.StiBarCode

            For Each campo In campos

                ' Three branches: barcode, text for any non-image type, and image for the three
                ' image types.
                If campo.TipoCampo = TCampoEtiqueta.CodigoDeBarras Then

                    ' Builds the report expression that left-pads the number with zeros: with
                    ' QuantidadeDigitos = 6 and n_identificador "123", the value becomes "000123".
                    Dim nomeCampo As String = "CStr(datatable.n_identificador).PadLeft(" & campo.QuantidadeDigitos & ", ""0""c)"

                    BarCode = New Stimulsoft.Report.BarCodes.StiBarCode

                    With BarCode

                        ' Each name uses the current child count, so every component added to the
                        ' band gets a distinct name.
                        .Name = "BarCode" & dbdPessoas.Components.Count.ToString
                        .ClientRectangle = New RectangleD(campo.Esquerda, campo.Topo, campo.Largura, campo.Altura)

                        Select Case campo.TipoCodigoBarras

                            Case TipoCodigoBarras.DoisDeCincoIntercalado

                                .BarCodeType = New Stimulsoft.Report.BarCodes.StiInterleaved2of5BarCodeType

                            Case TipoCodigoBarras.Codigo39

                                Dim Codigo39 As New Stimulsoft.Report.BarCodes.StiCode39BarCodeType
                                Codigo39.CheckSum = Stimulsoft.Report.BarCodes.StiCheckSum.Yes
                                .BarCodeType = Codigo39

                                ' Code 39 data is wrapped in "*", its start and stop character.
                                ' For "000123", the encoded text is "*000123*".
                                nomeCampo = """*"" + " & nomeCampo & " + ""*"""

                            Case TipoCodigoBarras.Codigo128

                                .BarCodeType = New Stimulsoft.Report.BarCodes.StiCode128aBarCodeType

                        End Select

                        ' The IIf gives an empty code for blank rows, whose n_identificador is
                        ' NULL. The code is placed at the item's stored rectangle and scaled to
                        ' fit, with no human-readable text.
                        .Code = New Stimulsoft.Report.Components.StiBarCodeExpression("{" & "IIf(datatable.n_identificador Is DBNull.Value, """", " & nomeCampo & ")" & "}")
                        .AutoScale = True
                        .ShowLabelText = False

                        .Page = Report.Pages(0).Page
                        .Parent = dbdPessoas

                    End With

                    dbdPessoas.Components.Add(BarCode)

                Else

                    If Not EhCampoImagem(campo.TipoCampo) Then

                        Label = New Stimulsoft.Report.Components.StiText

                        ' The horizontal placement depends on alignment; the height is fixed at
                        ' 200 below, and CanGrow and CanShrink let the engine fit it to the text.
                        Dim esquerdaText = Me.CalcularEspacoEsquerdaLabel(campo)
                        Dim larguraText = Me.CalcularLarguraLabel(campo, dadosEtiqueta)

                        With Label
                            .Name = "Label" & dbdPessoas.Components.Count.ToString
                            .Margins = New Stimulsoft.Report.Components.StiMargins(0, 0, 0, 0)
                            ' The top comes from the item. For left text, the box starts at
                            ' Esquerda; centred and right text start at 0.
                            .ClientRectangle = New RectangleD(esquerdaText, campo.Topo, larguraText, 200)
                            .HorAlignment = campo.AlinhamentoHorizontal
                            .CanBreak = True
                            .CanGrow = True
                            .CanShrink = True
                            .Font = campo.Fonte
                            .Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(System.Drawing.Color.Transparent)
                            .TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(campo.CorFonte)
                            .TextOptions = New StiTextOptions(False, False, True, 0, System.Drawing.Text.HotkeyPrefix.Hide, StringTrimming.EllipsisWord)
                            .Page = Report.Pages(0).Page
                            .Parent = dbdPessoas
                        End With

                        Select Case campo.TipoCampo
                            Case TCampoEtiqueta.CPF
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.cpf}")
                            Case TCampoEtiqueta.Nome
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.nome}")
                            Case TCampoEtiqueta.NIdentificador
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.n_identificador}")
                            Case TCampoEtiqueta.Empresa
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.empresa}")
                            Case TCampoEtiqueta.OBS
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.obs}")
                            Case TCampoEtiqueta.RG
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.rg}")
                            Case TCampoEtiqueta.TextoFixo
                                ' Fixed text is embedded as a literal with its quotes doubled, so
                                ' a text like say "hi" stays one string. It is shown only on rows
                                ' where nao_vazio is True.
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{" & "IIf(datatable.nao_vazio, """ & Replace(campo.Texto, """", """""") & """, Nothing)" & "}")
                            Case TCampoEtiqueta.Endereco
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.endereco}")
                            Case TCampoEtiqueta.Bairro
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.bairro}")
                            Case TCampoEtiqueta.Cidade
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.cidade}")
                            Case TCampoEtiqueta.UF
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.uf}")
                            Case TCampoEtiqueta.CEP
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.cep}")
                            Case TCampoEtiqueta.Nascimento
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.nascimento}")
                            Case TCampoEtiqueta.Filtro1
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.filtro1}")
                            Case TCampoEtiqueta.NFolha
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.n_folha}")
                            Case TCampoEtiqueta.Classificacao
                                Label.Text = New Stimulsoft.Report.Components.StiExpression("{datatable.classificacao}")
                        End Select

                        dbdPessoas.Components.Add(Label)

                    Else

                        Imagem = New Stimulsoft.Report.Components.StiImage

                        With Imagem
                            .Name = "Image" & dbdPessoas.Components.Count.ToString
                            .ClientRectangle = New RectangleD(campo.Esquerda, campo.Topo, campo.Largura, campo.Altura)
                            If campo.TipoCampo = TCampoEtiqueta.Foto Then
                                .ImageData = New Stimulsoft.Report.Components.StiImageDataExpression("{datatable.foto}")
                            ElseIf campo.TipoCampo = TCampoEtiqueta.LogoEmpresaPrincipal Then
                                .ImageData = New Stimulsoft.Report.Components.StiImageDataExpression("{datatable.logo_empresa}")
                            ElseIf campo.TipoCampo = TCampoEtiqueta.ImagemFixa Then
                                ' Each fixed image becomes its own dictionary variable holding the
                                ' Image object. The name uses the variable count, so two fixed
                                ' images don't collide.
                                Dim nomeImagem As String = "Variavel" & Report.Dictionary.Variables.Count.ToString
                                Dim Variavel As New Stimulsoft.Report.Dictionary.StiVariable

                                Variavel.Name = nomeImagem
                                Variavel.Type = GetType(Image)
                                Variavel.ValueObject = campo.Imagem

                                Report.Dictionary.Variables.Add(Variavel)

                                ' As with fixed text, the image appears only on real person rows.
                                .ImageData = New Stimulsoft.Report.Components.StiImageDataExpression("{IIf(datatable.nao_vazio, " & nomeImagem & ", Nothing)}")
                            End If

                            .HorAlignment = StiHorAlignment.Center
                            .VertAlignment = StiVertAlignment.Center

                            ' The picture is scaled to fill its rectangle, keeping its proportions
                            ' and centred both ways.
                            .AspectRatio = True
                            .Stretch = True

                            .Page = Report.Pages(0).Page
                            .Parent = dbdPessoas
                        End With

                        dbdPessoas.Components.Add(Imagem)

                    End If

                End If

            Next

            ' The name "datatable" must match the prefix used in every expression built above.
            Report.RegData("datatable", dadosPessoas)

            ' Synchronize updates the dictionary from the data registered just before.
            Report.Dictionary.Synchronize()

        End If

    End Sub

    ''' <summary>
    ''' Copies one etiquetas row into Dados. Sheet size is read only for Personalizado, because
    ''' other types may have NULL there, and CDbl of a NULL would fail.
    ''' </summary>
    Private Sub LoadData(dr As DataRow, ByRef Dados As stuETIQUETA)

        Dados.ID = CInt(dr("id"))
        Dados.Nome = dr("nome").ToString
        Dados.TipoFolha = CType(CByte(dr("tipo_folha")), TFolha)

        If Dados.TipoFolha = TFolha.Personalizado Then

            Dados.FolhaAltura = CDbl(dr("folha_altura"))
            Dados.FolhaLargura = CDbl(dr("folha_largura"))

        End If

        Dados.MargemSuperior = CDbl(dr("margem_superior"))
        Dados.MargemEsquerda = CDbl(dr("margem_esquerda"))

        Dados.EtiquetaAltura = CDbl(dr("etiqueta_altura"))
        Dados.EtiquetaLargura = CDbl(dr("etiqueta_largura"))

        Dados.EtiquetasHorizontais = CByte(dr("etiquetas_horizontais"))
        Dados.EtiquetasVerticais = CByte(dr("etiquetas_verticais"))

        Dados.Paisagem = CBool(dr("paisagem"))

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and return the first failure. ByRef lets the trimmed name flow
    ''' back into the caller's copy. The user check is last, so data errors are reported even
    ''' without a logged-in user.
    ''' </summary>
    Private Function ChecaDados(ByRef Dados As stuETIQUETA, xDB As IDBConnection) As ResultadoGravacaoEtiqueta

        ' A name of only spaces trims to "" and then fails as NomeVazio.
        If Not String.IsNullOrEmpty(Dados.Nome) Then

            Dados.Nome = Dados.Nome.Trim

        End If

        ' AntiSQLIn returning True marks the name as having characters it rejects.
        If String.IsNullOrEmpty(Dados.Nome) Then

            Return ResultadoGravacaoEtiqueta.NomeVazio

        ElseIf xDB.AntiSQLIn(Dados.Nome) Then

            Return ResultadoGravacaoEtiqueta.NomeCaracsInvalidos

        End If

        ' Sheet size is validated only for Personalizado: a height of 5.9 fails, and a width of 0
        ' fails.
        If Dados.TipoFolha = TFolha.Personalizado Then

            If Dados.FolhaAltura < 6 Then

                Return ResultadoGravacaoEtiqueta.FolhaAlturaMenorSeis

            End If

            If Dados.FolhaLargura <= 0 Then

                Return ResultadoGravacaoEtiqueta.FolhaLarguraMenorIgualZero

            End If

        End If

        If Dados.MargemSuperior < 0 Then

            Return ResultadoGravacaoEtiqueta.MargemSuperiorMenorZero

        End If

        If Dados.MargemEsquerda < 0 Then

            Return ResultadoGravacaoEtiqueta.MargemEsquerdaMenorZero

        End If

        If Dados.EtiquetaAltura <= 0 Then

            Return ResultadoGravacaoEtiqueta.AlturaMenorIgualZero

        End If

        If Dados.EtiquetaLargura <= 0 Then

            Return ResultadoGravacaoEtiqueta.LarguraMenorIgualZero

        End If

        ' The counts are Byte, so <= 0 can only mean exactly 0.
        If Dados.EtiquetasHorizontais <= 0 Then

            Return ResultadoGravacaoEtiqueta.NumeroEtiquetasHorizontalMenorIgualZero

        End If

        If Dados.EtiquetasVerticais <= 0 Then

            Return ResultadoGravacaoEtiqueta.NumeroEtiquetasVerticalMenorIgualZero

        End If

        ' A user ID of 0 is treated as no logged-in user.
        If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoGravacaoEtiqueta.UsuarioNaoEncontrado

        Return ResultadoGravacaoEtiqueta.OK

    End Function

    ''' <summary>
    ''' Serialises an item's style as "|"-separated text. Barcodes give "digits|type", for example
    ''' "6|1". Text fields give nine fields: ARGB, bold, italic, underline, strikeout, font name,
    ''' size, text or "0", and alignment. Image fields give Nothing.
    ''' </summary>
    Private Function RetornaConfig(Item As stuETIQUETA_ITEM) As String

        Dim lstConfig As New List(Of String)

        ' Only two barcode fields are written, matching the two-field branch of PreencheConfig.
        If Item.TipoCampo = TCampoEtiqueta.CodigoDeBarras Then

            lstConfig.Add(Item.QuantidadeDigitos.ToString)
            lstConfig.Add(CByte(Item.TipoCodigoBarras).ToString)

        Else

            If Not EhCampoImagem(Item.TipoCampo) Then

                ' Item is a copy of the caller's structure, so these defaults change only the
                ' string written, not the caller's item.
                If Item.CorFonte.IsEmpty Then
                    Item.CorFonte = Color.Black
                End If

                If Item.Fonte Is Nothing Then
                    Item.Fonte = New Font("Verdana", 8.5F)
                End If

                ' Field order here fixes the indexes PreencheConfig reads: 0 is the colour, 1 to 4
                ' are the style flags, 5 is the name, 6 is the size, 7 is the text and 8 is the
                ' alignment.
                lstConfig.Add(Item.CorFonte.ToArgb.ToString)
                lstConfig.Add(Item.Fonte.Bold.ToString)
                lstConfig.Add(Item.Fonte.Italic.ToString)
                lstConfig.Add(Item.Fonte.Underline.ToString)
                lstConfig.Add(Item.Fonte.Strikeout.ToString)
                lstConfig.Add(Item.Fonte.Name)
                lstConfig.Add(Item.Fonte.Size.ToString("0.00"))

                If Item.TipoCampo = TCampoEtiqueta.TextoFixo Then

                    lstConfig.Add(Item.Texto)

                Else

                    lstConfig.Add("0")

                End If

                lstConfig.Add(CInt(Item.AlinhamentoHorizontal).ToString)

            End If

        End If

        ' An empty list means an image field, which has no config.
        If lstConfig.Count = 0 Then

            Return Nothing

        Else

            Return String.Join("|", lstConfig.ToArray)

        End If

    End Function

    ''' <summary>
    ''' Reverses RetornaConfig into Item. A barcode config without "|" is read as digits only, with
    ''' the type defaulting to DoisDeCincoIntercalado.
    ''' </summary>
    Private Sub PreencheConfig(ByRef Item As stuETIQUETA_ITEM, Config As String)

        If Item.TipoCampo = TCampoEtiqueta.CodigoDeBarras Then

            ' "8|2" yields 8 digits and Codigo128, while "8" alone yields 8 digits of interleaved
            ' 2 of 5.
            If Config.Contains("|") Then

                Dim Dados = Config.Split("|"c)

                Item.QuantidadeDigitos = CByte(Dados(0))
                Item.TipoCodigoBarras = CType(CByte(Dados(1)), TipoCodigoBarras)

            Else

                Item.QuantidadeDigitos = CByte(Config)
                Item.TipoCodigoBarras = TipoCodigoBarras.DoisDeCincoIntercalado

            End If

        Else

            ' Text fields need at least the first seven fields. Bool fields are compared
            ' upper-cased, so "True" and "TRUE" both set the style flag.
            Dim Dados = Config.Split("|"c)

            Item.CorFonte = Color.FromArgb(CInt(Dados(0)))

            Dim eStyle As FontStyle = FontStyle.Regular

            If Dados(1).ToUpper.Equals("TRUE") Then

                eStyle = (eStyle Or FontStyle.Bold)

            End If

            If Dados(2).ToUpper.Equals("TRUE") Then

                eStyle = (eStyle Or FontStyle.Italic)

            End If

            If Dados(3).ToUpper.Equals("TRUE") Then

                eStyle = (eStyle Or FontStyle.Underline)

            End If

            If Dados(4).ToUpper.Equals("TRUE") Then

                eStyle = (eStyle Or FontStyle.Strikeout)

            End If

            ' The font is rebuilt from the name, size and combined style flags; the colour comes
            ' back from its ARGB integer.
            Item.Fonte = New Font(Dados(5), CSng(Dados(6)), eStyle)

            ' Fixed text may itself contain "|", so the alignment is then the last field and
            ' everything between position 7 and it is the text.
            Dim idxAlinhamento As Integer = 8

            ' For fixed text "A|B", the split gives ten fields, so the alignment index moves to 9,
            ' and fields 7 and 8 are joined back into "A|B". For other text types, field 7 holds
            ' "0" and is ignored.
            If Item.TipoCampo = TCampoEtiqueta.TextoFixo Then

                If Dados.Length > 9 Then idxAlinhamento = Dados.Length - 1

                Item.Texto = String.Join("|", Dados, 7, idxAlinhamento - 7)

            End If

            ' A config with no alignment field keeps the default alignment. The numeric string is
            ' parsed back into the enum by TryParse.
            If Dados.Length > idxAlinhamento Then

                [Enum].TryParse(Dados(idxAlinhamento), Item.AlinhamentoHorizontal)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Left position of a text box: 0 for centred and right text, so the box starts at the label's
    ''' edge, and Esquerda for anything else.
    ''' </summary>
    Private Function CalcularEspacoEsquerdaLabel(campo As stuETIQUETA_ITEM) As Double

        If campo.AlinhamentoHorizontal = StiTextHorAlignment.Center Then

            Return 0

        ElseIf campo.AlinhamentoHorizontal = StiTextHorAlignment.Right Then

            Return 0

        Else

            Return campo.Esquerda

        End If

    End Function

    ''' <summary>
    ''' Width of a text box, matching CalcularEspacoEsquerdaLabel. With a label width of 90 and
    ''' Esquerda 30, centred text spans 0 to 90 and right text spans 0 to 30, ending at Esquerda.
    ''' Left text spans 30 to 90, a width of 60.
    ''' </summary>
    Private Function CalcularLarguraLabel(campo As stuETIQUETA_ITEM, etiqueta As stuETIQUETA) As Double

        If campo.AlinhamentoHorizontal = StiTextHorAlignment.Center Then

            Return etiqueta.EtiquetaLargura

        ElseIf campo.AlinhamentoHorizontal = StiTextHorAlignment.Right Then

            Return campo.Esquerda

        Else

            Return etiqueta.EtiquetaLargura - campo.Esquerda

        End If

    End Function

End Class
