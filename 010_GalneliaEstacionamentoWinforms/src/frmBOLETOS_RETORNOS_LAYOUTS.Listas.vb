' Fills the form's layout list and its return-occurrence combo, and sets the form's position and
' translated texts. Layout names come from _boletos, and when there are none the fields are
' disabled. The occurrence table gets a leading "(Nenhum)" row with id 0 before it is bound.
Imports Galnelia.Comum

Partial Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits System.Windows.Forms.Form

    Private Sub AjustarTela()
        Location = New Point(10, 10)

        'Aplica tradução
        DLLSessao.TraduzTela(Me, ToolTipBOLETOS, False, False)
        ' Drops the first character of each translated label text, and an empty text would make
        ' Substring(1) throw.
        Me.lblDEZENAS.Text = lblDEZENAS.Text.Substring(1)
        Me.lblNUMEROS.Text = lblNUMEROS.Text.Substring(1)
    End Sub

    Private Sub ListarBoletosLayouts()

        Dim dt As DataTable = _boletos.ListarBoletosLayouts()

        lstLAYOUTS.Items.Clear()

        For Each row As DataRow In dt.Rows
            lstLAYOUTS.Items.Add(row("nome").ToString())
        Next

        ' The first layout is selected when any exist, otherwise the fields are disabled.
        If lstLAYOUTS.Items.Count > 0 Then
            lstLAYOUTS.SelectedIndex = 0
        Else
            HabilitarCampos(False)
        End If

    End Sub

    Private Sub ListarOcorrenciasRetorno()

        Dim _objComp As New OcorrenciasRetorno(DLLSessao)
        Dim dt As DataTable = _objComp.ListarRetornos()

        Dim row As DataRow = dt.NewRow()

        row.Item("id") = 0
        row.Item("nome") = "(" + DLLSessao.TraduzPalavra("Nenhum", False, False) + ")"
        ' Inserting at index 0 makes the id-0 "(Nenhum)" entry the combo's first choice.
        dt.Rows.InsertAt(row, 0)

        Me.cboTABELA_OCORRENCIAS.DisplayMember = "nome"
        Me.cboTABELA_OCORRENCIAS.ValueMember = "id"
        ' DisplayMember and ValueMember are set before DataSource, so binding uses them straight
        ' away.
        Me.cboTABELA_OCORRENCIAS.DataSource = dt


    End Sub

End Class
