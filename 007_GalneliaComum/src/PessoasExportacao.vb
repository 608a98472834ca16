Imports System.IO
Imports System.Text

''' <summary>
''' Exportação das pessoas para um arquivo texto, uma linha por pessoa montada pelo layout de
''' exportação. O produto herda e diz de onde vem o layout, a consulta das pessoas e o texto de
''' cada campo.
''' </summary>
Public MustInherit Class PessoasExportacao

    Protected _sessao As Sessao
    Private _cancelar As Boolean

    ''' <summary>Pessoa passo de total gravada no arquivo.</summary>
    Public Event Progresso(ByVal passo As Integer, ByVal total As Integer)

    Public Sub New(ByVal sessao As Sessao)
        _sessao = sessao
    End Sub

    Protected MustOverride Function CarregarLayout() As List(Of LayoutExportacaoPessoas.LayoutItem)
    Protected MustOverride Function RetornarConsultaSql() As String
    Protected MustOverride Function RetornarValorCampo(ByVal linhaLayout As LayoutExportacaoPessoas.LayoutItem, ByVal linha As DataRow) As String

    ''' <summary>Para a exportação em andamento depois da pessoa atual.</summary>
    Public Sub Cancelar()
        _cancelar = True
    End Sub

    ''' <summary>Grava o arquivo (UTF-8). Sem layout ou sem acesso ao arquivo: PessoasExportacaoException.</summary>
    Public Sub GerarArquivoExportacao(ByVal caminho As String)
        _cancelar = False
        Dim layout As List(Of LayoutExportacaoPessoas.LayoutItem) = CarregarLayout()
        If layout.Count = 0 Then
            Throw New PessoasExportacaoException(_sessao.TraduzPalavra("Configure o layout de exportação antes de gerar o arquivo"), MsgBoxStyle.Exclamation)
        End If

        Using pessoas As DataTable = Cria_Database(_sessao).RetornaTabela(RetornarConsultaSql())
            Try
                Using arquivo As New StreamWriter(caminho, False, Encoding.UTF8)
                    For i As Integer = 0 To pessoas.Rows.Count - 1
                        If _cancelar Then Exit For
                        arquivo.WriteLine(MontarLinha(layout, pessoas.Rows(i)))
                        RaiseEvent Progresso(i + 1, pessoas.Rows.Count)
                    Next
                End Using
            Catch ex As IOException
                Throw New PessoasExportacaoException(_sessao.TraduzPalavra("Não foi possível gravar o arquivo") & ": " & ex.Message, MsgBoxStyle.Critical)
            Catch ex As UnauthorizedAccessException
                Throw New PessoasExportacaoException(_sessao.TraduzPalavra("Não foi possível gravar o arquivo") & ": " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using
    End Sub

    ''' <summary>A linha da primeira pessoa; sem pessoas, os nomes dos campos no lugar dos dados.</summary>
    Public Function CriarLinhaExemplo() As String
        Dim layout As List(Of LayoutExportacaoPessoas.LayoutItem) = CarregarLayout()
        Using pessoas As DataTable = Cria_Database(_sessao).RetornaTabela(RetornarConsultaSql(), 1)
            If pessoas.Rows.Count > 0 Then Return MontarLinha(layout, pessoas.Rows(0))
        End Using
        Dim linha As New StringBuilder
        For Each item In layout
            If item.Campo = LayoutExportacaoPessoas.campoEspaco OrElse item.Campo = LayoutExportacaoPessoas.campoCodigoEmpresa Then
                linha.Append(RetornarValorCampo(item, Nothing))
            Else
                linha.Append(FormatarCampo(item.NomeCampo, item.Valor))
            End If
        Next
        Return linha.ToString
    End Function

    Private Function MontarLinha(ByVal layout As List(Of LayoutExportacaoPessoas.LayoutItem), ByVal pessoa As DataRow) As String
        Dim linha As New StringBuilder
        For Each item In layout
            linha.Append(RetornarValorCampo(item, pessoa))
        Next
        Return linha.ToString
    End Function

    ''' <summary>
    ''' Formato numérico = tamanho fixo: o texto é cortado ou completado com espaços à direita.
    ''' Outro formato (ou vazio) deixa o texto como está.
    ''' </summary>
    Protected Function FormatarCampo(ByVal valor As String, ByVal formato As String) As String
        valor = If(valor, "").Replace(vbCr, " ").Replace(vbLf, " ")
        Dim tamanho As Integer
        If Integer.TryParse(If(formato, "").Trim, tamanho) AndAlso tamanho > 0 Then
            Return valor.PadRight(tamanho).Substring(0, tamanho)
        End If
        Return valor
    End Function

    ''' <summary>Arquivo da primeira foto (menor ordem) da pessoa, como Pessoas.SalvaFoto o nomeia.</summary>
    Protected Function RetornarCaminhoFoto(ByVal pessoaId As Integer) As String
        Dim pasta As String = _sessao.LerConfig("PastaFotos")
        If pasta = "" Then pasta = _sessao.CaminhoApp & "fotos\"
        If Not pasta.EndsWith("\") Then pasta &= "\"
        Dim tipoFotoId As Integer = PesInteiro(Cria_Database(_sessao), "select id from fotos_cadastro order by ordem, id")
        Return pasta & pessoaId.ToString & "-" & tipoFotoId.ToString & ".jpg"
    End Function

End Class

''' <summary>Falha da exportação de pessoas, com a mensagem e o ícone para o usuário.</summary>
Public Class PessoasExportacaoException
    Inherits Exception

    Public ReadOnly Property Icone As MsgBoxStyle

    Public Sub New(ByVal mensagem As String, ByVal icone As MsgBoxStyle)
        MyBase.New(mensagem)
        Me.Icone = icone
    End Sub
End Class
