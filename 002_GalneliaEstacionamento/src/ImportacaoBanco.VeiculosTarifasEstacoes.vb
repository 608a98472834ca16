' Copies parking-system records from the external connection into the local database, one method
' per entity: number history, state history, vehicle types, vehicles with their person links,
' price tables with their vehicle-type links and bands, stations, and station equipment releases.
' Each top-level importer sets _mensagemProgresso and _passoImportacao, loads the whole source
' table, and starts at the index from RetornarIndicePrimeiraLinhaImportacao. For each row it
' raises Progresso, returns quietly once _cancelar is set, turns external ids into local ids
' through the Localizar...IdBancoBase helpers, and then inserts or updates. Errors are logged with
' GravaErro and rethrown as ImportacaoBancoTabelaException, which carries the step, the row index
' and the source table name.
Imports Galnelia.Comum
Imports Galnelia.DBA

Partial Public Class ImportacaoBanco

#Region "Atributos"

    ' Sessão do usuário

#End Region

#Region "Eventos"

#End Region

#Region "Métodos privados"

#Region "Métodos private com a lógica para importar cada entidade do Prisma"

#Region "Histórico de Números"

    ''' <summary>
    ''' Inserts or updates each source number-history row for people who already exist locally. Rows
    ''' whose person has no local match are skipped without error.
    ''' </summary>
    Private Sub ImportarHistoricoNumeros()
        ' The message is built from translated words, so the text shown with Progresso follows the
        ' session language.
        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("histórico de números", False, False).ToLower()}"
        _passoImportacao = PassosImportacao.HistoricoNumeros

        ' Declared outside the Try so the Catch can report the row that failed. If the error comes
        ' before the loop starts, it still holds 0.
        Dim ultimaLinhaProcessada As Integer

        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from numeros_historico", 0)
                ' A non-zero start resumes an earlier import. If the start is past the last index,
                ' the loop does not run and nothing is written.
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    ' The reported position is one-based. The first row, at index 0, is reported
                    ' as 1 of dt.Rows.Count.
                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    ' Cancelling returns without an exception. Rows already written in this pass
                    ' stay in the local database.
                    If _cancelar Then Exit Sub

                    ' CInt on a DBNull pessoa_id throws, and the Catch below turns that into an
                    ' ImportacaoBancoTabelaException for this row.
                    Dim pessoaIdLocal = LocalizarPessoaIdBancoBase(CInt(linha("pessoa_id")))

                    If pessoaIdLocal = 0 Then
                        Continue For
                    End If

                    ' The whole source row is passed to the lookup together with the local person
                    ' id. A result of 0 means no local match, so a new record is inserted.
                    Dim numeroHistoricoIdLocal = LocalizarNumeroHistoricoIdBancoBase(linha, pessoaIdLocal)

                    ' The identifying columns are written only on insert. An update keeps the
                    ' existing start values and rewrites only the end fields set below.
                    If numeroHistoricoIdLocal = 0 Then
                        _conexao.Inicia_Insert("numeros_historico")
                        _conexao.Insere_Campo("pessoa_id", pessoaIdLocal, TiposCampos.Int32)
                        _conexao.Insere_Campo("data_inicio", CType(linha("data_inicio"), Date), TiposCampos.DataHora)
                        _conexao.Insere_Campo("hora_inicio", CStr(linha("hora_inicio").ToString), TiposCampos.Texto)
                        _conexao.Insere_Campo("tipo_numero", CType(linha("tipo_numero"), Integer), TiposCampos.Int32)
                        ' A null source number stays null locally instead of becoming an empty
                        ' string.
                        _conexao.Insere_Campo("numero", If(linha("numero") Is DBNull.Value, Nothing, CStr(linha("numero").ToString)), TiposCampos.Texto)
                    Else
                        _conexao.Inicia_Update("numeros_historico")
                        _conexao.Insere_Where("id", numeroHistoricoIdLocal, TiposCampos.Int32, "=")
                    End If

                    ' This runs for both insert and update. Writing Nothing explicitly lets an
                    ' update clear an end date that the source no longer has.
                    If linha("data_fim") IsNot DBNull.Value Then
                        _conexao.Insere_Campo("data_fim", CType(linha("data_fim"), Date), TiposCampos.DataHora)
                    Else
                        _conexao.Insere_Campo("data_fim", Nothing, TiposCampos.DataHora)
                    End If

                    If linha("hora_fim") IsNot DBNull.Value Then
                        _conexao.Insere_Campo("hora_fim", CStr(linha("hora_fim").ToString), TiposCampos.Texto)
                    Else
                        _conexao.Insere_Campo("hora_fim", Nothing, TiposCampos.Texto)
                    End If

                    ' Atualiza runs whichever statement was started above, with all the fields and
                    ' the Where added since Inicia_Insert or Inicia_Update.
                    _conexao.Atualiza()
                Next
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
            ' Every failure here, including a failed lookup or cast, becomes the same table
            ' exception. The step and the row index tell the caller where to resume.
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "numeros_historico")
        End Try
    End Sub

