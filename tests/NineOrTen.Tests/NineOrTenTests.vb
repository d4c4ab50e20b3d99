Imports System.IO

''' <summary>
''' Runs the built nineorten.exe from a temporary install folder (it works on the files beside
''' itself) and answers its message boxes with Enter through xdotool.
''' </summary>
Public Class NineOrTenTests
    Implements IDisposable
    Private ReadOnly sDir As String = Path.Combine(Path.GetTempPath(), "nineorten" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(sDir)
        For Each f In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If f.EndsWith(".dll") OrElse f.EndsWith(".exe") Then File.Copy(f, Path.Combine(sDir, Path.GetFileName(f)))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(sDir, True)
    End Sub

    ''' <summary>Presses Enter in the message box titled sTitle once it shows.</summary>
    Private Sub Answer(ByVal oApp As Process, ByVal sTitle As String)
        Dim t = Date.Now.AddSeconds(30)
        Do Until oApp.HasExited OrElse Date.Now > t
            Dim x = Process.Start(New ProcessStartInfo("xdotool", "search --name ""^" & sTitle & "$"" windowfocus key Return") With {.UseShellExecute = False})
            x.WaitForExit()
            If x.ExitCode = 0 Then Return
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    <Fact>
    Public Sub WithNoArgumentSwitchesTheCrystalFilesAndCompactsTheDatabase()
        File.WriteAllText(Path.Combine(sDir, "interop85.dll"), "crd5 for 8.5")
        File.WriteAllText(Path.Combine(sDir, "Interop.CRAXDRT85.dll"), "CRAXDRT 8.5")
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

        Dim si As New ProcessStartInfo("mono", "nineorten.exe") With {.WorkingDirectory = sDir, .UseShellExecute = False}
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim oApp = Process.Start(si)
        ' No Crystal key in the registry: version 8.5, accepted with Yes.
        Answer(oApp, "Crystal Versions")
        Answer(oApp, "nineorten")
        Assert.True(oApp.WaitForExit(30000))

        Assert.Equal("crd5 for 8.5", File.ReadAllText(Path.Combine(sDir, "crd5.exe")))
        Assert.Equal("CRAXDRT 8.5", File.ReadAllText(Path.Combine(sDir, "Interop.CRAXDRT.dll")))
        Assert.Equal(nSize, New FileInfo(Path.Combine(sDir, "crdlive.bak")).Length)
        Assert.True(New FileInfo(sFile).Length < nSize)
        oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile)
        Assert.Equal(2, CInt(oCon.Execute("SELECT COUNT(*) FROM ReportAttr").Fields(0).Value))
        oCon.Close()
    End Sub
End Class
