' Handles the shared calendar, which writes its picked date into the date field its Tag names, and
' the photo buttons, which show the photo options panel, empty the selected photo slot and mark it
' changed, or close the form.
Partial Public Class frmPESSOA_DADOS
    Inherits System.Windows.Forms.Form

    Private Sub mc_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mc.DateSelected
        ' The caller must set mc.Tag before showing the calendar; a tag matching no case writes
        ' nothing, though the calendar still hides.
        Select Case mc.Tag.ToString
            Case "ini"
                Me.mskDATA_INI.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "fim"
                Me.mskDATA_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "nasc"
                Me.mskNASCIMENTO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "exp"
                Me.mskEXPEDICAO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "prov_ini"
                Me.mskPROVISORIO_INICIO.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
            Case "prov_fim"
                Me.mskPROVISORIO_FIM.Text = mc.SelectionStart.ToString("dd/MM/yyyy")
        End Select

        ' Runs for every tag, so each pick closes the calendar.
        mc.Visible = False
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        Me.pnlOPT_FOTO.Location = New System.Drawing.Point(462, 104)
        Me.pnlOPT_FOTO.Visible = True
    End Sub

    Private Sub btnLIMPAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLIMPAR.Click
        Me.imgFOTO.Image = Nothing

        ' Needs an item selected in cboFOTOS, whose index addresses both arrFOTOS and mudouFoto.
        arrFOTOS(cboFOTOS.SelectedIndex) = Nothing
        mudouFoto(cboFOTOS.SelectedIndex) = True

        GC.Collect()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR.Click
        Me.Close()
    End Sub

End Class