#End Region

#Region "Histórico de Estados"

    ''' <summary>
    ''' Uses the same insert-or-update flow as the number history, applied to the per-person state
    ''' history.
    ''' </summary>
    Private Sub ImportarHistoricoEstado()
        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("histórico de estados", False, False).ToLower()}"
        _passoImportacao = PassosImportacao.HistoricoEstado

        Dim ultimaLinhaProcessada As Integer
        Try
            ' The inner join drops source rows whose pessoa_id has no matching person in the
            ' source database, so those rows are never read.
            Using dt As DataTable = _conexaoExterna.RetornaTabela("SELECT eh.*, p.id as pessoaid FROM estado_historico eh INNER JOIN pessoas p ON p.id = eh.pessoa_id", 0)
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    If _cancelar Then Exit Sub

                    Dim pessoaIdLocal = LocalizarPessoaIdBancoBase(CInt(linha("pessoa_id")))

                    If pessoaIdLocal = 0 Then
                        Continue For
                    End If

                    ' The whole row and the local person id go to the lookup. A result of 0 leads
                    ' to an insert.
                    Dim estadoHistoricoIdLocal = LocalizarNumeroHistoricoEstadoIdBancoBase(linha, pessoaIdLocal)

                    If estadoHistoricoIdLocal = 0 Then

                        _conexao.Inicia_Insert("estado_historico")
                        _conexao.Insere_Campo("pessoa_id", pessoaIdLocal, TiposCampos.Int32)
                        ' The source value is converted to Byte before it is stored as Int32, so a
                        ' value outside 0 to 255 throws and fails the whole step.
                        _conexao.Insere_Campo("estado", CType(linha("estado"), Byte), TiposCampos.Int32)
                        _conexao.Insere_Campo("data_inicio", CType(linha("data_inicio"), Date), TiposCampos.DataHora)
                        _conexao.Insere_Campo("hora_inicio", CStr(linha("hora_inicio").ToString), TiposCampos.Texto)
                    Else
                        _conexao.Inicia_Update("estado_historico")
                        _conexao.Insere_Where("id", estadoHistoricoIdLocal, TiposCampos.Int32, "=")
                    End If

                    ' Set on both paths, so an update clears the end date and time when the source
                    ' has none.
                    If linha("data_fim") IsNot DBNull.Value Then
                        _conexao.Insere_Campo("data_fim", CType(linha("data_fim"), Date), TiposCampos.DataHora)
                    Else
                        _conexao.Insere_Campo("data_fim", Nothing, TiposCampos.DataHora)
                    End If

                    If linha("hora_fim") IsNot DBNull.Value Then
                        _conexao.Insere_Campo("hora_fim", CStr(linha("hora_fim").ToString), TiposCampos.Texto)
                    Else
                        _conexao.Insere_Campo("hora_fim", Nothing, TiposCampos.Texto)
                    End If

                    _conexao.Atualiza()
                Next
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "estado_historico")
        End Try
    End Sub

#End Region

