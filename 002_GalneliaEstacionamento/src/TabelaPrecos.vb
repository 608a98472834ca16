' Manages parking price tables and works out what a ticket owes. The create, edit and delete
' methods validate input through Checa_Dados, keep descriptions unique, and store each table's
' time window in minutes, pushing an end that falls after midnight past 1440. LoadData undoes that
' shift when a row is read back. CalcularTarifaTicket picks the most specific active table that
' matches the vehicle type, agreement, day and time. It hands that table's bands to
' CalcularFaixasTarifas, which expands each band through CriaSubFaixas and may restart at midnight
' or recurse through CalcularSaltosFaixas for band jumps. Tolerance, the daily maximum and
' agreement discounts are applied around that core, and every method reaches the database through
' the session kept by the constructor.
Imports System.ComponentModel
Imports System.Text
Imports Galnelia.Comum

Public Class TabelaPrecos
    ''' <summary>
    ''' Minutes in a day. A window that crosses midnight is stored with its end moved one day on, so
    ''' 22:00–06:00 is kept as 1320–1800. The same constant builds the nocturnal time parameters
    ''' when a fare is calculated.
    ''' </summary>
    Private Const QUANTIDADE_MINUTOS_DIA As Integer = 1440
    ''' <summary>
    ''' Session given to the constructor. It supplies the database factory, the current user ID for
    ''' audit fields and restriction checks, the database type, and word translation.
    ''' </summary>
    Private m_sessao As Galnelia.Comum.Sessao

    ''' <summary>
    ''' Editable fields of one tabela_precos row, as LoadData fills them and the include and alter
    ''' methods write them. Inicio and Fim are minute-of-day values; Fim stays below 1440 here and
    ''' is shifted by a day only in storage.
    ''' </summary>
    Structure stuTABELA_PRECOS
        Dim ID As Integer
        Dim Descricao As String
        Dim Desativado As Boolean
        Dim ValorMaximo As Double
        Dim ReiniciaDiaria As Boolean
        ''' <summary>
        ''' Byte, so the tolerance is limited to 0..255; CalcularTarifaTicket treats 0 as no
        ''' tolerance.
        ''' </summary>
        Dim Tolerancia As Byte
        Dim Inicio As Integer
        Dim Fim As Integer
        Dim Segunda As Boolean
        Dim Terca As Boolean
        Dim Quarta As Boolean
        Dim Quinta As Boolean
        Dim Sexta As Boolean
        Dim Sabado As Boolean
        Dim Domingo As Boolean
        Dim Feriado As Boolean
        Dim ControleReg As Galnelia.Comum.ControleDeRegistro
        Dim BasearEm As BasearEm
        ''' <summary>
        ''' Linked table used after this table's window ends; 0 means none and is written as NULL.
        ''' </summary>
        Dim TarifaId As Integer
        ''' <summary>
        ''' Agreement this table is restricted to. A value of 0 or below is written as NULL, so the
        ''' table is open to tickets with or without an agreement.
        ''' </summary>
        Dim ConvenioId As Integer
        Dim ReiniciarTarifaMeiaNoite As Boolean
    End Structure

    ''' <summary>
    ''' Result of a fare calculation. After an exception only HouveErro is set, and when no table
    ''' matches only NaoTemTabelaTarifa is set, so callers must test those flags before reading the
    ''' values.
    ''' </summary>
    Public Structure stuCALCULO_TARIFA
        Dim TempoEstadia As TimeSpan
        Dim TempoEstadiaExtenso As String
        Dim TempoEstadiaExtensoAbreviado As String
        Dim TabelaPrecoDescricao As String
        ''' <summary>
        ''' May end up holding the linked table's ID when the stay runs past the first table's
        ''' window.
        ''' </summary>
        Dim TabelaPrecoID As Integer
        Dim FaixaPrecoNome As String
        Dim FaixaPrecoID As Integer
        Dim ValorPagar As Double
        ''' <summary>
        ''' Set only when the tolerance rule brought the fare to zero.
        ''' </summary>
        Dim UsouTolerancia As Boolean
        Dim HouveErro As Boolean
        Dim NaoTemTabelaTarifa As Boolean
        ''' <summary>
        ''' Text rather than a number, because it holds a money amount, a percentage-derived amount
        ''' or a minute count followed by a translated word, depending on the agreement type.
        ''' </summary>
        Dim DescontoValor As String
        ''' <summary>
        ''' Equals ValorPagar unless an agreement discount applies; stays 0 when ValorPagar is not
        ''' positive.
        ''' </summary>
        Dim ValorPagarComDesconto As Double
    End Structure

    ''' <summary>
    ''' Inputs to CalcularTarifaTicket. SaidaDataHora minus EntradaDataHora gives the stay, and
    ''' CobrancaDataHora is the moment used by tables based on payment time.
    ''' </summary>
    Public Structure stuDadosCalculoTarifa
        Dim TipoVeiculoId As Integer
        Dim EntradaDataHora As DateTime
        Dim SaidaDataHora As DateTime
        Dim CobrancaDataHora As DateTime
        Dim PagouEntrada As Boolean
        Dim ConvenioId As Integer
    End Structure

    ''' <summary>
    ''' One priced slice of a band. De and Ate are minute offsets from entry, both inclusive, and
    ''' Valor is what that slice charges.
    ''' </summary>
    Private Structure stuSUB_FAIXA
        Dim De As Integer
        Dim Ate As Integer
        Dim Valor As Double
    End Structure

    Public Enum ResultadoGravacaoTabelaDePreco As Byte
        OK = 0
        DescricaoVazio = 1
        DescricaoJaExistente = 2
        DescricaoCaracsInvalidos = 3
        DiasNaoSelecionados = 4
        RegistroNaoEncontrado = 5
        ''' <summary>
        ''' Has no explicit value, so it takes 6, the next value after RegistroNaoEncontrado.
        ''' </summary>
        UsuarioNaoEncontrado
    End Enum

    Public Enum ResultadoExclusaoTabelaDePreco As Byte
        OK = 0
        RegistroNaoEncontrado = 1
        ''' <summary>
        ''' Implicitly 2, which makes TarifaVinculada 3.
        ''' </summary>
        UsuarioNaoEncontrado
        TarifaVinculada
    End Enum

    ''' <summary>
    ''' Chooses which timestamp a table's window and day flags are matched against: the payment time
    ''' or the entry time. The values are stored in basear_em and compared as integers in the fare
    ''' SQL.
    ''' </summary>
    Public Enum BasearEm As Byte
        <Description("Hora do Pagamento")>
        HoraPagamento = 0
        <Description("Hora da Entrada")>
        HoraEntrada = 1
    End Enum

    ''' <summary>
    ''' The session is kept for every later call.
    ''' </summary>
    Public Sub New(ByRef SessaoAtual As Comum.Sessao)
        m_sessao = SessaoAtual
    End Sub

    ''' <summary>
    ''' Inserts a new table. The steps run in this order: restriction check, Checa_Dados,
    ''' duplicate-description check, insert, log. It returns a non-OK code without writing when a
    ''' check fails.
    ''' </summary>
    Public Function IncluirTabelaDePreco(ByVal DadosTabela As stuTABELA_PRECOS) As ResultadoGravacaoTabelaDePreco

        Try
            ' verifica autorizações do usuário
            Dim restricoes As New Comum.RestricoesCadastros(m_sessao)
            ' When VerificaRestricaoCadastro returns True, the method returns OK at once and
            ' nothing is inserted.
            If restricoes.VerificaRestricaoCadastro(m_sessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TabelasPrecos, Comum.RestricoesCadastros.TiposAcao.Inclusao) Then
                Return ResultadoGravacaoTabelaDePreco.OK
            End If

            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

            ' Checa_Dados takes DadosTabela by reference, so the duplicate query and the insert
            ' below both use the trimmed description.
            Dim res = Checa_Dados(DadosTabela, xDB)
            If res <> ResultadoGravacaoTabelaDePreco.OK Then
                Return res
            End If

            Dim xConsulta = Comum.modPUBLICO.Cria_Database(m_sessao)
            ' Exact match on the trimmed description; a second table with the same text is
            ' rejected here.
            xConsulta.PreparaSelectComando("SELECT ID FROM tabela_precos WHERE descricao = @descricao")
            xConsulta.Insere_Parametro("@descricao", DadosTabela.Descricao)
            If xConsulta.RetornaSelectComando().Rows.Count > 0 Then
                Return ResultadoGravacaoTabelaDePreco.DescricaoJaExistente
            End If

            xDB.Inicia_Insert("tabela_precos")
            xDB.Insere_Campo("descricao", DadosTabela.Descricao)
            xDB.Insere_Campo("desativado", DadosTabela.Desativado)
            xDB.Insere_Campo("valor_maximo", DadosTabela.ValorMaximo)
            xDB.Insere_Campo("reinicia_diaria", DadosTabela.ReiniciaDiaria)
            xDB.Insere_Campo("tolerancia", DadosTabela.Tolerancia)
            xDB.Insere_Campo("Inicio", DadosTabela.Inicio)
            ' An overnight window keeps its real end one day later, so Inicio 1320 with Fim 360 is
            ' stored as fim 1800. This keeps the inicio <= t <= fim comparisons in
            ' CalcularTarifaTicket increasing across midnight.
            If DadosTabela.Inicio > DadosTabela.Fim Then
                xDB.Insere_Campo("fim", DadosTabela.Fim + QUANTIDADE_MINUTOS_DIA)
            Else
                xDB.Insere_Campo("fim", DadosTabela.Fim)
            End If
            xDB.Insere_Campo("seg", DadosTabela.Segunda)
            xDB.Insere_Campo("ter", DadosTabela.Terca)
            xDB.Insere_Campo("qua", DadosTabela.Quarta)
            xDB.Insere_Campo("qui", DadosTabela.Quinta)
            xDB.Insere_Campo("sex", DadosTabela.Sexta)
            xDB.Insere_Campo("sab", DadosTabela.Sabado)
            xDB.Insere_Campo("dom", DadosTabela.Domingo)
            xDB.Insere_Campo("fer", DadosTabela.Feriado)
            xDB.Insere_Campo("criacao_usu_id", m_sessao.DadosUsuario.ID)
            xDB.Insere_Campo("criacao_data", Now)
            xDB.Insere_Campo("basear_em", DadosTabela.BasearEm)

            ' Zero means no linked table and is stored as NULL; any other value, negatives
            ' included, is stored as given.
            If Not DadosTabela.TarifaId = 0 Then
                xDB.Insere_Campo("tarifa_id", DadosTabela.TarifaId)
            Else
                xDB.Insere_Campo("tarifa_id", DBNull.Value)
            End If

            ' Only positive agreement IDs are stored; anything else becomes NULL, so the table
            ' applies whatever the agreement.
            If DadosTabela.ConvenioId > 0 Then
                xDB.Insere_Campo("convenio_id", DadosTabela.ConvenioId)
            Else
                xDB.Insere_Campo("convenio_id", DBNull.Value)
            End If

            xDB.Insere_Campo("reiniciar_tarifa_meia_noite", DadosTabela.ReiniciarTarifaMeiaNoite)

            xDB.Atualiza()

            ' The new ID is looked up by description, which finds this row because the duplicate
            ' check above left it as the only one with that text.
            Comum.modPUBLICO.GeraLog(m_sessao, Comum.Log.TIPO_LOG.Inclusao, "ID " & RetornaID(DadosTabela.Descricao))

            Return ResultadoGravacaoTabelaDePreco.OK

        Catch ex As Exception
            ' The catch only rethrows, so database errors reach the caller, unlike
            ' CalcularTarifaTicket, which catches them.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as IncluirTabelaDePreco but also requires the row to exist. It leaves
    ''' the row itself out of the duplicate check and writes the alteration audit fields instead of
    ''' the creation ones.
    ''' </summary>
    Public Function AlterarTabelaDePreco(ByVal TabelaID As Integer, ByVal DadosTabela As stuTABELA_PRECOS) As ResultadoGravacaoTabelaDePreco

        Try
            ' verifica autorizações do usuário
            Dim restricoes As New Comum.RestricoesCadastros(m_sessao)
            If restricoes.VerificaRestricaoCadastro(m_sessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TabelasPrecos, Comum.RestricoesCadastros.TiposAcao.Alteracao) Then
                Return ResultadoGravacaoTabelaDePreco.OK
            End If

            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

            Dim res = Checa_Dados(DadosTabela, xDB)
            If res <> ResultadoGravacaoTabelaDePreco.OK Then
                Return res
            End If

            ' Existence is checked after validation, so an invalid description is reported before
            ' a missing ID.
            If Not xDB.TemRegistros("SELECT ID FROM tabela_precos WHERE ID = " & CStr(TabelaID)) Then
                Return ResultadoGravacaoTabelaDePreco.RegistroNaoEncontrado
            End If

            Dim xConsulta = Comum.modPUBLICO.Cria_Database(m_sessao)
            ' Excluding the current ID lets a table keep its own description while still refusing
            ' one already used by another table.
            xConsulta.PreparaSelectComando("SELECT ID FROM tabela_precos WHERE ID <> @id AND descricao = @descricao")
            xConsulta.Insere_Parametro("@id", TabelaID)
            xConsulta.Insere_Parametro("@descricao", DadosTabela.Descricao)
            If xConsulta.RetornaSelectComando().Rows.Count > 0 Then
                Return ResultadoGravacaoTabelaDePreco.DescricaoJaExistente
            End If

            xDB.Inicia_Update("tabela_precos")
            xDB.Insere_Campo("descricao", DadosTabela.Descricao)
            xDB.Insere_Campo("desativado", DadosTabela.Desativado)
            xDB.Insere_Campo("valor_maximo", DadosTabela.ValorMaximo)
            xDB.Insere_Campo("reinicia_diaria", DadosTabela.ReiniciaDiaria)
            xDB.Insere_Campo("tolerancia", DadosTabela.Tolerancia)
            xDB.Insere_Campo("Inicio", DadosTabela.Inicio)
            ' Same overnight shift as on insert: 1320–360 becomes 1320–1800.
            If DadosTabela.Inicio > DadosTabela.Fim Then
                xDB.Insere_Campo("fim", DadosTabela.Fim + QUANTIDADE_MINUTOS_DIA)
            Else
                xDB.Insere_Campo("fim", DadosTabela.Fim)
            End If
            xDB.Insere_Campo("seg", DadosTabela.Segunda)
            xDB.Insere_Campo("ter", DadosTabela.Terca)
            xDB.Insere_Campo("qua", DadosTabela.Quarta)
            xDB.Insere_Campo("qui", DadosTabela.Quinta)
            xDB.Insere_Campo("sex", DadosTabela.Sexta)
            xDB.Insere_Campo("sab", DadosTabela.Sabado)
            xDB.Insere_Campo("dom", DadosTabela.Domingo)
            xDB.Insere_Campo("fer", DadosTabela.Feriado)

            xDB.Insere_Campo("basear_em", DadosTabela.BasearEm)

            If Not DadosTabela.TarifaId = 0 Then
                xDB.Insere_Campo("tarifa_id", DadosTabela.TarifaId)
            Else
                xDB.Insere_Campo("tarifa_id", DBNull.Value)
            End If

            If DadosTabela.ConvenioId > 0 Then
                xDB.Insere_Campo("convenio_id", DadosTabela.ConvenioId)
            Else
                xDB.Insere_Campo("convenio_id", DBNull.Value)
            End If

            xDB.Insere_Campo("reiniciar_tarifa_meia_noite", DadosTabela.ReiniciarTarifaMeiaNoite)

            xDB.Insere_Campo("alteracao_usu_id", m_sessao.DadosUsuario.ID)
            xDB.Insere_Campo("alteracao_data", Now)

            xDB.Insere_Where("id", TabelaID)

            xDB.Atualiza()

            Comum.modPUBLICO.GeraLog(m_sessao, Comum.Log.TIPO_LOG.Alteracao, "ID " & TabelaID)

            Return ResultadoGravacaoTabelaDePreco.OK

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Deletes a table and its dependent rows. It refuses when another table links to this one
    ''' through tarifa_id. Otherwise it removes the vehicle links, clears tarifa_faixa_id on the
    ''' items, deletes the items and finally the table row.
    ''' </summary>
    Public Function ExcluirTabelaDePreco(ByVal TabelaID As Integer) As ResultadoExclusaoTabelaDePreco
        Try
            ' verifica autorizações do usuário
            Dim restricoes As New Comum.RestricoesCadastros(m_sessao)
            If restricoes.VerificaRestricaoCadastro(m_sessao.DadosUsuario.ID, Comum.RestricoesCadastros.TiposTelasCadastro.TabelasPrecos, Comum.RestricoesCadastros.TiposAcao.Exclusao) Then
                Return ResultadoExclusaoTabelaDePreco.OK
            End If

            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

            ' Checked after the restriction test, so a session without a user still goes through
            ' VerificaRestricaoCadastro first.
            If m_sessao.DadosUsuario.ID = 0 Then
                Return ResultadoExclusaoTabelaDePreco.UsuarioNaoEncontrado
            End If

            ' Rows whose tarifa_id equals this ID use this table as their linked continuation, so
            ' deleting it would leave them pointing at no table.
            Dim dt As DataTable = xDB.RetornaTabela("SELECT id FROM tabela_precos WHERE tarifa_id = " & TabelaID)
            If dt.Rows.Count > 0 Then
                Return ResultadoExclusaoTabelaDePreco.TarifaVinculada
            End If

            xDB.Inicia_Delete("tabela_precos_veiculos")
            xDB.Insere_Where("tabela_preco_id", TabelaID)
            xDB.Atualiza()

            ' Desvinculando tarifa dos tickets
            xDB.Inicia_Update("tabela_precos_itens")
            ' Item rows can refer to other items through tarifa_faixa_id, the jump target read by
            ' CalcularSaltosFaixas. Clearing it before the delete removes references between the
            ' rows about to be deleted.
            xDB.Insere_Campo("tarifa_faixa_id", DBNull.Value)
            xDB.Insere_Where("tabela_precos_id", TabelaID)
            xDB.Atualiza()

            ' Apagando os itens da tabela de preços
            xDB.Inicia_Delete("tabela_precos_itens")
            xDB.Insere_Where("tabela_precos_id", TabelaID)
            xDB.Atualiza()

            xDB.Inicia_Delete("tabela_precos")
            xDB.Insere_Where("id", TabelaID)

            ' The row count Atualiza returns for the final delete decides the result: zero means
            ' no table had that ID.
            If xDB.Atualiza() = 0 Then
                Return ResultadoExclusaoTabelaDePreco.RegistroNaoEncontrado
            End If

            Comum.modPUBLICO.GeraLog(m_sessao, Comum.Log.TIPO_LOG.Exclusao, "ID " & TabelaID)

            Return ResultadoExclusaoTabelaDePreco.OK

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds a table by exact description and fills DadosTabela from the first row through
    ''' LoadData. Returns False both when no row matches and when AntiSQLIn rejects the text.
    ''' </summary>
    Public Function LocalizarTabelaDePreco(ByVal Descricao As String, ByRef DadosTabela As stuTABELA_PRECOS) As Boolean
        Try
            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)
            'Protege contra SQLIn
            If xDB.AntiSQLIn(Descricao) Then
                Return False
            End If
            xDB.PreparaSelectComando("SELECT * FROM tabela_precos WHERE Descricao = @descricao")
            xDB.Insere_Parametro("@descricao", Descricao)
            Dim dt As DataTable = xDB.RetornaSelectComando()
            ' Rows.Count is converted to Boolean, so any nonzero count counts as found.
            If dt.Rows.Count Then
                LoadData(dt, DadosTabela)
                LocalizarTabelaDePreco = True
                dt.Dispose()
            Else
                LocalizarTabelaDePreco = False
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the ID of the table with this description, or 0 when none matches or when AntiSQLIn
    ''' rejects the text.
    ''' </summary>
    Public Function RetornaID(ByVal Descricao As String) As Integer
        Try
            Dim xs As Integer = 0
            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)
            'Protege contra SQLIn
            If xDB.AntiSQLIn(Descricao) Then
                Return 0
            End If
            xDB.PreparaSelectComando("SELECT ID FROM tabela_precos WHERE Descricao = @descricao")
            xDB.Insere_Parametro("@descricao", Descricao)
            Dim dt As DataTable = xDB.RetornaSelectComando()
            If dt.Rows.Count Then
                xs = dt.Rows(0)(0)
            End If
            dt.Dispose()

            Return (xs)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the description for an ID, or an empty string when no row has that ID.
    ''' </summary>
    Public Function RetornaDescricao(ByVal TabelaID As Integer) As String
        Try
            Dim xs As String = ""
            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)
            Dim dt As DataTable = xDB.RetornaTabela("SELECT Descricao FROM tabela_precos WHERE id = " & TabelaID)
            If dt.Rows.Count Then
                xs = dt.Rows(0)(0)
            End If
            dt.Dispose()

            Return (xs)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' ID overload of the lookup; it uses the same LoadData path and gives the same True/False
    ''' result.
    ''' </summary>
    Public Function LocalizarTabelaDePreco(ByVal TabelaID As Integer, ByRef DadosTabela As stuTABELA_PRECOS) As Boolean
        Try
            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

            Dim dt As DataTable = xDB.RetornaTabela("SELECT * FROM tabela_precos WHERE ID = " & CStr(TabelaID))
            If dt.Rows.Count Then
                LoadData(dt, DadosTabela)
                LocalizarTabelaDePreco = True
                dt.Dispose()
            Else
                LocalizarTabelaDePreco = False
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Adds one row to tabela_precos_veiculos linking the table to a vehicle type. The returned
    ''' Boolean is True exactly when Atualiza returns 0.
    ''' </summary>
    Public Function IncluiTabelaPrecoTipoVeiculo(ByVal TabelaPrecoID As Integer, ByVal TipoVeiculoID As Integer) As Boolean
        Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

        xDB.Inicia_Insert("tabela_precos_veiculos")
        xDB.Insere_Campo("tabela_preco_id", TabelaPrecoID)
        xDB.Insere_Campo("tipo_veiculo_id", TipoVeiculoID)
        If xDB.Atualiza() = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removes the link for one vehicle type; the overload below removes all links of the table.
    ''' Returns True exactly when Atualiza returns 0.
    ''' </summary>
    Public Function ApagaTabelaPrecoTipoVeiculo(ByVal TabelaPrecoID As Integer, ByVal TipoVeiculoID As Integer) As Boolean
        Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

        xDB.Inicia_Delete("tabela_precos_veiculos")
        xDB.Insere_Where("tabela_preco_id", TabelaPrecoID)
        xDB.Insere_Where("tipo_veiculo_id", TipoVeiculoID)
        If xDB.Atualiza() = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removes every vehicle-type link of the table, as ExcluirTabelaDePreco also does before
    ''' deleting the table.
    ''' </summary>
    Public Function ApagaTabelaPrecoTipoVeiculo(ByVal TabelaPrecoID As Integer) As Boolean
        Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

        xDB.Inicia_Delete("tabela_precos_veiculos")
        xDB.Insere_Where("tabela_preco_id", TabelaPrecoID)
        If xDB.Atualiza() = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a parenthesised, comma-separated list of the linked vehicle type IDs, so rows 3, 5
    ''' and 7 give "(3, 5, 7)". With no links it returns an empty string, not "()".
    ''' </summary>
    Public Function RetornaTabelaPrecoTipoVeiculo(ByVal TabelaPrecoID As Integer) As String
        Dim dt As DataTable
        Dim s As New StringBuilder
        Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)
        dt = xDB.RetornaTabela("SELECT tipo_veiculo_id FROM tabela_precos_veiculos " & _
                               " WHERE tabela_preco_id = " & TabelaPrecoID)
        If dt.Rows.Count Then
            s.Append("(")
            For i As Integer = 0 To dt.Rows.Count - 1
                s.Append(dt.Rows(i)(0))
                ' The separator is skipped after the last row, so the list has no trailing comma.
                If Not i = dt.Rows.Count - 1 Then
                    s.Append(", ")
                End If
            Next
            s.Append(")")
        End If
        Return s.ToString
    End Function

    ''' <summary>
    ''' Computes the fare for one stay. It builds the stay text and selects the single best matching
    ''' active table. Inside the tolerance the fare is zero; otherwise it prices the bands, and the
    ''' linked table after this one's window, then adds the daily maximum for extra days and applies
    ''' agreement discounts. Any exception is logged and turned into a result with only HouveErro
    ''' set.
    ''' </summary>
    Public Function CalcularTarifaTicket(dadosCalculoTarifa As stuDadosCalculoTarifa) As stuCALCULO_TARIFA

        Dim sql As New StringBuilder
        Dim ret As New stuCALCULO_TARIFA

        Try
            ' calcula tempo de estadia
            ret.TempoEstadia = dadosCalculoTarifa.SaidaDataHora.Subtract(dadosCalculoTarifa.EntradaDataHora)

            ' An empty agreement structure stays in place when ConvenioId is 0, so the Tipo checks
            ' further down see its default value.
            Dim dadosConvenio = New Convenios.DadosConvenio

            If dadosCalculoTarifa.ConvenioId <> 0 Then
                Dim convenios As New Convenios(m_sessao)
                convenios.LocalizarConvenio(dadosCalculoTarifa.ConvenioId, dadosConvenio)
            Else
                ' With no agreement, the discount text starts empty. With an agreement it stays
                ' Nothing until a discount or the tolerance branch sets it.
                ret.DescontoValor = String.Empty
            End If

            ' Whole minutes and whole days, truncated: 1 day 2 h 5 min 40 s gives 1565 minutes and
            ' 1 day.
            Dim estadiaMinutos = CInt(Math.Truncate(ret.TempoEstadia.TotalMinutes))
            Dim estadiaDias = CInt(Math.Truncate(ret.TempoEstadia.TotalDays))

            ' gere o texto com o tempo de estadia
            ret.TempoEstadiaExtenso = String.Empty
            ' For 1 day, 2 h, 5 min, 7 s the long text reads "1 dia(s), 2 hora(s), 5 minuto(s) e 7
            ' segundos" and the short one "1 dia(s), 02:05:07", with the words passing through
            ' TraduzPalavra. Hours are left out of the long form when they are zero; minutes and
            ' seconds always appear.
            If Not estadiaDias = 0 Then
                ret.TempoEstadiaExtenso &= estadiaDias.ToString & " " & m_sessao.TraduzPalavra("dia(s)") & ", "
                ret.TempoEstadiaExtensoAbreviado = estadiaDias.ToString & " " & m_sessao.TraduzPalavra("dia(s)") & ", "
            End If
            If Not ret.TempoEstadia.Hours = 0 Then
                ret.TempoEstadiaExtenso &= ret.TempoEstadia.Hours.ToString & " " & m_sessao.TraduzPalavra("hora(s)") & ", "
            End If
            ret.TempoEstadiaExtenso &= ret.TempoEstadia.Minutes.ToString & " " & m_sessao.TraduzPalavra("minuto(s)") & " " & m_sessao.TraduzPalavra("e") & " "
            ret.TempoEstadiaExtenso &= ret.TempoEstadia.Seconds.ToString & " " & m_sessao.TraduzPalavra("segundos")
            ' The hh part is only the hour component (0–23); whole days are carried by the prefix
            ' above.
            ret.TempoEstadiaExtensoAbreviado &= ret.TempoEstadia.ToString("hh\:mm\:ss")

            ' localizar tarifa para o veiculo
            Dim dt As DataTable
            Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)
            ' The left join keeps tables with no vehicle links; those rows have a NULL
            ' tipo_veiculo_id and match any vehicle.
            sql.Append("SELECT tabela_precos.*, tabela_precos_veiculos.tipo_veiculo_id ")
            sql.Append("FROM tabela_precos left join tabela_precos_veiculos on tabela_precos.id = tabela_precos_veiculos.tabela_preco_id ")
            sql.Append("WHERE (tipo_veiculo_id = @id or tipo_veiculo_id is null) ")
            sql.Append("AND (tabela_precos.convenio_id is null ")
            ' The agreement clause is added only when an agreement is given, so without one only
            ' tables with no convenio_id qualify.
            If dadosCalculoTarifa.ConvenioId > 0 Then
                sql.Append("or tabela_precos.convenio_id = @convenioId")
            End If
            ' Day filter: each table is tested against the payment date or the entry date,
            ' according to its basear_em, by comparing the expression Horario_semana returns for
            ' that date with true.
            sql.Append(") AND (")
            sql.Append("(basear_em = ")
            sql.Append(CInt(TabelaPrecos.BasearEm.HoraPagamento))
            sql.Append(" AND ")
            sql.Append(Comum.modPUBLICO.Horario_semana(dadosCalculoTarifa.CobrancaDataHora.Date, m_sessao))
            sql.Append(" = ")
            sql.Append(xDB.BooleanSQL(True))
            sql.Append(")")
            sql.Append(" OR ")
            sql.Append("(basear_em = ")
            sql.Append(CInt(TabelaPrecos.BasearEm.HoraEntrada))
            sql.Append(" AND ")
            sql.Append(Comum.modPUBLICO.Horario_semana(dadosCalculoTarifa.EntradaDataHora.Date, m_sessao))
            sql.Append(" = ")
            sql.Append(xDB.BooleanSQL(True))
            sql.Append("))")
            sql.Append(" AND desativado = ")
            sql.Append(xDB.BooleanSQL(False))
            ' Time window: a table matches when the chosen minute lies between inicio and fim. The
            ' nocturnal parameters add 1440 so that overnight windows, stored as for example
            ' 1320–1800, also match times after midnight. A payment minute of 120 is tested both
            ' as 120 and as 1560, and 1560 falls inside 1320–1800.
            sql.Append(" AND (")
            ' Tarifa de dia
            sql.Append("((basear_em = ")
            sql.Append(CInt(TabelaPrecos.BasearEm.HoraPagamento))
            sql.Append(" AND inicio <= @dataHoraPagamento1 AND fim >= @dataHoraPagamento2) OR (basear_em = ")
            sql.Append(CInt(TabelaPrecos.BasearEm.HoraEntrada))
            sql.Append(" AND inicio <= @dataHoraEntrada1 AND fim >= @dataHoraEntrada2))")
            sql.Append(" OR ")
            ' Tarifa noturna
            sql.Append("((basear_em = ")
            sql.Append(CInt(TabelaPrecos.BasearEm.HoraPagamento))
            sql.Append(" AND inicio <= @dataHoraPagamentoNoturno1 AND fim >= @dataHoraPagamentoNoturno2) OR (basear_em = ")
            sql.Append(CInt(TabelaPrecos.BasearEm.HoraEntrada))
            sql.Append(" AND inicio <= @dataHoraEntradaNoturno1 AND fim >= @dataHoraEntradaNoturno2))")

            sql.Append(")")

            ' Rows with a specific vehicle type and agreement must sort before the NULL, generic
            ' ones, because only the first row is used. PostgreSQL and SQLite are given an
            ' explicit NULLS LAST.
            If m_sessao.TipoBancoDeDados = Comum.TiposBancoDeDados.PostgreSQL OrElse Comum.TiposBancoDeDados.SQLite = m_sessao.TipoBancoDeDados Then
                sql.Append(" ORDER BY tipo_veiculo_id desc nulls last, convenio_id desc nulls last")
            Else
                sql.Append(" ORDER BY tipo_veiculo_id desc, convenio_id desc")
            End If

            xDB.PreparaSelectComando(sql.ToString)
            xDB.Insere_Parametro("@id", dadosCalculoTarifa.TipoVeiculoId)
            If dadosCalculoTarifa.ConvenioId > 0 Then
                xDB.Insere_Parametro("@convenioId", dadosCalculoTarifa.ConvenioId)
            End If

            Dim horaDiurnaEntrada As Integer
            Dim horaDiurnaCobranca As Integer
            Dim horaNoturnaEntrada As Integer
            Dim horaNoturnaCobranca As Integer

            ' Each placeholder appears once in the SQL, so the same minute value is bound under
            ' two names.
            horaDiurnaCobranca = Comum.modPUBLICO.Minutos(dadosCalculoTarifa.CobrancaDataHora.ToString("HH:mm"))
            xDB.Insere_Parametro("@dataHoraPagamento1", horaDiurnaCobranca)
            xDB.Insere_Parametro("@dataHoraPagamento2", horaDiurnaCobranca)

            horaDiurnaEntrada = Comum.modPUBLICO.Minutos(dadosCalculoTarifa.EntradaDataHora.ToString("HH:mm"))
            xDB.Insere_Parametro("@dataHoraEntrada1", horaDiurnaEntrada)
            xDB.Insere_Parametro("@dataHoraEntrada2", horaDiurnaEntrada)

            ' The same minute moved one day on, to reach the part of an overnight window that lies
            ' after midnight.
            horaNoturnaCobranca = Comum.modPUBLICO.Minutos(dadosCalculoTarifa.CobrancaDataHora.ToString("HH:mm")) + QUANTIDADE_MINUTOS_DIA
            xDB.Insere_Parametro("@dataHoraPagamentoNoturno1", horaNoturnaCobranca)
            xDB.Insere_Parametro("@dataHoraPagamentoNoturno2", horaNoturnaCobranca)

            horaNoturnaEntrada = Comum.modPUBLICO.Minutos(dadosCalculoTarifa.EntradaDataHora.ToString("HH:mm")) + QUANTIDADE_MINUTOS_DIA
            xDB.Insere_Parametro("@dataHoraEntradaNoturno1", horaNoturnaEntrada)
            xDB.Insere_Parametro("@dataHoraEntradaNoturno2", horaNoturnaEntrada)

            dt = xDB.RetornaSelectComando()

            ' se não tem tarifa de estacionamento não cobra nada
            If dt.Rows.Count Then
                ' Given the ORDER BY, the first row is the most specific match; the remaining rows
                ' are ignored.
                Dim row = dt.Rows(0)

                ret.TabelaPrecoDescricao = row.Item("descricao").ToString
                ret.TabelaPrecoID = CInt(row.Item("id"))

                ' A minute-based agreement shortens the stay before tolerance and bands are
                ' evaluated, so 90 minutes with a 30-minute agreement is priced as 60. The changed
                ' exit time stays local because the structure was passed by value, and estadiaDias
                ' keeps the undiscounted day count.
                If dadosConvenio.Tipo = Convenios.TipoConvenio.DescontoEmMinutos Then
                    ret.DescontoValor = dadosConvenio.Valor & " " & m_sessao.TraduzPalavra("minutos")
                    dadosCalculoTarifa.SaidaDataHora = dadosCalculoTarifa.SaidaDataHora.AddMinutes(-CInt(dadosConvenio.Valor))
                    ret.TempoEstadia = dadosCalculoTarifa.SaidaDataHora.Subtract(dadosCalculoTarifa.EntradaDataHora)
                    estadiaMinutos = CInt(Math.Truncate(ret.TempoEstadia.TotalMinutes))
                End If

                ' Se cartão no qual foi cobrado o valor da entrada retornar antes da tolerancia parar o calculo e retornar valor zerado
                If Not dadosCalculoTarifa.PagouEntrada AndAlso
                    estadiaMinutos <= CInt(row.Item("tolerancia")) AndAlso
                    CInt(row.Item("tolerancia")) <> 0 Then
                    ' The free exit applies only when nothing was paid at entry, the tolerance is
                    ' nonzero and the stay is at most that many minutes. With a tolerance of 15, a
                    ' 12-minute stay pays 0.
                    ret.UsouTolerancia = True
                    ret.ValorPagar = 0
                    ' Keeps DescontoValor from being Nothing when an agreement was given but no
                    ' discount text was set.
                    If ret.DescontoValor Is Nothing Then
                        ret.DescontoValor = String.Empty
                    End If
                    ret.FaixaPrecoNome = m_sessao.TraduzPalavra("Dentro da Tolerância")
                Else

                    ' The chosen table's items, ordered by their de column, are its bands.
                    dt = RetornarTabelaPrecosItens(ret.TabelaPrecoID)

                    ' Calcular faixas de tarifa e guardar valor atual
                    CalcularFaixasTarifas(ret, dt, estadiaMinutos, dadosCalculoTarifa, row, ret.ValorPagar)

                    ' se tem tarifa vinculada nessa vigência
                    If Not IsDBNull(row.Item("tarifa_id")) Then
                        ' horaFinal is the stored end of the window, possibly above 1440 for an
                        ' overnight window. horaFinalEntrada is the number of minutes from entry
                        ' to that end: fim 1080 with entry minute 960 gives 120.
                        Dim horaFinal As Integer = CInt(row.Item("fim"))
                        Dim horaFinalEntrada As Integer = horaFinal - Comum.modPUBLICO.Minutos(dadosCalculoTarifa.EntradaDataHora.ToString("HH:mm"))

                        ' An overnight end measured against an early-morning entry exceeds a day,
                        ' so 1440 is removed. fim 1800 with entry minute 60 gives 1740, which
                        ' becomes 300.
                        If horaFinalEntrada > QUANTIDADE_MINUTOS_DIA Then
                            horaFinalEntrada = horaFinalEntrada - QUANTIDADE_MINUTOS_DIA
                        End If

                        ' verificar se iniciou na vigência e acabou dentro da tarifa vinculada
                        If estadiaMinutos > horaFinalEntrada Then
                            Dim horaFinalCalculo As Integer = horaFinal - Comum.modPUBLICO.Minutos(dadosCalculoTarifa.EntradaDataHora.ToString("HH:mm"))

                            If horaFinalCalculo > QUANTIDADE_MINUTOS_DIA Then
                                horaFinalCalculo = horaFinalCalculo - QUANTIDADE_MINUTOS_DIA
                            End If

                            ' The part of the stay after this table's window is priced with the
                            ' linked table: a 200-minute stay with 120 minutes left in the window
                            ' leaves 80 minutes. ret.ValorPagar already holds this table's amount
                            ' and is passed in as the starting accumulation.
                            estadiaMinutos = estadiaMinutos - horaFinalCalculo

                            ' Carregando as faixas da tarifa vinculada e salvando valor atual
                            ret.TabelaPrecoID = CInt(row.Item("tarifa_id"))
                            dt = RetornarTabelaPrecosItens(ret.TabelaPrecoID)
                            CalcularFaixasTarifas(ret, dt, estadiaMinutos, dadosCalculoTarifa, row, ret.ValorPagar)
                        End If
                    End If
                End If

                ' Calcula valor maximo
                If Not IsDBNull(row(("valor_maximo"))) AndAlso
                    CDbl(row("valor_maximo")) <> 0 AndAlso
                    Not CBool(row("reiniciar_tarifa_meia_noite")) AndAlso
                    ret.TempoEstadia.TotalMinutes > 0 Then
                    ' Each day beyond the first is charged valor_maximo on top of the band amount.
                    ' This is skipped for tables that reset at midnight, because
                    ' CalcularFaixasTarifas already restarts the bands each day for them. A stay
                    ' that is an exact multiple of a day counts one day fewer: 2880 minutes gives
                    ' estadiaDias 2, reduced to 1, while 3000 minutes keeps 2.
                    If (estadiaMinutos Mod QUANTIDADE_MINUTOS_DIA = 0) Then
                        estadiaDias = estadiaDias - 1
                    End If

                    ret.ValorPagar += estadiaDias * CDbl(row(("valor_maximo")))

                    ' Keeps the total from going below zero, as it could with a negative
                    ' valor_maximo or day count.
                    If ret.ValorPagar < 0 Then
                        ret.ValorPagar = 0
                    End If
                End If

                ' Discounts apply only to a positive amount; otherwise ValorPagarComDesconto stays
                ' 0.
                If ret.ValorPagar > 0 Then

                    ' calcula com desconto
                    ret.ValorPagarComDesconto = ret.ValorPagar

                    ' Agreement discounts apply only when the chosen table is generic, with no
                    ' convenio_id. A table tied to the agreement is treated as already carrying
                    ' its price.
                    If dadosCalculoTarifa.ConvenioId <> 0 AndAlso
                        IsDBNull(row.Item("convenio_id")) Then

                        ' Examples with 20 to pay: a money discount of 5 gives 15, while one of 30
                        ' gives discount "20" and 0. A 25 percent discount gives 5 off and 15. A
                        ' fixed value of 12 replaces the amount with 12. DescontoEmMinutos was
                        ' handled before pricing, so it has no case here.
                        Select Case dadosConvenio.Tipo
                            Case Convenios.TipoConvenio.DescontoEmDinheiro
                                If ret.ValorPagarComDesconto < CDbl(dadosConvenio.Valor) Then
                                    ret.DescontoValor = ret.ValorPagarComDesconto.ToString
                                    ret.ValorPagarComDesconto = 0
                                Else
                                    ret.DescontoValor = dadosConvenio.Valor
                                    ret.ValorPagarComDesconto -= CDbl(dadosConvenio.Valor)
                                End If

                            Case Convenios.TipoConvenio.Percentual
                                Dim descontoPercentual As Double = ret.ValorPagarComDesconto * (CDbl(dadosConvenio.Valor) / 100)
                                ret.DescontoValor = descontoPercentual.ToString
                                ret.ValorPagarComDesconto -= descontoPercentual
                            Case Convenios.TipoConvenio.ValorFixo
                                ret.DescontoValor = dadosConvenio.Valor
                                ret.ValorPagarComDesconto = CDbl(dadosConvenio.Valor)
                        End Select

                        ' A percentage above 100 can push the amount below zero, so it is clamped
                        ' to 0.
                        If ret.ValorPagarComDesconto < 0 Then
                            ret.ValorPagarComDesconto = 0
                        End If

                    End If

                End If

            Else
                ' When no table matches, every other field is left at its default, and the stay
                ' text computed earlier is discarded.
                ret = New stuCALCULO_TARIFA With {
                    .NaoTemTabelaTarifa = True
                }
            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown; callers see only HouveErro.
            Comum.modPUBLICO.GravaErro(m_sessao, ex)
            ret = New stuCALCULO_TARIFA With {
                .HouveErro = True
            }
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Splits one band row into priced slices for the given stay. A simple band gives one slice; a
    ''' band with fracao and/or repetir_a_cada gives consecutive slices. de and ate go through
    ''' Minutos; fracao defaults to 1 and repetir_a_cada to 0.
    ''' </summary>
    Private Function CriaSubFaixas(dadosFaixa As DataRow, estadiaEmMinutos As Integer, pagouNaEntrada As Boolean) As stuSUB_FAIXA()

        Dim divisor As Integer = 1
        Dim de As Integer
        Dim ate As Integer
        Dim a_Cada As Integer
        Dim valor As Double

        If Not IsDBNull(dadosFaixa.Item("valor")) Then
            valor = CDbl(dadosFaixa.Item("valor"))
        End If

        If Not IsDBNull(dadosFaixa.Item("de")) Then
            de = Comum.modPUBLICO.Minutos(dadosFaixa.Item("de").ToString)
        End If

        If Not IsDBNull(dadosFaixa.Item("ate")) Then
            ate = Comum.modPUBLICO.Minutos(dadosFaixa.Item("ate").ToString)
        End If

        If Not IsDBNull(dadosFaixa.Item("repetir_a_cada")) Then
            a_Cada = CInt(dadosFaixa.Item("repetir_a_cada"))
        End If

        If Not IsDBNull(dadosFaixa.Item("fracao")) Then
            divisor = CInt(dadosFaixa.Item("fracao"))
        End If

        Dim retorno As New List(Of stuSUB_FAIXA)

        ' Used by the simple and fraction paths but not by the repeat loop. It clips Ate to the
        ' stay and drops a free slice that starts at minute 0 when the entry was already paid.
        Dim addSubFaixa As Action(Of stuSUB_FAIXA) = Sub(subFaixa)

                                                         If subFaixa.Ate > estadiaEmMinutos Then
                                                             subFaixa.Ate = estadiaEmMinutos
                                                         End If

                                                         If subFaixa.De = 0 AndAlso pagouNaEntrada AndAlso subFaixa.Valor = 0 Then
                                                         Else
                                                             retorno.Add(subFaixa)
                                                         End If

                                                     End Sub

        ' A band is simple when it neither splits nor repeats, or when the stay already runs past
        ' its end; then the whole band value is charged as one slice.
        If (divisor = 1 AndAlso a_Cada = 0) OrElse (ate > 0 AndAlso estadiaEmMinutos > ate) Then
            ' Faixa de preço simples
            addSubFaixa(New stuSUB_FAIXA With {
                            .De = de,
                            .Ate = ate,
                            .Valor = valor
                        })
        Else
            ' Faixa de preço repetida

            If estadiaEmMinutos > 0 Then

                ' With de 60, repetir_a_cada 30, no ate, fracao 1 and a 130-minute stay, the loop
                ' adds 60–89 and 90–119. The fraction step below then adds 120–149, clipped to
                ' 120–130, and each slice carries the full value. Slices added inside this loop
                ' bypass addSubFaixa, so they are not clipped.
                If a_Cada > 0 Then

                    Dim retardo As Integer = (a_Cada - 1)

                    While (de + retardo) < estadiaEmMinutos
                        Dim sub_faixa = New stuSUB_FAIXA With {
                            .De = de,
                            .Ate = (de + retardo),
                            .Valor = valor
                        }

                        retorno.Add(sub_faixa)

                        de = sub_faixa.Ate + 1
                    End While

                End If

                ' Fraction example: de 0, ate 60, fracao 2, value 10, a 45-minute stay. tempoCalc
                ' is 61 \ 2 = 30, giving slices 0–29 and 30–59, the second clipped to 45, at 5
                ' each. Integer division drops the remainder minute.
                Dim tempoCalc As Integer = If(ate > 0, (ate - de + 1), a_Cada)

                tempoCalc = tempoCalc \ divisor

                ' Runs exactly divisor times. A slice that starts after the stay still gets its
                ' Ate set to the stay, which is below its De.
                For i As Integer = 1 To divisor
                    Dim sub_faixa = New stuSUB_FAIXA With {
                        .De = de,
                        .Ate = (de + (tempoCalc - 1)),
                        .Valor = valor / divisor
                    }

                    addSubFaixa(sub_faixa)

                    de = sub_faixa.Ate + 1
                Next

            End If
        End If

        Return retorno.ToArray
    End Function

    ''' <summary>
    ''' Returns a table's bands ordered by de. CalcularFaixasTarifas depends on that order when it
    ''' replaces or adds values, and CalcularSaltosFaixas when it takes the last row.
    ''' </summary>
    Private Function RetornarTabelaPrecosItens(tabelaPrecosId As Integer) As DataTable
        Dim sql As New StringBuilder
        Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

        sql.Append("SELECT * FROM tabela_precos_itens ")
        sql.Append("WHERE tabela_precos_id = @id ORDER BY de")

        xDB.PreparaSelectComando(sql.ToString)
        xDB.Insere_Parametro("@id", tabelaPrecosId)

        Return xDB.RetornaSelectComando
    End Function

    ''' <summary>
    ''' Walks the bands in order, adds the fare into ret.ValorPagar and records the band where the
    ''' stay ends. The first slice of each band replaces the running value; later slices of fraction
    ''' or repeat bands, and every slice of a tipo_valor 1 band, add to it. The running value is
    ''' capped at valor_maximo. It finishes by handling band jumps through CalcularSaltosFaixas.
    ''' </summary>
    Private Sub CalcularFaixasTarifas(ByRef ret As stuCALCULO_TARIFA, faixasDePreco As DataTable, estadiaTotalEmMinutos As Integer, dadosCalculoTarifa As stuDadosCalculoTarifa, dadosTarifa As DataRow, ByVal valorAcumulado As Double)

        ' Stay used to build slices. It changes only after a midnight reset, while
        ' estadiaTotalEmMinutos still decides where the walk stops.
        Dim estadiaCalculoEmMinutos As Integer = estadiaTotalEmMinutos

        Dim valorMaximo As Double
        If Not IsDBNull(dadosTarifa.Item("valor_maximo")) Then
            valorMaximo = CDbl(dadosTarifa.Item("valor_maximo"))
        End If

        Dim reservarTarifaMeiaNoite As Boolean
        If Not IsDBNull(dadosTarifa.Item("reiniciar_tarifa_meia_noite")) Then
            reservarTarifaMeiaNoite = CBool(dadosTarifa.Item("reiniciar_tarifa_meia_noite"))
        End If

        Dim tarifaId As Integer
        If Not IsDBNull(dadosTarifa.Item("tarifa_id")) Then
            tarifaId = CInt(dadosTarifa.Item("tarifa_id"))
        End If
        ' Position in the ordered bands; set back to 0 on a midnight restart.
        Dim faixaIndex As Integer = 0

        While faixasDePreco.Rows.Count > faixaIndex

            Dim subFaixas As stuSUB_FAIXA() = Me.CriaSubFaixas(faixasDePreco.Rows(faixaIndex), estadiaCalculoEmMinutos, dadosCalculoTarifa.PagouEntrada)
            ' True until the first slice of the current band has been priced; it tells the
            ' branches below whether to replace or add.
            Dim busca As Boolean = True

            For Each subFaixa As stuSUB_FAIXA In subFaixas

                Dim subFaixaDateDe As DateTime = dadosCalculoTarifa.EntradaDataHora.AddMinutes(subFaixa.De)
                Dim subFaixaDateAte As DateTime = dadosCalculoTarifa.EntradaDataHora.AddMinutes(subFaixa.Ate)

                ' With a linked table, a slice that starts after this table's window end, as
                ' minute of day, stops the walk. CalcularTarifaTicket prices the rest with the
                ' linked table.
                If Comum.modPUBLICO.Minutos(subFaixaDateDe.ToString("HH:mm")) > CInt(dadosTarifa.Item("fim")) AndAlso tarifaId > 0 Then
                    Exit While
                End If

                If CByte(faixasDePreco.Rows(faixaIndex).Item("tipo_valor")) = 1 Then
                    ' Valor único
                    valorAcumulado += subFaixa.Valor
                ElseIf Not IsDBNull(faixasDePreco.Rows(faixaIndex).Item("fracao")) AndAlso Not busca Then
                    ' Faixa com fração (1/1, 1/2 ...)
                    valorAcumulado += subFaixa.Valor
                ElseIf Not IsDBNull(faixasDePreco.Rows(faixaIndex).Item("repetir_a_cada")) AndAlso Not busca Then
                    ' Faixa com periocidade
                    valorAcumulado += subFaixa.Valor
                Else
                    ' reiniciando o valor acumulado
                    valorAcumulado = subFaixa.Valor
                End If

                ' Não deixar ultrapassar o valor máximo
                If valorMaximo > 0.0 AndAlso
                    valorAcumulado > valorMaximo Then
                    valorAcumulado = valorMaximo
                End If

                ' Verifica se veículo estará em estadia a virada de expediente
                If subFaixaDateDe.Date < subFaixaDateAte.Date Then
                    Dim dataMeiaNoite As Date = subFaixaDateAte.Date
                    If reservarTarifaMeiaNoite Then
                        ' calculando a hora da tarifa noturna
                        estadiaCalculoEmMinutos = CInt(Math.Truncate(dadosCalculoTarifa.SaidaDataHora.Subtract(dataMeiaNoite).TotalMinutes))
                        ' Foi lida a hora de entrada para o dia de hoje, zerar entrada para condição de virada de dia e recalcular as sub faixas
                        ret.ValorPagar += valorAcumulado
                        dadosCalculoTarifa.EntradaDataHora = dataMeiaNoite
                        valorAcumulado = 0
                        faixaIndex = 0
                        Continue While
                    End If
                End If

                ' From here on, later slices of the current band add to the running value instead
                ' of replacing it.
                busca = False

                ' The walk stops once a slice reaches the total stay in a band that has an end.
                ' The result is labelled "De x até y" from the raw de and ate texts.
                If subFaixa.Ate >= estadiaTotalEmMinutos AndAlso
                    Not IsDBNull(faixasDePreco.Rows(faixaIndex).Item("ate")) Then
                    ret.FaixaPrecoID = CInt(faixasDePreco.Rows(faixaIndex).Item("id"))
                    ret.FaixaPrecoNome = $"{m_sessao.TraduzPalavra("De", False, False)} {faixasDePreco.Rows(faixaIndex).Item("de")} {m_sessao.TraduzPalavra("até", False, False)} {faixasDePreco.Rows(faixaIndex).Item("ate")}"
                    Exit While
                End If

                ' An open-ended band (Ate 0), or a slice reaching the stay, ends the walk with the
                ' label "Acima de x".
                If subFaixa.Ate = 0 OrElse
                    subFaixa.Ate >= estadiaTotalEmMinutos Then
                    ret.FaixaPrecoID = CInt(faixasDePreco.Rows(faixaIndex).Item("id"))
                    ret.FaixaPrecoNome = $"{m_sessao.TraduzPalavra("Acima de", False, False)} {faixasDePreco.Rows(faixaIndex).Item("de")}"
                    Exit While
                End If

            Next

            ' The band ended before the stay did, so the walk moves to the next band. Its first
            ' slice replaces the running value unless that band is tipo_valor 1.
            faixaIndex += 1
        End While

        ' The running value not yet committed is added once here.
        ret.ValorPagar += valorAcumulado

        ' Não deixar ultrapassar o valor máximo (virada de dia, fim da faixa de controle)
        If Not reservarTarifaMeiaNoite AndAlso
            valorMaximo > 0.0 AndAlso
            ret.ValorPagar > valorMaximo Then
            ' This total cap applies only without a midnight reset. With a reset, each day's
            ' amount is committed separately and the sum can exceed the maximum.
            ret.ValorPagar = valorMaximo
        End If

        ' Calculando saltos de faixas
        CalcularSaltosFaixas(ret, faixasDePreco, estadiaCalculoEmMinutos, dadosCalculoTarifa, dadosTarifa)

    End Sub

    ''' <summary>
    ''' Handles band jumps: a band whose tarifa_faixa_id points to an earlier band makes pricing
    ''' loop back once the stay reaches the start of the last band. It removes the rows before the
    ''' target from the DataTable passed in and subtracts the last band's start from the stay. The
    ''' remainder is then priced again from the target with a fresh running value, and the recursion
    ''' through CalcularFaixasTarifas repeats while the remainder still reaches the last band.
    ''' </summary>
    Private Sub CalcularSaltosFaixas(ByRef ret As stuCALCULO_TARIFA,
                                     tabela As DataTable,
                                     estadiaMinutos As Integer,
                                     dadosCalculoTarifa As stuDadosCalculoTarifa,
                                     dadosTarifa As DataRow)

        ' First row, in band order, that carries a jump target; only this one is followed.
        Dim primeiraFaixa As DataRow = (From x As DataRow In tabela.Rows Where Not x.Item("tarifa_faixa_id") Is DBNull.Value).FirstOrDefault

        ' Start of the last band; the jump happens only when the stay reaches it. Enumerable.Last
        ' throws on an empty band list, and CalcularTarifaTicket turns that into HouveErro.
        Dim tempoUltimaFaixa As String = tabela.Rows.Cast(Of DataRow).Last.Item("de").ToString()

        If Not primeiraFaixa Is Nothing AndAlso
            Minutos(tempoUltimaFaixa) <= estadiaMinutos Then

            Dim primeiraFaixaRetroativa = (From x As DataRow In tabela.Rows Where CInt(x.Item("id")) = CInt(primeiraFaixa.Item("tarifa_faixa_id"))).FirstOrDefault

            ' Take bands starting at 0, 60 and 120, with the last pointing to the 60 band. A
            ' 200-minute stay removes the 0 band, leaves 80 minutes, and prices them against the
            ' 60 and 120 bands.
            Dim indexItens = tabela.Rows.IndexOf(primeiraFaixaRetroativa) - 1

            ' Counting down keeps the remaining indices valid while rows are removed.
            For i As Integer = indexItens To 0 Step -1
                tabela.Rows.RemoveAt(i)
            Next

            estadiaMinutos -= Minutos(tempoUltimaFaixa)

            'Retorna um minuto para os casos em tempo da última faixa seja maior que 23:59, pois o delta minutos do dia é: 1 dia = 1440 + 1 minuto(s)
            If Minutos(tempoUltimaFaixa) > QUANTIDADE_MINUTOS_DIA Then
                estadiaMinutos = estadiaMinutos + 1
            End If

            If estadiaMinutos > 0 Then

                ' A remainder shorter than the target's start is pushed past it so that the new
                ' walk lands inside the target band: 30 minutes with a target at 60 becomes 90.
                If estadiaMinutos < Minutos(primeiraFaixaRetroativa("de").ToString()) Then
                    estadiaMinutos += Minutos(primeiraFaixaRetroativa("de").ToString())
                End If

                ' The running value restarts at 0, and the repeated amount is added onto
                ' ret.ValorPagar.
                CalcularFaixasTarifas(ret, tabela, estadiaMinutos, dadosCalculoTarifa, dadosTarifa, 0.0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Convenience overload that assumes nothing was paid at entry, so the tolerance rule can
    ''' apply.
    ''' </summary>
    Public Function CalculaTarifaTicket(TipoVeiculoID As Integer, EntradaDataHora As Date, SaidaDataHora As Date, CobrancaDataHora As Date, ConvenioID As Integer) As stuCALCULO_TARIFA
        Return CalcularTarifaTicket(New stuDadosCalculoTarifa With {
            .TipoVeiculoId = TipoVeiculoID,
            .EntradaDataHora = EntradaDataHora,
            .SaidaDataHora = SaidaDataHora,
            .CobrancaDataHora = CobrancaDataHora,
            .PagouEntrada = False,
            .ConvenioId = ConvenioID
        })
    End Function

    ''' <summary>
    ''' Sets or replaces the linked table for one table, without the restriction check, audit fields
    ''' or log that the edit methods write.
    ''' </summary>
    Public Sub AtualizarVinculoVigencia(tarifaId As Integer, tarifaVincularId As Integer)
        Dim xDB = Comum.modPUBLICO.Cria_Database(m_sessao)

        xDB.Inicia_Update("tabela_precos")
        xDB.Insere_Campo("tarifa_id", tarifaVincularId)
        xDB.Insere_Where("id", tarifaId)
        xDB.Atualiza()
    End Sub

    ''' <summary>
    ''' Fills the structure from the first row of the table, so the caller must ensure there is at
    ''' least one row. Fim is shifted back a day when stored past midnight, so 1800 becomes 360 and
    ''' the editor sees the plain end time.
    ''' </summary>
    Private Sub LoadData(ByRef xDT As DataTable, ByRef Data As stuTABELA_PRECOS)
        With xDT
            Data.ID = CInt(.Rows(0)("id"))
            Data.Descricao = .Rows(0)("Descricao")
            Data.Desativado = .Rows(0)("desativado")
            Data.ValorMaximo = .Rows(0)("valor_maximo")
            Data.ReiniciaDiaria = .Rows(0)("reinicia_diaria")
            Data.Tolerancia = .Rows(0)("tolerancia")

            Data.Inicio = CInt(.Rows(0)("Inicio"))
            Data.Fim = CInt(.Rows(0)("fim"))
            ' A stored 1440 becomes 0 as well.
            If Data.Fim >= QUANTIDADE_MINUTOS_DIA Then
                Data.Fim -= QUANTIDADE_MINUTOS_DIA
            End If

            Data.Segunda = .Rows(0)("seg")
            Data.Terca = .Rows(0)("ter")
            Data.Quarta = .Rows(0)("qua")
            Data.Quinta = .Rows(0)("qui")
            Data.Sexta = .Rows(0)("sex")
            Data.Sabado = .Rows(0)("sab")
            Data.Domingo = .Rows(0)("dom")
            Data.Feriado = .Rows(0)("fer")

            If Not IsDBNull(.Rows(0)("criacao_usu_id")) Then
                Data.ControleReg.CriacaoIDUsuario = CInt(.Rows(0)("criacao_usu_id"))
            End If

            If Not IsDBNull(.Rows(0)("criacao_data")) Then
                Data.ControleReg.CriacaoData = CDate(.Rows(0)("criacao_data"))
            End If

            If Not IsDBNull(.Rows(0)("alteracao_usu_id")) Then
                Data.ControleReg.AlteracaoIDUsuario = CInt(.Rows(0)("alteracao_usu_id"))
            End If

            If Not IsDBNull(.Rows(0)("alteracao_data")) Then
                Data.ControleReg.AlteracaoData = CDate(.Rows(0)("alteracao_data"))
            End If

            ' basear_em is converted straight to the enum; the audit fields above keep their
            ' defaults when their columns are NULL.
            Data.BasearEm = CType(.Rows(0)("basear_em"), BasearEm)

            If Not IsDBNull(.Rows(0)("tarifa_id")) Then
                Data.TarifaId = CInt(.Rows(0)("tarifa_id"))
            Else
                Data.TarifaId = 0
            End If

            If Not IsDBNull(.Rows(0)("convenio_id")) Then
                Data.ConvenioId = CInt(.Rows(0)("convenio_id"))
            Else
                Data.ConvenioId = 0
            End If

            ' Read with CBool, so this column must not be NULL, unlike tarifa_id and convenio_id,
            ' which fall back to 0.
            Data.ReiniciarTarifaMeiaNoite = CBool(.Rows(0)("reiniciar_tarifa_meia_noite"))
        End With
    End Sub

    ''' <summary>
    ''' Validation shared by insert and alter, in this order: trim, empty description, AntiSQLIn
    ''' rejection, no day selected, no logged-in user. DadosTabela is passed ByRef so the trim
    ''' reaches the caller.
    ''' </summary>
    Private Function Checa_Dados(ByRef DadosTabela As stuTABELA_PRECOS, ByRef xDB As Galnelia.DBA.IDBConnection) As ResultadoGravacaoTabelaDePreco
        ' Trimming first makes a whitespace-only description count as empty.
        If Not String.IsNullOrEmpty(DadosTabela.Descricao) Then
            DadosTabela.Descricao = DadosTabela.Descricao.Trim
        End If

        If String.IsNullOrEmpty(DadosTabela.Descricao) Then
            Return ResultadoGravacaoTabelaDePreco.DescricaoVazio
        End If

        If xDB.AntiSQLIn(DadosTabela.Descricao) Then
            Return ResultadoGravacaoTabelaDePreco.DescricaoCaracsInvalidos
        End If

        ' A False flag compares equal to 0, so at least one of the eight day flags, holiday
        ' included, must be set.
        If DadosTabela.Segunda = 0 AndAlso
            DadosTabela.Terca = 0 AndAlso
            DadosTabela.Quarta = 0 AndAlso
            DadosTabela.Quinta = 0 AndAlso
            DadosTabela.Sexta = 0 AndAlso
            DadosTabela.Sabado = 0 AndAlso
            DadosTabela.Domingo = 0 AndAlso
            DadosTabela.Feriado = 0 Then
            Return ResultadoGravacaoTabelaDePreco.DiasNaoSelecionados
        End If

        ' User ID 0 is rejected; the ID is later written into the creation or alteration audit
        ' column.
        If m_sessao.DadosUsuario.ID = 0 Then
            Return ResultadoGravacaoTabelaDePreco.UsuarioNaoEncontrado
        End If

        Return ResultadoGravacaoTabelaDePreco.OK
    End Function

End Class
