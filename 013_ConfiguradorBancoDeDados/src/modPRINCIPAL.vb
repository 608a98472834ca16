Imports Galnelia.Comum

Module modPRINCIPAL

    ''' <summary>
    ''' Folder of the program with a trailing "\"; set by the forms when they load.
    ''' </summary>
    Public CaminhoApp As String = ""

    ''' <summary>
    ''' Programs of the suite that may lie beside the configurator, with the word used in the
    ''' database name of a personalized installation. None found means AcessoNet.
    ''' </summary>
    Private ReadOnly ProdutosSistema As String()() = {
        New String() {"ClubeNet", "Clube"},
        New String() {"AcademiaNet", "Academia"},
        New String() {"EscolaNet", "Escola"},
        New String() {"MiniFolhaNet", "Folha"},
        New String() {"EstacionamentoNet", "Estacionamento"}}

    Private Function ProdutoInstalado() As String()
        For Each produto In ProdutosSistema
            If IO.File.Exists(Application.StartupPath & "\" & produto(0) & ".exe") Then Return produto
        Next
        Return New String() {"AcessoNet", "Acesso"}
    End Function

    ''' <summary>
    ''' A personalized installation carries the person.ini that Person.exe applies (own title and
    ''' support data); its database names drop the maker's name.
    ''' </summary>
    Public Function EhSistemaPersonalizado() As Boolean
        Return IO.File.Exists(Application.StartupPath & "\person.ini")
    End Function

    ''' <summary>
    ''' Default database name of the product installed here, e.g. "GalneliaEstacionamentoNet" or,
    ''' personalized, "SistemaDeEstacionamento" (the SQL CE file adds ".sdf").
    ''' </summary>
    Public Function NomeBancoPadrao() As String
        Dim produto As String() = ProdutoInstalado()
        If EhSistemaPersonalizado() Then Return "SistemaDe" & produto(1)
        Return "Galnelia" & produto(0)
    End Function

    ''' <summary>
    ''' Sets the product of the session from the program found beside the configurator.
    ''' </summary>
    Public Sub VerificarTipoSistema(ByVal sessao As Sessao)
        Select Case ProdutoInstalado()(0)
            Case "ClubeNet" : sessao.TipoSistema = TiposSistema.ClubeNet
            Case "AcademiaNet" : sessao.TipoSistema = TiposSistema.AcademiaNet
            Case "EscolaNet" : sessao.TipoSistema = TiposSistema.EscolaNet
            Case "EstacionamentoNet" : sessao.TipoSistema = TiposSistema.EstacionamentoNet
            Case Else : sessao.TipoSistema = TiposSistema.AcessoNet
        End Select
    End Sub

    Public Sub CentralizaObjeto(ByVal objeto As Control, ByVal recipiente As Control)
        objeto.Location = New Point((recipiente.ClientSize.Width - objeto.Width) \ 2, (recipiente.ClientSize.Height - objeto.Height) \ 2)
    End Sub

    ''' <summary>
    ''' Stops the services of the suite through their agents ("-parar -silenciar"), one after the
    ''' other. A missing agent raises Win32Exception; an agent that does not end within a minute
    ''' raises TimeoutException.
    ''' </summary>
    Public Sub PararServicos(ByVal caminho As String, ByVal agentes As String())
        For Each agente In agentes
            Using processo As Process = Process.Start(caminho & agente & ".exe", "-parar -silenciar")
                If Not processo.WaitForExit(60000) Then Throw New TimeoutException(agente)
            End Using
        Next
    End Sub

End Module
