Public Class frmGCEingabe
    ''' <summary>
    ''' Only the day's code closes the form with OK. A wrong or empty entry keeps it open.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If txtCode.Text.Length > 0 AndAlso txtCode.Text = GetGeheimcode() Then
            Me.DialogResult = DialogResult.OK
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Der eingegebene Code ist falsch.", "Admin-Modus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCode.Text = ""
        End If
    End Sub
End Class
