' Handles the main form's setup and window life cycle. It binds four lookup editors to the
' Verfahren, Produkt, Service and Kolliträger tables and rebuilds the empty schemas of the
' delivery-note table and its line-item table. It keeps a note's line items in step with a
' requested count of at most six, and loads INI settings into the shared fields that the
' connection checks read. On closing it saves the grid layout, writes an XML backup and tries to
' save to the database; a timer refreshes the data once the last change is over two minutes old.
' Many of the methods end in empty Catch blocks, so a failure stops the rest of that method
' without any message.
Imports System.IO
Imports DevExpress.XtraEditors

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'SQL-DB Verbindung
#Region "GUI"
    Private Sub GLUEsFüllen()
        Try
            ' PopulateColumns builds grid columns from each table's schema, so it must run before
            ' the Columns("ID") and Columns("Kategorie") lookups below; any exception jumps to the
            ' empty Catch and skips every later assignment.
            repGLUEVerfahren.DataSource = EA_dtVerfahren
            repGLUEVerfahren.View.PopulateColumns(EA_dtVerfahren)
            repGLUEProdukt.DataSource = EA_dtProdukte
            repGLUEProdukt.View.PopulateColumns(EA_dtProdukte)
            repGLUEService.DataSource = EA_dtServices
            repGLUEService.View.PopulateColumns(EA_dtServices)
            repGLUEKolli.DataSource = EA_dtKolliträger
            repGLUEKolli.View.PopulateColumns(EA_dtKolliträger)

            ' The editors show the name but store the ID, which fits the Integer columns
            ' Verfahren, Produkt, Service and Kolli in dtBearbeiten.
            repGLUEVerfahren.DisplayMember = "Verfahren"
            repGLUEVerfahren.ValueMember = "ID"
            repGLUEVerfahren.View.Columns("ID").Visible = False
            repGLUEProdukt.DisplayMember = "Produkt"
            repGLUEProdukt.ValueMember = "ID"
            repGLUEProdukt.View.Columns("ID").Visible = False
            repGLUEProdukt.View.Columns("Kategorie").Visible = False
            repGLUEService.DisplayMember = "Service"
            repGLUEService.ValueMember = "ID"
            repGLUEService.View.Columns("ID").Visible = False
            repGLUEService.View.Columns("Kategorie").Visible = False
            repGLUEKolli.DisplayMember = "Kolliträger"
            repGLUEKolli.ValueMember = "ID"
            repGLUEKolli.View.Columns("ID").Visible = False
            repGLUEKolli.View.Columns("Kategorie").Visible = False
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PrepareDTBearbeiten()
        Try
            'Standard-Werte anlegen
            dtBearbeiten.Clear()
            dtBearbeiten.Rows.Clear()
            dtBearbeiten.Columns.Clear()
            ' Replaces the instance, so controls bound to the previous table keep pointing at that
            ' one until they are bound again.
            dtBearbeiten = New DataTable
            dtBearbeiten.TableName = "Lieferscheine"
            ' Columns added without a type are String columns.
            dtBearbeiten.Columns.Add("LsNr")
            dtBearbeiten.Columns.Add("AuftragsNr")
            dtBearbeiten.Columns.Add("LsDatum", GetType(DateTime))
            dtBearbeiten.Columns.Add("KdName")
            dtBearbeiten.Columns.Add("KdName2")
            dtBearbeiten.Columns.Add("KdNr")
            dtBearbeiten.Columns.Add("Status", GetType(Integer))
            dtBearbeiten.Columns.Add("Versandart", GetType(String))
            dtBearbeiten.Columns.Add("Verfahren", GetType(Integer))
            dtBearbeiten.Columns.Add("Produkt", GetType(Integer))
            dtBearbeiten.Columns.Add("Service", GetType(Integer))
            dtBearbeiten.Columns.Add("Kolli", GetType(Integer))
            dtBearbeiten.Columns.Add("Beipack")
            dtBearbeiten.Columns.Add("Anzahl", GetType(Integer))
            ' Nine separate weight columns, each a Double.
            dtBearbeiten.Columns.Add("Gewicht1", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht2", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht3", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht4", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht5", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht6", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht7", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht8", GetType(Double))
            dtBearbeiten.Columns.Add("Gewicht9", GetType(Double))
            dtBearbeiten.Columns.Add("Strasse")
            dtBearbeiten.Columns.Add("PLZ")
            dtBearbeiten.Columns.Add("Ort")
            dtBearbeiten.Columns.Add("Land")
            dtBearbeiten.Columns.Add("Betreff")
            dtBearbeiten.Columns.Add("Ansprechpartner")
            dtBearbeiten.Columns.Add("Kommentar")
            dtBearbeiten.Columns.Add("EMail")
            dtBearbeiten.Columns.Add("Versandkosten", GetType(Double))
            dtBearbeiten.Columns.Add("Abrechnungsnummer")
            dtBearbeiten.Columns.Add("PSK")
            dtBearbeiten.Columns.Add("Frankatur")
            dtBearbeiten.Columns.Add("Transportversicherung", GetType(Double))
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PrepareDTBearbeitenDetail()
        Try
            'Standard-Werte anlegen
            dtBearbeitenDetail.Clear()
            dtBearbeitenDetail.Rows.Clear()
            dtBearbeitenDetail.Columns.Clear()
            dtBearbeitenDetail = New DataTable
            dtBearbeitenDetail.TableName = "Warenposition"
            dtBearbeitenDetail.Columns.Add("LsNr")
            dtBearbeitenDetail.Columns.Add("Position", GetType(Integer))
            dtBearbeitenDetail.Columns.Add("Beschreibung")
            dtBearbeitenDetail.Columns.Add("Menge", GetType(Integer))
            dtBearbeitenDetail.Columns.Add("Wert", GetType(Double))
            dtBearbeitenDetail.Columns.Add("Zolltarifnummer")
            dtBearbeitenDetail.Columns.Add("Gewicht", GetType(Double))
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetRowDTBearbeitenDetail(ByVal LsNr As String, ByVal Anz As Integer)
        Try
            Dim pos As Integer = 0
            ' At most six positions per delivery note; a larger request is cut down to six.
            If Anz > 6 Then
                Anz = 6
            End If
            ' The LsNr is placed directly into the filter and sorted by Position, so the last
            ' element holds the highest position.
            Dim dtrrows() As DataRow = dtBearbeitenDetail.Select("LsNr LIKE '" & LsNr & "'", "Position") 'Vorhandene Positionseinträge selektieren
            ' Growing: with positions 1 and 2 and Anz 5, pos starts at 2 and rows 3, 4 and 5 are
            ' added, each with only LsNr and Position set.
            If dtrrows.Length < Anz Then '6 Positionen zugelassen
                If dtrrows.Length > 0 Then
                    pos = CType(dtrrows(dtrrows.Length - 1)("Position"), Integer)
                End If
                Do Until pos = Anz
                    pos += 1
                    Dim cRow As DataRow = dtBearbeitenDetail.NewRow 'Neuen Eintrag erstellen
                    cRow("LsNr") = LsNr
                    cRow("Position") = pos
                    dtBearbeitenDetail.Rows.Add(cRow)
                Loop
            Else
                ' Shrinking: with 4 rows and Anz 2, dtrrows(3) and then dtrrows(2) are removed,
                ' leaving positions 1 and 2; with equal counts the loop does not run, and Anz 0
                ' removes all rows.
                pos = dtrrows.Length
                Do Until pos = Anz
                    pos -= 1
                    dtBearbeitenDetail.Rows.Remove(dtrrows(pos)) 'Nicht mehr benötigte Tabelleneinträge löschen
                Loop
            End If
            gcLieferscheine.ForceInitialize()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Fehler!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
    Private Sub EinstellungenLaden()
        Try
            'Datensource Einstellungen
            SQL_Server = IniRead("Datenbank", "Server", "", "")
            SQL_DB = IniRead("Datenbank", "Datenbank", "", "")
            SQL_DBUser = IniRead("Datenbank", "DBUser", "", "")
            SQL_DBPass = IniRead("Datenbank", "DBPass", "", "")
            WWS_Path = IniRead("Datenbank", "WWSPfad", "", "")
            MDB_Path = IniRead("Datenbank", "MDBPfad", "", "")
            UseWWSSQL = NINI(IniRead("Allgemein", "SQL", 1, ""))
            CSV_Path = IniRead("Allgemein", "CSVPfad", "", "")
            ' Before the CSV folder, whose creation can fail and end this Try.
            EinstellungenLadenDHL()
            ' An empty CSV path falls back to a CSV folder under the program directory and is
            ' written back to the INI, so later starts read it from there.
            If CSV_Path.Length = 0 Then
                CSV_Path = Path.Combine(Application.StartupPath, "CSV")
                IniWrite("Allgemein", "CSVPfad", CSV_Path, "")
            End If
            If CSV_Path.Length > 0 AndAlso Not Directory.Exists(CSV_Path) Then
                Directory.CreateDirectory(CSV_Path)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub EinstellungenLadenDHL()
        Try
            'Datensource Einstellungen für DHL
            DHL_Abnr_National = IniRead("DHL", "Abrechnungsnummer_National", "", "")
            DHL_Abnr_International = IniRead("DHL", "Abrechnungsnummer_International", "", "")
            DHL_Abnr_Europaket = IniRead("DHL", "Abrechnungsnummer_Europaket", "", "")
        Catch ex As Exception

        End Try
    End Sub

    Private Function SQLDBConnectionPrüfung() As Boolean
        Try
            ' The password may be empty, but the server, database and user may not. Because Or
            ' evaluates every operand, a Nothing field throws here, and the outer Catch returns
            ' False.
            If SQL_DB.Length = 0 Or SQL_Server.Length = 0 Or SQL_DBUser.Length = 0 Then
                Return False
            End If

            ' An open connection is reused, so changed settings take effect only after
            ' VerbindungenFreigeben has replaced it.
            If sc.State = ConnectionState.Open Then Return True
            ' Fills the placeholders of the SQL connection string template with the loaded
            ' settings.
            sc = createSQLDBConnection(SQLCSt.Replace("###SERVER###", SQL_Server).Replace("###DATABASE###", SQL_DB).Replace("###USERID###", SQL_DBUser).Replace("###PASSWORD###", SQL_DBPass))
            Try
                If sc.State = ConnectionState.Closed Then
                    sc.Open()
                End If
            Catch ex As Exception
                ' A failed Open returns False without changing ConnectionEstablished.
                Return False
            End Try
            If sc.State = ConnectionState.Open Then
                ' This sets the flag to True but never back to False; the two OLE DB checks set it
                ' in the same way.
                ConnectionEstablished = True
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lets go of the WWS connections (open, or Nothing after a failed check), so the next check
    ''' connects with the settings just reloaded.
    ''' </summary>
    Private Sub VerbindungenFreigeben()
        ' The new, unopened objects report Closed, so the State checks in SQLDBConnectionPrüfung
        ' and ACCDBConnectionPrüfung rebuild the connections; ic is left as it is.
        If sc IsNot Nothing Then sc.Close()
        If mc IsNot Nothing Then mc.Close()
        sc = New System.Data.SqlClient.SqlConnection
        mc = New System.Data.OleDb.OleDbConnection
    End Sub
    Private Function EA_OLEDBConnectionPrüfung() As Boolean
        Try
            ' MDB_Path only decides whether this check runs; the connection itself opens
            ' easylogTMP.mdb in the program directory.
            If MDB_Path.Length = 0 Then
                Return False
            End If
            If ic.State = ConnectionState.Open Then Return True
            ic = createOLEDBConnection(OLECSt.Replace("##DBURI##", Application.StartupPath & "\easylogTMP.mdb"))
            Try
                If ic.State = ConnectionState.Closed Then
                    ic.Open()
                End If
            Catch ex As Exception
                Return False
            End Try
            If ic.State = ConnectionState.Open Then
                ConnectionEstablished = True
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function ACCDBConnectionPrüfung() As Boolean
        Try
            If WWS_Path.Length = 0 Then
                Return False
            End If
            If mc.State = ConnectionState.Open Then Return True
            ' Uses the same OLE DB template as ic, but with the configured WWS file path.
            mc = createOLEDBConnection(OLECSt.Replace("##DBURI##", WWS_Path))
            Try
                If mc.State = ConnectionState.Closed Then
                    mc.Open()
                End If
            Catch ex As Exception
                Return False
            End Try
            If mc.State = ConnectionState.Open Then
                ConnectionEstablished = True
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Fensterverwaltung"
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Fensterposition und Gruppierungen sichern
            Try
                ' The filter is cleared before saving, so the stored layout does not bring an
                ' active filter back on the next start.
                gvLieferscheine.ActiveFilterString = ""
                gvLieferscheine.SaveLayoutToXml(Application.StartupPath & "\layoutL.xml")
            Catch ex As Exception

            End Try

            'Backup
            dtBearbeiten.TableName = "Lieferscheine"
            Try
                ' The backup name is xmlPath followed by year, two-digit month, day, hour and
                ' minute, so two closes in the same minute write to the same file; xmlPath needs
                ' its own trailing separator.
                dtBearbeiten.WriteXml(xmlPath & Now.Year.ToString & Now.Month.ToString.PadLeft(2, "0"c) & Now.Day.ToString.PadLeft(2, "0"c) & Now.Hour.ToString.PadLeft(2, "0"c) & Now.Minute.ToString.PadLeft(2, "0"c) & ".xml")
            Catch ex As Exception

            End Try
            'In DB speichern
            Dim sErr As String = ""
            ' A failed save asks the user: Yes writes ERRSTATE.xml, replacing any earlier one, and
            ' lets the form close; No cancels the close. If DTinDB throws instead, the outer Catch
            ' lets the form close without asking.
            If Not DTinDB(sErr) Then
                If XtraMessageBox.Show("Speichern fehlgeschlagen. Trotzdem beenden?", "Speichern fehlgeschlagen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    Try
                        dtBearbeiten.WriteXml(xmlPath & "ERRSTATE.xml")
                    Catch ex As Exception

                    End Try
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            'Fensterposition wiederherstellen
            gvLieferscheine.SaveLayoutToStream(LayoutDesigner)
            If IO.File.Exists(Application.StartupPath & "\layoutL.xml") Then gvLieferscheine.RestoreLayoutFromXml(Application.StartupPath & "\layoutL.xml")
        Catch ex As Exception

        End Try

    End Sub
    Private Sub frmMain_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        Try
            ' The tray icon is shown only while the window is minimized; the taskbar entry stays
            ' visible in both branches.
            If Me.WindowState = FormWindowState.Minimized Then
                NotifyIconV.Visible = True
                Me.ShowInTaskbar = True
            Else
                NotifyIconV.Visible = False
                Me.ShowInTaskbar = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub NotifyIconV_DoubleClick(sender As Object, e As System.EventArgs) Handles NotifyIconV.DoubleClick
        Try
            ' Restoring the window raises Resize, which hides the tray icon again.
            Me.WindowState = FormWindowState.Normal
        Catch ex As Exception

        End Try
    End Sub

    Private Sub bbiBeenden_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiBeenden.ItemClick
        Try
            ' Close raises FormClosing, so the layout save, the backup and the database save run
            ' here as well.
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub
#End Region

    'LIVE UPDATES
    Private Sub TimerV_Tick(sender As System.Object, e As System.EventArgs) Handles TimerV.Tick
        Try
            ' If lastChange is 10:00, a tick at 10:01:30 does nothing and a tick at 10:02:30 calls
            ' DatenAbrufen; how often the check runs depends on the timer's interval.
            If lastChange.AddMinutes(2) < Now Then 'Alle 2 Minuten die Daten aktualisieren um immer auf aktuellem Stand zu sein
                DatenAbrufen()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
