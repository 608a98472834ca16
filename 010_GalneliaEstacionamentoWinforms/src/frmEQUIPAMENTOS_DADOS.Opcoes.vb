' Keeps dependent controls on the equipment data form in step with their option checkboxes and the
' selected model. Most handlers set alterou_dados so the form records that an edit happened.
' Turning off ticket control disables and clears the vehicle type, while the closing checkbox only
' toggles its time field. The disabled checkbox and the model together decide which configuration
' and fingerprint links work, through the equipment list's capability checks. Enabling online
' event reporting can force and lock server communication for some models.
Partial Public Class frmEQUIPAMENTOS_DADOS
    Inherits System.Windows.Forms.Form

    Private Sub chkCONTROLARTICKETESTACIONAMENTO_CheckedChanged(sender As Object, e As EventArgs) Handles chkCONTROLARTICKETESTACIONAMENTO.CheckedChanged
        alterou_dados = True
        cboTIPO_VEICULO.Enabled = chkCONTROLARTICKETESTACIONAMENTO.Checked
        If cboTIPO_VEICULO.Enabled = False Then
            ' Clearing the selection means no vehicle type stays picked while ticket control is
            ' off.
            cboTIPO_VEICULO.SelectedIndex = -1
        End If
    End Sub

    Private Sub AbreFormConfigPrisma()
        Try
            Using frmConfig As New frmCONFIG_HENRY_PRISMA
                frmConfig.EquipamentoId = xID_EQUIPAMENTOS
                frmConfig.ShowDialog()
            End Using
        Catch ex As Exception

        End Try

    End Sub

    Private Sub chkUSAR_FECHAMENTO_CheckedChanged(sender As Object, e As EventArgs) Handles chkUSAR_FECHAMENTO.CheckedChanged
        mskFECHAMENTO.Enabled = chkUSAR_FECHAMENTO.Checked
    End Sub

    Private Sub AplicarConsistenciaEquipamentoDesativado()
        If cboMODELO.SelectedItem Is Nothing Then Return

        alterou_dados = True

        Dim ListaEquipamento As New Comum.ListaEquipamentosDisponiveis(DLLSessao)
        ' Convert.ToByte throws if the selected value is above 255 or not numeric.
        Dim cod As Byte = Convert.ToByte(cboMODELO.SelectedValue)

        ' Model code 34 returns here, so both links keep whatever state they already had.
        If cod = 34 Then Return

        ' A disabled equipment never gets an active link, whatever the model allows.
        lnkCONFIG.Enabled = ListaEquipamento.PermiteEnvioDeConfiguracoes(cod) AndAlso Not chkDESATIVADO.Checked
        lnkDIGITAIS.Enabled = ListaEquipamento.UsaDigital(cod) AndAlso Not chkDESATIVADO.Checked AndAlso Not ListaEquipamento.EhEquipamentoUtilizaBioWeb(cod)
    End Sub

    Private Sub chkDESATIVADO_CheckedChanged(sender As Object, e As EventArgs) Handles chkDESATIVADO.CheckedChanged
        AplicarConsistenciaEquipamentoDesativado()
    End Sub

    Private Sub chkREPORTAREVENTOSONLINE_CheckedChanged(sender As Object, e As EventArgs) Handles chkREPORTAREVENTOSONLINE.CheckedChanged
        alterou_dados = True

        If chkREPORTAREVENTOSONLINE.Checked Then
            chkCOMUNICAR_SERVIDOR.Enabled = True

            ' If no model is selected, SelectedValue is Nothing and CInt gives 0.
            Dim modelo As Integer = CInt(cboMODELO.SelectedValue)

            If Galnelia.Comum.ListaEquipamentosDisponiveis.DeveComunicarPeloServidor(modelo) Then
                ' Models that must go through the server get the option checked and locked, so the
                ' user cannot turn it off.
                chkCOMUNICAR_SERVIDOR.Enabled = False
                chkCOMUNICAR_SERVIDOR.Checked = True
            End If
        End If
    End Sub
End Class
