Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports TORDENOR

''' <summary>The menu items of Bearbeiten: print, column choice, accounts, layout, look.</summary>
Public Class MenuTests
    ''' <summary>
    ''' The most recently opened form of type T. Last throws when none is open, so a menu item that
    ''' opened nothing fails here.
    ''' </summary>
    Private Shared Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

    <Fact>
    Public Sub Drucken_AllOrFinishedRows_WithTheChosenColumns()
        Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
            ' Status 2 makes L24002 the only finished note for the Erledigt print below. The Land
            ' filter is there to show that printing leaves the user's filter as it was.
            dtBearbeiten.Select("LsNr = 'L24002'")(0)("Status") = 2
            f.gvLieferscheine.ActiveFilterString = "[Land] = 'DE'"
            f.bbiDruckAlle.PerformClick()
            Dim p As PrintPreviewForm = Opened(Of PrintPreviewForm)()
            ' Printing all gives 4 rows, and Betreff is still a column before the column choice
            ' removes it.
            Assert.Equal(4, p.Rows.Count)
            Assert.Contains("Betreff", p.Captions)
            p.Close()

            f.bbiDruckSpaltenwahl.PerformClick()
            Dim c As CustomizationForm = Opened(Of CustomizationForm)()
            ' Unchecking an entry in the customization list hides the grid column at once, and the
            ' later print follows the grid's visible columns.
            c.ColumnList.SetItemChecked(c.ColumnList.Items.IndexOf("Betreff"), False)
            c.Close()
            Assert.False(f.gvLieferscheine.Columns("Betreff").Visible)

            f.bbiDruckErledigt.PerformClick()
            p = Opened(Of PrintPreviewForm)()
            Assert.Equal("L24002", p.Rows.Single()(Array.IndexOf(p.Captions, "LieferscheinNr")))
            Assert.DoesNotContain("Betreff", p.Captions)
            p.Close()
            Assert.Equal("[Land] = 'DE'", f.gvLieferscheine.ActiveFilterString)
        End Using
    End Sub

    <Fact>
    Public Sub Kontoeinstellungen_SavesTheNumbersThatTheHandOverUses()
        Dim enter = Function(v As String) As Action(Of Form)
                        Return Sub(i)
                                   CType(i, frmInputVal).defaultvalue.Text = v
                                   CType(i, frmInputVal).btnOK.PerformClick()
                               End Sub
                    End Function
        ' Answers in turn: the national number, the international one, then Cancel. The Cancel
        ' must leave the Europaket entry, set to alt before the start, untouched.
        Using w As New Wws(), d As New Dialogs(enter("11111111110101"), enter("33333333335301"), Dialogs.Answer(DialogResult.Cancel))
            IniWrite("DHL", "Abrechnungsnummer_Europaket", "alt")
            Using f As frmMain = w.Start()
                f.bbiKontoeinstellungen.PerformClick()
                Assert.Equal("11111111110101", IniRead("DHL", "Abrechnungsnummer_National"))
                Assert.Equal("33333333335301", IniRead("DHL", "Abrechnungsnummer_International"))
                Assert.Equal("alt", IniRead("DHL", "Abrechnungsnummer_Europaket"))
                ' The hand-over writes one CSV into the CSV folder that Wws set. Single fails if
                ' there are none or several, and the national number must stand right before
                ' V01PAK in it.
                f.btnTransferPos.PerformClick()
                Dim csv As String = Directory.GetFiles(Path.Combine(w.Work, "CSV"), "*.csv").Single()
                Assert.Contains("|11111111110101|V01PAK", File.ReadAllText(csv))
                Assert.Equal(0, d.Pending)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Layout_KeptOverRestart_ResetBringsTheDesignersBack()
        Using w As New Wws(), d As New Dialogs()
            Dim width As Integer
            Using f As frmMain = w.Start()
                width = f.gvLieferscheine.Columns("KdName").Width
                f.gvLieferscheine.Columns("Betreff").Visible = False
                f.gvLieferscheine.Columns("KdName").Width = width + 100
                ' Closing saves the layout, so the next Start, a fresh frmMain, must come back
                ' with Betreff hidden and KdName 100 wider.
                f.Close()
            End Using
            Using f As frmMain = w.Start()
                Assert.False(f.gvLieferscheine.Columns("Betreff").Visible)
                Assert.Equal(width + 100, f.gvLieferscheine.Columns("KdName").Width)
                ' Reset restores the designer's column settings, and the third start shows that
                ' the reset state is also what gets kept.
                f.bbiLayoutReset.PerformClick()
                Assert.True(f.gvLieferscheine.Columns("Betreff").Visible)
                Assert.Equal(width, f.gvLieferscheine.Columns("KdName").Width)
                f.Close()
            End Using
            Using f As frmMain = w.Start()
                Assert.True(f.gvLieferscheine.Columns("Betreff").Visible)
            End Using
            Assert.Empty(d.Unexpected)
        End Using
    End Sub

    <Fact>
    Public Sub Aussehen_TheChosenSkinAndPaletteHold()
        Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
            ' Walks the menu by exact captions, & included; Single throws if an item is missing or
            ' appears twice.
            Dim aussehen = f.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).Single(Function(m) m.Text = "&Bearbeiten").DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "&Einstellungen").DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = "Aussehen")
            Dim pick = Sub(list As String, name As String) aussehen.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = list).DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = name).PerformClick()
            pick("Skin", "Dunkel")
            pick("Palette", "Blau")
            ' Both choices land on the global default look and feel, which is what the asserts
            ' read.
            Assert.Equal("Dunkel", UserLookAndFeel.Default.SkinName)
            Assert.Equal("Blau", UserLookAndFeel.Default.ActiveSvgPaletteName)
        End Using
    End Sub
End Class
