''' <summary>
''' Reports a failure in an import step at a given table and line. The message is the table name and
''' the line joined by a space, for example "Pessoas 12". Erro is set only by the four-argument
''' constructor.
''' </summary>
Public Class ImportacaoBancoTabelaException
    Inherits Exception

    Public Property PassoImportacao As ImportacaoBanco.PassosImportacao

    Public Property Linha As Integer

    Public Property Tabela As String

    Public Property Erro As String

    Public Sub New(passo As ImportacaoBanco.PassosImportacao, linha As Integer, tabela As String)
        MyBase.New(tabela & " " & linha)

        Me.Linha = linha
        Me.PassoImportacao = passo
        Me.Tabela = tabela
    End Sub

    Public Sub New(passo As ImportacaoBanco.PassosImportacao, linha As Integer, tabela As String, erro As String)
        MyBase.New(tabela & " " & linha)

        Me.Linha = linha
        Me.PassoImportacao = passo
        Me.Tabela = tabela
        Me.Erro = erro
    End Sub

End Class
