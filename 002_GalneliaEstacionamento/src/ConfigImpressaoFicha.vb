' Stores and reads the automatic form-printing settings as one pipe-separated string under a
' single configuration key, through the session passed to the constructor. SalvaConfigs turns a
' stuConfigs into that string, and CarregaConfigs splits it back, so both must keep the same field
' order: all-equipment flag, list, print type, direction, access, printer name.
Imports Galnelia.Comum


Public Class ConfigImpressaoFicha

    Private _sessao As Sessao

    Private Const CONFIG_IMPRESSAO_FICHA As String = "CONFIG_FC_impressao_automatica_ficha"
    Public Enum TipoSentido As Byte
        Entrada
        Saida
        Todos
    End Enum
    Public Enum TipoImpressao As Byte
        Convencional
        Matricial
    End Enum
    Public Enum TipoAcesso As Byte
        ACadaAcesso
        Somente1DoDia
    End Enum
    Public Structure stuConfigs
        Public AtivarImpressao As Boolean 'Se esta ativado, ou não
        Public TodosEquipamentos As Boolean 'Caso não esteja ativado a lista abaixo terá os dados
        Public ListaEspecifica As List(Of Integer) 'Caso a lista específica esteja selecionada
        Public Impressao As TipoImpressao
        Public Sentido As TipoSentido
        Public Acesso As TipoAcesso
        Public NomeImpressora As String

    End Structure
    Public Sub New(ByRef SessaoAtual As Sessao)
        _sessao = SessaoAtual
    End Sub
    ''' <summary>
    ''' Função de salvar das configurações de Impressão de FICHA
    ''' </summary>
    ''' <param name="Configs">Obejto do Tipo stuConfigs com as configurações</param>
    ''' <returns>Um boolean se salvou, ou não</returns>
    ''' <remarks></remarks>
    Public Function SalvaConfigs(ByVal Configs As stuConfigs) As Boolean
        Dim Montagem As New Text.StringBuilder
        Try
            ' A disabled configuration is saved as an empty string, which CarregaConfigs reads as
            ' disabled; every other field is discarded.
            If Configs.AtivarImpressao = False Then
                _sessao.SalvarConfig(CONFIG_IMPRESSAO_FICHA, String.Empty)
                Return True
            End If

            Montagem.Append(Configs.TodosEquipamentos.ToString)
            Montagem.Append("|"c)
            Montagem.Append(String.Join(";", Array.ConvertAll(Configs.ListaEspecifica.ToArray(), Function(x) x.ToString())))
            Montagem.Append("|"c)
            ' Enums are stored as their numbers, so a full value looks like "False|3;7|1|0|1|"
            ' followed by the printer name (Matricial, Entrada, Somente1DoDia).
            Montagem.Append(CByte(Configs.Impressao))
            Montagem.Append("|"c)
            Montagem.Append(CByte(Configs.Sentido))
            Montagem.Append("|"c)
            Montagem.Append(CByte(Configs.Acesso))

            Montagem.Append("|"c)
            Montagem.Append(Configs.NomeImpressora)

            _sessao.SalvarConfig(CONFIG_IMPRESSAO_FICHA, Montagem.ToString)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Função de carregar das configurações de Impressão Automatica
    ''' </summary>
    ''' <returns>Retorna um struct do tipo stuConfigs</returns>
    ''' <remarks></remarks>
    Public Function CarregaConfigs() As stuConfigs
        Dim Resultado As New stuConfigs

        ' Created before the empty check, so callers always get a list rather than Nothing.
        Resultado.ListaEspecifica = New List(Of Integer)

        Dim Config As String = _sessao.LerConfig(CONFIG_IMPRESSAO_FICHA)

        ' An empty value returns AtivarImpressao False, with each enum at its first member.
        If Config = String.Empty Then
            Return Resultado
        Else

            Resultado.AtivarImpressao = True
            Dim valores() As String = Config.Split("|"c)

            ' CBool accepts the "True" or "False" text written by Boolean.ToString.
            Resultado.TodosEquipamentos = CBool(valores(0))

            If Resultado.TodosEquipamentos = False AndAlso valores(1) <> String.Empty Then
                Dim Posicoes() As String = valores(1).Split(";"c)

                For X As Integer = 0 To Posicoes.Length - 1
                    If IsNumeric(Posicoes(X)) Then
                        Resultado.ListaEspecifica.Add(CInt(Posicoes(X)))
                    End If
                Next
            End If

            ' This function has no Try, so a value with fewer than six fields or non-byte numbers
            ' throws to the caller.
            Resultado.Impressao = CType(CByte(valores(2)), TipoImpressao)
            Resultado.Sentido = CType(CByte(valores(3)), TipoSentido)
            Resultado.Acesso = CType(CByte(valores(4)), TipoAcesso)

            Resultado.NomeImpressora = valores(5)

            Return Resultado

        End If
    End Function

End Class
