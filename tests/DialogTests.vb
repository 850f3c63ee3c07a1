Imports TORDENOR

''' <summary>The settings, admin and info dialogs, driven from the menu as a user does.</summary>
Public Class DialogTests
    ''' <summary>
    ''' Builds the answer for one dialog. The fields alternate control name and text, so an odd
    ''' count fails on the last name. Names are looked up in f.Controls, which holds only the form's
    ''' direct children. The dialog is then closed through its btnOK, as a user would.
    ''' </summary>
    Private Shared Function Fill(ParamArray fields() As String) As Action(Of Form)
        Return Sub(f)
                   For i As Integer = 0 To fields.Length - 1 Step 2
                       f.Controls(fields(i)).Text = fields(i + 1)
                   Next
                   CType(f.Controls("btnOK"), Button).PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub EinstellungenSQL_SavesAndFetches_AbbrechenWritesNothing()
        Using w As New Wws()
            Dim port As String = "localhost," & w.Server.Port
            ' With no server set, the start loads no notes, which the 0 below checks. The save
            ' then connects and loads the 4 seeded notes.
            IniWrite("Datenbank", "Server", "")
            Using d As New Dialogs(Dialogs.Answer(DialogResult.OK), Fill("txtServer", port)), f As frmMain = w.Start()
                Assert.Equal(0, dtBearbeiten.Rows.Count)
                f.bbiEinstellungenSQL.PerformClick()
                Assert.Equal(port, IniRead("Datenbank", "Server"))
                Assert.Equal("1", IniRead("Allgemein", "SQL"))
                Assert.Equal(4, dtBearbeiten.Rows.Count)
                Dim shown As String = ""
                ' The cancelled dialog first records the text it opened with, which proves it
                ' shows the saved server. It then types another server, which must not reach the
                ' INI.
                Using d2 As New Dialogs(Sub(s)
                                            shown = s.Controls("txtServer").Text
                                            s.Controls("txtServer").Text = "localhost,1"
                                            s.DialogResult = DialogResult.Cancel
                                        End Sub)
                    f.bbiEinstellungenSQL.PerformClick()
                End Using
                Assert.Equal(port, shown)
                Assert.Equal(port, IniRead("Datenbank", "Server"))
                Assert.Empty(d.Unexpected)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Einstellungen_ConnectWithTheNewSettings()
        Using w As New Wws(), f As frmMain = w.Start()
            Dim port As String = "localhost," & w.Server.Port
            ' True when exactly one loaded row has that LsNr. The value goes into the filter text
            ' as it is, so it must not contain an apostrophe.
            Dim shown As Func(Of String, Boolean) = Function(lsNr) dtBearbeiten.Select("LsNr = '" & lsNr & "'").Length = 1
            w.Query("INSERT INTO LieferscheinVerschickt (Lieferschein, Status) VALUES ('A1007', 0); INSERT INTO Formularverfolgung (Lieferschein, Lieferscheinnummer) VALUES ('A1007', 'L24007')")
            ' Answers in turn: an unreachable port (1), OK on the message that follows, whose
            ' caption Seen.Last checks, then the real port on the second click. After that click
            ' the row inserted into the file beforehand is loaded.
            Using d As New Dialogs(Fill("txtServer", "localhost,1"), Dialogs.Answer(DialogResult.OK), Fill("txtServer", port))
                f.bbiEinstellungenSQL.PerformClick()
                Assert.Equal("Keine Verbindung", d.Seen.Last())
                f.bbiEinstellungenSQL.PerformClick()
                Assert.True(shown("L24007"))
            End Using

            Dim second As String = Path.Combine(w.Work, "second.db")
            WwsServer.TdsServer.Seed(second)
            w.Query("INSERT INTO LieferscheinVerschickt (Lieferschein, Status) VALUES ('A1008', 0); INSERT INTO Formularverfolgung (Lieferschein, Lieferscheinnummer) VALUES ('A1008', 'L24008')", second)
            ' Switches the program to the file route, so the Access settings dialog is used. The
            ' first pass points at w.Db, which lacks L24008; the second points at the separately
            ' seeded file that has it.
            IniWrite("Allgemein", "SQL", "0")
            Using d As New Dialogs(Fill("txtWWSPfad", w.Db), Fill("txtWWSPfad", second))
                f.bbiEinstellungenAccess.PerformClick()
                Assert.False(shown("L24008"))
                f.bbiEinstellungenAccess.PerformClick()
                Assert.True(shown("L24008"))
                Assert.Empty(d.Unexpected)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EinstellungenAccess_SavesThePaths()
        Using w As New Wws(), d As New Dialogs(Fill("txtWWSPfad", "/daten/wws.mdb", "txtMDBPfad", "/daten/easylog.mdb", "txtCSVPfad", w.Work)), f As frmMain = w.Start()
            f.bbiEinstellungenAccess.PerformClick()
            Assert.Equal("/daten/wws.mdb", IniRead("Datenbank", "WWSPfad"))
            Assert.Equal("/daten/easylog.mdb", IniRead("Datenbank", "MDBPfad"))
            Assert.Equal(w.Work, IniRead("Allgemein", "CSVPfad"))
            Assert.Empty(d.Unexpected)
        End Using
    End Sub

    <Fact>
    Public Sub AdminModus_WrongCodeRefused_DaysCodeShowsStatus2And99()
        ' Picks a code that differs from the real one in either case, so the first entry is always
        ' refused.
        Dim wrong As String = If(GetGeheimcode() = "0000", "1111", "0000")
        ' Answers in turn: the wrong code, OK on the refusal, then the right code. Pending 0 below
        ' shows that all three dialogs appeared, and the two extra rows appear only after the
        ' right code.
        Using w As New Wws(), d As New Dialogs(Fill("txtCode", wrong), Dialogs.Answer(DialogResult.OK), Fill("txtCode", GetGeheimcode())), f As frmMain = w.Start()
            Assert.Equal(4, dtBearbeiten.Rows.Count)
            f.bbiAdminModus.PerformClick()
            Assert.Equal(6, dtBearbeiten.Rows.Count)
            Assert.Equal(0, d.Pending)
            Assert.Empty(d.Unexpected)
        End Using
    End Sub

    <Fact>
    Public Sub Info_ShowsTheVersion()
        Dim text As String = ""
        ' Reads the label before clicking, because the dialog closes once btnOK is clicked.
        Using w As New Wws(), d As New Dialogs(Sub(i)
                                                    text = i.Controls("lblVersion").Text
                                                    CType(i.Controls("btnOK"), Button).PerformClick()
                                                End Sub), f As frmMain = w.Start()
            f.bbiInfo.PerformClick()
            Assert.Equal("Version " & Application.ProductVersion, text)
        End Using
    End Sub
End Class
