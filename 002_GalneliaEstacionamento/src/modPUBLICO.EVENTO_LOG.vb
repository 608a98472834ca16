Partial Module modPUBLICO

    ''' <summary>Códigos de log (GeraLog) dos envios de e-mail de avisos.</summary>
    Public Enum EVENTO_LOG
        RELATORIO_ENVIO_EMAIL_AVISOS_EM_ATRASO = 714
        RELATORIO_ENVIO_EMAIL_AVISOS_SEM_ACESSO = 715
    End Enum

End Module
