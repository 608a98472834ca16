' Handles the data form for creating or editing one occurrence-type record, which has a single
' description field. CarregaDados loads an existing record into the form and remembers its ID. If
' it is never called, or the lookup fails, the ID stays 0 and saving inserts a new record instead
' of updating one. Saving first asks for the super password, then maps each result from
' TiposOcorrencias to a translated message. Only a successful save refreshes the list form's grid
' and closes this form.
Imports System.Windows.Forms
Imports Galnelia.ControlsNet
Imports Galnelia.Comum

Public Class frmTIPOS_OCORRENCIAS_DADOS

    ''' <summary>
    ''' Holds the ID of the record being edited, where 0 means a new record. Only a successful
    ''' CarregaDados sets it.
    ''' </summary>
    Private xID_TIPO_OCORRENCIA As Integer = 0


    Public Sub CarregaDados(ByVal xID As Integer)

        Cursor.Current = Cursors.WaitCursor

        Dim xTO As New Galnelia.Estacionamento.TiposOcorrencias(DLLSessao)
        Dim xRes As Boolean

        Dim xTIPO_OCORRENCIA As New Galnelia.Estacionamento.TiposOcorrencias.stuTIPO_OCORRENCIA

        ' When the lookup fails, the form is left untouched and the ID stays 0, so a later save
        ' inserts a new record.
        xRes = xTO.LocalizarTipoOcorrencia(xID, xTIPO_OCORRENCIA)

        If xRes Then

            xID_TIPO_OCORRENCIA = xID

            txtDESCRICAO.Text = xTIPO_OCORRENCIA.Descricao

            lblSTATUS.Text = DLLSessao.TraduzPalavra("Editar", False, False)

            txtDESCRICAO.Focus()

            Dim Restricoes As New Galnelia.Comum.RestricoesCadastros(DLLSessao)
            ' The conclude button is disabled when the current user has a restriction on changing
            ' occurrence types. The check runs only in edit mode, so a new record keeps the
            ' button's designer state.
            btnCONCLUIR.Enabled =
                Not Restricoes.VerificaRestricaoCadastro(
                    DLLSessao.DadosUsuario.ID,
                    Galnelia.Comum.RestricoesCadastros.TiposTelasCadastro.TiposOcorrencias,
                    Galnelia.Comum.RestricoesCadastros.TiposAcao.Alterar
                )
        End If

        Cursor.Current = Cursors.Default

    End Sub


    Private Sub frmTIPOS_OCORRENCIAS_DADOS_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Forces a garbage collection each time this form closes.
        GC.Collect()
    End Sub


    Private Sub frmTIPOS_OCORRENCIAS_DADOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AjustaTela()
    End Sub


    Private Sub AjustaTela()

        Me.Top = 30
        Me.Left = 110

        DLLSessao.TraduzTela(Me, toolTipTiposOcorrenciasDados, False, False)

        ' Appends the translated screen name to the title after TraduzTela has translated the rest
        ' of the form.
        Me.Text &= " " & DLLSessao.TraduzPalavra("Tipos de Ocorrências", False, False)

        ' Places the status label 8 pixels to the right of Label1. It runs after translation, so
        ' it uses Label1's width at that point.
        lblSTATUS.Left = Label1.Left + Label1.Width + 8

    End Sub


    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub


    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCONCLUIR.Click

        ' Nothing is saved unless the super password check passes.
        If Not Testa_Senha(Galnelia.Comum.Usuarios.TipoSenha.SuperSenha) Then
            Return
        End If

        Dim xTO As New Galnelia.Estacionamento.TiposOcorrencias(DLLSessao)
        Dim xTIPO_OCORRENCIA As New Galnelia.Estacionamento.TiposOcorrencias.stuTIPO_OCORRENCIA

        xTIPO_OCORRENCIA.Descricao = txtDESCRICAO.Text

        Dim Res As Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia

        ' An ID of 0 means insert; any other ID updates that record.
        If xID_TIPO_OCORRENCIA = 0 Then
            Res = xTO.IncluirTipoOcorrencia(xTIPO_OCORRENCIA)
        Else
            Res = xTO.AlterarTipoOcorrencia(xID_TIPO_OCORRENCIA, xTIPO_OCORRENCIA)
        End If

        ' The three description errors put focus back in the description box. The not-found cases
        ' only show a message and leave the form open.
        Select Case Res

            Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia.DescricaoCaracteresInvalidos
                Call MsgBox(DLLSessao.TraduzPalavra("O campo", False, False) & " '" & DLLSessao.TraduzPalavra("Descrição", False, False) & "' " & DLLSessao.TraduzPalavra("contém caracteres inválidos", False, False) & vbCr & MsgCaracteresInvalidos(), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia.DescricaoJaExiste
                Call MsgBox(DLLSessao.TraduzPalavra("Já existe um", False, False) & " '" & DLLSessao.TraduzPalavra("Tipo de Ocorrência", False, False) & "' " & DLLSessao.TraduzPalavra("cadastrado com esta descrição", False, False), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia.DescricaoVazia
                Call MsgBox(DLLSessao.TraduzPalavra("Preencha o campo", False, False) & " " & DLLSessao.TraduzPalavra("Descrição", False, False), MsgBoxStyle.Exclamation)
                txtDESCRICAO.Focus()

            Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia.RegistroNaoEncontrado
                Call MsgBox(DLLSessao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)

            Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia.usuarioNaoEncontrado
                Call MsgBox(DLLSessao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)

            Case Galnelia.Estacionamento.TiposOcorrencias.ResultadoGravacaoTipoOcorrencia.Ok

                ' Refreshes the list form's grid before closing, so the saved record appears
                ' there.
                My.Forms.frmTIPOS_OCORRENCIAS.AtualizaGrade()

                Me.Close()

        End Select

    End Sub


    Private Sub btnHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHELP.Click
        DLLSessao.AbrirAjudaEspecifica("tiposdeocorrncias.html")
    End Sub

End Class
