' Shows one user message in detail and lets its recipient reply to it. CarregarDados looks the
' message up by id, joining the users table twice to get the sender and recipient names. It copies
' the first row into a Mensagem, binds that as the DataContext and shows the reply button only
' when the session user is the recipient. Reply closes this window and opens a reply dialog built
' from the same stored message.
Imports System.Text
Imports System.Windows

Public Class MessageDetailsWindow

#Region "Variaveis Privadas"

    ''' <summary>
    ''' Set only by CarregarDados when a row is found, then passed to the reply dialog.
    ''' </summary>
    Private _mensagem As Mensagem

#End Region

#Region "Métodos Públicos"

    Public Sub CarregarDados(ByVal mensagemId As Integer)

        ' Hidden first, so an unknown id or a message addressed to another user leaves reply
        ' unavailable.
        btnRESPONDER.Visibility = Visibility.Hidden

        Dim sql As New StringBuilder
        sql.Append("SELECT ur.id AS remetente_id, ur.nome AS remetente_nome, ")
        sql.Append("ud.id AS destinatario_id, ud.nome AS destinatario_nome, ")
        sql.Append("data, assunto, texto ")
        sql.Append("FROM usuarios_mensagens um ")
        sql.Append("INNER JOIN usuarios ur ON ur.id = um.remetente_id ")
        sql.Append("INNER JOIN usuarios ud ON ud.id = um.destino_id ")
        sql.Append("WHERE um.id = ")
        ' The integer id is appended as text, so the clause reads, for example, "WHERE um.id =
        ' 42".
        sql.Append(mensagemId)

        Dim cnsConsulta As New Galnelia.Comum.Consultas(_sessao)
        Using consultaTB As DataTable = cnsConsulta.RetornaTabela(sql.ToString, 0, False)

            ' With no row, the method returns with no new DataContext, and the reply button stays
            ' hidden.
            If consultaTB.Rows.Count = 0 Then
                Return
            End If

            _mensagem = New Mensagem
            _mensagem.RemetenteId = CInt(consultaTB.Rows(0)("remetente_id"))
            _mensagem.RemetenteNome = consultaTB.Rows(0)("remetente_nome").ToString
            _mensagem.DestinatarioId = CInt(consultaTB.Rows(0)("destinatario_id"))
            _mensagem.DestinatarioNome = consultaTB.Rows(0)("destinatario_nome").ToString
            _mensagem.Data = CDate(consultaTB.Rows(0)("data"))
            _mensagem.Assunto = consultaTB.Rows(0)("assunto").ToString
            _mensagem.Texto = consultaTB.Rows(0)("texto").ToString

            Me.DataContext = _mensagem

            If _mensagem.DestinatarioId = _sessao.DadosUsuario.ID Then
                btnRESPONDER.Visibility = Visibility.Visible
            End If

        End Using

    End Sub

#End Region

#Region "Eventos da Tela"

    Private Sub frmMENSAGENS_DETALHES_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        AjustarTela()
    End Sub

    Private Sub btnAJUDA_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnAJUDA.Click
        _sessao.AbrirAjudaEspecifica("estacao.html")
    End Sub

    Private Sub btnRESPONDER_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnRESPONDER.Click

        ' The detail window closes before the reply dialog opens modally.
        Me.Close()

        Dim frm As New CreateMessageWindow
        frm.PrepararRespostaMensagem(_mensagem)
        frm.ShowDialog()

    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

#End Region

#Region "Métodos Privados"

    Private Sub AjustarTela()
        _sessao.TraduzTela(Me)
        Me.txtREMETENTE.Focus()
    End Sub

#End Region

End Class
