Imports System.Threading
Imports TORDENOR

''' <summary>The program's start: one instance only, and the settings read at start.</summary>
Public Class StartTests
    <Fact>
    Public Sub SecondStart_EndsAtOnceWhileTheFirstRuns()
        ' The settings file sits next to the program's assembly with the extension .ini. It is
        ' deleted first, so its appearance signals that the first instance has started.
        Dim exe As String = GetType(frmMain).Assembly.Location
        Dim ini As String = Path.ChangeExtension(exe, "ini")
        File.Delete(ini)
        Dim launcher As String = Path.Combine(Path.GetDirectoryName(exe), "TORDENOR")
        Dim first As Process = Process.Start(New ProcessStartInfo(launcher, """" & exe & """") With {.UseShellExecute = False})
        Try
            Dim until As Date = Now.AddSeconds(60)
            ' Poll for up to 60 seconds, then allow one more second before checking that the first
            ' instance is still running.
            While Not File.Exists(ini) AndAlso Now < until
                Thread.Sleep(200)
            End While
            Thread.Sleep(1000)
            Assert.False(first.HasExited)
            Dim second As Process = Process.Start(New ProcessStartInfo(launcher, """" & exe & """") With {.UseShellExecute = False})
            ' The second start must end on its own within 30 seconds with exit code 0, and the
            ' first instance must still be running afterwards.
            Assert.True(second.WaitForExit(30000))
            Assert.Equal(0, second.ExitCode)
            Assert.False(first.HasExited)
        Finally
            ' Killing and waiting first means the files below are deleted only after the process
            ' is gone.
            first.Kill()
            first.WaitForExit()
            File.Delete(ini)
            Directory.Delete(Path.Combine(Path.GetDirectoryName(exe), "CSV"), True)
        End Try
    End Sub

    <Fact>
    Public Sub Settings_EmptyCsvPathBecomesProgramFolderCsvAndIsWrittenBack()
        Using w As New Wws(""), d As New Dialogs(Dialogs.Answer(DialogResult.OK)), f As frmMain = w.Start()
            Dim csv As String = Path.Combine(Application.StartupPath, "CSV")
            ' The derived folder must be written back to the settings and must also exist on disk.
            Assert.Equal(csv, IniRead("Allgemein", "CSVPfad"))
            Assert.True(Directory.Exists(csv))
        End Using
    End Sub

    <Fact>
    Public Sub Tray_MinimizedShowsTheIcon_DoubleClickRestores()
        ' Minimizing is the window manager's work: the test brings one to its X screen.
        Dim wm As Process = Process.Start(New ProcessStartInfo("openbox") With {.UseShellExecute = False})
        Try
            Using w As New Wws(), d As New Dialogs(), f As frmMain = w.Start()
                Thread.Sleep(1000)
                f.WindowState = FormWindowState.Minimized
                Dim until As Date = Now.AddSeconds(5)
                ' DoEvents pumps messages so the form's handlers run. The loop gives up after five
                ' seconds, and the assertion then reports the failure.
                While Not f.NotifyIconV.Visible AndAlso Now < until
                    Application.DoEvents()
                End While
                Assert.True(f.NotifyIconV.Visible)
                ' OnDoubleClick is not public on NotifyIcon, so reflection raises the double-click
                ' without a real mouse.
                GetType(NotifyIcon).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.NotifyIconV, {EventArgs.Empty})
                until = Now.AddSeconds(5)
                While f.NotifyIconV.Visible AndAlso Now < until
                    Application.DoEvents()
                End While
                Assert.Equal(FormWindowState.Normal, f.WindowState)
                Assert.False(f.NotifyIconV.Visible)
            End Using
        Finally
            ' Because this is in Finally, the window manager is stopped even when an assertion
            ' fails.
            wm.Kill()
        End Try
    End Sub
End Class
