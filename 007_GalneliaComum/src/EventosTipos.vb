''' <summary>
''' Valores de eventos_registros.tipo escritos em SQL pelos relatórios e pela comunicação online
''' (os mesmos de EventosRegistrosEstacionamento.TipoRegistro: 0 registro interno, 1 acesso negado,
''' 2 entrada, 3 saída, 4 situação de ticket). São constantes para que Append e "&amp;" gravem o número.
''' </summary>
Public NotInheritable Class TipoEventoRegistro
    Public Const Interno As Byte = 0
    Public Const NegadoPorPessoa As Byte = 1
    Private Sub New()
    End Sub
End Class

''' <summary>Tipos de registro na consulta do último sentido de uma pessoa (ComunicacaoOnline).</summary>
Public NotInheritable Class TiposRegistros
    Public Const Parametrizado As Byte = 0
    Public Const Negado As Byte = 1
    Public Const Entrada As Byte = 2
    Public Const Saida As Byte = 3
    Private Sub New()
    End Sub
End Class

''' <summary>Eventos.Registros.Tipo: tipos de eventos_registros usados no relatório de permanência.</summary>
Public NotInheritable Class Eventos
    Private Sub New()
    End Sub

    Public NotInheritable Class Registros
        Private Sub New()
        End Sub

        Public NotInheritable Class Tipo
            Public Const Interno As Byte = 0
            Public Const Negado As Byte = 1
            Public Const Entrada As Byte = 2
            Public Const Saida As Byte = 3
            Private Sub New()
            End Sub
        End Class
    End Class
End Class
