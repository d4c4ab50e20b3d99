Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Runs the built crd5app.exe from a temporary install folder (it finds crd5.exe and crdlive.dat
''' beside itself) with Poll set to one second. Except in the test of the real editor, crd5.exe there
''' is a stand-in that writes its process id and arguments to starts.txt and waits.
''' </summary>
Public Class WatchdogTests
    Implements IDisposable
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath(), "crd5app" & Guid.NewGuid().ToString("N"))
    Private ReadOnly sKey As String = "Software\SelreTor\CRD"
    Private ReadOnly oSaved As New Dictionary(Of String, Object)
    Private oApp As Process
    Private Const sStandIn As String = "class P { static void Main(string[] a) { System.IO.File.AppendAllText(System.AppDomain.CurrentDomain.BaseDirectory + ""starts.txt"", System.Diagnostics.Process.GetCurrentProcess().Id + "" "" + string.Join("" "", a) + ""\n""); System.Threading.Thread.Sleep(60000); } }"

    Public Sub New()
        Directory.CreateDirectory(sDir)
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If f.EndsWith(".dll") OrElse f.EndsWith("crd5app.exe") Then File.Copy(f, Path.Combine(sDir, Path.GetFileName(f)))
        Next
        Dim cp As New CodeDom.Compiler.CompilerParameters({"System.dll"}) With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(sDir, "crd5.exe")}
        Assert.False(New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(cp, sStandIn).Errors.HasErrors)
        Dim k = Registry.LocalMachine.CreateSubKey(sKey)
        For Each n In {"Poll", "AutoCompact", "CompactDue"}
            oSaved(n) = k.GetValue(n)
        Next
        k.SetValue("Poll", "1")
        k.Flush()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If oApp IsNot Nothing AndAlso Not oApp.HasExited Then oApp.Kill()
        For Each s In Starts()
            Try
                Process.GetProcessById(CInt(s.Split(" "c)(0))).Kill()
            Catch
            End Try
        Next
        Dim k = Registry.LocalMachine.CreateSubKey(sKey)
        For Each n In oSaved.Keys
            If oSaved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, oSaved(n))
        Next
        Directory.Delete(sDir, True)
    End Sub

    Private Sub StartApp()
        Dim si As New ProcessStartInfo("mono", "crd5app.exe") With {.WorkingDirectory = sDir, .UseShellExecute = False}
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        oApp = Process.Start(si)
    End Sub

    Private Function WaitFor(ByVal f As Func(Of Boolean)) As Boolean
        Dim t = Date.Now.AddSeconds(30)
        Do Until f() OrElse Date.Now > t
            Threading.Thread.Sleep(200)
        Loop
        Return f()
    End Function

    Private Function Starts() As String()
        Dim f = Path.Combine(sDir, "starts.txt")
        Return If(File.Exists(f), File.ReadAllLines(f), {})
    End Function

    Private Sub Click(ByVal nButton As Integer, ByVal x As Integer, ByVal y As Integer)
        Process.Start(New ProcessStartInfo("xdotool", "mousemove " & x & " " & y & " click " & nButton) With {.UseShellExecute = False}).WaitForExit()
        Threading.Thread.Sleep(1000)
    End Sub

    ''' <summary>The tray icon docks in a tray (trayer) at the screen's top left corner.</summary>
    <Fact>
    Public Sub TrayMenuLoadsTheEditorAndExits()
        Dim oTray = Process.Start(New ProcessStartInfo("trayer", "--edge top --align left --widthtype pixel --width 100 --heighttype pixel --height 24") With {.UseShellExecute = False})
        Try
            Dim k = Registry.LocalMachine.CreateSubKey(sKey)
            k.SetValue("AutoCompact", 0)
            k.Flush()
            StartApp()
            Assert.True(WaitFor(Function() Starts().Length = 1))
            Threading.Thread.Sleep(1000)
            Click(3, 12, 12)
            Click(1, 30, 22)
            Assert.True(WaitFor(Function() Starts().Length = 2))
            Assert.Equal("", Starts()(1).Split(" "c)(1))
            Click(3, 12, 12)
            Click(1, 30, 42)
            Assert.True(oApp.WaitForExit(10000))
        Finally
            oTray.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CompactsTheLiveDatabaseOnceWhenDue()
        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        File.WriteAllBytes(sFile, {})
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        oCon.Execute("CREATE TABLE ReportAttr (ReportID INTEGER, ReportTitle TEXT)")
        For i = 1 To 100
            oCon.Execute("INSERT INTO ReportAttr VALUES (" & i & ", '" & New String("x"c, 1000) & "')")
        Next
        oCon.Execute("DELETE FROM ReportAttr WHERE ReportID > 2")
        oCon.Close()
        Dim nSize = New FileInfo(sFile).Length
        Dim dDue = Date.Now.AddHours(-1)
        Dim k = Registry.LocalMachine.CreateSubKey(sKey)
        k.SetValue("AutoCompact", 1)
        ' Two seconds give the stand-in time to note its start before the first tick stops it.
        k.SetValue("Poll", "2")
        k.SetValue("CompactDue", dDue.ToString("yyyy-MM-dd HH:mm"))
        k.Flush()

        StartApp()

        ' The editor is stopped for the compaction and started again; with the due time moved to
        ' tomorrow the next ticks neither compact again nor stop it.
        Assert.True(WaitFor(Function() Starts().Length = 2))
        Threading.Thread.Sleep(3000)
        Assert.Equal(2, Starts().Length)
        Assert.Equal(nSize, New FileInfo(Path.Combine(sDir, "crdlive.bak")).Length)
        Assert.True(New FileInfo(sFile).Length < nSize)
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        Assert.Equal(2, CInt(oCon.Execute("SELECT COUNT(*) FROM ReportAttr").Fields(0).Value))
        oCon.Close()
    End Sub

    ''' <summary>
    ''' The real crd5.exe of the install folder out/: each start with -hide makes one pass over the
    ''' due schedules of crdlive.dat and ends, and the watchdog starts it again. The pass moves the
    ''' due schedule's NextRun on; made due again, it is run by the next start.
    ''' </summary>
    <Fact>
    Public Sub StartsTheRealEditorHiddenAndAgainWhenItHasEnded()
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../out"))
            File.Copy(f, Path.Combine(sDir, Path.GetFileName(f)), True)
        Next
        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        File.Copy(Path.Combine(sDir, "crd.dat"), sFile, True)
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        For Each sSQL In File.ReadAllText(Path.Combine(sDir, "crdupgrade.dll")).Split(";"c)
            If sSQL.Trim().Length > 0 Then oCon.Execute(sSQL)
        Next
        oCon.Execute("INSERT INTO ScheduleAttr (ScheduleID,ReportID,PackID,AutoID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,CalendarName) VALUES (104,0,0,4,'Daily','2020-01-01 00:00:00','2099-01-01 00:00:00','2020-01-01 09:00:00','09:00',0,0,'2020-01-01 23:59:00',1,'')")
        Dim fDone = Function() CDate(oCon.Execute("SELECT NextRun FROM ScheduleAttr").Fields(0).Value) > Date.Now
        Dim k = Registry.LocalMachine.CreateSubKey(sKey)
        k.SetValue("AutoCompact", 0)
        k.Flush()

        StartApp()

        Try
            Assert.True(WaitFor(fDone))
            oCon.Execute("UPDATE ScheduleAttr SET NextRun = '2020-01-01 09:00:00'")
            Assert.True(WaitFor(fDone))
        Finally
            oCon.Close()
        End Try
    End Sub
End Class
