' Holds configuration key names shared across the program, plus a modulo-11 check-digit
' calculation over a digit string.
Imports System.Data.SqlClient
Imports Galnelia.Comum

Friend Module modPUBLICO

    Public Const CONFIG_Sugestao_Quantidade_Digitos As String = "Sugestao_Quantidade_Digitos"
    Public Const CONFIG_Sugestao_Copiar_N_Folha As String = "Sugestao_Copiar_N_Folha"
    Public Const CONFIG_ExibirNFolhaDisplay As String = "ExibirNFolhaDisplay"
    Public Const CONFIG_OnlineExibirFelizAniver As String = "OnlineExibirFelizAniver"
    Public Const CONFIG_Tipo_Impressao_Consultas As String = "TipoImpressaoConsultas"
    Public Const CONFIG_Tempo_Atualizacao_Acompanhamentos As String = "TempoAtualizacaoAcompanhamentos"
    Public Const CONFIG_Desativar_Atualizacao_Acompanhamentos As String = "DesativarAtualizacaoAcompanhamentos"
    Public Const CONFIG_PermitirSaidaTicketsDentroTolerancia As String = "PermitirSaidaTicketTolerancia"
    Public Const CONFIG_TempoMaximoSaidaTicket As String = "TempoMaximoSaidaTicket"
    Public Const CONFIG_TempoMaximoSaidaTicketPadrao As Integer = 15

    Public Const CONFIG_Limpeza_Classificacoes As String = "LimpezaClassificacoes"

    Public Const CONFIG_NFES_NomePrograma As String = "NFES_NomePrograma"

    Public Function Modulo11(ByVal numero As String) As Integer

        Dim d As Integer
        Dim mult As Integer = 0
        Dim total As Integer = 0
        Dim peso As Integer = 2

        Try

            ' Walks from the rightmost character with weights 2, 3, 4 and upward, never resetting;
            ' for "123" the total is 3*2 + 2*3 + 1*4 = 16.
            For d = numero.Length - 1 To 0 Step -1

                total += CInt(numero.Substring(d, 1)) * peso
                peso += 1

            Next d

            mult = total Mod 11
            ' Continuing the example, 16 Mod 11 = 5 gives 11 - 5 = 6; results of 10 or 11,
            ' including an empty input with total 0, become 0 below.
            mult = 11 - mult

            If (mult > 9) Then
                mult = 0
            End If

        Catch e As Exception
            ' Any character that CInt cannot convert yields a check digit of 0 instead of an
            ' exception.
            mult = 0
        End Try

        Return mult

    End Function

End Module
