' Runs crfr.exe under mono with -silent in a throwaway install folder and checks which Crystal 9
' files it puts in place. The constructor builds the folder with marker files and removes the
' CRDService registry value. Dispose puts that value back and deletes the folder. Each test first
' copies an assembly into the folder as crd5.exe, and which assembly it copies decides the
' outcome.
Imports System.IO
Imports System.Reflection

' Copied as crd5.exe, this assembly gives the version Comments "CRD/90/test".
<Assembly: AssemblyDescription("CRD/90/test")>

Public Class CrystalRefreshTests
    Implements IDisposable

    Private ReadOnly sHome As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
    Private ReadOnly oService As Object

    ''' <summary>An install folder holding crfr.exe and the Crystal 9 files, with no CRDService setting.</summary>
    Public Sub New()
        Directory.CreateDirectory(sHome)
        File.Copy(GetType(CrystalRefresh.clsMain).Assembly.Location, Path.Combine(sHome, "crfr.exe"))
        ' The marker texts let the asserts tell which file ended up under which name.
        File.WriteAllText(Path.Combine(sHome, "interop.CRAXDRT90.dll"), "interop 9")
        File.WriteAllText(Path.Combine(sHome, "interop90.dll"), "crd5 for 9")
        Using oKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SelreTor\CRD", True)
            If oKey IsNot Nothing Then
                oService = oKey.GetValue("CRDService")
                ' False keeps the delete quiet when the value is absent; any old value is kept in
                ' oService for Dispose.
                oKey.DeleteValue("CRDService", False)
            End If
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If oService IsNot Nothing Then Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\SelreTor\CRD").SetValue("CRDService", oService)
        Directory.Delete(sHome, True)
    End Sub

    Private Function Run() As Process
        ' The path is quoted since the temp folder may hold spaces.
        Dim oInfo As New ProcessStartInfo("mono", """" & Path.Combine(sHome, "crfr.exe") & """ -silent") With {.UseShellExecute = False}
        ' Makes mono match file names regardless of case, as Windows does.
        oInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(oInfo)
    End Function

    <Fact>
    Public Sub SilentRunSwapsInTheFilesOfTheCrystalVersion()
        File.Copy(Assembly.GetExecutingAssembly().Location, Path.Combine(sHome, "crd5.exe"))
        Using oRun = Run()
            Assert.True(oRun.WaitForExit(60000))
        End Using
        Assert.Equal("interop 9", File.ReadAllText(Path.Combine(sHome, "Interop.CRAXDRT.dll")))
        Assert.Equal("crd5 for 9", File.ReadAllText(Path.Combine(sHome, "crd5.exe")))
        Assert.True(File.Exists(Path.Combine(sHome, "interop90.dll")))
    End Sub

    <Fact>
    Public Sub VersionWithoutSlashShowsTheErrorAndTouchesNoFile()
        File.Copy(GetType(CrystalRefresh.clsMain).Assembly.Location, Path.Combine(sHome, "crd5.exe"))
        Using oRun = Run()
            ' The error box waits for its OK; the swap would have run by now, after its 5 second delay.
            Assert.False(oRun.WaitForExit(8000))
            ' Killing the waiting process lets Dispose delete the folder.
            oRun.Kill()
        End Using
        ' Byte-for-byte equality shows crd5.exe was not replaced.
        Assert.Equal(File.ReadAllBytes(GetType(CrystalRefresh.clsMain).Assembly.Location), File.ReadAllBytes(Path.Combine(sHome, "crd5.exe")))
        Assert.False(File.Exists(Path.Combine(sHome, "Interop.CRAXDRT.dll")))
    End Sub
End Class
