' Starts the Windows Forms application as a single instance and provides shared helpers for the
' rest of the program. The helpers probe SQL Server and OLE DB connection strings, read query
' results into DataTables and run write statements. They also convert possibly null database
' values to plain types and read and write INI settings through the Win32 profile API. Fixed
' lookup tables of shipping procedures, products, services and package carriers are built in
' memory, and a four-digit code is derived from the current date. State lives in public module
' fields (connections, DataTables, the main form) that any part of the program can read or
' replace.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Module modMain
    Public debugmode As Boolean = False
    Public SQLConnected As Boolean = False
    Public dtLieferscheine As New DataTable
    Public dtBearbeiten As New DataTable
    Public dtBearbeitenDetail As New DataTable
    Public Const OLECSt As String = "Provider=Microsoft.JET.OLEDB.4.0;Data Source=##DBURI##;User ID=Admin;Password=;"
    Public Const SQLCSt As String = "Server=###SERVER###;database=###DATABASE###;User ID=###USERID###;Pwd=###PASSWORD###;Application Name=DBaseUebernahme"
    ''' <summary>
    ''' The four shared connections are created without a connection string and left closed; a
    ''' connection string must be assigned before any of them can open.
    ''' </summary>
    Public ic As New System.Data.OleDb.OleDbConnection
    Public zdbc As New System.Data.OleDb.OleDbConnection
    Public sc As New System.Data.SqlClient.SqlConnection
    Public mc As New System.Data.OleDb.OleDbConnection
    Public dtadressen As New DataTable


    <STAThread>
    Public Sub Main()
        Try
            ' Another running process with the same executable name counts as an existing
            ' instance; then no UI starts and Main returns after restoring that instance's window.
            If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                ' Versuchen ein bereits aktives Fenster in den Vordergrund zu bringen
                Dim SomeOtherProcess As Process
                Dim ThisProcess As Process = Process.GetCurrentProcess
                For Each SomeOtherProcess In Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
                    If SomeOtherProcess.Id <> ThisProcess.Id Then
                        ' Un-minimizes the first other instance found; the loop stops after that
                        ' one.
                        ShowWindow(SomeOtherProcess.MainWindowHandle, SW_RESTORE)
                        Exit For
                    End If
                Next
            Else
                ' Visual styles and text rendering must be set before the first form is created a
                ' few lines below.
                Application.EnableVisualStyles()
                Application.SetCompatibleTextRenderingDefault(False)
                AddHandler Application.ApplicationExit, AddressOf Application_Exit
                _mainForm = New frmMain
                'Inserting the code, to trigger the LookAndFeel stuff
                If Not String.IsNullOrEmpty(My.Settings.SkinName) Then
                    If Not String.IsNullOrEmpty(My.Settings.Palette) Then
                        UserLookAndFeel.Default.SetSkinStyle(My.Settings.SkinName, My.Settings.Palette)
                    Else
                        UserLookAndFeel.Default.SetSkinStyle(My.Settings.SkinName)
                    End If
                End If
                ' Blocks until the main form closes; everything after this runs during shutdown.
                Application.Run(_mainForm)
                ' Mono's NotifyIcon does not add itself to Me.components, so nothing else disposes it,
                ' and its finalizer at shutdown would keep the process from ending.
                _mainForm.NotifyIconV.Dispose()
                'Moved here SkinName saving, for possible prompt boxes exec from within the frmMain.FormClosing 
                My.Settings.SkinName = UserLookAndFeel.Default.SkinName
                ' The palette is stored alongside the skin so the pair restored at the next start
                ' matches.
                My.Settings.Palette = UserLookAndFeel.Default.ActiveSvgPaletteName
                My.Settings.Save()
            End If

        Catch ex As Exception
            ' Any exception escaping startup or the message loop ends here and is only shown as
            ' full text in a DevExpress message box.
            XtraMessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves settings when the application exits; Main saves again after Run returns, once the skin
    ''' values have been copied in.
    ''' </summary>
    Private Sub Application_Exit(sender As Object, e As EventArgs)
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Probes the connection string by opening and immediately closing the connection. Returns the
    ''' closed SqlConnection if the open succeeded and Nothing on any failure, so callers test for
    ''' Nothing and then open it themselves or leave that to the read and write helpers.
    ''' </summary>
    Public Function createSQLDBConnection(ConnString As String) As IDbConnection
        Try
            Dim SQLdbc As New SqlClient.SqlConnection
            SQLdbc.ConnectionString = ConnString
            Try
                SQLdbc.Open()
                If SQLdbc.State = ConnectionState.Open Then
                    SQLdbc.Close()
                    Return SQLdbc
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same probe as createSQLDBConnection but for OLE DB; a bad provider or file path yields
    ''' Nothing instead of an exception.
    ''' </summary>
    Public Function createOLEDBConnection(Connstring As String) As IDbConnection
        Try
            Dim OleDBdbc As New OleDb.OleDbConnection
            OleDBdbc.ConnectionString = Connstring
            Try
                OleDBdbc.Open()
                If OleDBdbc.State = ConnectionState.Open Then
                    OleDBdbc.Close()
                    Return OleDBdbc
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs a query and loads the result into dt, creating a new table when dt is Nothing, which
    ''' the caller sees through ByRef. The connection is opened if needed and closed after loading;
    ''' any failure returns False, leaving dt unchanged or partly loaded.
    ''' </summary>
    Public Function SQLDB_ReadToDT(ByRef idb As IDbConnection, ByRef dt As DataTable, query As String) As Boolean

        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim rd As IDataReader = Nothing
            Try
                If idb.State <> ConnectionState.Open Then
                    idb.Open()
                End If
                If Not IsNothing(rd) Then
                    rd.Close()
                End If
                cmd = New SqlClient.SqlCommand(query)
                ' Assigning the IDbConnection to SqlCommand.Connection requires idb to be a
                ' SqlConnection; any other connection type fails the conversion and the function
                ' returns False.
                cmd.Connection = idb
                rd = cmd.ExecuteReader
                If IsNothing(dt) Then
                    dt = New DataTable
                End If
                ' Clear only removes rows; existing columns stay and Load merges the reader's
                ' schema into them.
                dt.Clear()
                dt.Load(rd)
                rd.Close()
                idb.Close()
                Return True
            Catch ex As Exception
                Return False
            Finally
                ' The Finally also runs after the Return True above, so on success reader and
                ' connection are closed a second time.
                rd.Close()
                idb.Close()
            End Try
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Executes a non-query statement on a SqlConnection, opening it if needed and closing it
    ''' afterwards. On failure the full exception text goes into ErrStr, the connection is closed
    ''' and False is returned; the affected row count is not reported.
    ''' </summary>
    Public Function SQLDB_WriteToDB(ByRef idb As IDbConnection, query As String, Optional ByRef ErrStr As String = "") As Boolean
        Try
            Dim cmd As New SqlClient.SqlCommand
            If idb.State <> ConnectionState.Open Then
                idb.Open()
            End If
            cmd = New SqlClient.SqlCommand(query)
            cmd.Connection = idb
            cmd.ExecuteNonQuery()
            idb.Close()
            Return True
        Catch ex As Exception
            ErrStr = ex.ToString
            If idb IsNot Nothing Then idb.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unlike SQLDB_ReadToDT, dt must not be Nothing, since dt.Clear would throw and the function
    ''' would return False. The caller's table is emptied of rows and columns, then the ByRef
    ''' parameter is pointed to a fresh table that Fill populates, so the caller ends up holding a
    ''' different instance than it passed in.
    ''' </summary>
    Public Function OLEDB_ReadToDT(ByRef idb As IDbConnection, ByRef dt As DataTable, query As String) As Boolean
        Try
            Dim ocmd As New OleDb.OleDbCommand(query, idb)
            Dim oda As New OleDb.OleDbDataAdapter(ocmd)
            dt.Clear()
            dt.Rows.Clear()
            dt.Columns.Clear()
            dt = New DataTable
            ' Fill opens a closed connection itself and closes it again, so no explicit Open or
            ' Close is needed; an already open connection is left open.
            oda.Fill(dt)
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' OLE DB counterpart of SQLDB_WriteToDB with the same open, close and ErrStr handling; idb
    ''' must be an OleDbConnection.
    ''' </summary>
    Public Function OLEDB_WriteToDB(ByRef idb As IDbConnection, query As String, Optional ByRef ErrStr As String = "") As Boolean
        Try
            Dim ocmd As New OleDb.OleDbCommand
            If idb.State <> ConnectionState.Open Then
                idb.Open()
            End If
            ocmd = New OleDb.OleDbCommand(query)
            ocmd.Connection = idb
            ocmd.ExecuteNonQuery()
            idb.Close()
            Return True
        Catch ex As Exception
            ErrStr = ex.ToString
            If idb IsNot Nothing Then idb.Close()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Nothing and DBNull both map to an empty string. If CStr fails, the empty Catch leaves the
    ''' result at its default Nothing rather than an empty string.
    ''' </summary>
    Public Function NINS(ByVal txt) As String
        ' Null in String
        Try
            If IsNothing(txt) Then
                NINS = ""
            Else
                If IsDBNull(txt) Then
                    NINS = ""
                Else
                    NINS = CStr(txt)
                End If
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Nothing, DBNull and anything CInt cannot convert all give 0, so 0 cannot be told apart from
    ''' a missing value. CInt rounds halves to the nearest even integer, e.g. 2.5 becomes 2 and 3.5
    ''' becomes 4.
    ''' </summary>
    Public Function NINI(ByVal wert) As Integer
        ' Null in Integer
        Try
            If IsNothing(wert) Then
                NINI = 0
            Else
                If IsDBNull(wert) Then
                    NINI = 0
                Else
                    NINI = CInt(wert)
                End If
            End If
        Catch ex As Exception
            NINI = 0
        End Try
    End Function
    ''' <summary>
    ''' Double version of NINI: Nothing, DBNull and unconvertible input all give 0.0.
    ''' </summary>
    Public Function NIND(ByVal wert) As Double
        Try
            If IsNothing(wert) Then
                NIND = 0.0
            Else
                If IsDBNull(wert) Then
                    NIND = 0.0
                Else
                    NIND = CDbl(wert)
                End If
            End If
        Catch ex As Exception
            NIND = 0.0
        End Try
    End Function
    ''' <summary>
    ''' Nothing and DBNull give the fixed date constructed below, while an unconvertible value gives
    ''' Nothing, which for a Date is the minimum date value; callers can therefore tell missing
    ''' input from invalid input.
    ''' </summary>
    Public Function NINT(ByVal wert) As Date
        Try
            If IsNothing(wert) Then
                NINT = New Date(1980, 1, 1)
            Else
                If IsDBNull(wert) Then
                    NINT = New Date(1980, 1, 1)
                Else
                    NINT = CDate(wert)
                End If
            End If
        Catch ex As Exception
            NINT = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads one key through GetPrivateProfileStringA into a 1024-character buffer of spaces, so
    ''' longer values are cut. An empty IPath means the INI file named after the product in the
    ''' startup folder. An empty or missing value returns DefValue, because the API itself is given
    ''' an empty default.
    ''' </summary>
    Function IniRead(Section As String, Key As String, Optional ByVal DefValue As String = "", Optional ByVal IPath As String = "") As String
        Try
            Dim sbuffer As String
            If IPath.Length = 0 Then
                IPath = Application.StartupPath + "\" + Application.ProductName + ".ini"
            End If
            sbuffer = Space(1024)
            GetPrivateProfileString(Section, Key, "", sbuffer, 1024, IPath)
            ' Strips the trailing padding spaces; the next line then removes one further final
            ' character.
            While InStrRev(sbuffer, " ") = Len(sbuffer)
                sbuffer = Mid(sbuffer, 1, Len(sbuffer) - 1)
            End While
            sbuffer = Mid(sbuffer, 1, Len(sbuffer) - 1)
            If sbuffer.Length = 0 Then
                sbuffer = DefValue
            End If
            IniRead = sbuffer
        Catch ex As Exception
            ' On error the user sees a German message box and an empty string is returned instead
            ' of DefValue.
            MessageBox.Show("Fehler beim Lesen der Einstellungen", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            IniRead = ""
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding True or False; the Win32
    ''' return value is ignored, so True only means no exception was raised.
    ''' </summary>
    Function IniWrite(Section As String, Key As String, Value As String, Optional ByVal IPath As String = "")
        Try
            If IPath.Length = 0 Then
                IPath = Application.StartupPath + "\" + Application.ProductName + ".ini"
            End If
            WritePrivateProfileString(Section, Key, Value, IPath)
            IniWrite = True
        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der Einstellungen", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            IniWrite = False
        End Try
    End Function

    ''' <summary>
    ''' The ANSI variants are declared, so sections, keys and values pass through the system code
    ''' page.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias _
"GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, _
ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Integer '//nCmdShow: [ 0 - 9 ] see MSDN.
#Region "Public Startup"
    ''' <summary>
    ''' Set in Main before Application.Run and read afterwards to dispose the tray icon.
    ''' </summary>
    Public _mainForm As TORDENOR.frmMain = Nothing
#End Region
    ''' <summary>
    ''' Win32 show command that restores a minimized window to its previous size and position.
    ''' </summary>
    Private Const SW_RESTORE As Integer = 9
    Public EA_dtVerfahren As New DataTable
    Public EA_dtProdukte As New DataTable
    Public EA_dtServices As New DataTable
    Public EA_dtKolliträger As New DataTable
    ''' <summary>
    ''' Builds all four lookup tables and returns a bit mask of those that succeeded: 1 procedures,
    ''' 2 products, 4 services, 8 carriers. All succeeding gives 15; 13 (1+4+8) would mean only the
    ''' product table failed.
    ''' </summary>
    Public Function PrepareEAdtALL() As Integer
        Dim i As Integer = 0
        Try
            ' The calls run in this order and each runs even if an earlier one failed, because
            ' they report failure by returning False rather than throwing.
            If PrepareEAdtV() Then i += 1
            If PrepareEAdtP() Then i += 2
            If PrepareEAdtS() Then i += 4
            If PrepareEAdtK() Then i += 8
            Return i
        Catch ex As Exception
            Return i
        End Try
    End Function
    ''' <summary>
    ''' Each Prepare function replaces its public table with a new instance instead of refilling it,
    ''' so references taken earlier still point to the old table. Columns added without a type are
    ''' String columns.
    ''' </summary>
    Public Function PrepareEAdtV() As Boolean
        Try
            EA_dtVerfahren = New DataTable
            EA_dtVerfahren.Columns.Add("ID", GetType(Integer))
            EA_dtVerfahren.Columns.Add("Verfahren")

            Dim newRow As DataRow
            newRow = EA_dtVerfahren.NewRow
            newRow("ID") = 1
            newRow("Verfahren") = "NATIONAL"
            EA_dtVerfahren.Rows.Add(newRow)

            newRow = EA_dtVerfahren.NewRow
            ' The Verfahren names here reappear as Kategorie values in the services table, which
            ' links each service to a procedure by text rather than by ID.
            newRow("ID") = 53
            newRow("Verfahren") = "INTERNATIONAL"
            EA_dtVerfahren.Rows.Add(newRow)

            newRow = EA_dtVerfahren.NewRow
            newRow("ID") = 54
            newRow("Verfahren") = "DHL EUROPAKET"
            EA_dtVerfahren.Rows.Add(newRow)


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function PrepareEAdtP() As Boolean
        Try
            EA_dtProdukte = New DataTable
            EA_dtProdukte.Columns.Add("ID", GetType(Integer))
            EA_dtProdukte.Columns.Add("Produkt")
            EA_dtProdukte.Columns.Add("Kategorie")

            Dim newRow As DataRow
            newRow = EA_dtProdukte.NewRow
            ' The products table holds only this single row with ID 0 and empty text.
            newRow("ID") = 0
            newRow("Produkt") = ""
            newRow("Kategorie") = ""
            EA_dtProdukte.Rows.Add(newRow)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function PrepareEAdtS() As Boolean
        Try
            EA_dtServices = New DataTable
            EA_dtServices.Columns.Add("ID", GetType(Integer))
            EA_dtServices.Columns.Add("Service")
            EA_dtServices.Columns.Add("Kategorie")

            Dim newRow As DataRow
            newRow = EA_dtServices.NewRow
            ' This ID 0 row has empty text and belongs to no category.
            newRow("ID") = 0
            newRow("Service") = ""
            newRow("Kategorie") = ""
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            ' The same service name appears under several categories with different IDs, e.g.
            ' Sperrgut is 113 under NATIONAL and 5306 under INTERNATIONAL, so a lookup needs the
            ' ID or the pair of name and category.
            newRow("ID") = 113
            newRow("Service") = "Sperrgut"
            newRow("Kategorie") = "NATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 114
            newRow("Service") = "Nachnahme"
            newRow("Kategorie") = "NATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 119
            newRow("Service") = "Transportversicherung - bis 2.500 EUR"
            newRow("Kategorie") = "NATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 120
            newRow("Service") = "Transportversicherung - bis 25.000 EUR"
            newRow("Kategorie") = "NATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 132
            newRow("Service") = "Vorausverfügung"
            newRow("Kategorie") = "NATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5306
            newRow("Service") = "Sperrgut"
            newRow("Kategorie") = "INTERNATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5309
            newRow("Service") = "Rückschein"
            newRow("Kategorie") = "INTERNATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5311
            newRow("Service") = "Nachnahme"
            newRow("Kategorie") = "INTERNATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5313
            newRow("Service") = "Vorausverfügung"
            newRow("Kategorie") = "INTERNATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5398
            newRow("Service") = "Transportversicherung - bis 2.500 EUR"
            newRow("Kategorie") = "INTERNATIONAL"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5399
            newRow("Service") = "Transportversicherung - bis 25.000 EUR"
            newRow("Kategorie") = "INTERNATIONAL"
            EA_dtServices.Rows.Add(newRow)


            newRow = EA_dtServices.NewRow
            newRow("ID") = 5410
            newRow("Service") = "Frankatur DDU (Frei Haus exkl. Zollabfertigung, Zölle und Steuern)"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5411
            newRow("Service") = "Frankatur DDP (Frei Haus inkl. Zollabfertigung, Zölle und Steuern)"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5412
            newRow("Service") = "Frankatur DXV (Frei Haus inkl. Zollabfertigung, Zölle exkl. Steuern)"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5413
            newRow("Service") = "Frankatur DDX (Frei Haus inkl. Zollabfertigung, exkl. Zölle und Steuern)"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5414
            newRow("Service") = "Frankatur CPT (Frei Haus nur innerhalb EU)"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)


            newRow = EA_dtServices.NewRow
            newRow("ID") = 5498
            newRow("Service") = "Transportversicherung - bis 2.500 EUR"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)

            newRow = EA_dtServices.NewRow
            newRow("ID") = 5499
            newRow("Service") = "Transportversicherung - bis 25.000 EUR"
            newRow("Kategorie") = "DHL EUROPAKET"
            EA_dtServices.Rows.Add(newRow)


            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function PrepareEAdtK() As Boolean
        Try
            EA_dtKolliträger = New DataTable
            EA_dtKolliträger.Columns.Add("ID", GetType(Integer))
            EA_dtKolliträger.Columns.Add("Kolliträger")
            EA_dtKolliträger.Columns.Add("Kategorie")

            Dim newRow As DataRow
            newRow = EA_dtKolliträger.NewRow
            ' Unlike the blank ID 0 rows of the other tables, ID 0 here is a named entry; all
            ' carrier rows use a category that is not one of the procedure names.
            newRow("ID") = 0
            newRow("Kolliträger") = "Paket"
            newRow("Kategorie") = "DHL EUROPLUS"
            EA_dtKolliträger.Rows.Add(newRow)

            newRow = EA_dtKolliträger.NewRow
            newRow("ID") = 16
            newRow("Kolliträger") = "Palette/Europalette"
            newRow("Kategorie") = "DHL EUROPLUS"
            EA_dtKolliträger.Rows.Add(newRow)

            newRow = EA_dtKolliträger.NewRow
            newRow("ID") = 19
            newRow("Kolliträger") = "Sonstige Paletten"
            newRow("Kategorie") = "DHL EUROPLUS"
            EA_dtKolliträger.Rows.Add(newRow)


            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Derives a four-character numeric string from today's date, so it changes daily and is the
    ''' same on every machine showing the same date.
    ''' </summary>
    Public Function GetGeheimcode() As String
        Try
            Dim Geheimcode As String = ""
            Dim Tag As Integer = Now.Day
            Dim Monat As Integer = Now.Month
            ' Takes the last two digits of the year from its four-digit string form.
            Dim Jahr As Integer = CInt(Now.Year.ToString.Substring(2, 2))
            ' With day 1 to 31, month 1 to 12 and a two-digit year 0 to 99 the sum lies between
            ' 1003 and 5890, so it always has exactly four digits for the substrings below.
            Dim returnvalue As Long = (Tag * 21) + (Monat * 72) + ((Jahr + 26) * 35)
            ' Reorders the digits as fourth, second, first, third. Example: day 15, month 6, year
            ' ending in 24 gives 315 + 432 + 1750 = 2497, which becomes 7429.
            Geheimcode = returnvalue.ToString.Substring(3, 1) & returnvalue.ToString.Substring(1, 1) & returnvalue.ToString.Substring(0, 1) & returnvalue.ToString.Substring(2, 1)
            If Geheimcode.Length > 0 Then
                Return Geheimcode
            Else
                Return "1234567890qwertzuiop"
            End If
        Catch ex As Exception
            Return "qwertzuiop1234567890"
        End Try
    End Function
End Module
