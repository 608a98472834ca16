' Stands in for the thermal receipt printer (the device driver behind Galnelia.Comum's
' ImpressoraTermica). No printer is attached here: what the program prints is appended, as plain
' text, to impressora_termica.txt in the program folder, one block per print job.
' This file is part of the class ImpressoraTermica of Galnelia.Comum (its other part,
' ImpressaoException, is in Comum): it is compiled into Galnelia.Comum.dll.

Imports System.IO
Imports System.Text

Partial Public Class ImpressoraTermica

    Private ReadOnly m_arquivo As String
    Private m_texto As StringBuilder
    Private m_aberta As Boolean

    Private Sub New(ByVal Sessao As Sessao)
        m_arquivo = Path.Combine(Sessao.CaminhoApp.Replace("\", Path.DirectorySeparatorChar), "impressora_termica.txt")
    End Sub

    ''' <summary>The printer of the station (Recibos, ImpressaoTicket).</summary>
    Public Shared Function CriarObjetoImpressao(ByVal Sessao As Sessao) As ImpressoraTermica
        Return New ImpressoraTermica(Sessao)
    End Function

    Public Sub AbrirComunicacao()
        m_aberta = True
    End Sub

    Public Sub IniciarImpressao()
        If Not m_aberta Then Throw New ImpressaoException("Impressora não conectada")
        m_texto = New StringBuilder
    End Sub

    Public Sub Escrever(ByVal Texto As String)
        If m_texto Is Nothing Then Throw New ImpressaoException("Impressão não iniciada")
        m_texto.Append(Texto)
    End Sub

    ''' <summary>Ends the job: its text goes to the file, after a separator line.</summary>
    Public Sub FinalizarImpressao()
        If m_texto Is Nothing Then Throw New ImpressaoException("Impressão não iniciada")
        File.AppendAllText(m_arquivo, New String("-"c, 40) & Environment.NewLine & m_texto.ToString, Encoding.UTF8)
        m_texto = Nothing
    End Sub

    Public Sub FecharComunicacao()
        m_aberta = False
    End Sub

End Class
