Imports TORDENOR

''' <summary>Fetch, refresh, write back, hand over, close and restore against the WWS stand-in.</summary>
Public Class WwsTests
    Private Shared Function LsNrs() As String()
        Return dtBearbeiten.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("LsNr"))).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Function Row(lsNr As String) As DataRow
        ' Indexing (0) throws when no row has that number, so a missing note fails the test at
        ' this call.
        Return dtBearbeiten.Select("LsNr = '" & lsNr & "'")(0)
    End Function

    <Fact>
    Public Sub Fetch_FromSqlServer_HidesStatus2And99AndAddsWarenpositionen()
        Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
            ' Only these four numbers may appear; notes with status 2 or 99 in the database must
            ' be left out.
            Assert.Equal({"L24001", "L24002", "L24003", "L24004"}, LsNrs())
            Assert.Equal(1, Row("L24001")("Verfahren"))
            Assert.Equal("DHL", Row("L24003")("Versandart"))
            Assert.Equal("einkauf@mueller-maschinenbau.example", Row("L24001")("EMail"))
            Assert.Equal(New Date(2024, 3, 4, 9, 15, 0), Row("L24001")("LsDatum"))
            Assert.Equal(12.5, Row("L24002")("Gewicht1"))
            ' Unexpected must stay empty, because the fetch may show no dialog here.
            Assert.Empty(d.Unexpected)
            Assert.Equal(6, Row("L24003").GetChildRows("Level1").Length)
            Assert.Equal(1, Row("L24004").GetChildRows("Level1").Length)
        End Using
    End Sub

    <Fact>
    Public Sub Fetch_WrongPort_SaysKeineVerbindungAndStaysEmpty()
        Using w As New Wws(), d As New Dialogs(Dialogs.Answer(DialogResult.OK))
            ' "localhost,1" is the SQL Server host,port form, so the connection points at port 1.
            w.SetServer("localhost,1")
            Using f As frmMain = w.Start()
                ' The failed connection must produce exactly one message, answered by the queued
                ' OK, and must leave the table without rows.
                Assert.Equal({"Keine Verbindung"}, d.Seen)
                Assert.Empty(LsNrs())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Fetch_FromAccessFile_GivesTheSameNotes()
        Using w As New Wws("Access"), d As New Dialogs(), f As frmMain = w.Start()
            Assert.Equal({"L24001", "L24002", "L24003", "L24004"}, LsNrs())
            Assert.Equal(6, Row("L24003").GetChildRows("Level1").Length)
            Assert.Empty(d.Unexpected)
        End Using
    End Sub

    <Fact>
    Public Sub Refresh_TimerFetchesNewNotesAndZeroVerfahrenBecomesNational()
        Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
            ' Verfahren 0 is inserted directly into the database, and the fetch must turn it into
            ' 1.
            w.Query("INSERT INTO LieferscheinVerschickt (Lieferschein, Status, Verfahren, Anzahl) VALUES ('A1007', 0, 0, 1); " &
                    "INSERT INTO Formularverfolgung (Lieferschein, Lieferscheinnummer, Lieferschein_Name1) VALUES ('A1007', 'L24007', 'Neu GmbH')")
            ' A 100 ms interval lets the timer fetch soon. The loop pumps messages for at most ten
            ' seconds until the new note appears.
            f.TimerV.Interval = 100
            Dim until As Date = Now.AddSeconds(10)
            While dtBearbeiten.Select("LsNr = 'L24007'").Length = 0 AndAlso Now < until
                Application.DoEvents()
            End While
            Assert.Equal(1, Row("L24007")("Verfahren"))

            ' A tick during a fetch from the menu leaves that fetch busy until it ends.
            f.TimerV.Enabled = False
            f.TimerV.Interval = 10
            w.Query("INSERT INTO LieferscheinVerschickt (Lieferschein, Status, Anzahl) VALUES ('A1008', 0, 1), ('A1009', 0, 1); " &
                    "INSERT INTO Formularverfolgung (Lieferschein, Lieferscheinnummer) VALUES ('A1008', 'L24008'), ('A1009', 'L24009')")
            Dim status As New List(Of String)
            ' Each row change records the status label and sleeps 50 ms, which is longer than the
            ' 10 ms interval, so a tick can fall due while the fetch is still adding rows.
            AddHandler dtBearbeiten.RowChanged, Sub(s, e)
                                                    status.Add(f.lblStatus.Text)
                                                    Threading.Thread.Sleep(50)
                                                End Sub
            ' Cancel answers the dialog that the click is expected to show.
            Using d2 As New Dialogs(Dialogs.Answer(DialogResult.Cancel))
                f.bbiEinstellungenSQL.PerformClick()
            End Using
            ' There are two row changes, one per new note, and both must still see the loading
            ' text, so a tick must not end the busy state early.
            Assert.Equal({"Lade Daten...", "Lade Daten..."}, status)
        End Using
    End Sub

    <Fact>
    Public Sub WriteBack_UpdatesLieferscheinVerschicktAndListsErrors()
        Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
            ' The apostrophe checks that the text reaches the database unchanged. L24001 is stored
            ' there under Lieferschein A1001.
            Row("L24001")("Kommentar") = "O'Neil holt ab"
            Row("L24001")("Gewicht1") = 3.75
            f.btnInDBSchreiben.PerformClick()
            Dim db As DataRow = w.Query("SELECT Kommentar, Gewicht1 FROM LieferscheinVerschickt WHERE Lieferschein = 'A1001'").Rows(0)
            Assert.Equal("O'Neil holt ab", db("Kommentar"))
            Assert.Equal(3.75, db("Gewicht1"))
            Assert.Empty(d.Unexpected)

            ' Dropping the table makes the next write fail, and that failure must show exactly one
            ' message.
            w.Query("DROP TABLE LieferscheinVerschickt")
            Using d2 As New Dialogs(Dialogs.Answer(DialogResult.OK))
                f.btnInDBSchreiben.PerformClick()
                Assert.Equal({"Problem beim Speichern"}, d2.Seen)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HandOver_WritesCsvOfReadyDhlRowsAndMarksThem()
        Using w As New Wws(), d As New Dialogs()
            IniWrite("DHL", "Abrechnungsnummer_National", "22222222220101")
            IniWrite("DHL", "Abrechnungsnummer_International", "22222222225301")
            IniWrite("DHL", "Abrechnungsnummer_Europaket", "22222222225401")
            Using f As frmMain = w.Start()
                ' L24003 and L24004 are marked ready here, and L24003 also gets a Beschreibung on
                ' its first position.
                Row("L24003")("Status") = 1
                Row("L24003").GetChildRows("Level1")(0)("Beschreibung") = "Schrauben"
                Row("L24004")("Status") = 1
                f.btnTransferPos.PerformClick()
                Dim csv As String = Directory.GetFiles(Path.Combine(w.Work, "CSV"), "easylog_*.csv").Single()
                Dim lines As String() = File.ReadAllLines(csv)
                Assert.StartsWith("LsNr|AuftragsNr|LsDatum|", lines(0))
                ' L24002 must produce two lines, each carrying the national account number and the
                ' checked text.
                Assert.Equal(2, lines.Count(Function(l) l.StartsWith("L24002|") AndAlso l.Contains("|22222222220101|V01PAK.V00SPERR|")))
                Assert.Single(lines, Function(l) l.StartsWith("L24004|") AndAlso l.Contains("|22222222225401|V54EPAK.DDX|DDX|"))
                ' Notes that were handed over move to status 2, while L24003 ends at status 3.
                Assert.Equal(2, Row("L24002")("Status"))
                Assert.Equal(2, Row("L24004")("Status"))
                Assert.Equal(3, Row("L24003")("Status"))
                Assert.Empty(d.Unexpected)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub HandOver_EuropaketWithoutFrankaturBecomesStatus3()
        Using w As New Wws(), d As New Dialogs()
            IniWrite("DHL", "Abrechnungsnummer_Europaket", "22222222225401")
            Using f As frmMain = w.Start()
                ' With Service 0 on the Europaket note, the hand-over sets status 3 instead of 2.
                Row("L24004")("Service") = 0
                Row("L24004")("Status") = 1
                f.btnTransferPos.PerformClick()
                Assert.Equal(3, Row("L24004")("Status"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Close_SavesLayoutAndBackup_AndAsksWhenSavingFails()
        ' The answers No and then Yes are used in order by the two closes further down that fail
        ' to save.
        Using w As New Wws(), d As New Dialogs(Dialogs.Answer(DialogResult.No), Dialogs.Answer(DialogResult.Yes))
            Dim f As frmMain = w.Start()
            f.Close()
            Assert.True(f.IsDisposed)
            ' A close that succeeds leaves layoutL.xml in the folder and exactly one backup under
            ' xml whose name starts with 20.
            Assert.True(File.Exists(Path.Combine(w.Folder, "layoutL.xml")))
            Assert.Single(Directory.GetFiles(Path.Combine(w.Folder, "xml"), "20*.xml"))

            f = w.Start()
            w.Server.Stop()
            ' Clearing the pools keeps a pooled connection from hiding that the server is gone.
            SqlClient.SqlConnection.ClearAllPools()
            f.Close()
            ' The first failing close is answered No, so the form stays open and ERRSTATE.xml is
            ' not yet written.
            Assert.False(f.IsDisposed)
            Assert.False(File.Exists(w.Xml("ERRSTATE.xml")))
            f.Close()
            ' The second failing close is answered Yes, so the form closes and ERRSTATE.xml is
            ' written.
            Assert.True(f.IsDisposed)
            Assert.True(File.Exists(w.Xml("ERRSTATE.xml")))
            w.Server = Nothing
        End Using
    End Sub

    <Fact>
    Public Sub Start_RestoresErrstateOnYesAndRenamesIt()
        Using w As New Wws(), d As New Dialogs(Dialogs.Answer(DialogResult.Yes))
            Using f As frmMain = w.Start()
                Row("L24001")("Kommentar") = "vor dem Absturz"
                dtBearbeiten.WriteXml(w.Xml("ERRSTATE.xml"))
            End Using
            Using f As frmMain = w.Start()
                Assert.Equal("vor dem Absturz", Row("L24001")("Kommentar"))
                ' There must still be four rows after the restore, so the restored data must not
                ' duplicate the fetched notes.
                Assert.Equal(4, dtBearbeiten.Rows.Count)
                Assert.False(File.Exists(w.Xml("ERRSTATE.xml")))
                ' After the restore the file is renamed with the current date instead of staying
                ' under its old name.
                Assert.Single(Directory.GetFiles(Path.Combine(w.Folder, "xml"), "ERRSTATE_" & Now.ToString("yyyyMMdd") & "*.xml"))
            End Using
        End Using
    End Sub
End Class
