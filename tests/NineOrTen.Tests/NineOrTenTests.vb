' Runs the built nineorten.exe under mono as a separate process in a temporary copy of the test
' output folder, answers its message boxes through xdotool, then checks the files, the Jet
' database and the registry values it leaves. The constructor copies the files and records the
' ConType and ConString values of the program's registry key. Dispose writes those values back, or
' deletes the ones that were absent, and removes the folder. Each test waits for the program to
' exit before it checks anything.
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Runs the built nineorten.exe from a temporary install folder (it works on the files beside
''' itself) and answers its message boxes with Enter through xdotool. The settings it writes are
''' put back afterwards.
''' </summary>
Public Class NineOrTenTests
    Implements IDisposable
    ''' <summary>
    ''' The Guid in "N" form gives 32 hex digits with no hyphens, so each test instance works in a
    ''' folder of its own.
    ''' </summary>
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath(), "nineorten" & Guid.NewGuid().ToString("N"))
    Private ReadOnly sKey As String = "Software\SelreTor\CRD"
    ''' <summary>
    ''' A value that was absent is stored as Nothing, which tells Dispose to delete it rather than
    ''' set it.
    ''' </summary>
    Private ReadOnly oSaved As New Dictionary(Of String, Object)

    Public Sub New()
        Directory.CreateDirectory(sDir)
        ' Only the top-level files of the test output folder are copied, not its subfolders.
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            File.Copy(f, Path.Combine(sDir, Path.GetFileName(f)))
        Next
        ' CreateSubKey opens the key, or creates it if it is missing, so the values can be read
        ' even on a machine without the key.
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In {"ConType", "ConString"}
                oSaved(n) = k.GetValue(n)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In oSaved.Keys
                ' Passing False to DeleteValue means an already-missing value raises no error.
                If oSaved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, oSaved(n))
            Next
            k.Flush()
        End Using
        Directory.Delete(sDir, True)
    End Sub

    Private Function Start(ByVal sArgs As String) As Process
        ' MONO_IOMAP=all lets mono match file paths regardless of letter case and separator style,
        ' and the working directory makes relative paths resolve inside the copied folder.
        Dim si As New ProcessStartInfo("mono", "nineorten.exe " & sArgs) With {.WorkingDirectory = sDir, .UseShellExecute = False}
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(si)
    End Function

    ''' <summary>Presses Enter in the message box titled sTitle once it shows.</summary>
    Private Sub Answer(ByVal oApp As Process, ByVal sTitle As String)
        ' The polling gives up after 30 seconds or once the program exits, without failing; the
        ' caller's WaitForExit assertion reports a box that never appeared.
        Dim t = Date.Now.AddSeconds(30)
        Do Until oApp.HasExited OrElse Date.Now > t
            ' The ^ and $ anchor the title so that only a window whose whole name matches is
            ' focused and sent Return.
            Dim x = Process.Start(New ProcessStartInfo("xdotool", "search --name ""^" & sTitle & "$"" windowfocus key Return") With {.UseShellExecute = False})
            x.WaitForExit()
            ' xdotool exits with 0 only when the search found a window and the key was sent;
            ' otherwise the loop retries every 500 ms.
            If x.ExitCode = 0 Then Return
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    <Fact>
    Public Sub WithNoArgumentSwitchesTheCrystalFilesAndCompactsTheDatabase()
        ' Each version-specific file holds text naming its version, so the later reads show which
        ' file was copied over.
        File.WriteAllText(Path.Combine(sDir, "interop85.dll"), "crd5 for 8.5")
        File.WriteAllText(Path.Combine(sDir, "Interop.CRAXDRT85.dll"), "CRAXDRT 8.5")
        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        File.WriteAllBytes(sFile, {})
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        oCon.Execute("CREATE TABLE ReportAttr (ReportID INTEGER, ReportTitle TEXT)")
        ' 100 rows of 1000 characters are written and 98 deleted, leaving free space in the file
        ' that compacting gives back.
        For i = 1 To 100
            oCon.Execute("INSERT INTO ReportAttr VALUES (" & i & ", '" & New String("x"c, 1000) & "')")
        Next
        oCon.Execute("DELETE FROM ReportAttr WHERE ReportID > 2")
        oCon.Close()
        Dim nSize = New FileInfo(sFile).Length

        Dim oApp = Start("")
        ' No Crystal key in the registry: version 8.5, accepted with Yes.
        Answer(oApp, "Crystal Versions")
        Answer(oApp, "NineOrTen")
        Assert.True(oApp.WaitForExit(30000))

        ' crd5.exe now holds the 8.5 interop file's contents.
        Assert.Equal("crd5 for 8.5", File.ReadAllText(Path.Combine(sDir, "crd5.exe")))
        Assert.Equal("CRAXDRT 8.5", File.ReadAllText(Path.Combine(sDir, "Interop.CRAXDRT.dll")))
        ' The backup keeps the uncompacted size, while the live file shrinks but still holds the 2
        ' remaining rows.
        Assert.Equal(nSize, New FileInfo(Path.Combine(sDir, "crdlive.bak")).Length)
        Assert.True(New FileInfo(sFile).Length < nSize)
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        Assert.Equal(2, CInt(oCon.Execute("SELECT COUNT(*) FROM ReportAttr").Fields(0).Value))
        oCon.Close()
    End Sub

    ''' <summary>
    ''' cdb creates the CRD database on this machine's SQL Server (a file of the ADODB stand-in in
    ''' sqlserver/); another argument makes it again with its tables, moves the rows of every table
    ''' of crdlive.dat there and sets ConType LOCAL with its connection string.
    ''' </summary>
    <Fact>
    Public Sub CdbCreatesTheDatabaseAndAnotherArgumentMovesTheDataThere()
        Dim sDb = Path.Combine(sDir, "sqlserver", "crd.db")
        Assert.True(Start("cdb").WaitForExit(60000))
        Assert.True(File.Exists(sDb))

        Dim sFile = Path.Combine(sDir, "crdlive.dat")
        ' crdlive.dat starts as a copy of crd.dat, then gets the statements of crdupgrade.dll plus
        ' one report and one schedule row.
        File.Copy(Path.Combine(sDir, "crd.dat"), sFile)
        Dim oCon As New ADODB.Connection
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        For Each s In (File.ReadAllText(Path.Combine(sDir, "crdupgrade.dll")) & ";INSERT INTO ReportAttr (ReportID, ReportTitle) VALUES (1, 'Sales')" &
                       ";INSERT INTO ScheduleAttr (ScheduleID, ReportID, NextRun) VALUES (101, 1, '2020-01-01 09:00:00')").Split(";"c)
            ' Splitting on ";" leaves empty or blank pieces, such as the one after a trailing
            ' separator, and these are skipped.
            If s.Trim.Length > 0 Then oCon.Execute(s)
        Next
        Assert.True(Start("move").WaitForExit(60000))

        Using k = Registry.LocalMachine.OpenSubKey(sKey)
            Assert.Equal("LOCAL", k.GetValue("ConType"))
            Assert.Equal("Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=CRD;Data Source=" & Environment.MachineName, k.GetValue("ConString"))
        End Using
        Dim oServer As New ADODB.Connection
        oServer.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDb)
        ' The row count of every table in crdlive.dat is compared with the same table on the
        ' server.
        Dim oTables = oCon.Execute("SELECT name FROM sqlite_master WHERE type = 'table'")
        Do Until oTables.EOF
            Dim sCount = "SELECT COUNT(*) FROM [" & CStr(oTables(0).Value) & "]"
            Assert.Equal(oCon.Execute(sCount)(0).Value, oServer.Execute(sCount)(0).Value)
            oTables.MoveNext()
        Loop
        Assert.Equal("Sales", oServer.Execute("SELECT ReportTitle FROM ReportAttr WHERE ReportID = 1")(0).Value)
        ' NextRun comes back from the server as a Date, not as the text that was inserted.
        Assert.Equal(New Date(2020, 1, 1, 9, 0, 0), oServer.Execute("SELECT NextRun FROM ScheduleAttr WHERE ScheduleID = 101")(0).Value)
        oServer.Close()
        oCon.Close()
    End Sub
End Class
