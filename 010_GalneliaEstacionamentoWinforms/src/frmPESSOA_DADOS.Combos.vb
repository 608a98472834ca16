' Fills the person-data form's dropdowns from database lookups and from fixed translated lists,
' and handles the form's load and close events. The Load handler runs Ajusta_Tela and then
' Enche_combos inside one Try block, so an exception in either is passed to GravaErro and any
' combos not yet reached stay empty. Most combos save their current text before rebinding,
' reselect it by exact match, and put the raw text back when no item matches. The level and
' process lists are each queried once, and every combo bound to them gets its own DataTable copy,
' so their selections move independently.
Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

#Region " variaveis locais"

#End Region

#Region " procedimentos do usuario "

    ''' <summary>
    ''' Each combo is filled in its own block. The builder Sql, the text holder L and the table dt
    ''' are reused from one block to the next, so each block resets the state it needs before using
    ''' it.
    ''' </summary>
    Private Sub Enche_combos()
        Dim cons As New Galnelia.Comum.Consultas(DLLSessao)
        Dim dt As DataTable
        Dim L As String
        Dim Sql As New System.Text.StringBuilder
        Dim usuarios As New Galnelia.Comum.Usuarios(DLLSessao)
        Dim restricao As String
        Dim dtNiveis As DataTable
        Dim dtProcessos As DataTable

        '* carrega combo classificacao
        With cboCLASSIF
            ' Keeps the text shown before the reload so it can be reselected once the new rows are
            ' bound.
            L = .Text
            Sql.Append("SELECT ID, DESCRICAO FROM classificacoes")
            ' A nonzero xClassifID narrows the list to that single classification.
            If xClassifID <> 0 Then
                Sql.Append(" where id = ")
                Sql.Append(xClassifID.ToString)
            End If
            ' The restriction is appended as-is after "in", so it has to be a bracketed id list.
            ' For example, with xClassifID = 5 and a restriction of "(3,5)", the query becomes
            ' "SELECT ID, DESCRICAO FROM classificacoes where id = 5 and id in (3,5) ORDER BY
            ' DESCRICAO".
            restricao = usuarios.RetornaRestricoesClassif(DLLSessao.DadosUsuario.ID)
            If restricao <> "" Then
                ' This checks whether the id filter already added a WHERE, so the restriction is
                ' joined with AND instead of opening a second WHERE clause.
                If Sql.ToString.ToLower.Contains("where") Then
                    Sql.Append(" and id in ")
                Else
                    Sql.Append(" where id in ")
                End If
                Sql.Append(restricao)
            End If
            Sql.Append(" ORDER BY DESCRICAO")

            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"
            .DataSource = cons.RetornaTabela(Sql.ToString)
            ' FindStringExact returns -1 when nothing matches, and setting SelectedIndex to -1
            ' clears the text, so the next line writes the saved text back.
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        '* carrega combo empresa
        With cboEMPRESA
            L = .Text

            ' Empties the builder so the company query doesn't inherit the classification SQL.
            Sql.Remove(0, Sql.Length)
            Sql.Append("SELECT ID, NOME FROM empresas")
            restricao = usuarios.RetornaRestricoesEmpresas(DLLSessao.DadosUsuario.ID)
            If restricao <> "" Then
                Sql.Append(" where id in ")
                Sql.Append(restricao)
            End If
            Sql.Append(" ORDER BY NOME")


            .DataSource = cons.RetornaTabela(Sql.ToString)
            .DisplayMember = "NOME"
            .ValueMember = "ID"

            ' When no company was shown before the reload, the choice is handed to
            ' Procura_Item_Combo with "1" instead of being matched by text.
            If L.Length = 0 Then
                Procura_Item_Combo(cboEMPRESA, "1")
            Else
                .SelectedIndex = .FindStringExact(L)
                If .SelectedIndex = -1 Then .Text = L
            End If
        End With

        '* carrega combo ESTADO
        With cboESTADO
            ' This list is fixed and translated, and the position of each item is its index.
            ' Unmatched old text is not restored here, so the combo is left without a selection.
            L = .Text
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Ativo"))
            .Items.Add(DLLSessao.TraduzPalavra("Bloqueado"))
            .Items.Add(DLLSessao.TraduzPalavra("Livre"))
            .Items.Add(DLLSessao.TraduzPalavra("Desligado"))
            .EndUpdate()
            .SelectedIndex = .FindStringExact(L)
        End With

        '* carrega combo ESTADO CIVIL
        With cboESTADO_CIVIL
            L = .Text
            .DataSource = cons.RetornaTabela("SELECT ID, DESCRICAO FROM ESTADO_CIVIL ORDER BY DESCRICAO")
            .DisplayMember = "DESCRICAO"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        '* carrega combo HORÁRIO
        With cboHORARIO
            L = .Text

            ' Only schedules with id 2 or higher come from the database. Id 1 is the synthetic
            ' "<Por Nível de Acesso>" entry built below.
            dt = cons.RetornaTabela("SELECT ID, nome FROM horarios where id >= 2 ORDER BY nome")
            Dim linha As DataRow = dt.NewRow
            linha.Item("id") = 1
            linha.Item("nome") = "<" & DLLSessao.TraduzPalavra("Por") & " " & DLLSessao.TraduzPalavra("Nível de Acesso") & ">"
            ' Inserting at position 0 keeps the synthetic entry at the top even though the query
            ' sorts by name.
            dt.Rows.InsertAt(linha, 0)

            .DataSource = dt
            .DisplayMember = "NOME"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        '* carrega combo NIVEIS
        dtNiveis = cons.RetornaTabela("SELECT ID, descricao FROM niveis where id <> 1 ORDER BY descricao")
        With cboNIVEL
            L = .Text
            .DataSource = dtNiveis.Copy
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        'TECNOLOGIA-BIOMETRICA
        With cboFOTOS
            L = .Text
            Dim dtFotosDisponiveis As New DataTable
            dtFotosDisponiveis = cons.RetornaTabela("SELECT ID, DESCRICAO, TIPO_CAPTURA, CAMERA_id FROM FOTOS_CADASTRO ORDER BY ordem")
            .DataSource = dtFotosDisponiveis.Copy
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            dtFotosDisponiveis = Nothing
            ' The photo arrays are sized to the number of photo types only when they are not yet
            ' allocated. A later reload keeps the existing arrays and their contents.
            If arrFOTOS Is Nothing Then
                Array.Resize(arrFOTOS, cboFOTOS.Items.Count)
            End If
            If mudouFoto Is Nothing Then
                Array.Resize(mudouFoto, cboFOTOS.Items.Count)
            End If
            .SelectedIndex = .FindStringExact(L)
            ' Falls back to the first photo type (the update script puts one in a database without
            ' any). If FOTOS_CADASTRO is emptied, setting index 0 throws, and Load logs it, leaving
            ' the later combos unfilled.
            If .SelectedIndex = -1 Then .SelectedIndex = 0
        End With

        '* carrega combo SEXO ESTADO
        With cboSEXO
            L = .Text
            .BeginUpdate()
            .Items.Clear()
            .Items.Add(DLLSessao.TraduzPalavra("Masculino"))
            .Items.Add(DLLSessao.TraduzPalavra("Feminino"))
            .SelectedIndex = .FindStringExact(L)
            .EndUpdate()
        End With

        '* cboFILTRO1
        With cboFILTRO1
            ' A filter combo is loaded only when its label has text. Combos with a blank label
            ' keep whatever they already held.
            If lblFILTRO1.Text <> "" Then
                L = .Text
                .DataSource = cons.RetornaTabela("select id, descricao from filtro1 order by descricao")
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(L)
                If .SelectedIndex = -1 Then .Text = L
            End If
        End With


        '* cboFILTRO2
        With cboFILTRO2
            If lblFILTRO2.Text <> "" Then
                L = .Text
                .DataSource = cons.RetornaTabela("select id, descricao from filtro2 order by descricao")
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(L)
                If .SelectedIndex = -1 Then .Text = L
            End If
        End With

        '* cboFILTRO3
        With cboFILTRO3
            If lblFILTRO3.Text <> "" Then
                L = .Text
                .DataSource = cons.RetornaTabela("select id, descricao from filtro3 order by descricao")
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(L)
                If .SelectedIndex = -1 Then .Text = L
            End If
        End With

        '* cboFILTRO4
        With cboFILTRO4
            If lblFILTRO4.Text <> "" Then
                L = .Text
                .DataSource = cons.RetornaTabela("select id, descricao from filtro4 order by descricao")
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(L)
                If .SelectedIndex = -1 Then .Text = L
            End If
        End With

        '* cboFILTRO5
        With cboFILTRO5
            If lblFILTRO5.Text <> "" Then
                L = .Text
                .DataSource = cons.RetornaTabela("select id, descricao from filtro5 order by descricao")
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(L)
                If .SelectedIndex = -1 Then .Text = L
            End If
        End With

        ' One process query feeds four combos. Each gets its own copy so that choosing a process
        ' in one does not move the others.
        dtProcessos = cons.RetornaTabela("select id, descricao from processos order by descricao")

        '* carrega combo PROCESSOS
        With cboPROC_LIBERADO
            L = .Text
            .DataSource = dtProcessos.Copy
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        '* carrega combo PROCESSOS
        With cboPROC_NEGADO
            L = .Text
            .DataSource = dtProcessos.Copy
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With


        '* carrega combo PROCESSOS NUMERICO
        With cboPROC_LIBERADO_NUM
            ' The numeric variants always start with no selection and do not try to restore
            ' earlier text.
            .DataSource = dtProcessos.Copy
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = -1
        End With

        '* carrega combo PROCESSOS NUMERICO
        With cboPROC_NEGADO_NUM
            .DataSource = dtProcessos.Copy
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = -1
        End With

        '* carrega combo NIVEIS
        With cboNIVEL_NUMERO
            .DataSource = dtNiveis.Copy
            .DisplayMember = "descricao"
            .ValueMember = "ID"
            .SelectedIndex = -1
        End With

        '* carrega combo CONTA BOLETO
        With cboCONTA_BOLETO
            L = .Text
            .DataSource = cons.RetornaTabela("select id, descricao from contas_correntes order by descricao")
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        'Carrega cbo bancos
        With cboBANCO
            L = .Text
            dt = cons.RetornaTabela("select id, descricao from bancos order by descricao")
            .DataSource = dt
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .SelectedIndex = .FindStringExact(L)
            If .SelectedIndex = -1 Then .Text = L
        End With

        ' The processes link is only made visible here, when at least one process exists. It is
        ' never hidden by this method.
        If cboPROC_LIBERADO.Items.Count <> 0 Then
            lnkPROCESSOS.Visible = True
        End If

        ' The billing-responsible list is built in memory. The "valor" column holds the enum
        ' itself, so SelectedValue returns a TipoResponsavelCobranca and not a number or a string.
        dt = New DataTable
        dt.Columns.Add("valor", GetType(Estacionamento.Pessoas.TipoResponsavelCobranca))
        dt.Columns.Add("descricao", GetType(String))

        dt.Rows.Add(Estacionamento.Pessoas.TipoResponsavelCobranca.OProprio, DLLSessao.TraduzPalavra("O próprio"))
        dt.Rows.Add(Estacionamento.Pessoas.TipoResponsavelCobranca.Pai, DLLSessao.TraduzPalavra("Pai"))
        dt.Rows.Add(Estacionamento.Pessoas.TipoResponsavelCobranca.Mae, DLLSessao.TraduzPalavra("Mãe"))
        dt.Rows.Add(Estacionamento.Pessoas.TipoResponsavelCobranca.Outro, DLLSessao.TraduzPalavra("Outro"))

        With cboRESPONSAVEL_COBRANCA
            .DisplayMember = "descricao"
            .ValueMember = "valor"
            .DataSource = dt
            ' This always resets to the first row, OProprio, no matter what was selected before
            ' the reload.
            .SelectedIndex = 0
        End With

        ' The environment combo is filled only when the ESPECIAL_APOIO_SPLENDOR flag is set.
        ' Otherwise it is left untouched.
        If Comum.ESPECIAL_APOIO_SPLENDOR Then
            'Carrega o Combo AMBIENTE
            With cboAMBIENTE
                L = .text
                Sql.Remove(0, Sql.Length)
                Sql.Append("SELECT id, descricao ")
                Sql.Append("FROM ambientes ")
                Sql.Append("ORDER BY descricao")

                .DataSource = cons.RetornaTabela(Sql.ToString, 0)
                .DisplayMember = "descricao"
                .ValueMember = "id"
                .SelectedIndex = .FindStringExact(L)
            End With
        End If
    End Sub

#End Region

    Private Sub frmPESSOAS_DADOS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Drops the picture box's image reference before forcing a collection, so the image is no
        ' longer reachable when GC.Collect runs.
        imgFOTO.Image = Nothing
        GC.Collect()
    End Sub

    Private Sub frmPESSOA_DADOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Ajusta_Tela must finish before the combos are filled. An error in either step is logged
        ' by GravaErro and not shown, and the form still opens.
        Try
            Call Ajusta_Tela()
            Call Enche_combos()
        Catch ex As Exception
            GravaErro(ex)
        End Try

    End Sub
End Class
