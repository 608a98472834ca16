' Stands in for the thermal printer drivers (ImpressoraTermica and its Bematech model, and the TCP/IP
' ticket printer of the Topdata Inner terminals). No printer is attached here: what the program prints
' on the thermal printer is appended, as plain text, to impressora_termica.txt in the program folder,
' one block per print job; the TCP/IP printer does not connect. The model chosen on the settings
' screen is kept in the session's configuration.

Imports System.IO
Imports System.Text

Public Class ImpressoraTermica

    Private Const CONFIG_MARCA_MODELO As String = "ImpressoraTermicaMarcaModelo"

    ''' <summary>Falha de comunicação com a impressora.</summary>
    Public Class ImpressaoException
        Inherits Exception

        Public Sub New(mensagem As String)
            MyBase.New(mensagem)
        End Sub
    End Class

    Public Structure MarcaModeloImpressora
        Public Property Marca As String
        Public Property Modelo As String
    End Structure

    ''' <summary>Modelos que este programa sabe imprimir.</summary>
    Private Shared ReadOnly Bematech As New MarcaModeloImpressora With {.Marca = "Bematech", .Modelo = "MP-4200 TH"}

    Protected ReadOnly _sessao As Sessao

    Protected Sub New(sessao As Sessao)
        _sessao = sessao
    End Sub

    Public Shared Function BuscarMarcasModelosDisponiveis(sessao As Sessao) As Dictionary(Of MarcaModeloImpressora, String)
        Return New Dictionary(Of MarcaModeloImpressora, String) From {{Bematech, Bematech.Marca & " " & Bematech.Modelo}}
    End Function

    Public Shared Function BuscarMarcaModeloImpressoraSelecionadaUsuario(sessao As Sessao) As MarcaModeloImpressora
        Dim salvo = If(sessao.LerConfig(CONFIG_MARCA_MODELO), "")
        For Each marcaModelo In BuscarMarcasModelosDisponiveis(sessao).Keys
            If marcaModelo.Marca & "|" & marcaModelo.Modelo = salvo Then Return marcaModelo
        Next
        Return Bematech
    End Function

    Public Shared Sub SalvarMarcaModeloImpressoraSelecionadaUsuario(sessao As Sessao, marcaModelo As MarcaModeloImpressora)
        sessao.SalvarConfig(CONFIG_MARCA_MODELO, marcaModelo.Marca & "|" & marcaModelo.Modelo)
    End Sub

    ''' <summary>Impressora do modelo escolhido, para texto formatado.</summary>
    Public Shared Function CriarObjetoImpressao(sessao As Sessao) As ImpressoraTermica
        Return New ImpressoraBematech(sessao)
    End Function

    ''' <summary>Impressora do modelo escolhido, para texto sem formatação.</summary>
    Public Shared Function CriarObjetoImpressaoRaw(sessao As Sessao) As ImpressoraTermica
        Return New ImpressoraBematech(sessao)
    End Function

    Private m_texto As StringBuilder
    Private m_aberta As Boolean

    Public Sub AbrirComunicacao()
        m_aberta = True
    End Sub

    Public Sub IniciarImpressao()
        If Not m_aberta Then Throw New ImpressaoException(_sessao.TraduzPalavra("Impressora não conectada", False, False))
        m_texto = New StringBuilder
    End Sub

    Public Sub Escrever(texto As String)
        If m_texto Is Nothing Then Throw New ImpressaoException(_sessao.TraduzPalavra("Impressão não iniciada", False, False))
        m_texto.Append(texto)
    End Sub

    ''' <summary>Termina o trabalho: o texto vai para o arquivo, após uma linha separadora.</summary>
    Public Sub FinalizarImpressao()
        If m_texto Is Nothing Then Throw New ImpressaoException(_sessao.TraduzPalavra("Impressão não iniciada", False, False))
        Dim arquivo = Path.Combine(_sessao.CaminhoApp.Replace("\", Path.DirectorySeparatorChar), "impressora_termica.txt")
        File.AppendAllText(arquivo, New String("-"c, 40) & Environment.NewLine & m_texto.ToString & Environment.NewLine, Encoding.UTF8)
        m_texto = Nothing
    End Sub

    Public Sub FecharComunicacao()
        m_aberta = False
    End Sub

    Public Class ImpressoraBematech
        Inherits ImpressoraTermica

        Public Sub New(sessao As Sessao)
            MyBase.New(sessao)
        End Sub
    End Class

End Class

Public Class ImpressoraTcpIp

    Public Enum ModeloImpressora As Integer
        TLO = 0
    End Enum

    Public Sub New(sessao As Sessao, modelo As ModeloImpressora)
    End Sub

    ''' <summary>Conecta à impressora no endereço e porta: nenhuma responde aqui.</summary>
    Public Function AbrirComunicacaoImpressora(ip As String, porta As Integer) As Boolean
        Return False
    End Function

    Public Sub ImprimirTicketAcesso(linhas As List(Of String), codigoBarras As String)
    End Sub

    Public Sub FecharComunicacao()
    End Sub

End Class
