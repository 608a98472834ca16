' Loads a saved custom report by id, lists its SQL parameters in a grid for the user to fill in,
' checks each value against its declared type, and then binds the values to the report's SQL
' command and previews a Stimulsoft report fed by that query. InformarDados fills _dadosRelatorio
' and binds the grid. It has to run before the form loads, because the Load handler fills the
' translated type column from rows that are already bound. The OK button runs ConsistirDados and
' then EmitirRelatorio, and both read the same grid rows.
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.DBA
Imports System.Data.SqlClient
Imports Stimulsoft.Report

Public Class frmREL_PERSONALIZADOS_IMPRIMIR

    ''' <summary>
    ''' Keeps DLLSessao.TraduzTela from translating the form again when InformarDados is called more
    ''' than once.
    ''' </summary>
    Private _telaEstaTraduzida As Boolean
    Private _consultas As New Comum.Consultas(DLLSessao)
    Private _relatorios As New RelatoriosPersonalizados(DLLSessao)
    ''' <summary>
    ''' DadosSql is created here so that Parametros can be read right after Localizar without a null
    ''' check.
    ''' </summary>
    Private _dadosRelatorio As New RelatoriosPersonalizados.DadosRelatorioPersonalizado With {.DadosSql = New RelatoriosPersonalizados.DadosSql(DLLSessao)}

    Public Sub InformarDados(id As Integer)

        If Not _telaEstaTraduzida Then
            DLLSessao.TraduzTela(Me, ToolTip1)
            _telaEstaTraduzida = True
        End If

        ' Localizar is given _dadosRelatorio. Its name, template file, SQL command and parameters
        ' are all read from that object afterwards.
        _relatorios.Localizar(id, _dadosRelatorio)

        If _dadosRelatorio.DadosSql.Parametros.Count > 0 Then

            ' Binding the parameter list produces the Nome and Tipo columns. Valor and
            ' TipoTraduzido are unbound columns, so typed values live only in the grid cells and
            ' never reach the parameter objects.
            dgvFILTROS.DataSource = _dadosRelatorio.DadosSql.Parametros

            dgvFILTROS.Columns("Nome").HeaderText = DLLSessao.TraduzPalavra("Nome")
            dgvFILTROS.Columns("Nome").ReadOnly = True
            dgvFILTROS.Columns("Nome").Width = 150

            ' Tipo is hidden but is still read for every row when filling the type labels, when
            ' validating and when emitting.
            dgvFILTROS.Columns("Tipo").Visible = False

            Dim ColunaTipoTraduzido As New DataGridViewTextBoxColumn()
            ColunaTipoTraduzido.HeaderText = DLLSessao.TraduzPalavra("Tipo")
            ColunaTipoTraduzido.Name = "TipoTraduzido"
            ColunaTipoTraduzido.ReadOnly = True
            ColunaTipoTraduzido.Width = 100
            dgvFILTROS.Columns.Add(ColunaTipoTraduzido)

            Dim ColunaValor As New DataGridViewTextBoxColumn()
            ColunaValor.MaxInputLength = 100
            ColunaValor.HeaderText = DLLSessao.TraduzPalavra("Valor")
            ColunaValor.Name = "Valor"
            ColunaValor.Width = 150
            dgvFILTROS.Columns.Add(ColunaValor)

        Else

            ' When there are no parameters the grid has no rows, so validation passes at once and
            ' the report is emitted with no parameters added.
            CentralizaObjeto(pnlVAZIO, pnlFILTROS)
            pnlVAZIO.BringToFront()
            pnlVAZIO.Visible = True

            lblFILTROS.Visible = False
            dgvFILTROS.Visible = False

        End If

        Me.Text = $"{DLLSessao.TraduzPalavra("Relatório")} - {_dadosRelatorio.Nome}"
        Me.lblNOME_RELATORIO.Text = _dadosRelatorio.Nome

    End Sub

    Private Sub frmREL_PERSONALIZADOS_IMPRIMIR_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AjustarTela()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        If Not ConsistirDados() Then Exit Sub

        EmitirRelatorio()

    End Sub

    Private Sub btnCANCELAR_Click(sender As Object, e As EventArgs) _
        Handles btnCANCELAR.Click

        Me.Close()

    End Sub

    Private Sub btnHELP_Click(sender As Object, e As EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica($"relatorios_personalizados_geracao.html")
    End Sub

#Region "Private"

    Private Sub AjustarTela()

        Me.Location = New Point(10, 10)
        ' Places the report name 6 pixels to the right of the title label.
        lblNOME_RELATORIO.Left = lblTITULO.Right + 6

        ' Runs on Load, so it sees only the rows bound by an earlier InformarDados call.
        PreencherColunaTipoTraduzido()

    End Sub

    Private Sub PreencherColunaTipoTraduzido()

        For Each linha As DataGridViewRow In dgvFILTROS.Rows

            ' A type not listed below leaves its TipoTraduzido cell empty.
            Select Case CType(linha.Cells("Tipo").Value, TiposCampos)

                Case TiposCampos.Texto
                    linha.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Texto")
                Case TiposCampos.Data
                    linha.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Data")
                Case TiposCampos.Inteiro
                    linha.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Inteiro")
                Case TiposCampos.Decimal
                    linha.Cells("TipoTraduzido").Value = DLLSessao.TraduzPalavra("Decimal")
                Case TiposCampos.Logico
                    ' Shows the translated pair of words, which are the same words
                    ' TentaConverterLogico accepts as input.
                    linha.Cells("TipoTraduzido").Value = _
                        $"{DLLSessao.TraduzPalavra("Sim")}/{DLLSessao.TraduzPalavra("Não")}"

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Stops at the first row that fails. It shows the message, selects that row and returns False,
    ''' so only one problem is reported per click.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        Dim msgErro As String = String.Empty

        For Each linha As DataGridViewRow In dgvFILTROS.Rows

            Dim nomeParam As String = linha.Cells("Nome").Value.ToString()
            Dim valor As Object = linha.Cells("Valor").Value
            Dim tipo As TiposCampos = CType(linha.Cells("Tipo").Value, TiposCampos)

            ' A Valor cell the user never edited is Nothing, not an empty string.
            If valor Is Nothing Then
                msgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {nomeParam} {DLLSessao.TraduzPalavra("corretamente")}"
            Else

                Select Case tipo

                    Case TiposCampos.Texto

                        If String.IsNullOrWhiteSpace(valor.ToString()) Then
                            msgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {nomeParam} {DLLSessao.TraduzPalavra("corretamente")}"
                        ElseIf _consultas.TestaAntiSQLInjection(valor.ToString()) Then
                            msgErro = $"{DLLSessao.TraduzPalavra("O campo")} {nomeParam} {DLLSessao.TraduzPalavra("contém caracteres inválidos")}{vbCr}{MsgCaracteresInvalidos()}"
                        End If

                    Case TiposCampos.Logico

                        Dim valorConvertido As New Boolean

                        ' Accepts the translated Sim/Não labels shown in the grid, or "True" or
                        ' "False" in any case.
                        If Not TentaConverterLogico(valor.ToString(), valorConvertido) Then
                            msgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {nomeParam} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                    Case TiposCampos.Data

                        ' OrElse makes sure CDate only runs on a value IsDate already accepted.
                        ' TestaPeriodoSmallDate then limits the date range as well.
                        If Not IsDate(valor) OrElse Not TestaPeriodoSmallDate(CDate(valor)) Then
                            msgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {nomeParam} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                    Case TiposCampos.Inteiro

                        Dim valorConvertido As New Integer

                        ' TryParse uses the current culture and fails on overflow. For example,
                        ' "1.5" or "3000000000" both fail here.
                        If Not Integer.TryParse(valor.ToString(), valorConvertido) Then
                            msgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {nomeParam} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                    Case TiposCampos.Decimal

                        Dim valorConvertido As New Decimal

                        ' The current culture's decimal separator applies, the same as for CDec in
                        ' EmitirRelatorio.
                        If Not Decimal.TryParse(valor.ToString(), valorConvertido) Then
                            msgErro = $"{DLLSessao.TraduzPalavra("Preencha o campo")} {nomeParam} {DLLSessao.TraduzPalavra("corretamente")}"
                        End If

                End Select
            End If

            If Not String.IsNullOrEmpty(msgErro) Then

                MsgBox(msgErro, MsgBoxStyle.Exclamation)

                ' Leaves only the offending row highlighted so the user can see which value to
                ' fix.
                dgvFILTROS.ClearSelection()
                linha.Selected = True

                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Trims the text and then matches it against the translated yes/no words, ignoring case. If
    ''' neither matches, it falls back to Boolean.TryParse. For example, " sim " gives True when the
    ''' translation of "Sim" is "Sim".
    ''' </summary>
    Private Function TentaConverterLogico(texto As String, ByRef resultado As Boolean) As Boolean

        Dim textoLimpo As String = texto.Trim()

        If String.Equals(textoLimpo, DLLSessao.TraduzPalavra("Sim"), StringComparison.CurrentCultureIgnoreCase) Then
            resultado = True
            Return True
        End If

        If String.Equals(textoLimpo, DLLSessao.TraduzPalavra("Não"), StringComparison.CurrentCultureIgnoreCase) Then
            resultado = False
            Return True
        End If

        ' When parsing fails, TryParse also sets resultado to False.
        Return Boolean.TryParse(textoLimpo, resultado)

    End Function

    Private Sub EmitirRelatorio()

        ' Sets up the command from the stored SQL text. This has to happen before any
        ' Insere_Parametro call so the parameters attach to it.
        _consultas.PreparaSelectComando(_dadosRelatorio.DadosSql.ComandoSql)

        For Each linha As DataGridViewRow In dgvFILTROS.Rows
            Dim nomeParam As String = linha.Cells("Nome").Value.ToString()
            Dim valor As Object = linha.Cells("Valor").Value
            Dim tipo As TiposCampos = CType(linha.Cells("Tipo").Value, TiposCampos)
            Select Case tipo

                Case TiposCampos.Data
                    ' These conversions rely on ConsistirDados having already accepted each value,
                    ' and they use the same culture rules. Texto values are passed on unchanged.
                    valor = CDate(valor)

                Case TiposCampos.Inteiro
                    valor = CInt(valor)

                Case TiposCampos.Logico
                    Dim valorLogico As Boolean
                    ' The return value is ignored because validation already guaranteed a match.
                    TentaConverterLogico(valor.ToString(), valorLogico)
                    valor = valorLogico

                Case TiposCampos.Decimal
                    valor = CDec(valor)

            End Select
            ' Each parameter is named "@" plus its Nome, so the stored SQL must refer to it by
            ' exactly that name.
            _consultas.Insere_Parametro($"@{nomeParam}", valor, tipo)
        Next

        Try

            ' Using disposes the report once the preview call returns or throws.
            Using relatorio As New StiReport()
                relatorio.Load(_dadosRelatorio.ArquivoMrt)
                relatorio.ReportName = _dadosRelatorio.Nome
                ' The query result is registered under the name "FonteDeDados", and the template's
                ' data source has to use that same name.
                relatorio.RegData("FonteDeDados", _consultas.RetornaSelectComando())
                relatorio.Show(True)
            End Using

        Catch ex As SqlException
            ' For a SqlException the user gets a hint about parameter and column types, and
            ' nothing is logged. Every other exception is written out by GravaErro.
            MsgBox(
                $"{DLLSessao.TraduzPalavra("Ocorreu um erro ao gerar o relatório personalizado")}. {DLLSessao.TraduzPalavra("Verifique se o tipo dos parâmetros informados corresponde com o tipo das colunas do banco de dados")}.",
                MsgBoxStyle.Critical)
        Catch ex As Exception
            MsgBox(
                $"{DLLSessao.TraduzPalavra("Ocorreu um erro ao gerar o relatório personalizado")}. {DLLSessao.TraduzPalavra("Para mais informações verifique o")} log-erros.",
                MsgBoxStyle.Critical)
            GravaErro(ex)
        End Try

    End Sub

#End Region

End Class
