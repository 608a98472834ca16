' Copies holidays, person filters, users with their restrictions, photo types and people from an
' external database, read through _conexaoExterna, into the destination through the Galnelia.Comum
' classes. Each Importar routine follows the same pattern. It sets _mensagemProgresso and
' _passoImportacao, reads the whole source table and starts at
' RetornarIndicePrimeiraLinhaImportacao. For each row it raises Progresso, honours _cancelar and
' looks up an existing destination record by a natural key, then inserts when the lookup gives 0
' or updates otherwise. Foreign keys from the source are translated to destination IDs with the
' Localizar...IdBancoBase helpers before saving. Failures surface as
' ImportacaoBancoTabelaException carrying the step, a row counter and the source table name, and
' other exceptions are first logged with GravaErro.
Imports System.Data.OleDb
Imports Galnelia.Comum
Imports System.IO
Imports System.Collections.Generic
Partial Public Class ImportacaoBanco

#Region "Variaveis "



#End Region


#Region "Funcoes feriados"

    ''' <summary>
    ''' Upserts each source holiday keyed on its date. When RetornaID(date) yields 0 there is no
    ''' destination holiday for that day and one is inserted; otherwise that record is overwritten
    ''' with the imported description.
    ''' </summary>
    Private Sub ImportarFeriados()

        Dim clasFeriados As New Feriados(_sessao)
        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("feriados").ToLower
        _passoImportacao = PassosImportacao.Feriados

        Dim feriado As Galnelia.Comum.Feriados.stuFERIADO

        Dim ind As Integer

        Try

            Using dt As DataTable =
                _conexaoExterna.RetornaTabela("select * from feriados", 0)

                ' Starts at the index given by RetornarIndicePrimeiraLinhaImportacao rather than
                ' 0, so earlier rows are not touched. With an empty table, or a start index past
                ' the last row, the body never runs.
                For ind = RetornarIndicePrimeiraLinhaImportacao() To dt.Rows.Count - 1

                    With dt.Rows.Item(ind)

                        ' Progress is raised before the cancel check, so when _cancelar is set the
                        ' last reported index is a row that was not written. Exit Sub inside the
                        ' Using block still disposes dt.
                        RaiseEvent Progresso(_mensagemProgresso, ind, dt.Rows.Count)

                        If _cancelar Then
                            Exit Sub
                        End If

                        ' Resets every field of the structure so values from the previous row
                        ' cannot carry over when a nullable column is DBNull.
                        feriado = Nothing

                        ' data has no DBNull check; a null date makes CDate throw, and that is
                        ' logged and rewrapped with the current index.
                        feriado.Data = CDate(.Item("data"))

                        If .Item("descricao") IsNot DBNull.Value Then feriado.Descricao = .Item("descricao").ToString

                        feriado.ID = clasFeriados.RetornaID(feriado.Data)

                        Dim resultadoGravacaoFeriado As Feriados.ResultadoGravacaoFeriado = Nothing

                        If feriado.ID = 0 Then
                            resultadoGravacaoFeriado = clasFeriados.IncluirFeriado(feriado)
                        Else
                            resultadoGravacaoFeriado = clasFeriados.AlterarFeriado(feriado.ID, feriado)
                        End If

                        ' Any nonzero ResultadoGravacaoFeriado counts as a failure and stops the
                        ' whole step at this row.
                        If resultadoGravacaoFeriado <> 0 Then
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "feriados")
                        End If

                    End With

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            ' Exceptions already wrapped by this routine's own result check pass through
            ' unchanged, so they are neither logged nor rewrapped a second time.
            Throw

        Catch ex As Exception

            ' Unexpected errors are logged, then wrapped with ind, which is the row being
            ' processed, or 0 if the failure came before the loop assigned it.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "feriados")

        End Try

    End Sub

#End Region

#Region "Funcoes filtros pessoas"

    ''' <summary>
    ''' Runs filtro1 before filtro2, both under the same PassosImportacao.FiltrosPessoas step. A
    ''' cancel Exit Sub inside ImportaFiltro1 returns here and ImportaFiltro2 still starts; it
    ''' raises one Progresso for its first row, if any, and then leaves on the same _cancelar check.
    ''' </summary>
    Private Sub ImportarFiltrosPessoas()

        'Como se trata de duas tabelas 
        '(filtro1 e filtro2)
        'faremos duas sub para chamar dentro desta

        ImportaFiltro1()

        ImportaFiltro2()

    End Sub


    ''' <summary>
    ''' Upserts filtro1 rows keyed on descricao. The process columns hold source process IDs, which
    ''' LocalizarProcessoIdBancoBase translates; a DBNull column leaves the field at the value set
    ''' by filtro = Nothing.
    ''' </summary>
    Private Sub ImportaFiltro1()
        Dim clasFiltro1 As Filtro1 = New Filtro1(_sessao)
        Dim filtro As Filtro1.stuFILTRO1

        Dim i As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("filtro1").ToLower
        _passoImportacao = PassosImportacao.FiltrosPessoas

        Try


            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from filtro1", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To dt.Rows.Count - 1

                    With dt.Rows(i)

                        RaiseEvent Progresso(_mensagemProgresso, i, dt.Rows.Count)

                        If _cancelar Then
                            Exit Sub
                        End If

                        filtro = Nothing

                        ' descricao is not checked for DBNull, and DBNull.ToString gives an empty
                        ' string, so such a row is matched and saved under an empty description.
                        filtro.Descricao = .Item("descricao").ToString

                        If .Item("processo_id_liberado") IsNot DBNull.Value Then
                            filtro.ProcessoLiberadoID = LocalizarProcessoIdBancoBase(CInt(.Item("processo_id_liberado")))
                        End If

                        If .Item("processo_id_negado") IsNot DBNull.Value Then
                            filtro.ProcessoNegadoID = LocalizarProcessoIdBancoBase(CInt(.Item("processo_id_negado")))
                        End If

                        ' The description is the match key, so two source rows with the same
                        ' description update the same destination record, and the later one wins.
                        filtro.ID = clasFiltro1.RetornaID(filtro.Descricao)

                        Dim resultadoGravacaoFiltro As Filtro1.ResultadoGravacaoFiltro1 = Nothing

                        If filtro.ID = 0 Then
                            resultadoGravacaoFiltro = clasFiltro1.IncluirFiltro1(filtro)
                        Else
                            resultadoGravacaoFiltro = clasFiltro1.AlterarFiltro1(filtro.ID, filtro)
                        End If

                        ' Any nonzero result counts as a failure and stops the step at this row.
                        If resultadoGravacaoFiltro <> 0 Then
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "filtro1")
                        End If

                    End With

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "filtro1")

        End Try
    End Sub


    ''' <summary>
    ''' Follows the same flow as ImportaFiltro1, using the filtro2 table and the Filtro2 class. Only
    ''' the progress text and the table name in exceptions differ, and _passoImportacao is the same
    ''' step value.
    ''' </summary>
    Private Sub ImportaFiltro2()
        Dim clasFiltro2 As Filtro2 = New Filtro2(_sessao)
        Dim filtro As Filtro2.stuFILTRO2

        Dim i As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("filtro2").ToLower
        _passoImportacao = PassosImportacao.FiltrosPessoas

        Try


            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from filtro2", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To dt.Rows.Count - 1

                    With dt.Rows(i)

                        RaiseEvent Progresso(_mensagemProgresso, i, dt.Rows.Count)

                        If _cancelar Then
                            Exit Sub
                        End If

                        filtro = Nothing

                        filtro.Descricao = .Item("descricao").ToString

                        If .Item("processo_id_liberado") IsNot DBNull.Value Then
                            filtro.ProcessoLiberadoID = LocalizarProcessoIdBancoBase(CInt(.Item("processo_id_liberado")))
                        End If

                        If .Item("processo_id_negado") IsNot DBNull.Value Then
                            filtro.ProcessoNegadoID = LocalizarProcessoIdBancoBase(CInt(.Item("processo_id_negado")))
                        End If

                        filtro.ID = clasFiltro2.RetornaID(filtro.Descricao)

                        Dim resultadoGravacaoFiltro As Filtro2.ResultadoGravacaoFiltro2 = Nothing

                        If filtro.ID = 0 Then
                            resultadoGravacaoFiltro = clasFiltro2.IncluirFiltro2(filtro)
                        Else
                            resultadoGravacaoFiltro = clasFiltro2.AlterarFiltro2(filtro.ID, filtro)
                        End If

                        If resultadoGravacaoFiltro <> 0 Then
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "filtro2")
                        End If

                    End With

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "filtro2")

        End Try
    End Sub

