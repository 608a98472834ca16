' Estruturas do registro (licença) que os chamadores nomeiam fora de Galnelia.Comum
' (002 Estacoes.vb: vhc.stuCONFIGS_REGISTRO, resolvido a partir de Galnelia.Estacionamento).
Namespace Global.Galnelia.vhc

    ''' <summary>
    ''' Equipamentos do registro (RegistroSistema.RetornaConfigsDLL): NEquipamentos é o número
    ''' configurado no registro; SistemaNEquips, quantos o sistema já tem (estações e equipamentos).
    ''' </summary>
    Public Structure stuCONFIGS_REGISTRO
        Public NEquipamentos As Integer
        Public SistemaNEquips As Integer
    End Structure

End Namespace
