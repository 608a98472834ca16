' Tariff-table settings shared with the forms: frmTABELA_PRECOS_DADOS imports it for BaseTabela.
Public Class secTABELA

    ' What a price table is based on, compared with the value chosen in its "basear em" combo.
    Public Enum BaseTabela As Byte
        Tolerancia = 2
    End Enum

End Class
