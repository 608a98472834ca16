' Saves, deletes and reads price-table bands in tabela_precos_itens, opening a fresh connection
' from the constructor's session on every call. SalvarItemTabela runs Checa_Dados first, then
' builds an insert or an update one field at a time. It writes zero in Fracao, RepetirACada and
' TarifaFaixaId as NULL, and LoadData reads those NULLs back as zero, so zero means "not set" in
' both directions. A band can point to another band through tarifa_faixa_id, which
' AlterarRepeticaoFaixa sets and ExcluirItemTabela checks before deleting. Lookups return 0 or
' False when no row matches, and caught exceptions are rethrown unchanged.
Imports Galnelia.Comum.modPUBLICO
Imports Galnelia.Comum.Sessao
Imports Galnelia.DBA.TiposCampos

Public Class TabelaPrecosItens

   ''' <summary>
   ''' Returned by SalvarItemTabela and Checa_Dados; any value other than OK from SalvarItemTabela
   ''' means no row was changed.
   ''' </summary>
   Public Enum ResultadoGravacaoItensTabelaPrecos As Byte
      OK
      DeCaracsInvalidos
      DeVazio
      AteCaracsInvalidos
      RegistroNaoEncontrado
      UsuarioNaoEncontrado
   End Enum

   Public Enum ResultadoExclusaoItensTabelaPrecos As Byte
      OK
      RegistroNaoEncontrado
      UsuarioNaoEncontrado
      TarifaFaixaVinculada
   End Enum

   ''' <summary>
   ''' Stored in tipo_valor as its byte value, so Exato is 0 and Adicionado is 1.
   ''' </summary>
   Public Enum TipoValorFaixa As Byte
      Exato
      Adicionado
   End Enum

   ''' <summary>
   ''' One band row. ID 0 marks a new row for SalvarItemTabela, and zero in the last three numeric
   ''' fields maps to a NULL column.
   ''' </summary>
   Public Structure stuTABELAITENS
      Public ID As Integer
      Public TabelaPrecosID As Integer
      Public De As String
      Public Ate As String
      Public TipoValor As TipoValorFaixa
      Public Valor As Double
      Public Fracao As Double
      Public RepetirACada As Integer
      Public TarifaFaixaId As Integer
   End Structure
#Region "Controles Internos"

   ''' <summary>
   ''' Kept from the constructor and read on every call, both to create the connection and to check
   ''' the current user's ID.
   ''' </summary>
   Private minhaSESSAO As Galnelia.Comum.Sessao

   Public Sub New(ByRef SessaoAtual As Galnelia.Comum.Sessao)
      minhaSESSAO = SessaoAtual
   End Sub

#End Region
#Region "Funções e Métodos Públicos"

   Public Function SalvarItemTabela(ByVal DadosItemTabela As stuTABELAITENS) As ResultadoGravacaoItensTabelaPrecos
      Try
         Dim eDB As DBA.IDBConnection = Cria_Database(minhaSESSAO)

         Dim RetornoValid As ResultadoGravacaoItensTabelaPrecos = Checa_Dados(DadosItemTabela, eDB)
         If RetornoValid <> ResultadoGravacaoItensTabelaPrecos.OK Then
            Return RetornoValid
         End If

         ' An ID of zero inserts a new row; any other ID updates only the row with that id.
         If DadosItemTabela.ID = 0 Then
            Call eDB.Inicia_Insert("tabela_precos_itens")
         Else
            Call eDB.Inicia_Update("tabela_precos_itens")
            Call eDB.Insere_Where("id", DadosItemTabela.ID, Numerico, "=")
         End If
         Call eDB.Insere_Campo("tabela_precos_id", DadosItemTabela.TabelaPrecosID, Numerico)
         Call eDB.Insere_Campo("de", DadosItemTabela.De, Texto)
         Call eDB.Insere_Campo("ate", DadosItemTabela.Ate, Texto)
         Call eDB.Insere_Campo("tipo_valor", CByte(DadosItemTabela.TipoValor), Numerico)
         Call eDB.Insere_Campo("valor", DadosItemTabela.Valor, DBA.TiposCampos.Decimal)

         ' A zero value is stored as NULL, so a Fracao of 0.0 is saved as NULL and LoadData
         ' returns it as 0 again.
         If DadosItemTabela.Fracao = 0 Then
            Call eDB.Insere_Campo("fracao", DBNull.Value, DBA.TiposCampos.Decimal)
         Else
            Call eDB.Insere_Campo("fracao", DadosItemTabela.Fracao, DBA.TiposCampos.Decimal)
         End If

         If DadosItemTabela.RepetirACada = 0 Then
            Call eDB.Insere_Campo("repetir_a_cada", DBNull.Value, Numerico)
         Else
            Call eDB.Insere_Campo("repetir_a_cada", DadosItemTabela.RepetirACada, Numerico)
         End If

         If DadosItemTabela.TarifaFaixaId = 0 Then
            Call eDB.Insere_Campo("tarifa_faixa_id", DBNull.Value, Numerico)
         Else
            Call eDB.Insere_Campo("tarifa_faixa_id", DadosItemTabela.TarifaFaixaId, Numerico)
         End If

         ' A count of zero from an update means no row had that ID; the count from an insert is
         ' not checked.
         If eDB.Atualiza() = 0 AndAlso DadosItemTabela.ID <> 0 Then
            Return ResultadoGravacaoItensTabelaPrecos.RegistroNaoEncontrado
         End If

         Return ResultadoGravacaoItensTabelaPrecos.OK
      Catch ex As Exception
         Throw
      End Try
   End Function

   ''' <summary>
   ''' Sets the link of band faixaId, or clears it to NULL when faixaRepeticaoID is 0. It does no
   ''' validation or user check and returns OK even when no row matches.
   ''' </summary>
   Public Function AlterarRepeticaoFaixa(ByVal faixaId As Integer, ByVal faixaRepeticaoID As Integer) As ResultadoGravacaoItensTabelaPrecos
      Try
         Dim eDB As DBA.IDBConnection = Cria_Database(minhaSESSAO)

         Call eDB.Inicia_Update("tabela_precos_itens")
         Call eDB.Insere_Where("id", faixaId, Numerico, "=")

         If faixaRepeticaoID = 0 Then
            Call eDB.Insere_Campo("tarifa_faixa_id", DBNull.Value, Numerico)
         Else
            Call eDB.Insere_Campo("tarifa_faixa_id", faixaRepeticaoID, Numerico)
         End If
         Call eDB.Atualiza()

         Return ResultadoGravacaoItensTabelaPrecos.OK
      Catch ex As Exception
         Throw
      End Try
   End Function

   Public Function ExcluirItemTabela(ByVal ItemTabelaID As Integer) As ResultadoExclusaoItensTabelaPrecos
      Try
         Dim eDB As DBA.IDBConnection = Cria_Database(minhaSESSAO)

         ' The user check runs before any query, so an unknown user never reaches the reference
         ' check or the delete.
         If minhaSESSAO.DadosUsuario.ID = 0 Then Return ResultadoExclusaoItensTabelaPrecos.UsuarioNaoEncontrado

         ' Blocks deletion while any row references this one; deleting band 7 while another row
         ' has tarifa_faixa_id 7 returns TarifaFaixaVinculada and deletes nothing.
         Dim xDT As DataTable = eDB.RetornaTabela("SELECT id FROM tabela_precos_itens WHERE tarifa_faixa_id = " & ItemTabelaID, 0)

         If xDT.Rows.Count > 0 Then
            Return ResultadoExclusaoItensTabelaPrecos.TarifaFaixaVinculada
         End If

         Call eDB.Inicia_Delete("tabela_precos_itens")
         Call eDB.Insere_Where("id", ItemTabelaID, Numerico, "=")

         If eDB.Atualiza() = 0 Then
            Return ResultadoExclusaoItensTabelaPrecos.RegistroNaoEncontrado
         Else
            Return ResultadoExclusaoItensTabelaPrecos.OK
         End If

      Catch ex As Exception
         Throw
      End Try
   End Function

   ''' <summary>
   ''' Fills DadosItemTabela by reference only when a row exists; on False the caller's structure is
   ''' left as it was.
   ''' </summary>
   Public Function LocalizarItemTabela(ByVal ItemTabelaID As Integer, ByRef DadosItemTabela As stuTABELAITENS) As Boolean
      Try
         Dim eDB As DBA.IDBConnection = Cria_Database(minhaSESSAO)
         Dim xDT As DataTable = eDB.RetornaTabela("SELECT * FROM tabela_precos_itens WHERE ID = " & ItemTabelaID, 0)

         If xDT.Rows.Count = 0 Then Return False

         LoadData(xDT, DadosItemTabela)

         xDT.Dispose()
         Return True
      Catch ex As Exception
         Throw
      End Try
   End Function

   Public Function RetornarID(ByVal faixaID As Integer, ByVal inicio As String) As Integer
      Try
         Dim eDB As DBA.IDBConnection = Cria_Database(minhaSESSAO)
         ' Single quotes in inicio are doubled so they stay part of the literal, and the match is
         ' limited to price table faixaID.
         Using xDT As DataTable = eDB.RetornaTabela("SELECT id FROM tabela_precos_itens WHERE de = '" & Replace(inicio, "'", "''") & "' AND tabela_precos_id = " & faixaID, 0)

            If xDT.Rows.Count = 0 Then Return 0

            ' If several rows match, the first returned is used; the query sets no order.
            Return xDT.Rows(0)("id")
         End Using
      Catch ex As Exception
         Throw
      End Try
   End Function

   Public Function RetornarUltimoIDFaixas() As Integer
      Try
         Dim eDB As DBA.IDBConnection = Cria_Database(minhaSESSAO)
         ' Sorting ids in descending order puts the highest id in the first row; an empty table
         ' yields 0.
         Using xDT As DataTable = eDB.RetornaTabela("SELECT id FROM tabela_precos_itens order by id desc", 1)

            If xDT.Rows.Count = 0 Then Return 0

            Return CInt(xDT.Rows(0)("id"))
         End Using
      Catch ex As Exception
         Throw
      End Try
   End Function

#End Region

#Region "Funções e Métodos Privados"

   ''' <summary>
   ''' Reads only the first row. Nullable columns other than fracao, repetir_a_cada and tarifa_faixa_id keep the caller's
   ''' previous values when NULL.
   ''' </summary>
   Private Sub LoadData(ByRef xDT As DataTable, ByRef Data As stuTABELAITENS)
      With xDT
         Data.ID = .Rows(0)("id")
         Data.TabelaPrecosID = .Rows(0)("tabela_precos_id")
         Data.De = .Rows(0)("de")
         If Not IsDBNull(.Rows(0)("ate")) Then Data.Ate = .Rows(0)("ate")
         If Not IsDBNull(.Rows(0)("tipo_valor")) Then Data.TipoValor = .Rows(0)("tipo_valor")
         If Not IsDBNull(.Rows(0)("valor")) Then Data.Valor = .Rows(0)("valor")
         If Not IsDBNull(.Rows(0)("fracao")) Then Data.Fracao = .Rows(0)("fracao") Else Data.Fracao = 0
         If Not IsDBNull(.Rows(0)("repetir_a_cada")) Then Data.RepetirACada = .Rows(0)("repetir_a_cada") Else Data.RepetirACada = 0
         If Not IsDBNull(.Rows(0)("tarifa_faixa_id")) Then Data.TarifaFaixaId = .Rows(0)("tarifa_faixa_id") Else Data.TarifaFaixaId = 0
      End With
   End Sub

   Private Function Checa_Dados(ByVal DadosItemTabela As stuTABELAITENS, ByRef xDB As DBA.IDBConnection) As ResultadoGravacaoItensTabelaPrecos
      ' Any length other than exactly 5 returns DeVazio, so a 4-character value fails the same way
      ' as an empty one. Ate gets no length check and is only screened by AntiSQLIn.
      If String.IsNullOrEmpty(DadosItemTabela.De) OrElse DadosItemTabela.De.Length <> 5 Then
         Return ResultadoGravacaoItensTabelaPrecos.DeVazio

      ElseIf xDB.AntiSQLIn(DadosItemTabela.De) Then
         Return ResultadoGravacaoItensTabelaPrecos.DeCaracsInvalidos

      ElseIf xDB.AntiSQLIn(DadosItemTabela.Ate) Then
         Return ResultadoGravacaoItensTabelaPrecos.AteCaracsInvalidos

      ElseIf minhaSESSAO.DadosUsuario.ID = 0 Then
         Return ResultadoGravacaoItensTabelaPrecos.UsuarioNaoEncontrado

      Else
         Return ResultadoGravacaoItensTabelaPrecos.OK

      End If
   End Function
#End Region
End Class