#Region "Tipos de Veículos"

    ''' <summary>
    ''' Imports vehicle types through the TiposVeiculos business class, so its validation runs. Any
    ''' result other than OK stops the step.
    ''' </summary>
    Private Sub ImportarTiposVeiculos()
        Dim tiposVeiculosNegocio As New TiposVeiculos(_sessao)
        Dim resultadoGravacao As TiposVeiculos.ResultadoGravacaoTipoVeiculo

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("tipos de veículos", False, False).ToLower()}"
        _passoImportacao = PassosImportacao.TiposVeiculos

        Dim ultimaLinhaProcessada As Integer

        Dim stuTipoVeiculo As TiposVeiculos.stuTIPO_VEICULO
        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from tipos_veiculos", 0)
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    If _cancelar Then Exit Sub

                    ' A new structure for each row, so optional fields such as Ordem do not carry
                    ' over from the previous row.
                    stuTipoVeiculo = New TiposVeiculos.stuTIPO_VEICULO

                    stuTipoVeiculo.Descricao = linha("descricao").ToString()

                    ' Maps the external id to a local one. A result of 0 means the type is not
                    ' local yet and will be inserted.
                    stuTipoVeiculo.ID = LocalizarTipoVeiculoIdBancoBase(CInt(linha("id")))

                    If linha("ordem") IsNot DBNull.Value Then
                        stuTipoVeiculo.Ordem = CInt(linha("ordem"))
                    End If

                    ' Reset on every row, so a result left from the previous row can never be
                    ' checked against this one.
                    resultadoGravacao = Nothing

                    If stuTipoVeiculo.ID = 0 Then
                        ' Only for new types, the order is raised until no local type uses it. If
                        ' the source order is 3 and local types already use 3 and 4, the new type
                        ' gets 5. Updated types keep the source order unchanged.
                        While _conexao.TemRegistros("select id from tipos_veiculos where ordem = " + stuTipoVeiculo.Ordem.ToString(), 0)
                            stuTipoVeiculo.Ordem += 1
                        End While
                        resultadoGravacao = tiposVeiculosNegocio.IncluirTipoVeiculo(stuTipoVeiculo)
                    Else
                        resultadoGravacao = tiposVeiculosNegocio.AlterarTipoVeiculo(stuTipoVeiculo.ID, stuTipoVeiculo)
                    End If

                    ' A rejected save throws the table exception directly. The matching Catch
                    ' below rethrows it without logging it again.
                    If resultadoGravacao <> TiposVeiculos.ResultadoGravacaoTipoVeiculo.OK Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "tipos_veiculos")
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            ' Passes on exceptions raised for a rejected save unchanged, so they are not logged or
            ' wrapped a second time by the general handler.
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "tipos_veiculos")
        End Try

    End Sub

#End Region

