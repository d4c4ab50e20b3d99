' Tests the Setup launcher in two ways. InitInstaller is called in-process to check which
' registration and Poll values it leaves in the registry. Copies of Setup.exe are run under mono,
' and their buttons are clicked through xdotool until the process ends. Every test that touches
' RegCo, RegUser, RegNo or Poll saves them first and restores them in a Finally block, so a
' failing assertion still puts them back.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' The launcher's jobs. The buttons are clicked with xdotool on the Xvfb display the tests run
''' under, in a copy of Setup.exe started from a folder of its own.
''' </summary>
Public Class SetupTests

    Private Const CrdKey As String = "Software\SelreTor\CRD"
    ''' <summary>
    ''' These are the values that SaveValues and RestoreValues carry across a test.
    ''' </summary>
    Private ReadOnly Names As String() = {"RegCo", "RegUser", "RegNo", "Poll"}

    <Fact>
    Public Sub InitInstallerCarriesRegistrationAndPollOver()
        Dim saved = SaveValues()
        Try
            Using k = Registry.LocalMachine.CreateSubKey(CrdKey)
                k.SetValue("RegCo", "Acme Ltd")
                k.SetValue("RegUser", "J Smith")
                ' Deleting RegNo shows that an absent value comes back from InitInstaller as an
                ' empty string.
                k.DeleteValue("RegNo", False)
                k.SetValue("Poll", "15")
            End Using

            ' No installer.exe lies beside the test host, so the launch at the end fails as the
            ' code leaves it, after the values are written.
            Assert.Throws(Of Win32Exception)(Sub() Call New Setup.clsMain().InitInstaller())

            Using k = Registry.LocalMachine.OpenSubKey(CrdKey)
                Assert.Equal("Acme Ltd", k.GetValue("RegCo"))
                Assert.Equal("J Smith", k.GetValue("RegUser"))
                Assert.Equal("", k.GetValue("RegNo"))
                Assert.Equal("15", k.GetValue("Poll"))
            End Using
        Finally
            RestoreValues(saved)
        End Try
    End Sub

    <Fact>
    Public Sub ContinueStartsTheInstallerBesideSetupAndEnds()
        Dim dir = CopySetup()
        Dim installer = Path.Combine(dir, "installer.exe")
        ' The script creates a file named "ran" in its own folder, which proves that it was
        ' started.
        File.WriteAllText(installer, "#!/bin/sh" & vbLf & "touch ""$(dirname ""$0"")/ran""" & vbLf)
        ' The script needs the execute bit before anything can launch it.
        Process.Start("chmod", "+x """ & installer & """").WaitForExit()
        Dim saved = SaveValues()
        Try
            Using p = StartSetup(dir)
                Try
                    ' An OK box comes first, and only after it is closed can Continue be clicked.
                    Click("OK")
                    Click("Continue")
                    Assert.True(p.WaitForExit(30000), "Setup did not end after starting the installer")
                Finally
                    ' Killing a process that is still running keeps it from outliving the test and
                    ' its folder.
                    If Not p.HasExited Then p.Kill()
                End Try
            End Using
            ' Setup may end before the installer it started has run.
            For i = 1 To 50
                ' The check polls up to 50 times at 100 ms intervals, so it waits at most about 5
                ' seconds for the file.
                If File.Exists(Path.Combine(dir, "ran")) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(File.Exists(Path.Combine(dir, "ran")), "installer.exe was not started")
        Finally
            RestoreValues(saved)
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ExitEndsSetup()
        Dim dir = CopySetup()
        Try
            Using p = StartSetup(dir)
                Try
                    Click("OK")
                    Click("Exit")
                    Assert.True(p.WaitForExit(30000), "Setup did not end on Exit")
                Finally
                    If Not p.HasExited Then p.Kill()
                End Try
            End Using
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    Private Shared Function CopySetup() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "setup" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' The Setup.exe copied is the assembly that holds Setup.clsMain, as loaded by the test.
        File.Copy(GetType(Setup.clsMain).Assembly.Location, Path.Combine(dir, "Setup.exe"))
        Return dir
    End Function

    Private Shared Function StartSetup(dir As String) As Process
        Dim si As New ProcessStartInfo("mono", """" & Path.Combine(dir, "Setup.exe") & """")
        si.UseShellExecute = False
        si.WorkingDirectory = dir
        si.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(si)
    End Function

    ' Clicks the visible button with this caption once the program shows it.
    Private Shared Sub Click(caption As String)
        Dim w As String = ""
        ' The search is retried up to 60 times at 500 ms intervals, about 30 seconds in all, until
        ' a visible window whose name is exactly the caption appears.
        For i = 1 To 60
            w = XDo("search --onlyvisible --name ""^" & caption & "$""")
            If w <> "" Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.NotEqual("", w)
        ' If several windows match, only the first id is used, and the click lands 10 pixels in
        ' from its top-left corner.
        XDo("mousemove --window " & w.Split(ControlChars.Lf)(0) & " 10 10 click 1")
    End Sub

    Private Shared Function XDo(args As String) As String
        Dim si As New ProcessStartInfo("xdotool", args)
        si.UseShellExecute = False
        si.RedirectStandardOutput = True
        Using p = Process.Start(si)
            Dim s = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Trimming drops the trailing newline, so a search that found nothing yields "".
            Return s.Trim()
        End Using
    End Function

    Private Function SaveValues() As Dictionary(Of String, Object)
        Dim saved As New Dictionary(Of String, Object)
        Using k = Registry.LocalMachine.OpenSubKey(CrdKey)
            For Each n In Names
                ' OpenSubKey returns Nothing when the key does not exist, and every value is then
                ' recorded as absent.
                saved(n) = If(k Is Nothing, Nothing, k.GetValue(n))
            Next
        End Using
        Return saved
    End Function

    Private Sub RestoreValues(saved As Dictionary(Of String, Object))
        ' CreateSubKey creates the key if needed, so restoring works even when the test ran on a
        ' machine without it.
        Using k = Registry.LocalMachine.CreateSubKey(CrdKey)
            For Each n In Names
                If saved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, saved(n))
            Next
        End Using
    End Sub

End Class
