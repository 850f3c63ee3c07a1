''' <summary>
''' Loads the WWS database, target file and CSV folder paths from the INI when the form opens, lets
''' the user pick each through a dialog, and writes all three back when OK is clicked. The WWS file
''' has to exist, while the target may be a new file. An exception in load or save is swallowed, so
''' the remaining reads or writes are skipped without a message.
''' </summary>
Public Class frmEinstellungenMDB
    Private Sub frmEinstellungenMDB_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            txtWWSPfad.Text = IniRead("Datenbank", "WWSPfad", "", "")
            txtMDBPfad.Text = IniRead("Datenbank", "MDBPfad", "", "")
            txtCSVPfad.Text = IniRead("Allgemein", "CSVPfad", "", "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            IniWrite("Datenbank", "WWSPfad", txtWWSPfad.Text, "")
            IniWrite("Datenbank", "MDBPfad", txtMDBPfad.Text, "")
            IniWrite("Allgemein", "CSVPfad", txtCSVPfad.Text, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnWWSPfad_Click(sender As Object, e As EventArgs) Handles btnWWSPfad.Click
        Dim ofd As New OpenFileDialog With {.Title = "WWS-Access-Datenbank wählen", .FileName = txtWWSPfad.Text, .CheckFileExists = True}
        If ofd.ShowDialog(Me) = DialogResult.OK Then txtWWSPfad.Text = ofd.FileName
    End Sub

    Private Sub btnMDBPfad_Click(sender As Object, e As EventArgs) Handles btnMDBPfad.Click
        ' No overwrite prompt, because the target is later created by moving the temporary
        ' database there and need not exist yet.
        Dim sfd As New SaveFileDialog With {.Title = "Zieldatei wählen", .FileName = txtMDBPfad.Text, .OverwritePrompt = False}
        If sfd.ShowDialog(Me) = DialogResult.OK Then txtMDBPfad.Text = sfd.FileName
    End Sub

    Private Sub btnCSVPfad_Click(sender As Object, e As EventArgs) Handles btnCSVPfad.Click
        Dim fbd As New FolderBrowserDialog With {.Description = "CSV-Ordner wählen", .SelectedPath = txtCSVPfad.Text}
        If fbd.ShowDialog(Me) = DialogResult.OK Then txtCSVPfad.Text = fbd.SelectedPath
    End Sub
End Class