#Region "Veículos"

    ''' <summary>
    ''' Imports vehicles matched by plate, not by external id, and then rebuilds each vehicle's
    ''' person links from the source.
    ''' </summary>
    Private Sub ImportarVeiculos()
        Dim veiculosNegocio As New Veiculos(_sessao)
        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("veículos", False, False).ToLower()}"
        _passoImportacao = PassosImportacao.Veiculos

        Dim ultimaLinhaProcessada As Integer

        Dim stuVeiculo As Veiculos.stuVEICULO
        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from veiculos", 0)
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    If _cancelar Then Exit Sub

                    stuVeiculo = New Veiculos.stuVEICULO

                    stuVeiculo.Placa = linha("placa").ToString()

                    ' A vehicle type missing locally maps to whatever the lookup returns. New-type
                    ' checks elsewhere in this class treat that result as 0.
                    stuVeiculo.TipoVeiculoID = LocalizarTipoVeiculoIdBancoBase(CInt(linha("tipo_veiculo_id")))

                    If linha("marca") IsNot DBNull.Value Then
                        stuVeiculo.Marca = linha("marca").ToString()
                    End If

                    If linha("modelo") IsNot DBNull.Value Then
                        stuVeiculo.Modelo = linha("modelo").ToString()
                    End If

                    If linha("cor") IsNot DBNull.Value Then
                        stuVeiculo.Cor = linha("cor").ToString()
                    End If

                    If linha("obs") IsNot DBNull.Value Then
                        stuVeiculo.Obs = linha("obs").ToString()
                    End If

                    ' The plate is the match key. A source vehicle whose plate is already local
                    ' updates that record even if its external id differs.
                    stuVeiculo.ID = veiculosNegocio.RetornaID(stuVeiculo.Placa)

                    If stuVeiculo.ID = 0 Then
                        veiculosNegocio.IncluirVeiculo(stuVeiculo)
                        ' The id is read back by plate after the insert, because the inserted id
                        ' is not taken from IncluirVeiculo.
                        stuVeiculo.ID = veiculosNegocio.RetornaID(stuVeiculo.Placa)
                    Else
                        veiculosNegocio.AlterarVeiculo(stuVeiculo.ID, stuVeiculo)
                    End If

                    ' An id still 0 means the vehicle could not be found by plate after saving,
                    ' and this row fails.
                    If stuVeiculo.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "veiculos")
                    End If

                    ' Passes the external id so the source links can be read, and the local id so
                    ' the links are written against it.
                    ImportarLigacoesPessoasVeiculos(veiculosNegocio, CInt(linha("id")), stuVeiculo.ID)
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "veiculos")
        End Try
    End Sub

    ''' <summary>
    ''' For each person linked to the vehicle in the source who also exists locally, deletes any
    ''' local link for that pair and then adds it again, so re-running the import does not duplicate
    ''' links. There is no Try here, so any error goes to the caller's handler.
    ''' </summary>
    Private Sub ImportarLigacoesPessoasVeiculos(ByRef veiculo As Veiculos, ByVal veiculoIdExterno As Integer, ByVal veiculoId As Integer)
        Dim sql As String = "select p.id as pessoaid from pessoas p, pessoas_veiculos pv where pv.pessoa_id = p.id and pv.veiculo_id = @veiculo_id"

        ' The external vehicle id is sent as a parameter rather than joined into the SQL text.
        _conexaoExterna.PreparaSelectComando(sql, 0)
        _conexaoExterna.Insere_Parametro("@veiculo_id", veiculoIdExterno, TiposCampos.Inteiro)
        Using dt As DataTable = _conexaoExterna.RetornaSelectComando()

            For Each linha As DataRow In dt.Rows
                Dim pessoaIdLocal As Integer = LocalizarPessoaIdBancoBase(CInt(linha("pessoaid")))

                ' People not yet imported locally are skipped, so their links are silently lost.
                If pessoaIdLocal <> 0 Then
                    veiculo.ApagaVeiculosPessoas(veiculoId, pessoaIdLocal)
                    veiculo.IncluiVeiculosPessoas(veiculoId, pessoaIdLocal)
                End If
            Next
        End Using
    End Sub

#End Region

#Region "Tarifas"

    ''' <summary>
    ''' Imports price tables and, for each one, its vehicle-type links and price bands. Links from a
    ''' table to another table through tarifa_id are gathered along the way and written only after
    ''' the row loop, because the table they point to may come later in the source.
    ''' </summary>
    Private Sub ImportarTarifas()

        Dim tabelpreco As New TabelaPrecos(_sessao)

        Dim stuTabelaPreco As TabelaPrecos.stuTABELA_PRECOS

        ' Keys are local price-table ids and values are external tarifa_id values still to be
        ' resolved.
        Dim dicPolitidicaTarifa As New Dictionary(Of Integer, Integer)

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("tarifas", False, False).ToLower()}"

        _passoImportacao = PassosImportacao.Tarifas

        Dim ultimaLinhaProcessada As Integer

        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from tabela_precos", 0)
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    If _cancelar Then Exit Sub

                    stuTabelaPreco = New TabelaPrecos.stuTABELA_PRECOS
                    stuTabelaPreco.Descricao = linha("descricao").ToString()
                    ' Unlike the fields below, desativado has no null check, so a null value
                    ' throws and fails the step at this row.
                    stuTabelaPreco.Desativado = CBool(linha("desativado"))

                    If linha("valor_maximo") IsNot DBNull.Value Then
                        stuTabelaPreco.ValorMaximo = CDbl(linha("valor_maximo"))
                    End If
                    If linha("tolerancia") IsNot DBNull.Value Then
                        stuTabelaPreco.Tolerancia = CByte(linha("tolerancia"))
                    End If
                    If linha("reinicia_diaria") IsNot DBNull.Value Then
                        stuTabelaPreco.ReiniciaDiaria = CBool(linha("reinicia_diaria"))
                    End If
                    If linha("inicio") IsNot DBNull.Value Then
                        stuTabelaPreco.Inicio = CInt(linha("inicio"))
                    End If
                    If linha("fim") IsNot DBNull.Value Then
                        stuTabelaPreco.Fim = CInt(linha("fim"))
                    End If
                    If linha("seg") IsNot DBNull.Value Then
                        stuTabelaPreco.Segunda = CBool(linha("seg"))
                    End If
                    If linha("ter") IsNot DBNull.Value Then
                        stuTabelaPreco.Terca = CBool(linha("ter"))
                    End If
                    If linha("qua") IsNot DBNull.Value Then
                        stuTabelaPreco.Quarta = CBool(linha("qua"))
                    End If
                    If linha("qui") IsNot DBNull.Value Then
                        stuTabelaPreco.Quinta = CBool(linha("qui"))
                    End If
                    If linha("sex") IsNot DBNull.Value Then
                        stuTabelaPreco.Sexta = CBool(linha("sex"))
                    End If
                    If linha("sab") IsNot DBNull.Value Then
                        stuTabelaPreco.Sabado = CBool(linha("sab"))
                    End If
                    If linha("dom") IsNot DBNull.Value Then
                        stuTabelaPreco.Domingo = CBool(linha("dom"))
                    End If
                    If linha("fer") IsNot DBNull.Value Then
                        stuTabelaPreco.Feriado = CBool(linha("fer"))
                    End If
                    If linha("basear_em") IsNot DBNull.Value Then
                        stuTabelaPreco.BasearEm = CType(linha("basear_em"), TabelaPrecos.BasearEm)
                    End If
                    If linha("convenio_id") IsNot DBNull.Value Then
                        ' The agreement is mapped to its local id, so agreements must already be
                        ' imported for the link to resolve.
                        stuTabelaPreco.ConvenioId = LocalizarConvenioIdBancoBase(CInt(linha("convenio_id")))
                    End If
                    If linha("reiniciar_tarifa_meia_noite") IsNot DBNull.Value Then
                        stuTabelaPreco.ReiniciarTarifaMeiaNoite = CBool(linha("reiniciar_tarifa_meia_noite"))
                    End If

                    ' Maps the external id. A result of 0 leads to an insert, after which the new
                    ' id is read back by description.
                    stuTabelaPreco.ID = LocalizarTabelaPrecoIdBancoBase(CInt(linha("id")))

                    If stuTabelaPreco.ID = 0 Then
                        tabelpreco.IncluirTabelaDePreco(stuTabelaPreco)
                        stuTabelaPreco.ID = tabelpreco.RetornaID(stuTabelaPreco.Descricao)
                    Else
                        tabelpreco.AlterarTabelaDePreco(stuTabelaPreco.ID, stuTabelaPreco)
                    End If

                    ' A table still without a local id after saving ends the step here, before its
                    ' children are touched.
                    If stuTabelaPreco.ID = 0 Then
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "tabela_precos")
                    End If

                    ' Both child imports delete the local children of this table and then reload
                    ' them from the source, so they need the local id already resolved.
                    ImportarLigacoesTabelasPrecosVeiculos(CInt(linha("id")), stuTabelaPreco.ID)
                    ImportarTabelaPrecosItens(CInt(linha("id")), stuTabelaPreco.ID)

                    If linha("tarifa_id") IsNot DBNull.Value Then
                        ' The indexer overwrites any earlier value, so each local table keeps one
                        ' pending link.
                        dicPolitidicaTarifa(stuTabelaPreco.ID) = CInt(linha("tarifa_id"))
                    End If

                Next
            End Using

            ' Resolves each pending external tarifa_id to a local table id and saves the link.
            ' This pass is skipped when the loop exits on cancel, and it only covers rows handled
            ' in this call, not rows from before a resumed start index.
            For Each item In dicPolitidicaTarifa
                Dim politica = item.Value
                Dim politicaInterna = LocalizarTabelaPrecoIdBancoBase(politica)
                tabelpreco.AtualizarVinculoVigencia(item.Key, politicaInterna)
            Next

        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "tabela_precos")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all local vehicle-type links of a price table with those in the source: it deletes
    ''' them all first and then inserts one row for each source link.
    ''' </summary>
    Private Sub ImportarLigacoesTabelasPrecosVeiculos(ByVal tabelaPrecoIdExterno As Integer, ByVal tabelaPrecoIdInterno As Integer)
        _conexao.Inicia_Delete("tabela_precos_veiculos")
        _conexao.Insere_Where("tabela_preco_id", tabelaPrecoIdInterno, TiposCampos.Int32, "=")
        _conexao.Atualiza()

        Dim sql As String = "select tipo_veiculo_id from tabela_precos_veiculos where tabela_preco_id = " + tabelaPrecoIdExterno.ToString()

        Using dt As DataTable = _conexaoExterna.RetornaTabela(sql, 0)

            For Each linha As DataRow In dt.Rows
                ' The result is inserted without a check, so a vehicle type missing locally is
                ' stored with whatever id the lookup returns.
                Dim tipoVeiculoIdLocal As Integer = LocalizarTipoVeiculoIdBancoBase(CInt(linha("tipo_veiculo_id")))

                _conexao.Inicia_Insert("tabela_precos_veiculos")
                _conexao.Insere_Campo("tabela_preco_id", tabelaPrecoIdInterno, TiposCampos.Int32)
                _conexao.Insere_Campo("tipo_veiculo_id", tipoVeiculoIdLocal, TiposCampos.Int32)
                _conexao.Atualiza()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Clears the table's local price bands and saves every source band again through
    ''' TabelaPrecosItens.
    ''' </summary>
    Private Sub ImportarTabelaPrecosItens(ByVal tabelaPrecoIdExterno As Integer, ByVal tabelaPrecoIdInterno As Integer)
        _conexao.Inicia_Delete("tabela_precos_itens")
        _conexao.Insere_Where("tabela_precos_id", tabelaPrecoIdInterno, TiposCampos.Int32, "=")
        _conexao.Atualiza()

        Dim tabelaPrecosItens As New TabelaPrecosItens(_sessao)
        Dim stuFaixa As TabelaPrecosItens.stuTABELAITENS

        ' The bands are read in order of their starting value and then by id, so they are saved in
        ' that order.
        Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from tabela_precos_itens where tabela_precos_id = " +
                                                              tabelaPrecoIdExterno.ToString() + " order by de, id", 0)

            For Each linha As DataRow In dt.Rows
                stuFaixa = New TabelaPrecosItens.stuTABELAITENS

                stuFaixa.TabelaPrecosID = tabelaPrecoIdInterno

                If linha("de") IsNot DBNull.Value Then
                    stuFaixa.De = linha("de").ToString()
                End If

                If linha("ate") IsNot DBNull.Value Then
                    stuFaixa.Ate = linha("ate").ToString()
                End If

                If linha("tipo_valor") IsNot DBNull.Value Then
                    stuFaixa.TipoValor = CType(linha("tipo_valor"), TabelaPrecosItens.TipoValorFaixa)
                End If

                If linha("valor") IsNot DBNull.Value Then
                    stuFaixa.Valor = CDbl(linha("valor"))
                End If

                If linha("fracao") IsNot DBNull.Value Then
                    stuFaixa.Fracao = CDbl(linha("fracao"))
                End If

                If linha("repetir_a_cada") IsNot DBNull.Value Then
                    stuFaixa.RepetirACada = CInt(linha("repetir_a_cada"))
                End If

                If linha("tarifa_faixa_id") IsNot DBNull.Value Then
                    ' A band that refers to another band gets that band's local id through the
                    ' same lookup used for the band's own id.
                    stuFaixa.TarifaFaixaId = LocalizarTabelaPrecoItemIdBancoBase(CInt(linha("tarifa_faixa_id")))
                End If

                ' The band's own local id comes from the lookup and is handed to SalvarItemTabela
                ' with the rest of the band.
                stuFaixa.ID = LocalizarTabelaPrecoItemIdBancoBase(CInt(linha("id")))

                tabelaPrecosItens.SalvarItemTabela(stuFaixa)
            Next
        End Using

    End Sub

