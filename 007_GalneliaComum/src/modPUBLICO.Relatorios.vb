Imports Stimulsoft.Report

Partial Public Module modPUBLICO

    ''' <summary>
    ''' Dados comuns a todo relatório, nas variáveis do relatório: Logo (logotipo da empresa),
    ''' NomePrograma, DataImpressao e Demonstracao (aviso de sistema não registrado, quando
    ''' Demonstracao é True).
    ''' </summary>
    Public Sub ConfiguraRelatorio(ByVal Relatorio As StiReport, ByVal Logo As Image, ByVal CaminhoApp As String, ByVal NomePrograma As String, Optional ByVal Demonstracao As Boolean = False)
        With Relatorio.Dictionary.Variables
            .Item("Logo").ValueObject = Logo
            .Item("NomePrograma").Value = NomePrograma
            .Item("DataImpressao").Value = Now.ToString("dd/MM/yyyy HH:mm")
            .Item("Demonstracao").Value = If(Demonstracao, "Versão de demonstração - sistema não registrado", "")
        End With
    End Sub

    ''' <summary>
    ''' Traduz o nome, os textos e as variáveis de texto do relatório para o idioma da sessão
    ''' (em português nada muda).
    ''' </summary>
    Public Sub TraduzRelatorio(ByVal Relatorio As StiReport, ByVal Sessao As Sessao)
        If Sessao.Idioma = Idiomas.Portugues Then Exit Sub
        If Not String.IsNullOrEmpty(Relatorio.ReportName) Then Relatorio.ReportName = Sessao.TraduzPalavra(Relatorio.ReportName)
        For Each componente In Relatorio.GetComponents()
            Dim texto = TryCast(componente, Components.StiSimpleText)
            If texto IsNot Nothing AndAlso texto.Text IsNot Nothing AndAlso Not String.IsNullOrEmpty(texto.Text.Value) Then
                texto.Text = Sessao.TraduzPalavra(texto.Text.Value)
            End If
        Next
        For Each variavel In Relatorio.Dictionary.Variables
            If Not String.IsNullOrEmpty(variavel.Value) Then variavel.Value = Sessao.TraduzPalavra(variavel.Value)
        Next
    End Sub

End Module
