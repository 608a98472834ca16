' Cleans up the numeric entry boxes of the boleto return-layout form and opens its help page. Each
' LostFocus handler passes its box's text through Somente_Numeros and converts the result to
' Int16. It then writes back the plain number, or clears the box when the value is not positive.
' The handlers share no state beyond their own text box, and their order does not matter. Being a
' partial class, these handlers attach to controls declared in the form's other parts.
Imports Galnelia.Comum

Partial Public Class frmBOLETOS_RETORNOS_LAYOUTS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites this box's text in canonical form when focus leaves it. Every LostFocus handler
    ''' below repeats the same three steps for its own box, so a change to the rule has to be made
    ''' in each one.
    ''' </summary>
    Private Sub txtCONTA_VAL_DEC_INI_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_VAL_DEC_INI.LostFocus
        ' The parsed value must fit Int16 (-32768 to 32767), and Convert.ToInt16 raises
        ' OverflowException for larger digit strings, so the box accepts only short numbers.
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_VAL_DEC_INI.Text))
        ' The round trip drops leading zeros: if Somente_Numeros yields "007", nVal is 7 and the
        ' box shows "7".
        If nVal > 0 Then
            txtCONTA_VAL_DEC_INI.Text = nVal.ToString()
        Else
            ' A zero or negative result blanks the box, so "0" never stays visible after the user
            ' leaves the field.
            txtCONTA_VAL_DEC_INI.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_ABAT_DEC_TAM_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_ABAT_DEC_TAM.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_ABAT_DEC_TAM.Text))
        If nVal > 0 Then
            txtCONTA_ABAT_DEC_TAM.Text = nVal.ToString()
        Else
            txtCONTA_ABAT_DEC_TAM.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Same normalization as above, applied to the identification start box; its size counterpart
    ''' follows.
    ''' </summary>
    Private Sub txtIDENT_INI_LostFocus(sender As Object, e As System.EventArgs) Handles txtIDENT_INI.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtIDENT_INI.Text))
        If nVal > 0 Then
            txtIDENT_INI.Text = nVal.ToString()
        Else
            txtIDENT_INI.Text = String.Empty
        End If
    End Sub
    Private Sub txtIDENT_TAM_LostFocus(sender As Object, e As System.EventArgs) Handles txtIDENT_TAM.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtIDENT_TAM.Text))
        If nVal > 0 Then
            txtIDENT_TAM.Text = nVal.ToString()
        Else
            txtIDENT_TAM.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_DATA_INI_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_DATA_INI.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_DATA_INI.Text))
        If nVal > 0 Then
            txtCONTA_DATA_INI.Text = nVal.ToString()
        Else
            txtCONTA_DATA_INI.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_DATA_TAM_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_DATA_TAM.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_DATA_TAM.Text))
        If nVal > 0 Then
            txtCONTA_DATA_TAM.Text = nVal.ToString()
        Else
            txtCONTA_DATA_TAM.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' The integer-part boxes follow the same rule, so the size and start values shown are always
    ''' positive whole numbers or empty.
    ''' </summary>
    Private Sub txtCONTA_VAL_INT_TAM_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_VAL_INT_TAM.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_VAL_INT_TAM.Text))
        If nVal > 0 Then
            txtCONTA_VAL_INT_TAM.Text = nVal.ToString()
        Else
            txtCONTA_VAL_INT_TAM.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_VAL_INT_INI_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_VAL_INT_INI.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_VAL_INT_INI.Text))
        If nVal > 0 Then
            txtCONTA_VAL_INT_INI.Text = nVal.ToString()
        Else
            txtCONTA_VAL_INT_INI.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_NUMERO_INI_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_NUMERO_INI.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_NUMERO_INI.Text))
        If nVal > 0 Then
            txtCONTA_NUMERO_INI.Text = nVal.ToString()
        Else
            txtCONTA_NUMERO_INI.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_NUMERO_TAM_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_NUMERO_TAM.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_NUMERO_TAM.Text))
        If nVal > 0 Then
            txtCONTA_NUMERO_TAM.Text = nVal.ToString()
        Else
            txtCONTA_NUMERO_TAM.Text = String.Empty
        End If
    End Sub
    Private Sub txtCONTA_VAL_DEC_TAM_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_VAL_DEC_TAM.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_VAL_DEC_TAM.Text))
        If nVal > 0 Then
            txtCONTA_VAL_DEC_TAM.Text = nVal.ToString()
        Else
            txtCONTA_VAL_DEC_TAM.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' This is the last of the twelve normalizing handlers in this part of the form.
    ''' </summary>
    Private Sub txtCONTA_ABAT_DEC_INI_LostFocus(sender As Object, e As System.EventArgs) Handles txtCONTA_ABAT_DEC_INI.LostFocus
        Dim nVal As Int16 = Convert.ToInt16(Somente_Numeros(txtCONTA_ABAT_DEC_INI.Text))
        If nVal > 0 Then
            txtCONTA_ABAT_DEC_INI.Text = nVal.ToString()
        Else
            txtCONTA_ABAT_DEC_INI.Text = String.Empty
        End If
    End Sub

    Private Sub btnHELP_Click(sender As Object, e As System.EventArgs) Handles btnHELP.Click
        ' Opens a fixed help topic through DLLSessao, so renaming the page means changing this
        ' literal.
        DLLSessao.AbrirAjudaEspecifica("boletos0.html")
    End Sub
End Class