#End Region

#Region "Estações"
    ''' <summary>
    ''' Imports stations through the Estacoes business class and stops on the first save that does
    ''' not return OK.
    ''' </summary>
    Private Sub ImportarEstacoes()
        Dim estacoesNegocio As New Estacoes(_sessao)

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("estações", False, False).ToLower()}"

        _passoImportacao = PassosImportacao.Estacoes

        Dim ultimaLinhaProcessada As Integer

        Dim stuEstacao As Estacoes.stuESTACAO
        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from estacoes", 0)
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    If _cancelar Then Exit Sub

                    stuEstacao = New Estacoes.stuESTACAO
                    ' CarregarDadosEstacao fills the structure from the source row before the id
                    ' is resolved.
                    CarregarDadosEstacao(stuEstacao, linha)

                    stuEstacao.ID = LocalizarEstacaoIdBancoBase(CInt(linha("id")))

                    Dim resultadoGravacao As Estacoes.ResultadoGravacaoEstacao = Nothing

                    ' An id of 0 from the lookup means the station is not local yet, so it is
                    ' inserted. Otherwise the existing record is updated.
                    If stuEstacao.ID = 0 Then
                        resultadoGravacao = estacoesNegocio.IncluirEstacao(stuEstacao)
                    Else
                        resultadoGravacao = estacoesNegocio.AlterarEstacao(stuEstacao.ID, stuEstacao)
                    End If

                    If resultadoGravacao <> Estacoes.ResultadoGravacaoEstacao.OK Then
                        ' The message names the station and the result value, so the caller can
                        ' see which station failed and why.
                        Dim msgErro = $"{_sessao.TraduzPalavra("Não foi possível gravar dados da estação", False, False)} {stuEstacao.Nome} - {resultadoGravacao}"
                        Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "estacoes", msgErro)
                    End If
                Next
            End Using
        Catch ex As ImportacaoBancoTabelaException
            Throw
        Catch ex As Exception
            GravaErro(_sessao, ex)
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "estacoes")
        End Try

    End Sub
