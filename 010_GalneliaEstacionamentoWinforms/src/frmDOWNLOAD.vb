Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports Galnelia.Comum

''' <summary>
''' Progress window of a file transfer of the online services: the update download (closes itself
''' when done; the caller waits while it is open) and the remote backup upload.
''' </summary>
Public Class frmDOWNLOAD

    Private WithEvents m_cliente As WebClient
    Private m_resultadoDownload As Download.RespostaDownloadArquivo = Download.RespostaDownloadArquivo.Download
    Private m_resultadoUpload As Download.RespostaUploadArquivo = Download.RespostaUploadArquivo.ErroExecucao
    Private m_usuario As String = ""
    Private m_senha As String = ""
    Private m_caminhoLocal As String = ""

    Public ReadOnly Property ResultadoDownload As Download.RespostaDownloadArquivo
        Get
            Return m_resultadoDownload
        End Get
    End Property

    Public ReadOnly Property ResultadoUpload As Download.RespostaUploadArquivo
        Get
            Return m_resultadoUpload
        End Get
    End Property

    Private Sub frmDOWNLOAD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
    End Sub

    ''' <summary>Starts the download of Url into CaminhoLocal; the form closes when it ends.</summary>
    Public Sub IniciaDownload(ByVal Url As String, ByVal CaminhoLocal As String)

        m_caminhoLocal = CaminhoLocal.Replace("\", Path.DirectorySeparatorChar)
        lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Baixando arquivo") & "..."

        If Not Directory.Exists(Path.GetDirectoryName(m_caminhoLocal)) Then
            Finaliza(Download.RespostaDownloadArquivo.ErroCaminhoLocal)
            Exit Sub
        End If

        Try
            m_cliente = New WebClient
            m_cliente.DownloadFileAsync(New Uri(Url), m_caminhoLocal)
        Catch ex As UriFormatException
            Finaliza(Download.RespostaDownloadArquivo.ErroConexao)
        End Try

    End Sub

    Private Sub m_cliente_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles m_cliente.DownloadProgressChanged
        pbPROGRESSO.Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
    End Sub

    Private Sub m_cliente_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs) Handles m_cliente.DownloadFileCompleted
        If e.Cancelled Then
            Finaliza(Download.RespostaDownloadArquivo.Cancelado)
        ElseIf e.Error Is Nothing Then
            Finaliza(Download.RespostaDownloadArquivo.OK)
        ElseIf TypeOf e.Error Is WebException AndAlso CType(e.Error, WebException).Response Is Nothing Then
            Finaliza(Download.RespostaDownloadArquivo.ErroConexao)
        ElseIf TypeOf e.Error Is IOException OrElse TypeOf e.Error Is UnauthorizedAccessException Then
            Finaliza(Download.RespostaDownloadArquivo.ErroCaminhoLocal)
        Else
            Finaliza(Download.RespostaDownloadArquivo.ErroDownload)
        End If
    End Sub

    Private Sub Finaliza(ByVal Resultado As Download.RespostaDownloadArquivo)
        m_resultadoDownload = Resultado
        ' A cancelled or failed download leaves no partial installer behind.
        If Resultado <> Download.RespostaDownloadArquivo.OK AndAlso m_caminhoLocal <> "" AndAlso File.Exists(m_caminhoLocal) Then
            Try
                File.Delete(m_caminhoLocal)
            Catch ex As IOException
            End Try
        End If
        Me.Close()
    End Sub

    Public Sub InformaCredencial(ByVal Usuario As String, ByVal Senha As String)
        m_usuario = Usuario
        m_senha = Senha
    End Sub

    ''' <summary>
    ''' Compresses Arquivo (False when that fails) and sends it to the remote backup server of the
    ''' online services with the credentials given; ResultadoUpload tells how the sending ended.
    ''' </summary>
    Public Function IniciaUpload(ByVal Arquivo As String, ByVal AcaoLimiteEsgotado As Download.TipoAcaoLimiteEsgotado,
                                 ByVal AcaoArquivoExiste As Download.TipoAcaoArquivoExiste) As Boolean

        Arquivo = Arquivo.Replace("\", Path.DirectorySeparatorChar)
        If Not File.Exists(Arquivo) Then
            m_resultadoUpload = Download.RespostaUploadArquivo.ArquivoLocalInvalido
            Return True
        End If

        lblMENSAGEM.Text = DLLSessao.TraduzPalavra("Compactando arquivo") & "..."
        lblMENSAGEM.Refresh()

        Dim compactado As String = Arquivo & ".zip"
        Try
            If File.Exists(compactado) Then File.Delete(compactado)
            Using destino As FileStream = File.Create(compactado), zip As New ZipArchive(destino, ZipArchiveMode.Create)
                Using entrada As Stream = zip.CreateEntry(Path.GetFileName(Arquivo)).Open(), origem As FileStream = File.OpenRead(Arquivo)
                    origem.CopyTo(entrada)
                End Using
            End Using
        Catch ex As Exception
            GravaErro(ex)
            Return False
        End Try

        ' The remote backup server and its address belong to the maker's online services, which
        ' answer nothing here (ServicosOnline): the file is not sent.
        m_resultadoUpload = Download.RespostaUploadArquivo.FalhaServidor
        Return True

    End Function

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        If m_cliente IsNot Nothing AndAlso m_cliente.IsBusy Then
            m_cliente.CancelAsync()
        Else
            Me.Close()
        End If
    End Sub

End Class
