Imports System.IO
Imports System.Text

Namespace Global.Galnelia.Traducao

    ''' <summary>
    ''' Idioma com os nomes usados pelos chamadores de Galnelia.Traducao (mesmos valores de
    ''' Galnelia.Comum.Idiomas).
    ''' </summary>
    Public Enum Idiomas
        PortuguesBrasil = Galnelia.Comum.Idiomas.Portugues
        Ingles = Galnelia.Comum.Idiomas.Ingles
        Espanhol = Galnelia.Comum.Idiomas.Espanhol
    End Enum

    ''' <summary>
    ''' Tradução dos textos do sistema. O código está em português, que não precisa de arquivo.
    ''' Outro idioma vem do arquivo idioma.ini na pasta do programa: a primeira linha traz o nome
    ''' do idioma entre colchetes ([Ingles] ou [Espanhol]) e cada linha seguinte
    ''' "texto em português=tradução". Sem arquivo, o idioma é o português.
    ''' </summary>
    Public Class Traducao

        Public Const ARQUIVO_IDIOMA As String = "idioma.ini"

        Private m_palavras As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Property Idioma As Galnelia.Comum.Idiomas = Galnelia.Comum.Idiomas.Portugues

        ''' <summary>
        ''' Lê o arquivo de idioma da pasta informada (ou da pasta do programa).
        ''' </summary>
        Public Sub LerArquivoIdioma(Optional ByVal caminhoApp As String = "")

            If String.IsNullOrEmpty(caminhoApp) Then caminhoApp = AppDomain.CurrentDomain.BaseDirectory
            Dim arquivo As String = Path.Combine(caminhoApp.Replace("\", Path.DirectorySeparatorChar), ARQUIVO_IDIOMA)

            m_palavras.Clear()
            Idioma = Galnelia.Comum.Idiomas.Portugues

            If Not File.Exists(arquivo) Then Exit Sub

            Dim primeira As Boolean = True
            For Each linha As String In File.ReadAllLines(arquivo, Encoding.UTF8)
                If linha.Trim.Length = 0 Then Continue For
                If primeira Then
                    primeira = False
                    Dim nome As String = linha.Trim.Trim("["c, "]"c)
                    Dim valor As Galnelia.Comum.Idiomas
                    If [Enum].TryParse(nome, True, valor) Then Idioma = valor
                    Continue For
                End If
                Dim pos As Integer = linha.IndexOf("="c)
                If pos > 0 Then m_palavras(linha.Substring(0, pos).Trim) = linha.Substring(pos + 1).Trim
            Next

        End Sub

        ''' <summary>
        ''' Devolve o texto no idioma da sessão; sem tradução, o próprio texto.
        ''' SemAcentos tira os acentos (textos para visores de equipamentos); Maiusculas devolve
        ''' em letras maiúsculas.
        ''' </summary>
        Public Function TraduzPalavra(ByVal Texto As String, Optional ByVal SemAcentos As Boolean = False, Optional ByVal Maiusculas As Boolean = False) As String

            If Texto Is Nothing Then Return Nothing

            Dim resultado As String = Texto
            Dim traduzido As String = Nothing
            If Idioma <> Galnelia.Comum.Idiomas.Portugues AndAlso Texto.Trim.Length > 0 AndAlso m_palavras.TryGetValue(Texto.Trim, traduzido) Then
                ' Mantém os espaços das pontas do texto original.
                resultado = Texto.Substring(0, Texto.Length - Texto.TrimStart.Length) & traduzido & Texto.Substring(Texto.TrimEnd.Length)
            End If

            If SemAcentos Then resultado = Galnelia.Comum.modPUBLICO.Tira_Acentos(resultado)
            If Maiusculas Then resultado = resultado.ToUpper

            Return resultado

        End Function

    End Class

End Namespace
