''' <summary>
''' Inserts, updates, deletes and loads niveis_itens rows, each linking a nivel to an equipamento
''' with an optional horario and rota_ordem. Each public method opens its own connection from the
''' session given to the constructor, and writes are refused when the session user's ID is 0.
''' Inclusion and change go through Checa_Dados first and return its code as-is when it is not OK. A
''' zero in HorarioID or RotaOrdem is written as NULL, and a NULL is read back by leaving the field
''' untouched.
''' </summary>
Public Class NiveisItens
#Region "Declaração de variáveis"
    ''' <summary>
    ''' The values after NivelIDVazio increase implicitly, so EquipamentoIDVazio = 2,
    ''' RegistroNaoEncontrado = 3 and UsuarioNaoEncontrado = 4. These numbers differ from the same
    ''' names in ResultadoExclusaoItensNiveisDeAcesso, so compare results by name, not by number.
    ''' </summary>
    Public Enum ResultadoGravacaoItensNivelDeAcesso As Byte
        OK = 0
        NivelIDVazio = 1
        EquipamentoIDVazio
        RegistroNaoEncontrado
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoItensNiveisDeAcesso As Byte
        OK = 0
        RegistroNaoEncontrado = 1
        UsuarioNaoEncontrado = 2
    End Enum

    ''' <summary>
    ''' Set once in the constructor. Every method builds a connection from it, and a DadosUsuario.ID
    ''' of 0 means there is no user.
    ''' </summary>
    Private minhaSESSAO As Comum.Sessao

    ''' <summary>
    ''' ID is filled only by LoadData and is ignored on insert and update, where the target row
    ''' comes from the ItemNivelID parameter. A 0 in HorarioID or RotaOrdem means no value.
    ''' </summary>
    Public Structure stuNIVEISITENS
        Public ID As Integer
        Public NivelID As Integer
        Public EquipamentoID As Integer
        Public HorarioID As Integer
        Public RotaOrdem As Integer
    End Structure
#End Region

#Region "Construtores"
    Public Sub New(ByRef SessaoAtual As Comum.Sessao)
        minhaSESSAO = SessaoAtual
    End Sub
#End Region

#Region "Métodos Públicos"
    Public Function IncluirItemNivel(DadosItensNiveis As stuNIVEISITENS) As ResultadoGravacaoItensNivelDeAcesso
        Try
            Dim xDB As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)


            'Checa os dados
            Dim resultado As ResultadoGravacaoItensNivelDeAcesso = Checa_Dados(DadosItensNiveis, xDB)
            If resultado <> ResultadoGravacaoItensNivelDeAcesso.OK Then
                Return resultado
            End If

            'INCLUI
            xDB.Inicia_Insert("niveis_itens")

            xDB.Insere_Campo("nivel_id", DadosItensNiveis.NivelID, DBA.TiposCampos.ctInteiro)
            xDB.Insere_Campo("equipamento_id", DadosItensNiveis.EquipamentoID, DBA.TiposCampos.ctInteiro)

            ' HorarioID 0 is stored as NULL, and RotaOrdem below follows the same rule, so the
            ' value 0 itself can never be saved in either column.
            If DadosItensNiveis.HorarioID = 0 Then
                xDB.Insere_Campo("horario_id", DBNull.Value, DBA.TiposCampos.ctInteiro)
            Else
                xDB.Insere_Campo("horario_id", DadosItensNiveis.HorarioID, DBA.TiposCampos.ctInteiro)
            End If

            If DadosItensNiveis.RotaOrdem = 0 Then
                xDB.Insere_Campo("rota_ordem", DBNull.Value, DBA.TiposCampos.ctInteiro)
            Else
                xDB.Insere_Campo("rota_ordem", DadosItensNiveis.RotaOrdem, DBA.TiposCampos.ctInteiro)
            End If

            ' The value returned by Atualiza is not inspected, so inclusion reports OK whenever no
            ' exception is raised.
            xDB.Atualiza()

            Return ResultadoGravacaoItensNivelDeAcesso.OK
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function AlterarItemNivel(ByVal ItemNivelID As Integer, ByVal DadosItensNiveis As stuNIVEISITENS) As ResultadoGravacaoItensNivelDeAcesso
        Try
            Dim xDB As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            'Checa os dados
            Dim resultado As ResultadoGravacaoItensNivelDeAcesso = Checa_Dados(DadosItensNiveis, xDB)
            If resultado <> ResultadoGravacaoItensNivelDeAcesso.OK Then
                Return resultado
            End If

            'Altera
            If resultado = ResultadoGravacaoItensNivelDeAcesso.OK Then

                xDB.Inicia_Update("niveis_itens")

                xDB.Insere_Campo("nivel_id", DadosItensNiveis.NivelID, DBA.TiposCampos.ctInteiro)
                xDB.Insere_Campo("equipamento_id", DadosItensNiveis.EquipamentoID, DBA.TiposCampos.ctInteiro)

                If DadosItensNiveis.HorarioID = 0 Then
                    xDB.Insere_Campo("horario_id", DBNull.Value, DBA.TiposCampos.ctInteiro)
                Else
                    xDB.Insere_Campo("horario_id", DadosItensNiveis.HorarioID, DBA.TiposCampos.ctInteiro)
                End If

                If DadosItensNiveis.RotaOrdem = 0 Then
                    xDB.Insere_Campo("rota_ordem", DBNull.Value, DBA.TiposCampos.ctInteiro)
                Else
                    xDB.Insere_Campo("rota_ordem", DadosItensNiveis.RotaOrdem, DBA.TiposCampos.ctInteiro)
                End If

                ' The row is located by ItemNivelID, not by DadosItensNiveis.ID.
                xDB.Insere_Where("id", ItemNivelID, DBA.TiposCampos.ctInteiro, "=")

                ' A zero result from Atualiza, for example an ItemNivelID with no matching row, is
                ' reported as RegistroNaoEncontrado.
                If (xDB.Atualiza = 0) Then
                    Return ResultadoGravacaoItensNivelDeAcesso.RegistroNaoEncontrado
                End If

                Return ResultadoGravacaoItensNivelDeAcesso.OK
            End If

            Return resultado

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function ExcluirItemNivel(ItemNivelID As Integer) As ResultadoExclusaoItensNiveisDeAcesso
        Try
            Dim xDB As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            ' Deletion is refused before any SQL runs when the session has no user (ID 0).
            If minhaSESSAO.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoItensNiveisDeAcesso.UsuarioNaoEncontrado
            End If

            xDB.Inicia_Delete("niveis_itens")
            xDB.Insere_Where("id", ItemNivelID, DBA.TiposCampos.ctInteiro, "=")

            If (xDB.Atualiza = 0) Then
                Return ResultadoExclusaoItensNiveisDeAcesso.RegistroNaoEncontrado
            End If

            Return ResultadoExclusaoItensNiveisDeAcesso.OK

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Deletes every item of one nivel by Nivel_id. A nivel that has no items returns
    ''' RegistroNaoEncontrado rather than OK.
    ''' </summary>
    Public Function ExcluirItemNivelGrupo(NivelID As Integer) As ResultadoExclusaoItensNiveisDeAcesso
        Try
            Dim xDB As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)

            If minhaSESSAO.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoItensNiveisDeAcesso.UsuarioNaoEncontrado
            End If

            xDB.Inicia_Delete("Niveis_itens")
            xDB.Insere_Where("Nivel_id", NivelID, DBA.TiposCampos.ctInteiro, "=")

            If (xDB.Atualiza = 0) Then
                Return ResultadoExclusaoItensNiveisDeAcesso.RegistroNaoEncontrado
            End If

            Return ResultadoExclusaoItensNiveisDeAcesso.OK

        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function LocalizarItemNivel(ItemNivelID As Integer, ByRef DadosItensNiveis As stuNIVEISITENS) As Boolean
        Try
            Dim xDB As DBA.IDBConnection = Comum.modPUBLICO.Cria_Database(minhaSESSAO)
            Dim xDT As DataTable

            xDT = xDB.RetornaTabela("SELECT * FROM Niveis_itens WHERE ID = " & ItemNivelID, 0)

            ' When no row is found, the method returns False and leaves the passed structure
            ' unchanged. If several rows matched, LoadData would use only the first.
            If xDT.Rows.Count = 0 Then Return False

            LoadData(xDT, DadosItensNiveis)

            xDT.Dispose()

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

#End Region

#Region "Métodos Private"
    ''' <summary>
    ''' Requires at least one row, since only Rows(0) is read. A NULL horario_id or rota_ordem
    ''' leaves the field as it was, so a structure already holding HorarioID 5 keeps 5 after loading
    ''' a row with NULL. Pass a fresh structure to get 0 in that case.
    ''' </summary>
    Private Sub LoadData(ByRef xDT As DataTable, ByRef Data As stuNIVEISITENS)
        With xDT
            Data.ID = .Rows(0)("id")
            Data.NivelID = .Rows(0)("nivel_id")
            Data.EquipamentoID = .Rows(0)("equipamento_id")

            If Not IsDBNull(.Rows(0)("horario_id")) Then
                Data.HorarioID = .Rows(0)("horario_id")
            End If

            If Not IsDBNull(.Rows(0)("rota_ordem")) Then
                Data.RotaOrdem = .Rows(0)("rota_ordem")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks run in the order NivelID, EquipamentoID, then session user, and the first failure
    ''' wins. For example, NivelID 0 with EquipamentoID 0 yields NivelIDVazio, while NivelID 3 with
    ''' EquipamentoID 0 yields EquipamentoIDVazio. HorarioID and RotaOrdem are not validated.
    ''' </summary>
    Private Function Checa_Dados(DadosItensNiveis As stuNIVEISITENS, ByRef xDB As DBA.IDBConnection) As ResultadoGravacaoItensNivelDeAcesso
        If DadosItensNiveis.NivelID = 0 Then
            Return ResultadoGravacaoItensNivelDeAcesso.NivelIDVazio
        End If

        If DadosItensNiveis.EquipamentoID = 0 Then
            Return ResultadoGravacaoItensNivelDeAcesso.EquipamentoIDVazio
        End If

        If minhaSESSAO.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoItensNivelDeAcesso.UsuarioNaoEncontrado
        End If

        Return ResultadoGravacaoItensNivelDeAcesso.OK
    End Function
#End Region
End Class
