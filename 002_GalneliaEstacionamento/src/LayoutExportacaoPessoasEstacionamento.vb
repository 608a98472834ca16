' Supplies the list of selectable fields for exporting people in the parking module, keyed by the
' integer value of each CamposEstacionamentoNet member and paired with display text.
' CarregarListaCampos first rebuilds the set of renameable fields, then asks
' RetornarDescricaoCampo for every enum value. Renameable fields take their label from session
' configuration names; the rest use their Description attribute passed through the session's
' translation. Members whose resolved label is empty are left out of the list.
Imports Galnelia.Comum

Public Class LayoutExportacaoPessoasEstacionamento
    Inherits LayoutExportacaoPessoas

    ''' <summary>
    ''' The integer values become the dictionary keys built by CarregarListaCampos, so renumbering a
    ''' member changes the key that identifies that field. Every member without a Description
    ''' attribute is in the renameable list and gets its label from RetornarDescricaoCampoRenomeavel
    ''' instead.
    ''' </summary>
    Public Enum CamposEstacionamentoNet
        <System.ComponentModel.Description("Espaços")> Espacos = 0
        <System.ComponentModel.Description("Texto Fixo")> TextoFixo = 1
        <System.ComponentModel.Description("N° Identificador")> NumeroIdentificador = 2
        <System.ComponentModel.Description("Nome")> Nome = 3
        <System.ComponentModel.Description("Classificação")> Classificacao = 4
        <System.ComponentModel.Description("Empresa")> Empresa = 5
        <System.ComponentModel.Description("Estado")> Estado = 6
        <System.ComponentModel.Description("Horário")> Horario = 7
        <System.ComponentModel.Description("Nível")> Nivel = 8
        <System.ComponentModel.Description("Validade Início Hora")> ValidadeInicioHora = 9
        <System.ComponentModel.Description("Validade Início Data")> ValidadeInicioData = 10
        <System.ComponentModel.Description("Validade Fim Hora")> ValidadeFimHora = 11
        <System.ComponentModel.Description("Validade Fim Data")> ValidadeFimData = 12
        <System.ComponentModel.Description("Observações")> Observacoes = 13
        <System.ComponentModel.Description("Endereço")> Endereco = 14
        <System.ComponentModel.Description("Bairro")> Bairro = 15
        <System.ComponentModel.Description("Cidade")> Cidade = 16
        <System.ComponentModel.Description("UF")> UF = 17
        <System.ComponentModel.Description("CEP")> CEP = 18
        <System.ComponentModel.Description("Telefone")> Telefone = 19
        <System.ComponentModel.Description("Celular")> Celular = 20
        <System.ComponentModel.Description("E-mail")> Email = 21
        <System.ComponentModel.Description("RG")> RG = 22
        <System.ComponentModel.Description("Expedição")> RGExpedicao = 23
        <System.ComponentModel.Description("SSP")> RGSSP = 24
        <System.ComponentModel.Description("CPF")> CPF = 25
        <System.ComponentModel.Description("Pai")> Pai = 26
        <System.ComponentModel.Description("Mãe")> Mae = 27
        <System.ComponentModel.Description("Empresa - Dados Adicionais")> ProfissaoEmpresa = 28
        <System.ComponentModel.Description("Empresa - Cargo")> ProfissaoCargo = 29
        <System.ComponentModel.Description("Empresa - Telefone")> ProfissaoTelefone = 30
        <System.ComponentModel.Description("Empresa - Ramal")> ProfissaoRamal = 31
        <System.ComponentModel.Description("Nascimento")> Nascimento = 32
        <System.ComponentModel.Description("Sexo")> Sexo = 33
        <System.ComponentModel.Description("Estado Civil")> EstadoCivil = 34
        <System.ComponentModel.Description("Nacionalidade")> Nacionalidade = 35
        <System.ComponentModel.Description("Naturalidade")> Naturalidade = 36
        Filtro1 = 37
        Filtro2 = 38
        Filtro3 = 39
        Filtro4 = 40
        Filtro5 = 41
        <System.ComponentModel.Description("Foto")> Foto = 42
        NumeroProvisorio = 43
        ProvisorioValidadeInicio = 44
        ProvisorioValidadeFim = 45
        NumeroFolha = 46
    End Enum

    ''' <summary>
    ''' Holds the fields whose label comes from session configuration rather than from the enum
    ''' attribute. It is Nothing until MontarListaCamposRenomeaveis runs, and RetornarDescricaoCampo
    ''' reads it, so that method depends on the list having been built.
    ''' </summary>
    Private _camposRenomeaveisEstacionamentoNet As List(Of CamposEstacionamentoNet)

    Public Sub New(sessao As Sessao)
        MyBase.New(sessao)

    End Sub

    ''' <summary>
    ''' Replaces the list with a new one on each call, so repeated loads never accumulate
    ''' duplicates. Every member added here needs a matching Case in
    ''' RetornarDescricaoCampoRenomeavel, or its label comes back empty and the field is dropped
    ''' from the export list.
    ''' </summary>
    Private Sub MontarListaCamposRenomeaveis()
        _camposRenomeaveisEstacionamentoNet = New List(Of CamposEstacionamentoNet)

        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.NumeroIdentificador)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.NumeroFolha)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.NumeroProvisorio)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.Filtro1)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.Filtro2)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.Filtro3)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.Filtro4)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.Filtro5)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.ProvisorioValidadeInicio)
        _camposRenomeaveisEstacionamentoNet.Add(CamposEstacionamentoNet.ProvisorioValidadeFim)

    End Sub

    Protected Overrides Function CarregarListaCampos() As Dictionary(Of Integer, String)
        ' Built first because RetornarDescricaoCampo below checks membership in this list for
        ' every field.
        MontarListaCamposRenomeaveis()

        Dim listaCompleta = New Dictionary(Of Integer, String)

        ' [Enum].GetValues returns the members in ascending value order, so the dictionary is
        ' filled from Espacos (0) to NumeroFolha (46), with each member converted to its Integer
        ' value as the key.
        For Each campo As CamposEstacionamentoNet In [Enum].GetValues(GetType(CamposEstacionamentoNet))
            Dim descricao = RetornarDescricaoCampo(campo)
            ' An empty label excludes the field. A duplicate key cannot occur, because every value
            ' in this enum is distinct.
            If descricao <> String.Empty Then
                listaCompleta.Add(campo, descricao)
            End If

        Next

        Return listaCompleta
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException if it is given a member of another enum type.
    ''' Renameable fields skip the attribute text entirely, and all other fields use the attribute
    ''' description translated by the session.
    ''' </summary>
    Protected Overrides Function RetornarDescricaoCampo(campo As System.Enum) As String
        Dim campoEstacionamentoNet = DirectCast(campo, CamposEstacionamentoNet)

        If _camposRenomeaveisEstacionamentoNet.Contains(campoEstacionamentoNet) Then
            Return RetornarDescricaoCampoRenomeavel(campoEstacionamentoNet)
        End If

        Return _sessao.TraduzPalavra(RetornaDescricaoValorEnum(campoEstacionamentoNet))

    End Function

    ''' <summary>
    ''' Each case passes a configuration key and a fallback text to the session. The two validity
    ''' entries reuse the provisional-number name and append a translated suffix. For example, if
    ''' that name resolves to "Nº Provisório" and the translation leaves the words unchanged,
    ''' ProvisorioValidadeFim becomes "Nº Provisório - Validade Fim".
    ''' </summary>
    Private Function RetornarDescricaoCampoRenomeavel(campo As CamposEstacionamentoNet) As String
        Select Case campo
            Case CamposEstacionamentoNet.NumeroIdentificador
                Return _sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NIdentificador", "N° Identificador")
            Case CamposEstacionamentoNet.NumeroFolha
                Return _sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NFolha", "Nº Folha")
            Case CamposEstacionamentoNet.NumeroProvisorio
                Return _sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório")
            Case CamposEstacionamentoNet.Filtro1
                Return _sessao.RetornaNomeCampo("Nome_Filtro1", "Filtro 1")
            Case CamposEstacionamentoNet.Filtro2
                Return _sessao.RetornaNomeCampo("Nome_Filtro2", "Filtro 2")
            Case CamposEstacionamentoNet.Filtro3
                Return _sessao.RetornaNomeCampo("Nome_Filtro3", "Filtro 3")
            Case CamposEstacionamentoNet.Filtro4
                Return _sessao.RetornaNomeCampo("Nome_Filtro4", "Filtro 4")
            Case CamposEstacionamentoNet.Filtro5
                Return _sessao.RetornaNomeCampo("Nome_Filtro5", "Filtro 5")
            Case CamposEstacionamentoNet.ProvisorioValidadeInicio
                Return _sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") + " - " + _sessao.TraduzPalavra("Validade Início")
            Case CamposEstacionamentoNet.ProvisorioValidadeFim
                Return _sessao.RetornaNomeCampo("CONFIG_Nome_Pessoas_NProvisorio", "Nº Provisório") + " - " + _sessao.TraduzPalavra("Validade Fim")
            ' Any field not handled above gets an empty label, which CarregarListaCampos treats as
            ' a field to leave out.
            Case Else
                Return String.Empty
        End Select
    End Function
End Class