#End Region

#Region "Funcoes de usuarios"

    ''' <summary>
    ''' Upserts users keyed on nome, then rebuilds their menu, cadastro, empresa, classificacao and
    ''' equipamento restrictions. The source id is kept in usuarioIdExterno because the source
    ''' restriction tables refer to it, while destination writes use the ID resolved by name.
    ''' </summary>
    Private Sub ImportarUsuarios()

        Dim clasUsuarios As Usuarios = New Usuarios(_sessao, True)
        Dim usuario As Usuarios.stuUSUARIOS
        Dim usuarioIdExterno As Integer

        Dim i As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("usuários").ToLower
        _passoImportacao = PassosImportacao.Usuarios

        Try

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from usuarios", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To dt.Rows.Count - 1

                    With dt.Rows(i)

                        RaiseEvent Progresso(_mensagemProgresso, i, dt.Rows.Count)

                        If _cancelar Then
                            Exit Sub
                        End If

                        usuario = Nothing

                        ' id, nome and the boolean flag columns are read without DBNull checks; a
                        ' null there makes CInt or CBool throw and ends the step at this row.
                        usuarioIdExterno = CInt(.Item("id"))

                        usuario.Nome = .Item("nome").ToString
                        usuario.Administrador = CBool(.Item("administrador"))

                        ' Each password column present in the source is passed through DecryptData
                        ' before assignment; DBNull columns leave the field at its reset value.
                        If .Item("senha_entrada") IsNot DBNull.Value Then usuario.SenhaEntrada = DecryptData(.Item("senha_entrada").ToString)
                        If .Item("senha_cadastro") IsNot DBNull.Value Then usuario.SenhaCadastro = DecryptData(.Item("senha_cadastro").ToString)
                        If .Item("senha_exclusao") IsNot DBNull.Value Then usuario.SenhaExclusao = DecryptData(.Item("senha_exclusao").ToString)
                        If .Item("dica_senha_entrada") IsNot DBNull.Value Then usuario.DicaSenhaEntrada = .Item("dica_senha_entrada").ToString
                        If .Item("validade_senha_entrada") IsNot DBNull.Value Then usuario.ValidadeSenhaEntrada = CDate(.Item("validade_senha_entrada"))
                        If .Item("senha_alteracao") IsNot DBNull.Value Then usuario.SenhaAlteracao = DecryptData(.Item("senha_alteracao").ToString)
                        If .Item("senha_comunicacao") IsNot DBNull.Value Then usuario.SenhaComunicacao = DecryptData(.Item("senha_comunicacao").ToString)

                        usuario.Bloqueado = CBool(.Item("bloqueado"))
                        usuario.Desativado = CBool(.Item("desativado"))
                        usuario.BloquearEstadoPessoas = CBool(.Item("bloquear_estado_pessoas"))
                        usuario.BloquearPrincipal = CBool(.Item("bloquear_principal"))

                        usuario.PermiteIncluirContas = CBool(.Item("incluir_conta"))
                        If .Item("incluir_conta_senha") IsNot DBNull.Value Then usuario.SenhaIncluirContas = DecryptData(.Item("incluir_conta_senha").ToString)

                        If .Item("alterar_conta_senha") IsNot DBNull.Value Then usuario.SenhaAlterarContas = DecryptData(.Item("alterar_conta_senha").ToString)
                        usuario.PermiteAlterarContas = CBool(.Item("alterar_conta"))

                        If .Item("excluir_conta_senha") IsNot DBNull.Value Then usuario.SenhaExcluirContas = DecryptData(.Item("excluir_conta_senha").ToString)
                        usuario.PermiteExcluirContas = CBool(.Item("excluir_conta"))

                        usuario.PermiteIncluirPagtos = CBool(.Item("incluir_pagto"))

                        If .Item("incluir_pagto_senha") IsNot DBNull.Value Then usuario.SenhaIncluirPagtos = DecryptData(.Item("incluir_pagto_senha").ToString)

                        usuario.PermiteAlterarPagtos = CBool(.Item("Alterar_pagto"))

                        If .Item("Alterar_pagto_senha") IsNot DBNull.Value Then usuario.SenhaAlterarPagtos = DecryptData(.Item("Alterar_pagto_senha").ToString)

                        usuario.PermiteExcluirPagtos = CBool(.Item("Excluir_pagto"))
                        If .Item("Excluir_pagto_senha") IsNot DBNull.Value Then usuario.SenhaExcluirPagtos = DecryptData(.Item("Excluir_pagto_senha").ToString)


                        ' The source conta_corrente_id is translated to the destination account
                        ' with LocalizarContaCorrenteIdBancoBase.
                        If .Item("conta_corrente_id") IsNot DBNull.Value Then
                            usuario.ContaCorrente = LocalizarContaCorrenteIdBancoBase(CInt(.Item("conta_corrente_id")))
                        End If

                        ' The lookup is by name, and 0 means no destination user carries that
                        ' name.
                        usuario.ID = clasUsuarios.RetornaID(usuario.Nome)

                        ' The return value of IncluirUsuario is not inspected; success is judged
                        ' by re-reading the ID by name, and a name that still resolves to 0 raises
                        ' the exception below. On the update path ID is already nonzero, so that
                        ' check only matters after an insert.
                        If usuario.ID = 0 Then
                            clasUsuarios.IncluirUsuario(usuario)
                            usuario.ID = clasUsuarios.RetornaID(usuario.Nome)
                        Else
                            clasUsuarios.AlterarUsuario(usuario.ID, usuario)
                        End If

                        If usuario.ID = 0 Then
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "usuarios")
                        End If

                        'Carrega permissoes de menu, cadastros, empresas, 
                        'classificacoes e equiapmentos liberados par ao usuario
                        ImportarUsuariosRestricoesMenus(clasUsuarios, usuario.ID, usuarioIdExterno)
                        ' Each restriction routine deletes the user's existing entries before
                        ' inserting the source ones, so rerunning the import replaces them rather
                        ' than accumulating them. Their ImportacaoBancoTabelaException passes
                        ' through the Catch below untouched, so the reported table and counter
                        ' belong to the restriction, not to this user row.
                        ImportarUsuariosRestricoesCadastros(clasUsuarios, usuario.ID, usuarioIdExterno)
                        ImportarUsuariosRestricoesEmpresas(clasUsuarios, usuario.ID, usuarioIdExterno)
                        ImportarUsuariosRestricoesClassificacoes(clasUsuarios, usuario.ID, usuarioIdExterno)
                        ImportarUsuariosRestricoesEquipamentos(clasUsuarios, usuario.ID, usuarioIdExterno)

                    End With

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            ' Keeps the step, counter and table name of the routine that first wrapped the error.
            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "usuarios")

        End Try

    End Sub


    ''' <summary>
    ''' Replaces the menu restrictions. All existing ones for usuarioIdInterno are removed first,
    ''' then IncluiRestricaoMenu runs once per nome_menu row of the external user. The usuario
    ''' parameter is the Usuarios instance, not a user record.
    ''' </summary>
    Private Sub ImportarUsuariosRestricoesMenus(ByRef usuario As Usuarios,
                                            ByVal usuarioIdInterno As Integer,
                                            ByVal usuarioIdExterno As Integer)
        Dim i As Integer = 0
        Try

            usuario.ApagaRestricaoMenuTodos(usuarioIdInterno)

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select nome_menu from usuarios_menus where usuario_id = " & usuarioIdExterno.ToString, 0)

                For Each dr As DataRow In dt.Rows
                    ' i counts rows as they are processed, starting at 1. An exception therefore
                    ' reports the 1-based position within usuarios_menus, or 0 if the delete or
                    ' the query failed.
                    i += 1
                    usuario.IncluiRestricaoMenu(usuarioIdInterno, dr.Item("nome_menu").ToString)
                Next

            End Using

        Catch ex As Exception

            ' No separate pass-through exists here; anything raised is logged and wrapped with
            ' this table's name.
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "usuarios_menus")

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other restriction routines, this one deletes the existing restrictions only after
    ''' the source query has returned, so a failing query leaves them in place. tela and acao are
    ''' cast directly to the TiposTelasCadastro and TiposAcao enums, so the source values must
    ''' follow the same numbering.
    ''' </summary>
    Private Sub ImportarUsuariosRestricoesCadastros(ByRef usuario As Usuarios,
                                                ByVal usuarioIdInterno As Integer,
                                                ByVal usuarioIdExterno As Integer)

        Dim clasRestricoesCadastros As New RestricoesCadastros(_sessao)
        Dim i As Integer = 0

        Try

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from restricoes_cadastros where usuario_id = " & usuarioIdExterno.ToString, 0)

                clasRestricoesCadastros.ExcluirRestricoes(usuarioIdInterno)

                For Each dr As DataRow In dt.Rows

                    i += 1

                    clasRestricoesCadastros.IncluirRestricao(usuarioIdInterno,
                                                             CType(dr.Item("tela"), RestricoesCadastros.TiposTelasCadastro),
                                                             CType(dr.Item("acao"), RestricoesCadastros.TiposAcao))

                Next

            End Using

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "restricoes_cadastros")

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the user's equipment list. The join with equipamentos keeps only restriction rows
    ''' whose equipment still exists in the source. Each id is translated with
    ''' LocalizarEquipamentoIdBancoBase and skipped when it maps to 0, so unmatched equipment is
    ''' dropped without failing the import.
    ''' </summary>
    Private Sub ImportarUsuariosRestricoesEquipamentos(ByRef usuario As Usuarios,
                                                   ByVal usuarioIdInterno As Integer,
                                                   ByVal usuarioIdExterno As Integer)
        Dim equipamentoIdInterno As Integer

        Dim i As Integer = 0

        Try

            usuario.ApagaUsuariosEquipamentos(usuarioIdInterno)

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select e.id as equipamento_id from usuarios_restricoes_equips ure, equipamentos e where ure.equipamento_id = e.id and ure.usuario_id = " & usuarioIdExterno.ToString, 0)

                For Each dr As DataRow In dt.Rows
                    i += 1
                    equipamentoIdInterno = LocalizarEquipamentoIdBancoBase(CInt(dr.Item("equipamento_id")))
                    If equipamentoIdInterno <> 0 Then
                        usuario.IncluiUsuariosEquipamentos(usuarioIdInterno, equipamentoIdInterno)
                    End If
                Next

            End Using

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "usuarios_restricoes_equips")

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same pattern for classifications: it deletes all of them for the user, reads the
    ''' joined source rows, translates each id with LocalizarClassificacaoIdBancoBase and inserts
    ''' only nonzero results.
    ''' </summary>
    Private Sub ImportarUsuariosRestricoesClassificacoes(ByRef usuario As Usuarios,
                                                     ByVal usuarioIdInterno As Integer,
                                                     ByVal usuarioIdExterno As Integer)
        Dim clasInterno As Integer
        Dim i As Integer = 0

        Try

            usuario.ApagaUsuariosClassificacoes(usuarioIdInterno)

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select c.id as classificacao_id from usuarios_restricoes_classif urc, classificacoes c where urc.classificacao_id = c.id and urc.usuario_id = " & usuarioIdExterno.ToString, 0)

                For Each dr As DataRow In dt.Rows
                    i += 1
                    clasInterno = LocalizarClassificacaoIdBancoBase(CInt(dr.Item("classificacao_id")))
                    If clasInterno <> 0 Then
                        usuario.IncluiUsuariosClassificacoes(usuarioIdInterno, clasInterno)
                    End If
                Next

            End Using

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "usuarios_restricoes_classif")

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same pattern for companies, translating each id with LocalizarEmpresaIdBancoBase; a
    ''' company with no destination counterpart is skipped.
    ''' </summary>
    Private Sub ImportarUsuariosRestricoesEmpresas(ByRef usuario As Usuarios,
                                                     ByVal usuarioIdInterno As Integer,
                                                     ByVal usuarioIdExterno As Integer)
        Dim empresaIdInterna As Integer
        Dim i As Integer = 0

        Try

            usuario.ApagaUsuariosEmpresas(usuarioIdInterno)

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select e.id empresa_id from usuarios_restricoes_empresa ure, empresas e where ure.empresa_id = e.id and ure.usuario_id = " & usuarioIdExterno.ToString, 0)

                For Each dr As DataRow In dt.Rows
                    i += 1
                    empresaIdInterna = LocalizarEmpresaIdBancoBase(CInt(dr.Item("empresa_id")))
                    If empresaIdInterna <> 0 Then
                        usuario.IncluiUsuariosEmpresas(usuarioIdInterno, empresaIdInterna)
                    End If
                Next

            End Using

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "usuarios_restricoes_empresa")

        End Try


    End Sub

#End Region

#Region "Funcoes tipos de fotos "

    ''' <summary>
    ''' Upserts photo types keyed on descricao. An insert must not reuse an ordem already present in
    ''' the destination fotos_cadastro, while an update keeps the imported ordem unchanged.
    ''' </summary>
    Private Sub ImportarTiposFotos()


        Dim clasTiposFotos As New TiposFotos(_sessao)


        Dim foto As Galnelia.Comum.TiposFotos.stuFOTO


        Dim ind As Integer = 0

        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("Tipos de fotos de cadastro").ToLower
        _passoImportacao = PassosImportacao.TiposFotos
        Dim resultadoGravacao As TiposFotos.ResultadoGravacaoTiposFotos = Nothing

        Try

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from fotos_cadastro", 0)

                For ind = RetornarIndicePrimeiraLinhaImportacao() To dt.Rows.Count - 1

                    With dt.Rows(ind)

                        RaiseEvent Progresso(_mensagemProgresso, ind, dt.Rows.Count)

                        If _cancelar Then
                            Exit Sub
                        End If

                        foto = Nothing

                        foto.Descricao = .Item("descricao").ToString

                        ' A DBNull ordem leaves Ordem at 0 from the reset, so the probe below
                        ' starts at 0.
                        If .Item("ordem") IsNot DBNull.Value Then foto.Ordem = CInt(.Item("ordem"))

                        foto.ID = clasTiposFotos.RetornaID(foto.Descricao)

                        resultadoGravacao = Nothing

                        ' For a new type, the loop queries the destination through _conexao, not
                        ' the external connection, and raises Ordem until no row uses it. For
                        ' example, an imported ordem of 3 with 3 and 4 already taken ends at 5.
                        If foto.ID = 0 Then

                            'verifica se nao existe a ordem, antes de incluir inclui.
                            Do While _conexao.TemRegistros("select id from fotos_cadastro where ordem = " & foto.Ordem.ToString)
                                foto.Ordem += 1
                            Loop

                            resultadoGravacao = clasTiposFotos.IncluirTipoFoto(foto)
                        Else
                            resultadoGravacao = clasTiposFotos.AlterarTipoFoto(foto.ID, foto)
                        End If

                        ' Any nonzero result counts as a failure and stops the step at this row.
                        If resultadoGravacao <> 0 Then
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "fotos_cadastro")
                        End If

                    End With

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ind, "fotos_cadastro")

        End Try

    End Sub
#End Region

#Region "Funcoes pessoas"


    ''' <summary>
    ''' Upserts people and records, for each saved row, the pair of source id and destination ID in
    ''' _dicionarioPessoas. The dictionary is emptied first, so afterwards it holds only the rows
    ''' processed in this run, from the start index onwards. For each saved person, vehicle links
    ''' are cleared and then photo files and numbers are imported.
    ''' </summary>
    Private Sub ImportarPessoas()

        Dim pessoa As Pessoas.stuPESSOA
        pessoa = Nothing


        _mensagemProgresso = _sessao.TraduzPalavra("Importando") & " " & _sessao.TraduzPalavra("pessoas").ToLower
        _passoImportacao = PassosImportacao.Pessoas

        Dim resultadoGravacaoPessoa As Pessoas.ResultadoGravacaoPessoa

        Dim i As Integer
        Dim idExterno As Integer
        Try
            If _dicionarioPessoas.Count > 0 Then _dicionarioPessoas.Clear()

            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from pessoas", 0)

                For i = RetornarIndicePrimeiraLinhaImportacao() To dt.Rows.Count - 1

                    With dt.Rows(i)

                        RaiseEvent Progresso(_mensagemProgresso, i, dt.Rows.Count)

                        If _cancelar Then
                            Exit Sub
                        End If

                        pessoa = Nothing

                        idExterno = CInt(.Item("id"))

                        ' CarregarDadosPessoa fills pessoa from the current row, and
                        ' LocalizarPessoaIdBancoBase then sets pessoa.ID to the matching
                        ' destination person.
                        CarregarDadosPessoa(pessoa, dt.Rows.Item(i))

                        'procura pessoa no banco de destino
                        LocalizarPessoaIdBancoBase(pessoa)

                        ' An ID of 0 or less selects insertion. After a successful insert the new
                        ' ID is read back with RetornaUltimoID, before it goes into the
                        ' dictionary.
                        If pessoa.ID <= 0 Then
                            resultadoGravacaoPessoa = _pessoas.IncluirPessoa(pessoa)
                            If resultadoGravacaoPessoa = Pessoas.ResultadoGravacaoPessoa.OK Then
                                'atualiza codigo sequencial
                                pessoa.ID = _pessoas.RetornaUltimoID()
                            End If
                        Else
                            resultadoGravacaoPessoa = _pessoas.AlterarPessoa(pessoa.ID, pessoa)
                        End If

                        ' Only an OK result registers the mapping; any other result aborts the
                        ' step at this row. The key, .Item("id"), is the same value as idExterno.
                        If resultadoGravacaoPessoa = Pessoas.ResultadoGravacaoPessoa.OK Then
                            _dicionarioPessoas.Add(CInt(.Item("id")), pessoa.ID)
                        Else
                            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "Pessoas")
                        End If

                        ' These three calls rely on pessoa.ID, so they must follow the ID
                        ' resolution above and the check that the save succeeded.
                        ApagarLigacaoPessoasVeiculos(pessoa.ID)

                        ImportarArquivosFotosPessoa(idExterno, pessoa.ID)

                        ImportarVariosNumerosPessoa(idExterno, pessoa.ID)

                    End With

                Next

            End Using

        Catch ex As ImportacaoBancoTabelaException

            Throw

        Catch ex As Exception

            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, i, "Pessoas")

        End Try

    End Sub

    ''' <summary>
    ''' Loads photo files named as the source person id, a dash, the source type id and an extension
    ''' from CaminhoFotos, and saves each one under the destination person. Nothing happens when
    ''' CaminhoFotos is empty or null. The dash in the search pattern keeps id 1 from picking up
    ''' files for id 11.
    ''' </summary>
    Private Sub ImportarArquivosFotosPessoa(ByVal pessoaidExterno As Integer, ByVal pessoaIdInterno As Integer)
        If (Not String.IsNullOrEmpty(_dadosBancoExterno.CaminhoFotos)) Then
            Dim arquivos As String() = Directory.GetFiles(_dadosBancoExterno.CaminhoFotos, pessoaidExterno & "-*")

            Dim tipoArquivo As String
            Dim tipoIdInterno As Integer
            For Each arq As String In arquivos
                ' For example, with 15-3.jpg the text after the last dash is 3.jpg, and cutting at
                ' the last dot leaves 3, which LocalizarTipoFotoIdBancoBase then translates. A
                ' name with no dot after the last dash, or a non-numeric type, makes Substring or
                ' CInt throw, and ImportarPessoas logs and wraps that with the current person row.
                tipoArquivo = arq.Substring(arq.LastIndexOf("-"c) + 1)
                tipoArquivo = tipoArquivo.Substring(0, tipoArquivo.LastIndexOf("."c))
                tipoIdInterno = LocalizarTipoFotoIdBancoBase(CInt(tipoArquivo))
                ' Photo types with no destination counterpart are skipped. The Using block
                ' disposes the image once SalvaFoto returns.
                If tipoIdInterno > 0 Then
                    Using foto = AbrirImagem(arq)
                        _pessoas.SalvaFoto(pessoaIdInterno, tipoIdInterno, foto)
                    End Using
                End If
            Next

        End If
    End Sub

#End Region

#Region "Eventos"


#End Region


End Class
