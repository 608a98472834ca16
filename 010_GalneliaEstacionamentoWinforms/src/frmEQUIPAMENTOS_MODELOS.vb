Imports Galnelia.Comum

''' <summary>
''' File-based equipment models (equipamentos_modelos): the programs that configure, send to and
''' read from the equipment and where each field lies in the record file it leaves.
''' </summary>
Public Class frmEQUIPAMENTOS_MODELOS

    ''' <summary>0 while a new model is typed; otherwise the one being edited.</summary>
    Dim xID_MODELO As Integer = 0

    ''' <summary>
    ''' Places and translates the form, then sets Label2 8 px to the right of Label1. Label2 shows
    ''' the panel mode ("Dados Gerais", "Incluir" or "Editar"). The grid is filled last.
    ''' </summary>
    Private Sub frmEQUIPAMENTOS_MODELOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Top = 10
        Me.Left = 10
        DLLSessao.TraduzTela(Me)
        Me.Label2.Left = Me.Label1.Left + Me.Label1.Width + 8
        AtualizaGrade()
    End Sub

    Private Sub AtualizaGrade()
        ' The id column is loaded but hidden because AbrePainel and ExcluirModelo read it from the
        ' current row. Rows come sorted by brand, then by model.
        dgvGRADE.DataSource = New Consultas(DLLSessao).RetornaTabela("select id, marca, modelo from equipamentos_modelos order by marca, modelo")
        dgvGRADE.Columns("id").Visible = False
        dgvGRADE.Columns("marca").HeaderText = DLLSessao.TraduzPalavra("Marca")
        dgvGRADE.Columns("modelo").HeaderText = DLLSessao.TraduzPalavra("Modelo")
        dgvGRADE.Columns("modelo").Width = 250
    End Sub

    ''' <summary>
    ''' The order matters: each pair is a start followed by a length. Index i here matches
    ''' valores(i) in AbrePainel and numeros(i) in btnCONCLUIR_Click, so reordering one list without
    ''' the others would put values into the wrong fields.
    ''' </summary>
    Private Function Posicoes() As TextBox()
        Return {txtREC_CRACHA_INI, txtREC_CRACHA_TAM, txtREC_DATA_INI, txtREC_DATA_TAM, txtREC_HORA_INI, txtREC_HORA_TAM,
                txtREC_EQUIP_INI, txtREC_EQUIP_TAM, txtREC_FUNCAO_INI, txtREC_FUNCAO_TAM, txtREC_SENTIDO_INI, txtREC_SENTIDO_TAM}
    End Function

    Private Sub AbrePainel(ByVal xID As Integer)

        Dim dados As New EquipamentosModelos.stuMODELO
        ' When xID is 0 or LocalizarModelo returns False, xID_MODELO stays 0 and the panel is
        ' saved as a new model.
        xID_MODELO = 0
        If xID <> 0 AndAlso New EquipamentosModelos(DLLSessao).LocalizarModelo(xID, dados) Then xID_MODELO = xID

        txtMARCA.Text = dados.Marca
        txtMODELO.Text = dados.Modelo
        txtPRG_CONFIGURACAO.Text = dados.ProgramaConfiguracao
        txtPRG_ENV_DADOS.Text = dados.ProgramaEnvio
        txtPRG_REC_DADOS.Text = dados.ProgramaColeta
        txtPRG_MAN_DIGITAIS.Text = dados.ProgramaDigitais
        txtREC_NOME_ARQUIVO.Text = dados.NomeArquivoColeta
        txtFORMATO_DATA.Text = dados.DataFormato
        txtREC_SENTIDO_PALAVRA_SAI.Text = dados.PalavraSaida
        chkBUSCAR_DIRETORIO.Checked = dados.BuscaDiretorio
        Dim valores() As Integer = {dados.MatriculaInicio, dados.MatricualTamanho, dados.DataInicio, dados.DataTamanho, dados.HoraInicio, dados.HoraTamanho,
                                    dados.EquipamentoIncio, dados.EquipamentoTamanho, dados.FuncaoInicio, dados.FuncaoTamanho, dados.SentidoInicio, dados.SentidoTamanho}
        Dim caixas() As TextBox = Posicoes()
        For i As Integer = 0 To caixas.Length - 1
            ' A stored 0 is shown as an empty box, and btnCONCLUIR_Click saves an empty box back
            ' as 0, so the two mean the same. For example, DataInicio 0 shows "" and 5 shows "5".
            caixas(i).Text = If(valores(i) = 0, "", valores(i).ToString)
        Next

        ' The caption follows xID_MODELO, so a row whose lookup failed opens as "Incluir".
        Label2.Text = DLLSessao.TraduzPalavra(If(xID_MODELO = 0, "Incluir", "Editar"))
        pnlDADOS.Visible = True
        pnlDADOS.BringToFront()
        txtMARCA.Focus()

    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click

        ' Brand is tested before model, so when both are blank the message and the focus go to
        ' Marca.
        If txtMARCA.Text.Trim = "" OrElse txtMODELO.Text.Trim = "" Then
            MsgBox(DLLSessao.TraduzPalavra("Preencha o campo") & " " & DLLSessao.TraduzPalavra(If(txtMARCA.Text.Trim = "", "Marca", "Modelo")), MsgBoxStyle.Exclamation)
            If txtMARCA.Text.Trim = "" Then txtMARCA.Focus() Else txtMODELO.Focus()
            Exit Sub
        End If

        Dim numeros As New List(Of Integer)
        For Each caixa As TextBox In Posicoes()
            Dim valor As Integer = 0
            ' Each box must be blank or a whole number of 0 or more. "" saves 0 and "12" saves 12,
            ' while "-1" or "1a" stops at that box with the focus on it. The boxes are checked in
            ' Posicoes order, so the first bad one is reported.
            If caixa.Text.Trim <> "" AndAlso (Not Integer.TryParse(caixa.Text.Trim, valor) OrElse valor < 0) Then
                MsgBox(DLLSessao.TraduzPalavra("Valor inválido"), MsgBoxStyle.Exclamation)
                caixa.Focus()
                Exit Sub
            End If
            numeros.Add(valor)
        Next

        ' The password is asked only after every field passes, so a bad entry never prompts for
        ' it.
        If Not Testa_Senha(Usuarios.TipoSenha.Habilitacao) Then Exit Sub

        Dim dados As New EquipamentosModelos.stuMODELO With {
            .Marca = txtMARCA.Text.Trim, .Modelo = txtMODELO.Text.Trim, .ProgramaConfiguracao = txtPRG_CONFIGURACAO.Text.Trim,
            .ProgramaEnvio = txtPRG_ENV_DADOS.Text.Trim, .ProgramaColeta = txtPRG_REC_DADOS.Text.Trim, .ProgramaDigitais = txtPRG_MAN_DIGITAIS.Text.Trim,
            .NomeArquivoColeta = txtREC_NOME_ARQUIVO.Text.Trim, .DataFormato = txtFORMATO_DATA.Text.Trim, .PalavraSaida = txtREC_SENTIDO_PALAVRA_SAI.Text.Trim,
            .BuscaDiretorio = chkBUSCAR_DIRETORIO.Checked,
            .MatriculaInicio = numeros(0), .MatricualTamanho = numeros(1), .DataInicio = numeros(2), .DataTamanho = numeros(3), .HoraInicio = numeros(4), .HoraTamanho = numeros(5),
            .EquipamentoIncio = numeros(6), .EquipamentoTamanho = numeros(7), .FuncaoInicio = numeros(8), .FuncaoTamanho = numeros(9), .SentidoInicio = numeros(10), .SentidoTamanho = numeros(11)}

        Dim bll As New EquipamentosModelos(DLLSessao)
        ' The same panel serves both cases: 0 inserts a new model, and any other value updates the
        ' model being edited.
        Dim resultado = If(xID_MODELO = 0, bll.IncluirModelo(dados), bll.AlterarModelo(xID_MODELO, dados))
        If resultado <> EquipamentosModelos.ResultadoGravacaoModelo.OK Then
            ' Any result other than OK or MarcaModeloJaExiste is reported as "record not found".
            MsgBox(DLLSessao.TraduzPalavra(If(resultado = EquipamentosModelos.ResultadoGravacaoModelo.MarcaModeloJaExiste, "Já existe um registro com esta marca e modelo", "Registro não encontrado")), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Reusing the cancel handler hides the panel and restores the caption. The grid is then
        ' reloaded so the saved row appears.
        btnCANCELAR_Click(Nothing, Nothing)
        AtualizaGrade()

    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        pnlDADOS.Visible = False
        Label2.Text = DLLSessao.TraduzPalavra("Dados Gerais")
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        AbrePainel(0)
    End Sub

    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvGRADE.CellDoubleClick
        ' With no current row, for example in an empty grid, the handler only beeps.
        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
        Else
            AbrePainel(CInt(dgvGRADE.CurrentRow.Cells("id").Value))
        End If
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        ' The alter button reuses the double-click path with Nothing arguments, because that
        ' handler reads only CurrentRow.
        dgvGRADE_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click

        If dgvGRADE.CurrentRow Is Nothing Then
            Beep()
            Exit Sub
        End If

        ' The delete password is checked before the confirmation question is shown.
        If Not Testa_Senha(Usuarios.TipoSenha.ExcluirRegistro) Then Exit Sub

        If MsgBox(DLLSessao.TraduzPalavra("Deseja excluir", False, False) & " '" & dgvGRADE.CurrentRow.Cells("modelo").Value.ToString & "' ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' A model still set on an equipment is kept.
            If Not New EquipamentosModelos(DLLSessao).ExcluirModelo(CInt(dgvGRADE.CurrentRow.Cells("id").Value)) Then
                MsgBox(DLLSessao.TraduzPalavra("Não é possível excluir este", False, False) & " '" & DLLSessao.TraduzPalavra("Modelo", False, False) & "' " & DLLSessao.TraduzPalavra("pois existem", False, False) & " '" & DLLSessao.TraduzPalavra("Equipamentos", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrados com ele", False, False), MsgBoxStyle.Exclamation)
            End If
            ' The grid is reloaded whether or not the delete went through.
            AtualizaGrade()
        End If

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
