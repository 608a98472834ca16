Imports Galnelia.Comum

Public Class ImpressaoTicket

    Private m_sessao As Sessao

    Public Sub New(DLLSessao As Sessao)
        m_sessao = DLLSessao
    End Sub


End Class
