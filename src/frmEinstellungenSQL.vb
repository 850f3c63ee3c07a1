''' <summary>
''' Loads the SQL Server connection settings and the SQL switch from the INI when the form opens and
''' writes them back on OK. An exception swallows the remaining reads or writes.
''' </summary>
Public Class frmEinstellungenSQL
    Private Sub frmEinstellungenSQL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            txtServer.Text = IniRead("Datenbank", "Server", "", "")
            txtDatenbank.Text = IniRead("Datenbank", "Datenbank", "", "")
            txtDBUser.Text = IniRead("Datenbank", "DBUser", "", "")
            txtDBPass.Text = IniRead("Datenbank", "DBPass", "", "")
            ' A missing SQL key gives 1, so the box starts checked; it is saved as 1 or 0.
            chkSQL.Checked = NINI(IniRead("Allgemein", "SQL", 1, "")) <> 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            IniWrite("Datenbank", "Server", txtServer.Text, "")
            IniWrite("Datenbank", "Datenbank", txtDatenbank.Text, "")
            IniWrite("Datenbank", "DBUser", txtDBUser.Text, "")
            IniWrite("Datenbank", "DBPass", txtDBPass.Text, "")
            IniWrite("Allgemein", "SQL", IIf(chkSQL.Checked, "1", "0"), "")
        Catch ex As Exception
        End Try
    End Sub
End Class
