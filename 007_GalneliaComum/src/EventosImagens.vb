Imports Galnelia.DBA
Imports System.Drawing
Imports System.IO

''' <summary>
''' Imagens de câmeras gravadas com os eventos (tabela eventos_imagens): a imagem de uma câmera
''' num intervalo (data e hora em segundos desde a meia-noite), guardada em JPEG.
''' </summary>
Public Class EventosImagens

    ''' <summary>
    ''' Each method passes this session to Cria_Database and gets a fresh database object, so no
    ''' connection is kept between calls.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    ''' <summary>
    ''' One stored image. The capture interval runs from InicioData plus InicioHora to FimData plus
    ''' FimHora, with hours counted in seconds since midnight. Imagem is encoded as JPEG when it is
    ''' written.
    ''' </summary>
    Public Structure stuIMAGEM
        Public ID As Integer
        Public CameraID As Integer
        Public PessoaID As Integer
        Public InicioData As Date
        Public InicioHora As Integer
        Public FimData As Date
        Public FimHora As Integer
        Public Imagem As Image
    End Structure

    Public Function IncluirImagem(ByVal Dados As stuIMAGEM) As Boolean
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Insert("eventos_imagens")
        InsereCampos(DB, Dados)
        Return DB.Atualiza() > 0
    End Function

    ''' <summary>
    ''' The row is chosen by ImagemID, and Dados.ID is never read. Every column, the image included,
    ''' is overwritten with the values in Dados.
    ''' </summary>
    Public Function AlterarImagem(ByVal ImagemID As Integer, ByVal Dados As stuIMAGEM) As Boolean
        Dim DB As IDBConnection = Cria_Database(minhaSESSAO)
        DB.Inicia_Update("eventos_imagens")
        InsereCampos(DB, Dados)
        DB.Insere_Where("id", ImagemID, TiposCampos.Inteiro)
        Return DB.Atualiza() > 0
    End Function

    ''' <summary>
    ''' Insert and update share this method, so both write the same set of columns.
    ''' </summary>
    Private Sub InsereCampos(ByVal DB As IDBConnection, ByVal Dados As stuIMAGEM)
        ' An ID of zero or less is stored as NULL instead of a reference.
        DB.Insere_Campo("camera_id", If(Dados.CameraID > 0, CObj(Dados.CameraID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("pessoa_id", If(Dados.PessoaID > 0, CObj(Dados.PessoaID), DBNull.Value), TiposCampos.Inteiro)
        DB.Insere_Campo("inicio_data", Dados.InicioData, TiposCampos.DataHora)
        DB.Insere_Campo("inicio_hora", Dados.InicioHora, TiposCampos.Inteiro)
        ' A Date left at its default (Nothing) means the interval has no end yet and is stored as
        ' NULL. InicioData gets no such check.
        DB.Insere_Campo("fim_data", If(Dados.FimData = Nothing, DBNull.Value, CObj(Dados.FimData)), TiposCampos.DataHora)
        DB.Insere_Campo("fim_hora", Dados.FimHora, TiposCampos.Inteiro)
        ' This stays Nothing when there is no image, so the blob is written empty on insert and
        ' cleared on update.
        Dim bytes As Byte() = Nothing
        If Dados.Imagem IsNot Nothing Then
            Using ms As New MemoryStream
                Dados.Imagem.Save(ms, Imaging.ImageFormat.Jpeg)
                bytes = ms.ToArray
            End Using
        End If
        DB.Insere_Campo("imagem", bytes, TiposCampos.Blob)
    End Sub

End Class
