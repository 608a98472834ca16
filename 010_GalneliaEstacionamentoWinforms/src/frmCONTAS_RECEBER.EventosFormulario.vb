' Handles the events of the accounts receivable form and checks an entry before it is saved. On
' load, the form sets up the screen, fills its combo boxes and lists people. On resize, it
' re-centres its panels. Each time it is activated, focus goes to the start-date field.
' ConsisteDados checks the service or product choice, the product quantity, unit price and total,
' and whether there is enough stock. It treats a positive number in pnlCONTA.Tag as the key of an
' existing receivable.
Imports System.Data.SqlClient
Imports Galnelia.Estacionamento
Imports Galnelia.Comum
Imports Galnelia.ControlsNet
Imports Galnelia.EstacionamentoWinforms.Extensoes
Imports Galnelia.Com8x

Partial Public Class frmCONTAS_RECEBER
    Inherits System.Windows.Forms.Form

    Private Sub frmCONTAS_RECEBER_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        mskDATA_INI.Focus()
    End Sub

    Private Sub frmCONTAS_RECEBER_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure: a message is shown, the failing control
    ''' gets focus and False is returned. True means every check passed.
    ''' </summary>
    Private Function ConsisteDados() As Boolean
        Dim LicencaFilial As Integer = 0
        If pnlCONTA.Tag IsNot Nothing Then LicencaFilial = CInt(pnlCONTA.Tag)

        Dim objPessoas As New Pessoas(DLLSessao)
        Dim stuPessoa As New Pessoas.stuPESSOA
        Dim objConsultas As New Consultas(DLLSessao)
        Dim objProdutos As New Produtos(DLLSessao)
        Dim stuProduto As New Produtos.stuPRODUTO
        Dim objContasReceber As New ContasReceber(DLLSessao)
        Dim stuConta As New ContasReceber.stuCONTA_RECEBER

        Dim codigoProduto As Integer = 0
        Dim codigoServico As Integer = 0

        ' Index 0 requires a service. Any other index requires a product.
        If cboTIPO_CONTA.SelectedIndex = 0 Then
            If cboSERVICO.SelectedIndex = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione", ) & " " & DLLSessao.TraduzPalavra("um").ToLower & " " & DLLSessao.TraduzPalavra("serviço").ToLower & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, vbExclamation)
                cboSERVICO.Focus()
                Return False
            End If
        Else
            If cboPRODUTO.SelectedIndex = -1 Then
                MsgBox(DLLSessao.TraduzPalavra("Selecione", ) & " " & DLLSessao.TraduzPalavra("um").ToLower & " " & DLLSessao.TraduzPalavra("produto").ToLower & " " & DLLSessao.TraduzPalavra("corretamente").ToLower, vbExclamation)
                cboPRODUTO.Focus()
                Return False
            End If
        End If

        ' Only index 1 reads a product code. At any other index codigoProduto stays 0, so all the
        ' product checks below are skipped.
        If cboTIPO_CONTA.SelectedIndex = 1 Then
            codigoProduto = cboPRODUTO.SelectedValue
        End If

        If codigoProduto > 0 Then
            ' IsNumeric is tested first so that CDbl never gets non-numeric text. Zero is
            ' rejected, but negative values pass.
            If Not IsNumeric(txtPRODUTO_QUANTIDADE.Text) OrElse CDbl(txtPRODUTO_QUANTIDADE.Text) = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha a quantidade corretamente"), vbExclamation)
                txtPRODUTO_QUANTIDADE.Focus()
                Return False
            End If

            If Not IsNumeric(txtPRODUTO_VALOR_UNITARIO.Text) OrElse CDbl(txtPRODUTO_VALOR_UNITARIO.Text) = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o valor unitário corretamente"), vbExclamation)
                txtPRODUTO_VALOR_UNITARIO.Focus()
                Return False
            End If

            If Not IsNumeric(txtVALOR.Text) OrElse CDbl(txtVALOR.Text) = 0 Then
                MsgBox(DLLSessao.TraduzPalavra("Preencha o valor corretamente"), vbExclamation)
                txtVALOR.Focus()
                Return False
            End If

            ' If the product is not found, no stock check runs and the entry passes.
            If objProdutos.LocalizarProduto(codigoProduto, stuProduto) Then
                ' When a receivable is being edited, only the rise over the quantity already saved
                ' is checked against stock. For example, saved 3 and entered 5 gives 2, which
                ' fails with stock 1 and passes with stock 2. A new entry compares the full
                ' quantity with stock instead.
                If LicencaFilial > 0 Then
                    ' If the receivable is not found, no stock check is made.
                    If objContasReceber.LocalizarContaReceber(LicencaFilial, stuConta) Then
                        If CDbl(txtPRODUTO_QUANTIDADE.Text) - stuConta.Quantidade > stuProduto.EstoqueAtual Then
                            MsgBox(DLLSessao.TraduzPalavra("Não é possível fechar a venda pois está faltando") & " " & "'" & stuProduto.Descricao & "' " & DLLSessao.TraduzPalavra("no estoque"), vbExclamation)
                            Return False
                        End If
                    End If
                ElseIf CDbl(txtPRODUTO_QUANTIDADE.Text) > stuProduto.EstoqueAtual Then
                    MsgBox(DLLSessao.TraduzPalavra("Não é possível fechar a venda pois está faltando") & " " & "'" & stuProduto.Descricao & "' " & DLLSessao.TraduzPalavra("no estoque"), vbExclamation)
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' EncheCombos runs before ListaPessoas, so the combo boxes are filled before people are
    ''' listed.
    ''' </summary>
    Private Sub frmCONTAS_RECEBER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AjustaTela()
        EncheCombos()
        ListaPessoas()
    End Sub

    ''' <summary>
    ''' Centres all five panels again on every resize, so each one stays in the middle of the form.
    ''' </summary>
    Private Sub frmCONTAS_RECEBER_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        CentralizaObjeto(pnlFILTROS, Me)
        CentralizaObjeto(pnlVAZIO, Me)
        CentralizaObjeto(pnlCONTA, Me)
        CentralizaObjeto(pnlPARCELAMENTO, Me)
        CentralizaObjeto(pnlPAGAMENTO, Me)
    End Sub

End Class
