' Starts setup and hands off to a separate installer. Main shows a modal message form, tries to
' open a prerequisites document, then runs frmMain, whose Continue handler calls InitInstaller on
' a worker thread. InitInstaller saves four LocalMachine settings, uninstalls a registered product
' through msiexec if present, restores the settings, launches installer.exe and exits.
Option Explicit On 

Imports Microsoft.Win32
Imports System.IO

Public Class clsMain

    Private sPath As String
    Private sKey As String = "Software\SelreTor\CRD"
    Private RegCo As String = ""
    Private RegUser As String = ""
    Private RegNo As String = ""
    Private Poll As String = "30"

    <STAThread()> _
    Public Shared Sub Main()

        Application.EnableVisualStyles()
        Application.DoEvents()

        Dim p As New Process
        Dim s As String = Application.StartupPath
        ' Ensures one trailing separator: "C:\Setup" becomes "C:\Setup\", while "C:\" stays as is.
        If Not s.EndsWith("\") Then s &= "\"
        Dim msg As New frmMsg
        msg.ShowDialog()
        Try
            ' If the file or a viewer for it is missing, the empty Catch lets setup go on to the
            ' main form.
            Process.Start(s & "prerequisites.rtf")
        Catch
        End Try

        Dim f As New frmMain
        Application.Run(f)

    End Sub

    Public Sub InitInstaller()

        Dim p As New Process
        Dim prod As String = CStr(_ReadRegistry(Registry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{87884856-5ABE-4C5D-B755-9D2587357B82}", "DisplayName", ""))
        Dim s As String = Environment.SystemDirectory
        If Not s.EndsWith("\") Then s &= "\"

        ' These settings are read before the uninstall and written back after it. An absent value
        ' becomes an empty string, and an absent Poll becomes "30".
        RegCo = CStr(_ReadRegistry(Registry.LocalMachine, sKey, "RegCo", ""))
        RegUser = CStr(_ReadRegistry(Registry.LocalMachine, sKey, "RegUser", ""))
        RegNo = CStr(_ReadRegistry(Registry.LocalMachine, sKey, "RegNo", ""))
        Poll = CStr(_ReadRegistry(Registry.LocalMachine, sKey, "Poll", "30"))

        Try
            ' if the installer exists
            If File.Exists(s & "msiexec.exe") And prod.Length > 0 Then
                Dim msg As String = "The InstallShield wizard will now guide you through the rest of the setup procedure."
                MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                With p
                    With .StartInfo
                        .Arguments = "/qb /x {87884856-5ABE-4C5D-B755-9D2587357B82}"
                        .FileName = s & "msiexec.exe"
                    End With
                    .Start()
                    .WaitForExit()
                End With
            End If
        Catch
            ' ignore any failure
        End Try

        _SaveRegistry(Registry.LocalMachine, sKey, "RegCo", RegCo)
        _SaveRegistry(Registry.LocalMachine, sKey, "RegUser", RegUser)
        _SaveRegistry(Registry.LocalMachine, sKey, "RegNo", RegNo)
        _SaveRegistry(Registry.LocalMachine, sKey, "Poll", Poll)

        sPath = Application.StartupPath
        If Not sPath.EndsWith("\") Then sPath &= "\"

        ' Application.Exit closes only the setup's own forms, while installer.exe keeps running.
        Process.Start(sPath & "installer.exe")

        Application.Exit()

    End Sub

#Region " Registry settings "

    ''' <summary>
    ''' Returns the passed default when the key or value is absent or anything throws. On a
    ''' successful read, Value is overwritten.
    ''' </summary>
    Public Function _ReadRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Object
        Dim ValueDefault As Object
        Dim RegKey As RegistryKey
        ValueDefault = Value
        Try
            RegKey = ParentKey.OpenSubKey(SubKey, True)
            If RegKey Is Nothing Then
                Return ValueDefault
            End If
            Value = RegKey.GetValue(ValueName)
            RegKey.Close()
            If Value Is Nothing Then Return ValueDefault
            Return Value
        Catch ex As Exception
            Return ValueDefault
        End Try
    End Function

    ''' <summary>
    ''' Nothing is stored as an empty string, and a missing key is created. A failed write returns
    ''' False instead of throwing.
    ''' </summary>
    Public Function _SaveRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Boolean
        If Value Is Nothing Then
            Value = ""
        End If
        Dim ValueDefault As Object
        Dim RegKey As RegistryKey
        ValueDefault = Value
        Try
            RegKey = ParentKey.OpenSubKey(SubKey, True)
            If RegKey Is Nothing Then
                RegKey = ParentKey
                RegKey = RegKey.CreateSubKey(SubKey)
            End If
            RegKey.SetValue(ValueName, Value)
            RegKey.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region


End Class
