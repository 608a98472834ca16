' Shows a receivable account's amount and due date in a dialog and collects a required reason for
' deleting it. The caller passes the account to the constructor, shows the form, then reads
' JustificativaDaExclusao; it stays Nothing unless Concluir passes validation.
Imports Galnelia.Comum

Public Class frmJUSTIFICATIVA_EXCLUSAO
    ''' <summary>
    ''' Set once by the constructor and only read by Load, for display.
    ''' </summary>
    Private m_dadosConta As Comum.ContasReceber.stuCONTA_RECEBER

    Private m_justificativaDescricao As String
    Public ReadOnly Property JustificativaDaExclusao As String
        Get
            Return m_justificativaDescricao
        End Get
    End Property


    Private Sub frmJUSTIFICATIVA_EXCLUSAO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AjustaTela()
        lblVALOR_CONTA.Text = modPUBLICO.AcertarSeparador(m_dadosConta.Valor)
        lblDATA_CONTA.Text = m_dadosConta.Vencimento.ToString("dd/MM/yyyy")
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCONCLUIR.Click
        If ValidarCampos() Then
            ' The untrimmed text is stored, though validation checked the trimmed text.
            m_justificativaDescricao = txtMOTIVO.Text
        Else
            ' Resetting the result to None keeps the dialog open so the user can correct the
            ' reason.
            Me.DialogResult = Windows.Forms.DialogResult.None
            txtMOTIVO.Focus()
        End If
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

    Public Sub New(ByVal DadosConta As Comum.ContasReceber.stuCONTA_RECEBER)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_dadosConta = DadosConta
    End Sub

#Region "Rotinas"
    Private Sub AjustaTela()
        DLLSessao.TraduzTela(Me, , False, False)
    End Sub

    Private Function ValidarCampos() As Boolean
        ' A reason made only of spaces counts as empty and is rejected.
        If String.IsNullOrEmpty(txtMOTIVO.Text.Trim()) Then
            MsgBox(DLLSessao.TraduzPalavra("Informe o motivo da exclusão da conta"), MsgBoxStyle.Exclamation)
            Return False
        End If
        Dim comumConsulta As New Consultas(DLLSessao)
        If comumConsulta.TestaAntiSQLInjection(txtMOTIVO.Text.Trim) Then
            MsgBox(DLLSessao.TraduzPalavra("O campo") & " '" & DLLSessao.TraduzPalavra("Motivo") & "' " & DLLSessao.TraduzPalavra("possui caracteres inválidos") & vbCr & MsgCaracteresInvalidos(),
                   MsgBoxStyle.Exclamation)
            Return False
        End If
        Return True
    End Function
#End Region

End Class
