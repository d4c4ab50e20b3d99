Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Runs the built crd5svc.exe under mono-service from a temporary install folder (it finds crd5.exe
''' and crdlive.dat beside itself), with Poll set to one second. Except in the test of the real
''' editor, crd5.exe there is a stand-in that writes its process id and arguments to starts.txt and
''' waits. crdlive.dat is made from the editor's crd.dat and crdupgrade.dll.
''' </summary>
Public Class ServiceTests
    Implements IDisposable
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath(), "crd5svc" & Guid.NewGuid().ToString("N"))
    Private ReadOnly sKey As String = "Software\SelreTor\CRD"
    Private ReadOnly oSaved As New Dictionary(Of String, Object)
    Private nService As Integer
    Private Const sStandIn As String = "class P { static void Main(string[] a) { System.IO.File.AppendAllText(System.AppDomain.CurrentDomain.BaseDirectory + ""starts.txt"", System.Diagnostics.Process.GetCurrentProcess().Id + "" "" + string.Join("" "", a) + ""\n""); System.Threading.Thread.Sleep(120000); } }"

    Public Sub New()
        Directory.CreateDirectory(sDir)
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If f.EndsWith(".dll") OrElse f.EndsWith("crd5svc.exe") Then File.Copy(f, Path.Combine(sDir, Path.GetFileName(f)))
        Next
        Dim cp As New CodeDom.Compiler.CompilerParameters With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(sDir, "crd5.exe")}
        cp.ReferencedAssemblies.Add("System.dll")
        Assert.False(New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(cp, sStandIn).Errors.HasErrors)
        MakeDatabase(Path.Combine(sDir, "crdlive.dat"))
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In {"Poll", "AutoCompact", "CompactDue", "MailType", "MAPIType", "MAPIProfile", "MAPIPassword", "EmailRetry"}
                oSaved(n) = k.GetValue(n)
                k.DeleteValue(n, False)
            Next
            k.SetValue("Poll", "1")
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopService()
        For Each s In Starts()
            Try
                Process.GetProcessById(CInt(s.Split(" "c)(0))).Kill()
            Catch
            End Try
        Next
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In oSaved.Keys
                If oSaved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, oSaved(n))
            Next
        End Using
        Directory.Delete(sDir, True)
    End Sub

    Private Shared Sub MakeDatabase(ByVal sFile As String)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crd.dat"), sFile, True)
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        For Each s In File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crdupgrade.dll")).Split(";"c)
            If s.Trim().Length > 0 Then oCon.Execute(s)
        Next
        oCon.Close()
    End Sub

    Private Shared Function Query(ByVal sFile As String, ByVal sSQL As String) As Object
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        Dim oRs = oCon.Execute(sSQL)
        Query = If(oRs.EOF, Nothing, oRs.Fields(0).Value)
        oCon.Close()
    End Function

    Private Shared Sub QueueMail(ByVal sFile As String, ByVal sAttach As String)
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        oCon.Execute("INSERT INTO SendWait (QueueNumber,Addresses,Subject,Body,SendType,Attach,NumAttach,Extras,SendCC,SendBcc,sName,InBody,sFormat,FileList,LastResult,LastAttempt,MailFormat) " &
                     "VALUES (7,'ann@example.com;','Sales report','Please find it attached.','Single','" & sAttach & "',1,'','','','Sales','False','PDF','','','2026-01-01 00:00:00','TEXT')")
        oCon.Close()
    End Sub

    ''' <summary>The MAPI settings the editor's options save, the password encrypted as they write it.</summary>
    Private Sub SetMAPI(ByVal nRetry As Integer)
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            k.SetValue("MailType", "MAPI")
            k.SetValue("MAPIType", "Single")
            k.SetValue("MAPIProfile", "Outlook")
            k.SetValue("MAPIPassword", New Global.crd5svc.clsMarsSecurity()._Encrypt("secret"))
            k.SetValue("EmailRetry", nRetry)
        End Using
    End Sub

    ''' <summary>
    ''' Mono keeps the registry keys a process has read in memory, so what the service wrote is
    ''' read from a new application domain.
    ''' </summary>
    Private Function ServiceValue(ByVal sName As String) As Object
        Dim d = AppDomain.CreateDomain("registry", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory})
        Try
            d.SetData("name", sName)
            d.DoCallBack(AddressOf ReadValue)
            Return d.GetData("value")
        Finally
            AppDomain.Unload(d)
        End Try
    End Function

    Private Shared Sub ReadValue()
        Using k = Registry.LocalMachine.OpenSubKey("Software\SelreTor\CRD")
            AppDomain.CurrentDomain.SetData("value", k.GetValue(CStr(AppDomain.CurrentDomain.GetData("name"))))
        End Using
    End Sub

    Private Sub StartService()
        Dim si As New ProcessStartInfo("mono-service", "-d:" & sDir & " -l:" & Path.Combine(sDir, "crd5svc.lock") & " " & Path.Combine(sDir, "crd5svc.exe")) With {.UseShellExecute = False}
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(si).WaitForExit()
        Assert.True(WaitFor(Function() File.Exists(Path.Combine(sDir, "crd5svc.lock")) AndAlso File.ReadAllText(Path.Combine(sDir, "crd5svc.lock")).Trim().Length > 0))
        nService = CInt(File.ReadAllText(Path.Combine(sDir, "crd5svc.lock")).Trim())
    End Sub

    ''' <summary>mono-service ends the service (OnStop) on SIGTERM.</summary>
    Private Sub StopService()
        If nService = 0 Then Return
        Process.Start("kill", nService.ToString()).WaitForExit()
        WaitFor(Function() Not Running(nService))
        nService = 0
    End Sub

    Private Shared Function Running(ByVal nId As Integer) As Boolean
        Try
            Return Not Process.GetProcessById(nId).HasExited
        Catch
            Return False
        End Try
    End Function

    Private Shared Function WaitFor(ByVal f As Func(Of Boolean), Optional ByVal nSeconds As Integer = 30) As Boolean
        Dim t = Date.Now.AddSeconds(nSeconds)
        Do Until f() OrElse Date.Now > t
            Threading.Thread.Sleep(200)
        Loop
        Return f()
    End Function

    Private Function Starts() As String()
        Dim f = Path.Combine(sDir, "starts.txt")
        Return If(File.Exists(f), File.ReadAllLines(f), {})
    End Function

    ''' <summary>Where no Poll interval is set, as on a fresh install, the service starts and starts the editor hidden.</summary>
    <Fact>
    Public Sub StartsWhereNoPollIsSet()
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            k.DeleteValue("Poll", False)
            k.Flush()
        End Using
        StartService()
        Assert.True(WaitFor(Function() Starts().Length = 1))
        Assert.EndsWith(" -hide", Starts()(0))
    End Sub

    ''' <summary>An editor that could not be started at the service's start is started by a later poll.</summary>
    <Fact>
    Public Sub StartsTheEditorOnceItCanBeStarted()
        File.Move(Path.Combine(sDir, "crd5.exe"), Path.Combine(sDir, "crd5.bin"))
        StartService()
        Threading.Thread.Sleep(3000)
        File.Move(Path.Combine(sDir, "crd5.bin"), Path.Combine(sDir, "crd5.exe"))
        Assert.True(WaitFor(Function() Starts().Length = 1))
    End Sub

    <Fact>
    Public Sub CompactsTheLiveDatabaseWhenDueAndMovesTheDueTimeOnADay()
        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        For i = 1 To 100
            oCon.Execute("INSERT INTO EmailLog (LogID, Subject) VALUES (" & i & ", '" & New String("x"c, 1000) & "')")
        Next
        oCon.Execute("DELETE FROM EmailLog WHERE LogID > 2")
        oCon.Close()
        Dim nSize = New FileInfo(sFile).Length
        Dim dDue = Date.Now.AddHours(-1)
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            k.SetValue("AutoCompact", 1)
            k.SetValue("CompactDue", dDue.ToString("yyyy-MM-dd HH:mm"))
        End Using

        StartService()

        Dim sNext = dDue.AddDays(1).ToString("yyyy-MM-dd HH:mm")
        Assert.True(WaitFor(Function() CStr(ServiceValue("CompactDue")) = sNext))
        ' The editor is stopped for the compaction and started again.
        Assert.True(WaitFor(Function() Starts().Length = 2))
        Assert.Equal(nSize, New FileInfo(Path.Combine(sDir, "crdlive.bak")).Length)
        Assert.True(New FileInfo(sFile).Length < nSize)
        Assert.Equal(2, CInt(Query(sFile, "SELECT COUNT(*) FROM EmailLog")))
    End Sub

    <Fact>
    Public Sub SendsEachQueuedMailThroughMAPILogsItAndRemovesIt()
        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        Dim sReport = Path.Combine(sDir, "sales.pdf")
        File.WriteAllText(sReport, "%PDF")
        QueueMail(sFile, sReport)
        SetMAPI(0)
        ' Compaction is on but not yet due: the mail timer still runs between the polls.
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            k.SetValue("AutoCompact", 1)
            k.SetValue("CompactDue", Date.Now.AddDays(1).ToString("yyyy-MM-dd HH:mm"))
        End Using

        StartService()

        ' The mail timer runs every 60 seconds.
        Dim sMail = Path.Combine(sDir, "mail")
        Assert.True(WaitFor(Function() Directory.Exists(sMail) AndAlso Directory.GetFiles(sMail).Length = 1, 90))
        Dim sText = File.ReadAllText(Directory.GetFiles(sMail)(0))
        Assert.Contains("To: ann@example.com", sText)
        Assert.Contains("Subject: Sales report", sText)
        Assert.Contains("Attachment: " & sReport, sText)
        Assert.Contains("Please find it attached.", sText)
        Assert.True(WaitFor(Function() Query(sFile, "SELECT SendTo FROM EmailLog WHERE ScheduleName = 'Sales'") IsNot Nothing))
        Assert.Equal("ann@example.com;", Query(sFile, "SELECT SendTo FROM EmailLog WHERE ScheduleName = 'Sales'"))
        Assert.Equal(0, CInt(Query(sFile, "SELECT COUNT(*) FROM SendWait")))
    End Sub

    ''' <summary>
    ''' The queue is drained here by the service's own class, which finds crdlive.dat beside its
    ''' assembly, in this test's folder.
    ''' </summary>
    <Fact>
    Public Sub WithEmailRetryAFailedSendStaysQueuedAndIsNotLogged()
        Dim sFile = Path.Combine(Path.GetDirectoryName(GetType(Global.crd5svc.clsMarsMessaging).Assembly.Location), "crdlive.dat")
        MakeDatabase(sFile)
        Try
            QueueMail(sFile, Path.Combine(sDir, "missing.pdf"))
            SetMAPI(1)

            Call New Global.crd5svc.clsMarsMessaging().ProcessEmailQueue()

            Assert.Equal(7, CInt(Query(sFile, "SELECT QueueNumber FROM SendWait")))
            Assert.Equal(0, CInt(Query(sFile, "SELECT COUNT(*) FROM EmailLog")))
        Finally
            File.Delete(sFile)
        End Try
    End Sub

    ''' <summary>
    ''' The real crd5.exe of the install folder out/: each start with -hide makes one pass over the
    ''' due schedules of crdlive.dat and ends, and the service starts it again. The pass moves the
    ''' due schedule's NextRun on; made due again with tasks that write a file and then pause, it is
    ''' run by the next start, which the service's stop ends in its pause.
    ''' </summary>
    <Fact>
    Public Sub StartsTheRealEditorHiddenAgainWhenItHasEndedAndEndsItOnStop()
        For Each f In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../out"))
            If Not f.EndsWith("crdlive.dat") Then File.Copy(f, Path.Combine(sDir, Path.GetFileName(f)), True)
        Next
        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        oCon.Execute("INSERT INTO ScheduleAttr (ScheduleID,ReportID,PackID,AutoID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,CalendarName) VALUES (104,0,0,4,'Daily','2020-01-01 00:00:00','2099-01-01 00:00:00','2020-01-01 09:00:00','09:00',0,0,'2020-01-01 23:59:00',1,'')")
        Dim fDone = Function() CDate(oCon.Execute("SELECT NextRun FROM ScheduleAttr").Fields(0).Value) > Date.Now

        Dim sMark = Path.Combine(sDir, "running.txt")

        StartService()

        Try
            Assert.True(WaitFor(fDone))
            oCon.Execute("INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,ProgramPath,Msg,ReplaceFiles,OrderID) VALUES (1,104,'WriteFile','Mark','" & sMark & "','running',1,1)")
            oCon.Execute("INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,PauseInt,OrderID) VALUES (2,104,'Pause','Wait',120,2)")
            oCon.Execute("UPDATE ScheduleAttr SET NextRun = '2020-01-01 09:00:00'")
            Assert.True(WaitFor(Function() File.Exists(sMark)))
            Dim ps = Process.Start(New ProcessStartInfo("ps", "-o pid= --ppid " & nService) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim nChild = CInt(ps.StandardOutput.ReadToEnd().Trim())
            StopService()
            Assert.True(WaitFor(Function() Not Running(nChild)))
        Finally
            oCon.Close()
        End Try
    End Sub
End Class
