Imports System.Drawing

''' <summary>
''' Aparência da tela de pessoas de cada classificação: cor de fundo e filtros travados. Fica
''' em configs, no nome "ConfigTelaPessoas_" &amp; id da classificação, como
''' "cor ARGB|filtro1|filtro2|filtro3|filtro4|filtro5" (True = travado).
''' </summary>
Public Class ConfigTelasPessoas

    Private minhaSESSAO As Sessao

    Public Sub New(ByVal DLLSessao As Sessao)
        minhaSESSAO = DLLSessao
    End Sub

    Public Structure stuConfigTela
        Public CorFundoTela As Color
        Public BloqueiaFiltro1 As Boolean
        Public BloqueiaFiltro2 As Boolean
        Public BloqueiaFiltro3 As Boolean
        Public BloqueiaFiltro4 As Boolean
        Public BloqueiaFiltro5 As Boolean
    End Structure

    ''' <summary>Configuração da classificação; sem configuração, cor vazia e nada travado.</summary>
    Public Function RetornaConfigTela(ByVal ClassificacaoID As Integer) As stuConfigTela
        Dim config As New stuConfigTela
        Dim partes() As String = minhaSESSAO.LerConfig("ConfigTelaPessoas_" & ClassificacaoID.ToString).Split("|"c)

        Dim argb As Integer
        If Integer.TryParse(partes(0), argb) AndAlso argb <> 0 Then config.CorFundoTela = Color.FromArgb(argb)
        config.BloqueiaFiltro1 = Travado(partes, 1)
        config.BloqueiaFiltro2 = Travado(partes, 2)
        config.BloqueiaFiltro3 = Travado(partes, 3)
        config.BloqueiaFiltro4 = Travado(partes, 4)
        config.BloqueiaFiltro5 = Travado(partes, 5)
        Return config
    End Function

    Private Shared Function Travado(ByVal partes() As String, ByVal indice As Integer) As Boolean
        Dim valor As Boolean
        Return partes.Length > indice AndAlso Boolean.TryParse(partes(indice), valor) AndAlso valor
    End Function

End Class
