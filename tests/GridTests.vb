Imports TORDENOR

''' <summary>Editing the notes in the grid, as a user picks values in its drop-downs.</summary>
Public Class GridTests
    ''' <summary>
    ''' Searches the whole control tree under gcLieferscheine for the named DataGridView; with no
    ''' match, the (0) throws.
    ''' </summary>
    Private Shared Function Grid(f As frmMain, name As String) As DataGridView
        Return CType(f.gcLieferscheine.Controls.Find(name, True)(0), DataGridView)
    End Function

    ''' <summary>Opens the editor of a cell of the note lsNr in the main grid and returns it.</summary>
    Private Shared Function Edit(f As frmMain, lsNr As String, field As String) As Control
        Dim g As DataGridView = Grid(f, "MainGrid")
        ' Commits any edit still open, so moving CurrentCell carries no uncommitted value over.
        ' First throws when no row has that LsNr.
        g.EndEdit()
        g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("LsNr").Value) = lsNr).Cells(field)
        g.BeginEdit(True)
        Return g.EditingControl
    End Function

    Private Shared Sub Pick(f As frmMain, lsNr As String, verfahren As String)
        Dim cb As ComboBox = CType(Edit(f, lsNr, "Verfahren"), ComboBox)
        ' FindStringExact gives -1 for an unknown name, which clears the selection instead of
        ' failing. EndEdit then commits the choice to the bound row, where the asserts read it.
        cb.SelectedIndex = cb.FindStringExact(verfahren)
        Grid(f, "MainGrid").EndEdit()
    End Sub

    Private Shared Function Offered(f As frmMain, lsNr As String, field As String) As String()
        Dim cb As ComboBox = CType(Edit(f, lsNr, field), ComboBox)
        ' GetItemText gives each item as the combo shows it, so the lists compare by displayed
        ' text.
        Return cb.Items.Cast(Of Object).Select(Function(i) cb.GetItemText(i)).ToArray()
    End Function

    <Fact>
    Public Sub Verfahren_ResetsFiltersAndSetsTheWarenpositionen()
        Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
            Dim note As DataRow = dtBearbeiten.Select("LsNr = 'L24001'")(0)
            Pick(f, "L24001", "INTERNATIONAL")
            ' INTERNATIONAL sets Verfahren to 53 and resets Produkt, Service and Kolli to -1. It
            ' also gives the note six Level1 child rows, which the detail grid shows.
            Assert.Equal({53, -1, -1, -1}, {note("Verfahren"), note("Produkt"), note("Service"), note("Kolli")})
            Assert.Equal(6, note.GetChildRows("Level1").Length)
            Dim detail As DataGridView = Grid(f, "DetailGrid")
            Assert.True(detail.Visible)
            Assert.Equal(6, detail.Rows.Count)
            detail.CurrentCell = detail.Rows(0).Cells("Beschreibung")
            detail.BeginEdit(True)
            detail.EditingControl.Text = "Schrauben"
            detail.EndEdit()
            Assert.Equal("Schrauben", note.GetChildRows("Level1")(0)("Beschreibung"))
            Assert.Equal({"Sperrgut", "Rückschein", "Nachnahme", "Vorausverfügung", "Transportversicherung - bis 2.500 EUR", "Transportversicherung - bis 25.000 EUR"}, Offered(f, "L24001", "Service"))

            Pick(f, "L24001", "DHL EUROPAKET")
            Assert.Equal(5413, note("Service"))
            Assert.Single(note.GetChildRows("Level1"))
            Assert.Equal(7, Offered(f, "L24001", "Service").Length)

            Pick(f, "L24001", "NATIONAL")
            ' The offered services depend on each note's own Verfahren: L24003, not changed here,
            ' offers 6, while L24001 under NATIONAL offers 5.
            Assert.Empty(note.GetChildRows("Level1"))
            Assert.Equal(6, Offered(f, "L24003", "Service").Length)
            Assert.Equal(5, Offered(f, "L24001", "Service").Length)
            Assert.Empty(d.Unexpected)
        End Using
    End Sub
End Class