#End Region

#Region "Estações Liberações"
    ''' <summary>
    ''' Adds a local equipment release for each source pairing whose station and equipment both
    ''' exist locally.
    ''' </summary>
    Private Sub ImportarEstacoesLiberacoes()
        Dim estacoesNegocio As New Estacoes(_sessao)

        _mensagemProgresso = $"{_sessao.TraduzPalavra("Importando", False, False)} {_sessao.TraduzPalavra("estações liberação equipamento", False, False).ToLower()}"

        _passoImportacao = PassosImportacao.EstacoesLiberacoes

        Dim ultimaLinhaProcessada As Integer
        Try
            Using dt As DataTable = _conexaoExterna.RetornaTabela("select * from estacoes_liberacao_equipamento", 0)
                Dim primeiraLinhaProcessar As Integer = RetornarIndicePrimeiraLinhaImportacao()

                For ultimaLinhaProcessada = primeiraLinhaProcessar To dt.Rows.Count - 1
                    Dim linha = dt.Rows(ultimaLinhaProcessada)

                    RaiseEvent Progresso(_mensagemProgresso, ultimaLinhaProcessada + 1, dt.Rows.Count)

                    If _cancelar Then Exit Sub

                    Dim idEstacao = LocalizarEstacaoIdBancoBase(CInt(linha("estacao_id")))
                    Dim idEquipamento = LocalizarEquipamentoIdBancoBase(CInt(linha("equipamento_id")))
                    ' A null peripherals value is passed as an empty string.
                    Dim perifericos = If(IsDBNull(linha("perifericos")), String.Empty, linha("perifericos").ToString())

                    ' Pairs with either side not found locally are skipped without error. Pairs
                    ' that are found are passed to IncluirLiberacaoEstacao on every run, because
                    ' nothing is deleted first.
                    If idEquipamento <> 0 AndAlso idEstacao <> 0 Then
                        estacoesNegocio.IncluirLiberacaoEstacao(idEstacao, idEquipamento, perifericos)
                    End If

                Next
            End Using
        Catch ex As Exception
            GravaErro(_sessao, ex)
            ' This step has only a general Catch, so every error is logged and wrapped with this
            ' table's name and the row index.
            Throw New ImportacaoBancoTabelaException(_passoImportacao, ultimaLinhaProcessada, "estacoes_liberacao_equipamento")
        End Try

    End Sub
#End Region

#End Region

#End Region

End Class
