Imports Mono.Data.Sqlite
Imports TORDENOR
Imports WwsServer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs that the program opens, from a timer on the test's own thread, so no
''' test waits on the screen: each answer gets the topmost modal form in turn. A dialog that no
''' answer is left for is closed with Cancel after a moment and its caption kept in Unexpected.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly busy As New HashSet(Of Form)
    Private waiting As Integer
    Public ReadOnly Unexpected As New List(Of String)
    ''' <summary>The captions of the dialogs answered, in turn.</summary>
    Public ReadOnly Seen As New List(Of String)

    Public ReadOnly Property Pending As Integer
        Get
            Return answers.Count
        End Get
    End Property
    Private WithEvents Tmr As New Timer With {.Interval = 50}

    Public Sub New(ParamArray answer() As Action(Of Form))
        For Each a In answer
            answers.Enqueue(a)
        Next
        Tmr.Start()
    End Sub

    Private Sub Tmr_Tick(sender As Object, e As EventArgs) Handles Tmr.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse busy.Contains(f) Then Return
        If answers.Count = 0 Then
            waiting += 1
            If waiting < 40 Then Return
            Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Unexpected.Add(f.Text & If(fi Is Nothing, "", ": " & CStr(fi.GetValue(f))))
            f.DialogResult = DialogResult.Cancel
            Return
        End If
        Dim a = answers.Dequeue()
        Seen.Add(f.Text)
        busy.Add(f)
        f.BeginInvoke(Sub()
                          a(f)
                          busy.Remove(f)
                      End Sub)
    End Sub

    ''' <summary>Answers the dialog with r, as its button would.</summary>
    Public Shared Function Answer(r As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = r
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tmr.Stop()
    End Sub
End Class

''' <summary>
''' The program's folder as its code sees it (Application.StartupPath) with a fresh INI there, and
''' optionally the WWS stand-in on a free loopback port over a new seeded SQLite file.
''' </summary>
Public Class Wws
    Implements IDisposable
    Public ReadOnly Folder As String = Application.StartupPath
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "tordenor-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Db As String = Path.Combine(Work, "wws.db")
    Public Server As TdsServer
    Private ReadOnly Started As New List(Of frmMain)

    Public Sub New(Optional route As String = "SQL")
        Clean()
        If route = "" Then Return
        Directory.CreateDirectory(Path.Combine(Work, "CSV"))
        IniWrite("Allgemein", "CSVPfad", Path.Combine(Work, "CSV"))
        IniWrite("Datenbank", "MDBPfad", Path.Combine(Work, "easylog.mdb"))
        If route = "SQL" Then
            Server = TdsServer.Start(0, Db)
            SetServer("localhost," & Server.Port)
        ElseIf route = "Access" Then
            TdsServer.Seed(Db)
            IniWrite("Allgemein", "SQL", "0")
            IniWrite("Datenbank", "WWSPfad", Db)
        End If
    End Sub

    ''' <summary>A start of the program, as in a new process: no connection or table of the last one.</summary>
    Public Function Start(Optional show As Boolean = True) As frmMain
        sc = New SqlClient.SqlConnection
        mc.Close()
        dtBearbeiten = New DataTable
        dtBearbeitenDetail = New DataTable
        Start = New frmMain
        Started.Add(Start)
        If show Then Start.Show()
    End Function

    Public Sub SetServer(server As String)
        IniWrite("Datenbank", "Server", server)
        IniWrite("Datenbank", "Datenbank", "WWS")
        IniWrite("Datenbank", "DBUser", "tordenor")
        IniWrite("Datenbank", "DBPass", "geheim")
    End Sub

    ''' <summary>Reads the WWS file (or another) directly, to see what the program wrote.</summary>
    Public Function Query(sql As String, Optional file As String = Nothing) As DataTable
        Dim dt As New DataTable
        Using c As New SqliteConnection("Data Source=" & If(file, Db))
            c.Open()
            dt.Load(New SqliteCommand(sql, c).ExecuteReader())
        End Using
        Return dt
    End Function

    Public Function Xml(name As String) As String
        Return Path.Combine(Folder, "xml", name)
    End Function

    Private Sub Clean()
        File.Delete(Path.Combine(Folder, "TORDENOR.ini"))
        File.Delete(Path.Combine(Folder, "layoutL.xml"))
        For Each d In {"xml", "CSV"}
            If Directory.Exists(Path.Combine(Folder, d)) Then Directory.Delete(Path.Combine(Folder, d), True)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' frmMain leaves its components to the process end: its refresh timer must not reach the next test.
        For Each f In Started
            f.TimerV.Stop()
        Next
        If Server IsNot Nothing Then Server.Stop()
        SqlClient.SqlConnection.ClearAllPools()
        Clean()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
    End Sub
End Class

