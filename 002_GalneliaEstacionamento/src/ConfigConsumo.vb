''' <summary>
''' Saves and loads four consumption settings as strings through the Sessao passed to the
''' constructor, each under a fixed key constant. Booleans are stored as their ToString text and the
''' payment form as its byte number. This lets CarregaConfigs rebuild a stuConfigs from what
''' SalvaConfigs wrote. The defaults differ by setting when a value is absent or unexpected.
''' </summary>
Public Class ConfigConsumo

    Private minhaSESSAO As Galnelia.Comum.Sessao

#Region " Constantes "

    Private Const CONFIG_LOCALIZAR_COM_DIGITAL As String = "CONFIG_FC_localizar_com_digital"

    Private Const CONFIG_PERGUNTAR_PRAZO_VISTA As String = "CONFIG_FC_perguntar_aprazo_avista"
    Private Const CONFIG_FORMA_PGTO_PADRAO As String = "CONFIG_FC_forma_pagto_padrao"

    Private Const CONFIG_IMPRIMIR_TICKET As String = "CONFIG_FC_imprimir_ticket_ao_salvar"

#End Region

#Region " Enumerador "

    Public Enum TFormaPagamento As Byte
        AVista = 0
        APrazo = 1
    End Enum

#End Region

#Region " Estruturas "
    Public Structure stuConfigs

        Public LocalizarComDigital As Boolean

        Public PerguntarAPrazoAvista As Boolean
        Public FormaPagamento As TFormaPagamento

        Public ImprimirTicketAoFecharVenda As Boolean

    End Structure

#End Region

#Region " Construtor "
    Sub New(ByRef SessaoAtual As Galnelia.Comum.Sessao)
        minhaSESSAO = SessaoAtual
    End Sub
#End Region

#Region " Salvar Configurações "

    ''' <summary>
    ''' Any exception from SalvarConfig is swallowed and reported as False. The calls before the
    ''' failing one have already been made.
    ''' </summary>
    Public Function SalvaConfigs(ByVal Configs As stuConfigs) As Boolean
        Try
            minhaSESSAO.SalvarConfig(CONFIG_LOCALIZAR_COM_DIGITAL, Configs.LocalizarComDigital.ToString)
            minhaSESSAO.SalvarConfig(CONFIG_PERGUNTAR_PRAZO_VISTA, Configs.PerguntarAPrazoAvista.ToString)
            ' Stores the number rather than the name, for example APrazo becomes "1", so
            ' CarregaConfigs can convert it back with CByte.
            minhaSESSAO.SalvarConfig(CONFIG_FORMA_PGTO_PADRAO, CByte(Configs.FormaPagamento).ToString)

            minhaSESSAO.SalvarConfig(CONFIG_IMPRIMIR_TICKET, Configs.ImprimirTicketAoFecharVenda.ToString)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " Carregar Configurações "

    Public Function CarregaConfigs() As stuConfigs
        Dim ConfigCarregada As New stuConfigs

        Dim ValorConfig As String = minhaSESSAO.LerConfig(CONFIG_LOCALIZAR_COM_DIGITAL)
        ' Only the exact text "True" gives True. Any other stored value gives False.
        ConfigCarregada.LocalizarComDigital = ValorConfig.Equals("True")

        ValorConfig = minhaSESSAO.LerConfig(CONFIG_PERGUNTAR_PRAZO_VISTA)
        ' The default here is inverted: anything other than the exact text "False" gives True.
        ConfigCarregada.PerguntarAPrazoAvista = Not ValorConfig.Equals("False")


        ValorConfig = minhaSESSAO.LerConfig(CONFIG_FORMA_PGTO_PADRAO)
        ' An empty or unset value leaves FormaPagamento at its default AVista (0). Non-numeric
        ' text makes CByte throw out of CarregaConfigs.
        If Not String.IsNullOrEmpty(ValorConfig) Then
            ConfigCarregada.FormaPagamento = CType(CByte(ValorConfig), TFormaPagamento)
        End If

        ValorConfig = minhaSESSAO.LerConfig(CONFIG_IMPRIMIR_TICKET)
        ConfigCarregada.ImprimirTicketAoFecharVenda = ValorConfig.Equals("True")

        Return ConfigCarregada

    End Function
#End Region


End Class
