' Stand-in for the WWS SQL Server: a TDS 7.4 server on loopback that runs SqlClient's SQL batches on a SQLite file.
Public Class TdsServer
    ' Latin1_General_CI_AS, code page 1252.
    Private Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}
    Private ReadOnly Listener As TcpListener
    Private ReadOnly Db As SqliteConnection
    Private ReadOnly Clients As New List(Of TcpClient)
    Public ReadOnly Property Port As Integer

    ''' <summary>Listens on 127.0.0.1:port (0 = a free port, see Port); a new or empty dbFile gets wws.sql first.</summary>
    Public Shared Function Start(port As Integer, dbFile As String) As TdsServer
        Seed(dbFile)
        Return New TdsServer(port, dbFile)
    End Function

    Private Sub New(port As Integer, dbFile As String)
        Db = New SqliteConnection("Data Source=" & dbFile)
        Db.Open()
        Listener = New TcpListener(IPAddress.Loopback, port)
        Listener.Start()
        Me.Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Call New Thread(AddressOf AcceptLoop) With {.IsBackground = True}.Start()
    End Sub

    ''' <summary>Creates the WWS tables with their sample rows (wws.sql) in dbFile unless it already holds tables.</summary>
    Public Shared Sub Seed(dbFile As String)
        Using c As New SqliteConnection("Data Source=" & dbFile), cmd = c.CreateCommand()
            c.Open()
            cmd.CommandText = "SELECT COUNT(*) FROM sqlite_master"
            If CLng(cmd.ExecuteScalar()) > 0 Then Return
            Using r As New StreamReader(GetType(TdsServer).Assembly.GetManifestResourceStream("wws.sql"))
                cmd.CommandText = r.ReadToEnd()
            End Using
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Stops listening, drops the open connections and closes the database file.</summary>
    Public Sub [Stop]()
        Listener.Stop()
        SyncLock Clients
            For Each c In Clients
                c.Close()
            Next
        End SyncLock
        SyncLock Db
            Db.Close()
        End SyncLock
    End Sub

    Private Sub AcceptLoop()
        Try
            Do
                Dim c = Listener.AcceptTcpClient()
                SyncLock Clients
                    Clients.Add(c)
                End SyncLock
                Call New Thread(Sub() Serve(c)) With {.IsBackground = True}.Start()
            Loop
        Catch ex As Exception ' listener stopped
        End Try
    End Sub

    ' One connection: PRELOGIN, LOGIN7, then SQL batches until the client goes.
    Private Sub Serve(c As TcpClient)
        Dim s = c.GetStream(), size = 4096, type As Byte, status As Byte
        Try
            Do
                Dim msg = ReadMessage(s, type, status)
                If msg Is Nothing Then Exit Do
                Dim m As New MemoryStream, w As New BinaryWriter(m, Encoding.Unicode)
                ' A pooled connection asks for a reset; there is no session state to reset, so just acknowledge it.
                If (status And &H18) <> 0 Then Tok(w, &HE3, {18, 0, 0})
                Select Case type
                    Case 18 ' PRELOGIN: VERSION 15.0.2000, ENCRYPTION not supported, INSTOPT ok, MARS off
                        w.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0})
                    Case 16 ' LOGIN7: any login; the database asked for is the one there is
                        size = BitConverter.ToInt32(msg, 8)
                        Dim dbName = Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, 68), BitConverter.ToUInt16(msg, 70) * 2)
                        Tok(w, &HE3, {1}, BVar(dbName), BVar("master"))
                        Tok(w, &HE3, {7, 5}, Collation, {0})
                        Tok(w, &HAD, {1, &H74, 0, 0, 4}, BVar("WwsServer"), {15, 0, 7, &HD0})
                        Tok(w, &HE3, {4}, BVar(size.ToString()), BVar("4096"))
                        Done(w, 0, 0, 0)
                    Case 1 ' SQL batch: ALL_HEADERS, then the UCS-2 text
                        Dim h = BitConverter.ToInt32(msg, 0)
                        Run(w, Encoding.Unicode.GetString(msg, h, msg.Length - h))
                    Case 6 ' ATTENTION: the answer has gone already, so only acknowledge
                        Done(w, &H20, 0, 0)
                    Case Else
                        Fail(w, "Nachrichtentyp " & type & " wird nicht unterstützt")
                End Select
                Send(s, m.ToArray(), size)
            Loop
        Catch ex As Exception ' connection dropped or server stopped
        Finally
            SyncLock Clients
                Clients.Remove(c)
            End SyncLock
            c.Close()
        End Try
    End Sub

    ' Runs the batch on SQLite: each result set as COLMETADATA, ROWs, DONE(count); then a final DONE with the rows changed.
    Private Sub Run(w As BinaryWriter, sql As String)
        Dim m As New MemoryStream, t As New BinaryWriter(m, Encoding.Unicode)
        Try
            SyncLock Db
                Using cmd As New SqliteCommand(ToSqlite(sql), Db), r = cmd.ExecuteReader()
                    Dim sets = 0
                    Do
                        If r.FieldCount > 0 Then
                            Rows(t, r)
                            sets += 1
                        End If
                    Loop While r.NextResult()
                    r.Close()
                    If sets = 0 AndAlso r.RecordsAffected >= 0 Then Done(t, &H10, 0, r.RecordsAffected) Else Done(t, 0, 0, 0)
                End Using
            End SyncLock
            w.Write(m.ToArray())
        Catch ex As Exception
            Fail(w, ex.Message)
        End Try
    End Sub

    Private Shared Sub Rows(w As BinaryWriter, r As SqliteDataReader)
        Dim n = r.FieldCount, ti(n - 1)() As Byte
        w.Write(CByte(&H81))
        w.Write(CUShort(n))
        For i = 0 To n - 1
            Select Case Type.GetTypeCode(r.GetFieldType(i))
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32 : ti(i) = {&H26, 4}  ' INTN
                Case TypeCode.Int64 : ti(i) = {&H26, 8}
                Case TypeCode.Single, TypeCode.Double, TypeCode.Decimal : ti(i) = {&H6D, 8} ' FLTN
                Case TypeCode.DateTime : ti(i) = {&H6F, 8} ' DATETIMEN
                Case Else : ti(i) = New Byte() {&HE7, &H40, &H1F}.Concat(Collation).ToArray() ' NVARCHAR(4000)
            End Select
            w.Write(0)            ' user type
            w.Write(CUShort(1))   ' nullable
            w.Write(ti(i))
            w.Write(BVar(r.GetName(i)))
        Next
        Dim count = 0L
        While r.Read()
            w.Write(CByte(&HD1))
            For i = 0 To n - 1
                Dim v = r.GetValue(i)
                If IsDBNull(v) Then
                    If ti(i)(0) = &HE7 Then w.Write(UShort.MaxValue) Else w.Write(CByte(0))
                    Continue For
                End If
                If ti(i)(0) <> &HE7 Then w.Write(ti(i)(1))
                Select Case ti(i)(0) * 16 + ti(i)(1)
                    Case &H264 : w.Write(Convert.ToInt32(v))
                    Case &H268 : w.Write(Convert.ToInt64(v))
                    Case &H6D8 : w.Write(Convert.ToDouble(v))
                    Case &H6F8 ' days since 1900-01-01 and 1/300 seconds
                        Dim d = Convert.ToDateTime(v)
                        w.Write(CInt((d.Date - New Date(1900, 1, 1)).TotalDays))
                        w.Write(CInt(d.TimeOfDay.TotalMilliseconds * 0.3))
                    Case Else
                        Dim b = Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                        w.Write(CUShort(b.Length))
                        w.Write(b)
                End Select
            Next
            count += 1
        End While
        Done(w, &H11, &HC1, count)
    End Sub

    ' ERROR (class 16, so SqlClient raises SqlException with this message), then DONE with the error flag.
    Private Shared Sub Fail(w As BinaryWriter, msg As String)
        Tok(w, &HAA, BitConverter.GetBytes(50000), {1, 16}, BitConverter.GetBytes(CUShort(msg.Length)), Encoding.Unicode.GetBytes(msg), BVar("WWS"), {0}, BitConverter.GetBytes(1))
        Done(w, 2, 0, 0)
    End Sub

    Private Shared Sub Done(w As BinaryWriter, status As UShort, curCmd As UShort, count As Long)
        w.Write(CByte(&HFD))
        w.Write(status)
        w.Write(curCmd)
        w.Write(count)
    End Sub

    ' A token with a USHORT length before its parts.
    Private Shared Sub Tok(w As BinaryWriter, token As Byte, ParamArray parts As Byte()())
        w.Write(token)
        w.Write(CUShort(parts.Sum(Function(p) p.Length)))
        For Each p In parts
            w.Write(p)
        Next
    End Sub

    Private Shared Function BVar(s As String) As Byte()
        Return New Byte() {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    ' The payload of one message: its packets up to the one marked end-of-message; Nothing when the client is gone.
    Private Shared Function ReadMessage(s As Stream, ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim m As New MemoryStream, h(7) As Byte
        status = 0
        Do
            If Not ReadFull(s, h) Then Return Nothing
            type = h(0)
            status = status Or h(1)
            Dim p(h(2) * 256 + h(3) - 9) As Byte
            If Not ReadFull(s, p) Then Return Nothing
            m.Write(p, 0, p.Length)
        Loop Until (h(1) And 1) = 1
        Return m.ToArray()
    End Function

    Private Shared Function ReadFull(s As Stream, b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = s.Read(b, n, b.Length - n)
            If k = 0 Then Return False
            n += k
        End While
        Return True
    End Function

    ' The reply as tabular-result packets of at most the negotiated size.
    Private Shared Sub Send(s As Stream, data As Byte(), size As Integer)
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(size - 8, data.Length - pos)
            s.Write(New Byte() {4, If(pos + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, id And 255, 0}, 0, 8)
            s.Write(data, pos, n)
            pos += n
            id += 1
        Loop Until pos = data.Length
    End Sub
End Class

Module Program
    ' WwsServer.exe <port> <SQLite file>: serves until Enter (or until killed when there is no console input).
    Sub Main(args As String())
        Dim srv = TdsServer.Start(CInt(args(0)), args(1))
        Console.WriteLine("WWS-SQL-Server-Ersatz auf 127.0.0.1," & srv.Port & " mit " & args(1))
        If Console.ReadLine() Is Nothing Then Thread.Sleep(Timeout.Infinite)
        srv.Stop()
    End Sub
End Module
