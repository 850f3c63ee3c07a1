''' <summary>
''' Shows the application's product version in the label on load.
''' </summary>
Public Class frmInfo
    Private Sub frmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version " & Application.ProductVersion
    End Sub
End Class
