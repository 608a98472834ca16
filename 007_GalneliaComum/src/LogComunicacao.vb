Imports System.IO

''' <summary>
''' Log da comunicação online com os equipamentos (ComunicacaoOnline): uma linha por pacote ou
''' acesso, com data e hora, gravada em LogComunicacao.txt na pasta do log do programa.
''' </summary>
Public Class LogComunicacao

    Private Shared ReadOnly m_trava As New Object
    Private ReadOnly m_arquivo As String

    Public Sub New(ByVal Sessao As Sessao)
        Dim pasta As String = If(Sessao IsNot Nothing AndAlso Sessao.CaminhoApp <> "", Sessao.CaminhoApp, AppDomain.CurrentDomain.BaseDirectory)
        m_arquivo = Path.Combine(ConexaoBancoDeDados.CaminhoLocal(pasta), "LogComunicacao.txt")
    End Sub

    Public Sub SalvarLinha(ByVal Tipo As TipoPacoteRegistro, ByVal Texto As String)
        Gravar(Tipo.ToString() & " - " & Texto)
    End Sub

    ''' <summary>Acesso recebido de um equipamento (antes da decisão de liberar).</summary>
    Public Sub SalvarLinha(ByVal Matricula As String, ByVal Data As Date, ByVal Hora As String, ByVal CodigoEquipamento As String,
                           ByVal QRCode As Boolean, ByVal Sentido As Integer, ByVal Flag As Boolean, ByVal Saida As Boolean,
                           ByVal Giro As Boolean, ByVal EquipamentoID As Integer, Optional ByVal Indice As Integer = 0,
                           Optional ByVal Periferico As TiposPerifericos = TiposPerifericos.Padrao, Optional ByVal FlagLeitora As String = "")
        Gravar(String.Join(";", {"ACESSO", Matricula, Data.ToString("dd/MM/yyyy"), Hora, CodigoEquipamento, QRCode.ToString(), Sentido.ToString(),
                                 Flag.ToString(), If(Saida, "S", "E"), Giro.ToString(), EquipamentoID.ToString(), Indice.ToString(),
                                 CInt(Periferico).ToString(), FlagLeitora}))
    End Sub

    Private Sub Gravar(ByVal Linha As String)
        Try
            SyncLock m_trava
                File.AppendAllText(m_arquivo, Now.ToString("dd/MM/yyyy HH:mm:ss") & " - " & Linha & Environment.NewLine)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

End Class
