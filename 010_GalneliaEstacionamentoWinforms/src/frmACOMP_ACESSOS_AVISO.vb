Imports Galnelia.Comum

Public Class frmACOMP_ACESSOS_AVISO

    ''' <summary>
    ''' Shows the pop-up text of a specific message (MensagensEspecificas) for the person who just
    ''' passed; the display text is used when the message has no pop-up text.
    ''' </summary>
    Public Sub ExibirAviso(ByVal avisoId As Integer)
        Dim dados As New MensagensEspecificas.stuMensagemEspecifica
        If Not New MensagensEspecificas(DLLSessao).LocalizarMensagem(avisoId, dados) Then Exit Sub

        Dim pessoa As New Consultas(DLLSessao)
        pessoa.PreparaSelectComando("select nome from pessoas where id = @id")
        pessoa.Insere_Parametro("@id", dados.PessoaID, DBA.TiposCampos.Inteiro)
        Using dt As DataTable = pessoa.RetornaSelectComando()
            If dt.Rows.Count > 0 Then lblPESSOA.Text = dt.Rows(0)("nome").ToString
        End Using

        lblMENSAGEM.Text = If(String.IsNullOrEmpty(dados.MensagemPopup), dados.Mensagem, dados.MensagemPopup)
    End Sub

    ''' <summary>A pop-up text sent by a process (Processos AVISO_REGISTROS).</summary>
    Public Sub ExibirMensagemPopup(ByVal mensagem As String)
        lblPESSOA.Text = ""
        lblMENSAGEM.Text = mensagem
    End Sub

    Private Sub frmACOMP_ACESSOS_AVISO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim texto As String = lblMENSAGEM.Text
        Dim pessoa As String = lblPESSOA.Text
        DLLSessao.TraduzTela(Me)
        ' The data texts are put back, as TraduzTela would translate them too.
        lblMENSAGEM.Text = texto
        lblPESSOA.Text = pessoa
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

End Class
