' Sets up the main form when it is constructed, in a fixed order. It loads settings, builds the
' delivery-note table and its line-item table, and links them so the grid shows line items under
' each note. It then fills the lookups and checks the database connection, stopping early if that
' check fails. Only after a successful check does it prepare the xml folder, offer to restore a
' saved state, start the timer and fetch data.
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Inputbox As New frmInputVal()
    ''' <summary>
    ''' When True the constructor checks the SQL connection, otherwise the Access one.
    ''' </summary>
    Private UseWWSSQL As Boolean = True
    Private SQL_Server As String = ""
    Private SQL_DB As String = ""
    Private SQL_DBUser As String = ""
    Private SQL_DBPass As String = ""
    Private WWS_Path As String = ""
    Private MDB_Path As String = ""
    Private CSV_Path As String = ""
    Private xmlPath As String = ""
    Private DHL_Abnr_National As String = ""
    Private DHL_Abnr_International As String = ""
    Private DHL_Abnr_Europaket As String = ""
    Private OverrideLimitation As Boolean = False


    Private ConnectionEstablished As Boolean = False
    Private IsWorking As Boolean = False
    Private lastChange As Date

    Private components As System.ComponentModel.IContainer

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Text = "TORDENOR-Übernahme V." & Application.ProductVersion
        EinstellungenLaden()

        PrepareDTBearbeiten()
        PrepareDTBearbeitenDetail()

        ' The relation ties each Lieferscheine row to its Warenposition rows by LsNr. If adding
        ' the tables or the relation throws, for example because a table name or LsNr column is
        ' missing, the grid gets the flat note table with no detail level.
        Try
            Dim ds As New DataSet
            ds.Tables.Add(dtBearbeiten)
            ds.Tables.Add(dtBearbeitenDetail)
            ds.Relations.Add("Level1",
                           ds.Tables("Lieferscheine").Columns("LsNr"),
                           ds.Tables("Warenposition").Columns("LsNr"))
            gcLieferscheine.DataSource = ds.Tables("Lieferscheine")
        Catch ex As Exception
            gcLieferscheine.DataSource = dtBearbeiten
        End Try



        ' A count under 15 only shows a warning, and construction continues.
        Dim aufbereitet As Integer = PrepareEAdtALL()
        If aufbereitet < 15 Then MessageBox.Show("Beim Aufbereiten der DHL-Services-Tabellen ist ein Fehler aufgetreten.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        GLUEsFüllen()


        For i As Integer = 0 To gvLieferscheine.Columns.Count - 1
            gvLieferscheine.Columns(i).BestFit()
        Next

        ' A failed check exits here, so xmlPath stays empty, no restore is offered, the timer
        ' stays off and no data is fetched.
        If UseWWSSQL Then
            If Not SQLDBConnectionPrüfung() Then
                XtraMessageBox.Show("Es konnte keine WWS-SQL-DB-Verbindung hergestellt werden. Bitte prüfen Sie Ihre Einstellungen", "Keine Verbindung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            If Not ACCDBConnectionPrüfung() Then
                XtraMessageBox.Show("Es konnte keine WWS-Access-DB-Verbindung hergestellt werden. Bitte prüfen Sie Ihre Einstellungen", "Keine Verbindung", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        ' A startup folder of C:\App becomes C:\App\xml\. Errors while creating the folder are
        ' ignored.
        xmlPath = Application.StartupPath
        If Not xmlPath.EndsWith("\") Then xmlPath &= "\"
        xmlPath &= "xml\"
        Try
            If Not IO.Directory.Exists(xmlPath) Then IO.Directory.CreateDirectory(xmlPath)
        Catch ex As Exception

        End Try

        If IO.File.Exists(xmlPath & "ERRSTATE.xml") Then
            If XtraMessageBox.Show("Beim letzten Programmende konnte nicht gespeichert werden. Möchten Sie den letzten Stand wiederherstellen?", "Bitte bestätigen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The saved rows are read in before DatenAbrufen runs below.
                dtBearbeiten.ReadXml(xmlPath & "ERRSTATE.xml")
                ' The file is renamed so the question is not asked again at the next start. Month,
                ' day, hour and minute are padded to two digits, so month 3 becomes 03. A file of
                ' that name, from a restore within the same minute, holds an older state that was
                ' restored into the one read here, and is replaced. If the user answers No,
                ' ERRSTATE.xml stays and the question comes back next time.
                Dim ziel As String = xmlPath & "ERRSTATE_" & Now.Year.ToString() & Now.Month.ToString().PadLeft(2, "0"c) & Now.Day.ToString().PadLeft(2, "0"c) & Now.Hour.ToString().PadLeft(2, "0"c) & Now.Minute.ToString().PadLeft(2, "0"c) & ".xml"
                ' File.Delete does nothing when the file is absent, so it only clears an earlier
                ' file from the same minute.
                IO.File.Delete(ziel)
                IO.File.Move(xmlPath & "ERRSTATE.xml", ziel)
            End If
        End If

        TimerV.Enabled = True
        DatenAbrufen()
        ' Rows whose Verfahren is 53 get SetRowDTBearbeitenDetail with 6, rows with 54 get it with
        ' 1, and all other rows are skipped.
        For Each row As DataRow In dtBearbeiten.Rows
            Select Case row("Verfahren")
                Case 53
                    SetRowDTBearbeitenDetail(row("LsNr"), 6)
                Case 54
                    SetRowDTBearbeitenDetail(row("LsNr"), 1)
            End Select

        Next

    End Sub

End Class
