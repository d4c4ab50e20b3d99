Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The editor's starts, run as the built crd5.exe from a lower-case install folder made of this
''' project's output (crd5.exe with crd.dat, crdupgrade.dll and link.exe beside it), on a database
''' made from data/engine.sql: a single schedule Sales (report 1, due), a package Monthly (2) and an
''' automation Tidy (4) that copies sales.rpt, each delivering into a folder of its own (the
''' program makes the folders of its disk destinations).
''' </summary>
Public Class StartTests
    Implements IDisposable
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath(), "crd5start" & Guid.NewGuid().ToString("N")) & "/"
    Private ReadOnly sKey As String = "Software\SelreTor\CRD"
    Private ReadOnly oSaved As New Dictionary(Of String, Object)

    Public Sub New()
        Dim sHere = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(sDir & "auto")
        ' The folders the build makes in the install folder out/, as an install makes them.
        For Each d In Directory.GetDirectories(Path.Combine(sHere, "../../../../out"))
            Directory.CreateDirectory(sDir & Path.GetFileName(d))
        Next
        For Each f In Directory.GetFiles(sHere)
            File.Copy(f, sDir & Path.GetFileName(f))
        Next
        File.Copy(Path.Combine(sHere, "../../data/sales.rpt"), sDir & "sales.rpt")
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In {"HyperProc", "HyperCheck", "CustNo", "CRFixAttempt", "ConType", "ConString", "AutoCompact"}
                oSaved(n) = k.GetValue(n)
                k.DeleteValue(n, False)
            Next
            k.Flush()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In oSaved.Keys
                If oSaved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, oSaved(n))
            Next
            ' Written out now, for the crd5.exe the next test starts.
            k.Flush()
        End Using
        ' A program that a test's program started from this folder and that is still running (the
        ' test failed) ends here.
        For Each p In Process.GetProcesses()
            Try
                If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(sDir) Then p.Kill()
            Catch
            End Try
        Next
        Directory.Delete(sDir, True)
    End Sub

    ''' <summary>crdlive.dat made as the editor makes it, holding the rows of data/engine.sql.</summary>
    Private Sub MakeDatabase()
        File.Copy(sDir & "crd.dat", sDir & "crdlive.dat")
        AddRows("crdlive.dat", File.ReadAllText(sDir & "crdupgrade.dll") & ";")
    End Sub

    ''' <summary>Runs the statements given, then those of data/engine.sql, on a database file of the install folder.</summary>
    Private Sub AddRows(ByVal sFile As String, Optional ByVal sSQL As String = "")
        sSQL &= File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../data/engine.sql")).Replace("{dir}", sDir)
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDir & sFile)
        For Each s In sSQL.Split(";"c)
            If s.Trim().Length > 0 Then oCon.Execute(s)
        Next
        oCon.Close()
    End Sub

    Private Function Query(ByVal sSQL As String, Optional ByVal sFile As String = "crdlive.dat") As Object
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDir & sFile)
        Dim oRs = oCon.Execute(sSQL)
        Query = If(oRs.EOF, Nothing, oRs.Fields(0).Value)
        oCon.Close()
    End Function

    ''' <summary>Each table of a database file of the install folder with its number of rows.</summary>
    Private Function Counts(ByVal sFile As String) As List(Of String)
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDir & sFile)
        Dim oRs = oCon.Execute("SELECT name FROM sqlite_master WHERE type = 'table' ORDER BY lower(name)")
        Counts = New List(Of String)
        Do Until oRs.EOF
            Counts.Add(CStr(oRs(0).Value).ToLower & " " & CStr(oCon.Execute("SELECT COUNT(*) FROM [" & CStr(oRs(0).Value) & "]")(0).Value))
            oRs.MoveNext()
        Loop
        oCon.Close()
    End Function

    ''' <summary>Compiles C# source into a program in the install folder, which may call this assembly.</summary>
    Private Sub Compile(ByVal sFile As String, ByVal sSource As String)
        Dim cp As New CodeDom.Compiler.CompilerParameters({sDir & "crd5.Tests.dll"}) With {.GenerateExecutable = True, .OutputAssembly = sDir & sFile}
        Assert.False(New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(cp, sSource).Errors.HasErrors)
    End Sub

    Private Function Start(ByVal sExe As String, ByVal sArgs As String) As Process
        Dim si As New ProcessStartInfo("mono", sExe & " " & sArgs) With {.WorkingDirectory = sDir, .UseShellExecute = False, .RedirectStandardError = True}
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        si.EnvironmentVariables("ODBCINI") = sDir & "odbc.ini"
        Return Process.Start(si)
    End Function

    ''' <summary>Runs crd5.exe with the arguments and waits for it to end.</summary>
    Private Sub Run(ByVal sArgs As String, Optional ByVal sExe As String = "crd5.exe")
        Dim p = Start(sExe, sArgs)
        p.StandardError.ReadToEnd()
        Assert.True(p.WaitForExit(90000))
    End Sub

    ''' <summary>The ids of the X windows whose title is the given one.</summary>
    Private Shared Function Windows(ByVal sTitle As String) As String
        Dim p = Process.Start(New ProcessStartInfo("xdotool", "search --name ^" & sTitle & "$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Windows = p.StandardOutput.ReadToEnd().Trim()
        p.WaitForExit()
    End Function

    Private Shared Function WaitFor(ByVal f As Func(Of Boolean)) As Boolean
        Dim t = Date.Now.AddSeconds(60)
        Do Until f() OrElse Date.Now > t
            Threading.Thread.Sleep(300)
        Loop
        Return f()
    End Function

    ''' <summary>
    ''' The editor makes the live database from crd.dat, upgrades it with crdupgrade.dll, runs the
    ''' edition tool (whose stand-in refuses) and shows its message box ("Could not validate system
    ''' edition"); answering it ends the program.
    ''' </summary>
    <Fact>
    Public Sub TheEditorEndsAtTheEditionCheck()
        Dim sErr As New Text.StringBuilder
        Dim p = Start("crd5.exe", "")
        AddHandler p.ErrorDataReceived, Sub(s, e)
                                            SyncLock sErr
                                                sErr.AppendLine(e.Data)
                                            End SyncLock
                                        End Sub
        p.BeginErrorReadLine()
        Try
            Assert.True(WaitFor(Function() Windows("CRD").Length > 0))
            SyncLock sErr
                Assert.Contains("the system edition is refused", sErr.ToString())
            End SyncLock
            Assert.Equal(0, CInt(Query("SELECT COUNT(*) FROM ScheduleAttr")))
            Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).WaitForExit()
            Assert.True(p.WaitForExit(20000))
            Assert.Equal(0, p.ExitCode)
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    ''' <summary>-hide: one pass over the due rows of ScheduleAttr (only Sales is due).</summary>
    <Fact>
    Public Sub HideRunsTheDueSchedulesOnce()
        MakeDatabase()
        Run("-hide")
        Assert.True(File.Exists(sDir & "single/Sales.pdf"))
        Assert.Equal(1, CInt(Query("SELECT Success FROM ScheduleHistory WHERE ReportID = 1")))
        Assert.True(CDate(Query("SELECT NextRun FROM ScheduleAttr WHERE ScheduleID = 101")) > Date.Now)
        Assert.False(File.Exists(sDir & "package/Packed.pdf"))
    End Sub

    ''' <summary>A refused subscription check ends the scheduler before its pass.</summary>
    <Fact>
    Public Sub HideEndsWhenTheSubscriptionCheckRefuses()
        MakeDatabase()
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            k.SetValue("HyperProc", "1")
            k.SetValue("HyperCheck", Date.Now.AddDays(-1).ToString("yyyy-MM-dd"))
            k.Flush()
        End Using
        Run("-hide")
        Assert.False(File.Exists(sDir & "single/Sales.pdf"))
        Assert.Equal("2020-01-01 09:00:00", CDate(Query("SELECT NextRun FROM ScheduleAttr WHERE ScheduleID = 101")).ToString("yyyy-MM-dd HH:mm:ss"))
    End Sub

    <Fact>
    Public Sub SingleAndPackageRunByName()
        MakeDatabase()
        Run("-s schedulename=Sales")
        Run("-p schedulename=Monthly")
        Assert.True(File.Exists(sDir & "single/Sales.pdf"))
        Assert.True(File.Exists(sDir & "package/Packed.pdf"))
    End Sub

    ''' <summary>!xs, !xp and !xa run one schedule by its report, package or automation id.</summary>
    <Fact>
    Public Sub ScheduleThreadsRunOneScheduleById()
        MakeDatabase()
        Run("!xs 1")
        Run("!xp 2")
        Run("!xa 4")
        Assert.True(File.Exists(sDir & "single/Sales.pdf"))
        Assert.True(File.Exists(sDir & "package/Packed.pdf"))
        Assert.True(File.Exists(sDir & "auto/sales.rpt"))
        Assert.Equal(1, CInt(Query("SELECT Success FROM ScheduleHistory WHERE PackID = 2 AND ReportID = 0")))
        Assert.True(CDate(Query("SELECT NextRun FROM ScheduleAttr WHERE ScheduleID = 104")) < New Date(2099, 1, 1))
    End Sub

    <Fact>
    Public Sub BackupCopiesTheDatabaseAndCacheIntoTheFolderGiven()
        MakeDatabase()
        File.WriteAllText(sDir & "Cache/sales.rpt", "title: Sales")
        Run("-b/" & sDir & "backup")
        Dim sBackup = Directory.GetDirectories(sDir & "backup").Single()
        Assert.True(File.Exists(Path.Combine(sBackup, "crdlive.dat")))
        Assert.True(File.Exists(Path.Combine(sBackup, "Cache", "sales.rpt")))
    End Sub

    ''' <summary>-r caches each report again and reads its selection formula.</summary>
    <Fact>
    Public Sub RefreshCachesTheReportsAgain()
        MakeDatabase()
        Run("-r")
        Assert.Equal("{Orders.Region} = ""North""", Query("SELECT SelectionFormula FROM ReportAttr WHERE ReportID = 1"))
        Assert.Contains("Cache", CStr(Query("SELECT CachePath FROM ReportAttr WHERE ReportID = 1")))
        Assert.Single(Directory.GetFiles(sDir & "Cache"))
    End Sub

    <Fact>
    Public Sub UsageIsShownAndEndsTheProgram()
        MakeDatabase()
        Dim p = Start("crd5.exe", "/?")
        Try
            Assert.True(WaitFor(Function() Windows("CRD").Length > 0))
            Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).WaitForExit()
            Assert.True(p.WaitForExit(20000))
            Assert.Equal(0, p.ExitCode)
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' -x is behind the edition check (clsCommandLines asks for Enterprise Pro Plus), so it is run
    ''' by a small program that sets the globals as MarsGlobal.Main and _GetEdition leave them and
    ''' calls _CreateSingleSchedule, which reads this program's command line.
    ''' </summary>
    <Fact>
    Public Sub CreateWritesASingleScheduleFromTheCommandLine()
        MakeDatabase()
        Compile("create.exe", "class P { static void Main() { crd5.Tests.StartTests.CreateSingleSchedule(); } }")
        Run("-x ""schedulename=Weekly;reportpath=" & sDir & "sales.rpt;frequency=Weekly;runat=07:30;startdate=2030-01-01;enddate=2031-01-01;destination=disk;destinationname=Out;outputpath=" & sDir & "single/;format=Acrobat Format (*.pdf)""", "create.exe")
        Dim nID = CInt(Query("SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Weekly'"))
        Assert.Equal("{Orders.Region} = ""North""", Query("SELECT SelectionFormula FROM ReportAttr WHERE ReportID = " & nID))
        Assert.Equal("2030-01-01 07:30:00", CDate(Query("SELECT NextRun FROM ScheduleAttr WHERE ReportID = " & nID)).ToString("yyyy-MM-dd HH:mm:ss"))
        Assert.Equal(sDir & "single/", Query("SELECT OutputPath FROM DestinationAttr WHERE ReportID = " & nID))

        Run("-x ""schedulename=Printed;reportpath=" & sDir & "sales.rpt;frequency=Daily;runat=07:30;startdate=2030-01-01;enddate=2031-01-01;destination=printer;destinationname=Office;format=Acrobat Format (*.pdf)""", "create.exe")
        Assert.Equal("Printer|Office", Query("SELECT DestinationType || '|' || DestinationName FROM DestinationAttr WHERE ReportID = (SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Printed')"))
    End Sub

    Public Shared Sub CreateSingleSchedule()
        Dim sHere = AppDomain.CurrentDomain.BaseDirectory
        TestDatabase.SetGlobal("sAppPath", sHere)
        TestDatabase.SetGlobal("sCon", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sHere & "crdlive.dat;Persist Security Info=False")
        TestDatabase.SetGlobal("RunEditor", False)
        TestDatabase.SetGlobal("gUser", "admin")
        TestDatabase.SetGlobal("gnEdition", [Enum].Parse(GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsGlobal+gEdition"), "ENTERPRISEPROPLUS"))
        TestDatabase.SetGlobal("oApp", New CRAXDRT.Application)
        Call New crd5.clsMarsData()._OpenMainDataConnection()
        Call New crd5.clsCommandLines()._CreateSingleSchedule()
    End Sub

    ''' <summary>Answers the message box titled CRD that the program shows, then gives its error output once it ends.</summary>
    Private Function Answered(ByVal p As Process) As String
        Dim oErr = p.StandardError.ReadToEndAsync()
        Try
            Assert.True(WaitFor(Function() Windows("CRD").Length > 0))
            Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).WaitForExit()
            Assert.True(oErr.Wait(30000) AndAlso p.WaitForExit(20000))
            Return oErr.Result
        Finally
            If Not p.HasExited Then p.Kill()
        End Try
    End Function

    ''' <summary>
    ''' Where the report engine can't be created (here an engine whose Application refuses, as
    ''' Crystal's does where it isn't registered), -hide shows its message and starts crfr.exe beside
    ''' itself. The refusing engine is compiled here with a Main that, copied as crfr.exe, writes the
    ''' folder it runs from.
    ''' </summary>
    <Fact>
    Public Sub AnEngineThatCannotBeCreatedStartsCrfrFromTheInstallFolder()
        File.Delete(sDir & "CRAXDRT.Engine.dll")
        Compile("CRAXDRT.Engine.dll", "namespace CRAXDRT { public class Application { public Application() { throw new System.Runtime.InteropServices.COMException(""Class not registered""); } " &
                "static void Main() { System.IO.File.WriteAllText(""crfr.txt"", System.AppDomain.CurrentDomain.BaseDirectory); } } }")
        File.Copy(sDir & "CRAXDRT.Engine.dll", sDir & "crfr.exe", True)
        Answered(Start("crd5.exe", "-hide"))
        Assert.True(WaitFor(Function() File.Exists(sDir & "crfr.txt") AndAlso File.ReadAllText(sDir & "crfr.txt").Length > 0))
        Assert.Equal(sDir, File.ReadAllText(sDir & "crfr.txt"))
    End Sub

    ''' <summary>
    ''' The editor's move to SQL Server/ODBC: Go on the data source crdtest (an odbc.ini entry for a
    ''' new database file) makes the tables of crd.sql there, copies every table's rows, saves ODBC
    ''' as the store and restarts crd5.exe, which runs on it up to the edition check; -hide then runs
    ''' the due schedule there, and _ReturntoDat brings the rows back into crdlive.dat.
    ''' </summary>
    <Fact>
    Public Sub GoMovesTheDataToAnOdbcSourceTheProgramsRunOnAndTheWayBackReturnsIt()
        MakeDatabase()
        File.WriteAllText(sDir & "odbc.ini", "[crdtest]" & vbLf & "Database=" & sDir & "crd.odbc" & vbLf)
        File.WriteAllBytes(sDir & "crd.odbc", {})
        Dim oRows = Counts("crdlive.dat")
        Compile("go.exe", "class P { static void Main() { crd5.Tests.StartTests.GoToOdbc(); } }")
        ' The editor that Go restarts writes into go.exe's error output.
        Assert.Contains("the system edition is refused", Answered(Start("go.exe", "")))
        Assert.Equal(oRows, Counts("crd.odbc"))
        Dim sCon As String
        Using k = Registry.LocalMachine.OpenSubKey(sKey)
            Assert.Equal("ODBC", k.GetValue("ConType"))
            sCon = k.GetValue("ConString")
            ' Written by the editor's start on a store other than the file.
            Assert.Equal(0, k.GetValue("AutoCompact"))
        End Using
        Assert.Equal("Provider=MSDASQL.1;Password=;Persist Security Info=True;User ID=;Data Source=crdtest", sCon)

        Run("-hide")
        Assert.True(File.Exists(sDir & "single/Sales.pdf"))
        Assert.Equal(1, CInt(Query("SELECT Success FROM ScheduleHistory WHERE ReportID = 1", "crd.odbc")))

        Environment.SetEnvironmentVariable("ODBCINI", sDir & "odbc.ini")
        TestDatabase.SetGlobal("sAppPath", sDir)
        TestDatabase.SetGlobal("gConType", "ODBC")
        TestDatabase.SetGlobal("sCon", sCon)
        Dim oData As New crd5.clsMarsData
        oData._OpenMainDataConnection()
        Try
            Assert.True(New crd5.frmSQLAdmin()._ReturntoDat(False))
        Finally
            oData._CloseMainDataConnection()
            TestDatabase.SetGlobal("gConType", "DAT")
            Environment.SetEnvironmentVariable("ODBCINI", Nothing)
        End Try
        Assert.Equal(Counts("crd.odbc"), Counts("crdlive.dat"))
        Assert.Equal(1, CInt(Query("SELECT Success FROM ScheduleHistory WHERE ReportID = 1")))
    End Sub

    ''' <summary>
    ''' The editor's Go as its menu opens frmSQLAdmin (the globals as MarsGlobal.Main leaves them on
    ''' crdlive.dat): the data source crdtest picked, Test, then Go, whose message box is answered.
    ''' </summary>
    Public Shared Sub GoToOdbc()
        Dim sHere = AppDomain.CurrentDomain.BaseDirectory
        TestDatabase.SetGlobal("sKey", "Software\SelreTor\CRD")
        TestDatabase.SetGlobal("sAppPath", sHere)
        TestDatabase.SetGlobal("sCon", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sHere & "crdlive.dat;Persist Security Info=False")
        Call New crd5.clsMarsData()._OpenMainDataConnection()
        Dim oForm As New crd5.frmSQLAdmin
        oForm.Show()
        Dim oParts = Answerer.Children(oForm)
        oParts.OfType(Of ComboBox).First(Function(c) c.Name = "cmbDSN").SelectedItem = "crdtest"
        Using oAnswer As New Answerer
            oParts.OfType(Of Button).First(Function(b) b.Name = "cmdTest").PerformClick()
            oParts.OfType(Of Button).First(Function(b) b.Name = "cmdGo").PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' A LOCAL start whose CRD database is missing runs nineorten.exe cdb, which makes it on this
    ''' machine's SQL Server, and goes on: the editor makes the tables there and ends at the edition
    ''' check, and -hide then runs the due schedule from the rows put there.
    ''' </summary>
    <Fact>
    Public Sub ALocalStartMakesItsMissingDatabaseAndTheProgramsRunOnIt()
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            k.SetValue("ConType", "LOCAL")
            k.SetValue("ConString", "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=CRD;Data Source=" & Environment.MachineName)
            k.Flush()
        End Using
        Assert.Contains("the system edition is refused", Answered(Start("crd5.exe", "")))
        AddRows("sqlserver/crd.db")
        Run("-hide")
        Assert.True(File.Exists(sDir & "single/Sales.pdf"))
        Assert.Equal(1, CInt(Query("SELECT Success FROM ScheduleHistory WHERE ReportID = 1", "sqlserver/crd.db")))
    End Sub
End Class
