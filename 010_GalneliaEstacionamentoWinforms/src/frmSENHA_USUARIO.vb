Imports Galnelia.Comum

Public Class frmSENHA_USUARIO

    ''' <summary>
    ''' True once the password typed matched; False when the dialog was left without it.
    ''' </summary>
    Public LoginSucceeded As Boolean

    Private SenhaEsperada As String = ""

    ''' <summary>
    ''' Takes the logged user's password for the kind of operation (the passwords of the user
    ''' record: cadastro, alteração, exclusão, comunicação, and those of the receivables' actions).
    ''' False when that password is blank: Testa_Senha then lets the operation go on without asking.
    ''' </summary>
    Public Function InformarTipoSenha(ByVal Tipo As Usuarios.TipoSenha) As Boolean
        Dim usuario As Usuarios.stuUSUARIOS = DLLSessao.DadosUsuario

        ' The other kinds name a level or a screen: each takes the password of what its callers do
        ' (save a record, open the special settings, delete, talk to the equipment, the
        ' receivables' own actions).
        Select Case Tipo
            Case Usuarios.TipoSenha.Cadastro, Usuarios.TipoSenha.Inclusao, Usuarios.TipoSenha.Gravacao,
                 Usuarios.TipoSenha.Operador, Usuarios.TipoSenha.Supervisor, Usuarios.TipoSenha.Gerente,
                 Usuarios.TipoSenha.SuperSenha, Usuarios.TipoSenha.PorHierarquia, Usuarios.TipoSenha.Especial,
                 Usuarios.TipoSenha.Atualizacao, Usuarios.TipoSenha.Tabelas, Usuarios.TipoSenha.TabelaPrecos,
                 Usuarios.TipoSenha.Ambientes, Usuarios.TipoSenha.Estacoes, Usuarios.TipoSenha.CadastroFeriados,
                 Usuarios.TipoSenha.Grade, Usuarios.TipoSenha.Habilitacao
                SenhaEsperada = usuario.SenhaCadastro
            Case Usuarios.TipoSenha.Alteracao, Usuarios.TipoSenha.CONFIG_ESPECIAL
                SenhaEsperada = usuario.SenhaAlteracao
            Case Usuarios.TipoSenha.Exclusao, Usuarios.TipoSenha.Administrador, Usuarios.TipoSenha.Nivel4,
                 Usuarios.TipoSenha.SenhaMaster, Usuarios.TipoSenha.Ajustes, Usuarios.TipoSenha.Empresa,
                 Usuarios.TipoSenha.Cadastro_de_Horarios, Usuarios.TipoSenha.Funcao, Usuarios.TipoSenha.ExclusaoPDV,
                 Usuarios.TipoSenha.ExcluirPessoasDigitais
                SenhaEsperada = usuario.SenhaExclusao
            Case Usuarios.TipoSenha.SO_ATWEB, Usuarios.TipoSenha.UTILITARIOS
                SenhaEsperada = usuario.SenhaComunicacao
            Case Usuarios.TipoSenha.Estacionamento_alt_conta, Usuarios.TipoSenha.ParcelasPagamento
                SenhaEsperada = usuario.SenhaIncluirContas
            Case Usuarios.TipoSenha.ContasReceberEdicao
                SenhaEsperada = usuario.SenhaAlterarContas
            Case Usuarios.TipoSenha.ContasReceberExclusao
                SenhaEsperada = usuario.SenhaExcluirContas
            Case Usuarios.TipoSenha.Incluir_pagto_contas
                SenhaEsperada = usuario.SenhaIncluirPagtos
            Case Usuarios.TipoSenha.EDITAR_FATURAS_PAGAS
                SenhaEsperada = usuario.SenhaAlterarPagtos
            Case Usuarios.TipoSenha.Excluir_pagto_contas
                SenhaEsperada = usuario.SenhaExcluirPagtos
            Case Else
                SenhaEsperada = ""
        End Select

        Return Not String.IsNullOrEmpty(SenhaEsperada)
    End Function

    ''' <summary>
    ''' The password to confirm is given by the caller (the one stored for an action).
    ''' </summary>
    Public Sub InformaSenhaAntiga(ByVal Senha As String)
        SenhaEsperada = Senha
    End Sub

    Private Sub frmSENHA_USUARIO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DLLSessao.TraduzTela(Me)
        Me.ActiveControl = txtSENHA
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtSENHA.Text = SenhaEsperada Then
            LoginSucceeded = True
            Me.Close()
        Else
            MsgBox(DLLSessao.TraduzPalavra("Senha inválida"), MsgBoxStyle.Exclamation)
            txtSENHA.SelectAll()
            txtSENHA.Focus()
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
