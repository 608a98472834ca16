' Defines the delegate signatures and nested structures that the online communication class uses
' to pass data around. stuDADOSONLINE bundles a person's identity and photo with the equipment's
' identity and the online response and message, and it is the argument type of
' RegistroOnlineEventHandler.
Imports Galnelia.Comum.Equipamentos
Imports Galnelia.Comum
Imports Galnelia.Comum.ScannersDigitais
Imports Galnelia.Comum.Equipamentos.Controladoras
Imports System.Drawing

Partial Public Class ComunicacaoOnline
    Implements Galnelia.Comum.IWCFServicoOnline

#Region " Definições "

    ''' <summary>
    ''' The record is a structure passed ByVal, so each handler gets its own copy of the fields. The
    ''' PessoaFoto Image inside it is still a shared reference.
    ''' </summary>
    Public Delegate Sub RegistroOnlineEventHandler(ByVal DadoRegistro As stuDADOSONLINE)

    Public Delegate Sub GerouExceptionEventHandler(ByVal ex As Exception)


    Private Structure stuCTRL_SENHA
        Public IDEquipamento As Integer
        Public IDPessoa As Integer
        Public Senha As String
    End Structure

    Public Structure stuDADOSONLINE
        Public PessoaID As Integer
        Public PessoaNIdentificador As String
        Public PessoaNome As String
        Public PessoaRG As String
        Public PessoaClassificacao As String
        Public PessoaFoto As Image

        Public EquipamentoId As Integer
        Public EquipamentoCodigo As String
        Public EquipamentoDescricao As String

        Public Resposta As TiposRespostaOnline
        Public Mensagem As String
    End Structure

    ''' <summary>
    ''' Copies of this structure share one LinhasImpressora list, because List is a reference type.
    ''' </summary>
    Private Structure sDADOS_TICKET_ONLINE
        Public DadosTicket As Tickets.stuTICKET
        Public MensagemDisplay As String
        Public LinhasImpressora As List(Of String)
    End Structure

    ''' <summary>
    ''' Groups a sensor number and its state with the controller board object, so all three travel
    ''' as one value.
    ''' </summary>
    Private Structure sTHREAD_PLACA_HENRY
        Public NumeroSensor As Integer
        Public Estado As Boolean
        Public Placa As Galnelia.Comum.HenryPControladora
    End Structure

#End Region

#Region " Eventos "

#End Region

End Class
