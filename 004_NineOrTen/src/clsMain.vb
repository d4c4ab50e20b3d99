Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Microsoft.Win32.Registry
Imports Microsoft.VisualBasic.DateAndTime
Imports System.IO

''' <summary>
''' Drives the whole setup from Main: it stops the product's processes and services, puts the files
''' for one Crystal Reports version in place, compacts the Access database, then restarts whatever
''' the registry says should run.
''' </summary>
Public Class clsMain
    '
    'Main Class
    '

    Private sKey As String

    Public Sub New()
        ' sKey is the subkey under LocalMachine where _StartServices looks for the CRDService
        ' value.
        sKey = "Software\SelreTor\CRD"
    End Sub

    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.DoEvents()
        Dim sCRVersion As String
        Dim frmMapper As New frmDataStorage
        Dim oMain As New clsMain
        Dim result As DialogResult

        Dim commands() As String = Environment.GetCommandLineArgs()
        ' A "cdb" first argument only creates the database, and End then stops the process at
        ' once, so none of the later steps run.
        If commands.Length > 1 AndAlso commands(1) = "cdb" Then
            frmMapper._CreateDatabase()
            End
        End If

        ' Any other argument runs the SQL action on the data form and also exits, so services are
        ' neither stopped nor restarted on this path.
        If commands.Length > 1 Then
            frmMapper.optSQL.Checked = True
            frmMapper._Action()
            End
        End If


        ' Processes and services are stopped before crd5.exe is overwritten and crdlive.dat is
        ' compacted, and they are started again only after both steps.
        oMain._StopServices()

        Dim sAppPath As String = Application.StartupPath
        If Not sAppPath.EndsWith("\") Then sAppPath += "\"

        'Get the CR version
        sCRVersion = oMain._GetCRVersion

        result = MessageBox.Show("The installer has determined that you are using Crystal Reports " & sCRVersion & "." & vbCrLf & "If this is correct, then please press 'Yes', or to manually select your Crystal Reports version, select 'No'", "Crystal Versions", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If result = DialogResult.Yes Then
            'User do not need to choose his version.
            Try
                ' The deletes are wrapped so that a missing or locked file does not stop setup.
                ' crd5.exe is removed rather than copied over: this program runs on it
                ' (frmDataStorage is crd5's frmSQLAdmin), and a copy over the loaded file rewrites
                ' it under the running program, which then crashes. Removed, the loaded file stays
                ' with this process and the copy below writes a new one.
                File.Delete(sAppPath & "Interop.CRAXDRT.dll")
                File.Delete(sAppPath & "crd5.exe")
            Catch
            End Try
            ' The cases are exactly the four strings _GetCRVersion can return, so one of them
            ' always matches.
            Try
            Select Case sCRVersion
                Case "8.5"
                    ' Each version's interop file becomes crd5.exe and its versioned CRAXDRT file
                    ' becomes Interop.CRAXDRT.dll, and both copies overwrite what is there.
                    File.Copy(sAppPath & "interop85.dll", sAppPath & "crd5.exe", True)
                    File.Copy(sAppPath & "Interop.CRAXDRT85.dll", sAppPath & "Interop.CRAXDRT.dll", True)
                Case "9"
                    File.Copy(sAppPath & "interop90.dll", sAppPath & "crd5.exe", True)
                    File.Copy(sAppPath & "Interop.CRAXDRT90.dll", sAppPath & "Interop.CRAXDRT.dll", True)
                Case "10"
                    File.Copy(sAppPath & "interop10.dll", sAppPath & "crd5.exe", True)
                    File.Copy(sAppPath & "Interop.CRAXDRT10.dll", sAppPath & "Interop.CRAXDRT.dll", True)
                Case "11"
                    File.Copy(sAppPath & "interop11.dll", sAppPath & "crd5.exe", True)
                    File.Copy(sAppPath & "Interop.CRAXDRT11.dll", sAppPath & "Interop.CRAXDRT.dll", True)
            End Select
            Catch
            End Try

        Else
            'User need to specify Crystal version.
            Dim oForm As New Form1
            ' Application.Run blocks until Form1 closes, and Form1 does the same copying for the
            ' version the user picks.
            System.Windows.Forms.Application.Run(oForm)
        End If
        ' Compaction and restart run on both paths, even when the copy made by Form1 failed.
        oMain._CompactSystem()

        oMain._StartServices()

        Try
            ' File.Move throws if the source is missing or the target already exists, and either
            ' error is ignored.
            File.Move(sAppPath & "wPDFControl02.dll_xxx", sAppPath & "wPDFControl02.dll")
        Catch
        End Try
        MessageBox.Show("Installation completed successfully. Thank you for using CRD!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End
    End Sub

    ''' <summary>
    ''' Checks the newest version first and returns the first one whose Keycode.dll key has a Path
    ''' value, so a machine with keys for both 10 and 9 gets "10". "8.5" is the fallback when no key
    ''' is found, not a detection.
    ''' </summary>
    Public Function _GetCRVersion() As String
        Dim s As String

        'See if user has CR11
        s = _ReadRegistry(LocalMachine, "Software\Business Objects\Suite 11.0\Shared Tools\Keycode.dll", "Path", "NONE")
        If s <> "NONE" Then Return "11"

        s = _ReadRegistry(LocalMachine, "Software\Crystal Decisions\10.0\Shared Tools\Keycode.dll", "Path", "NONE")
        If s <> "NONE" Then Return "10"

        s = _ReadRegistry(LocalMachine, "Software\Crystal Decisions\9.0\Shared Tools\Keycode.dll", "Path", "NONE")
        If s <> "NONE" Then Return "9"

        Return "8.5"

    End Function

    ''' <summary>
    ''' Returns the passed Value unchanged when the subkey is missing, the value is missing or any
    ''' exception occurs, so callers compare the result with the default they supplied. The key is
    ''' opened read-only, so a refused open also yields the default.
    ''' </summary>
    Public Function _ReadRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Object
        ' get default value if sub key is not found
        _ReadRegistry = Value
        ' open sub key
        Dim localKey As RegistryKey

        Try
            localKey = ParentKey.OpenSubKey(SubKey, False)
            If localKey Is Nothing Then
                ' if not found, just return default value
                Return _ReadRegistry
            End If

            ' attempt to read the value
            Value = localKey.GetValue(ValueName)
            localKey.Close()
            If Value Is Nothing Then
                ' not found, return the default value
                Return _ReadRegistry
            Else
                Return Value
            End If

        Catch ex As Exception
            Return _ReadRegistry ' in error cases return the default value
        End Try
    End Function

    ''' <summary>
    ''' Compacts a copy instead of crdlive.dat itself, so the live file is replaced only after
    ''' CompactDatabase has written temp1.tmp, and crdlive.bak keeps the pre-compaction copy. Every
    ''' error is swallowed, and crdlive.bak is put back where the live file is gone.
    ''' </summary>
    Public Sub _CompactSystem()
        Dim sAppPath As String = Application.StartupPath
        Dim oEngine As DAO.DBEngine
        If Not sAppPath.EndsWith("\") Then sAppPath += "\"

        Try
            oEngine = New DAO.DBEngine

            ' Leftovers from an earlier run are removed because File.Copy without overwrite throws
            ' when the target exists, and CompactDatabase needs its destination to be absent.
            If IO.File.Exists(sAppPath & "crdlive.bak") Then
                IO.File.Delete(sAppPath & "crdlive.bak")
            End If

            If IO.File.Exists(sAppPath & "temp.tmp") Then
                IO.File.Delete(sAppPath & "temp.tmp")
            End If

            If IO.File.Exists(sAppPath & "temp1.tmp") Then
                IO.File.Delete(sAppPath & "temp1.tmp")
            End If

            IO.File.Copy(sAppPath & "crdlive.dat", sAppPath & "crdlive.bak")
            IO.File.Copy(sAppPath & "crdlive.dat", sAppPath & "temp.tmp")

            oEngine.CompactDatabase(sAppPath & "temp.tmp", sAppPath & "temp1.tmp")


            IO.File.Delete(sAppPath & "temp.tmp")
            IO.File.Delete(sAppPath & "crdlive.dat")
            IO.File.Move(sAppPath & "temp1.tmp", sAppPath & "crdlive.dat")
        Catch
            If IO.File.Exists(sAppPath & "crdlive.dat") = False AndAlso IO.File.Exists(sAppPath & "crdlive.bak") = True Then
                IO.File.Copy(sAppPath & "crdlive.bak", sAppPath & "crdlive.dat")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Compares CRDService case-insensitively: "windowsapp" launches crd5app.exe and "windowsnt"
    ''' starts both services. Any other value, including the "NONE" default, starts nothing.
    ''' </summary>
    Public Sub _StartServices()
        ' When a service is missing or fails to start, On Error Resume Next moves on to the next
        ' statement.
        On Error Resume Next
        Dim sService As String, oService As ServiceProcess.ServiceController, s As String

        sService = _ReadRegistry(LocalMachine, sKey, "CRDService", "NONE")

        Select Case sService.ToLower
            Case "windowsapp"
                Process.Start(Application.StartupPath & IO.Path.DirectorySeparatorChar & "crd5app.exe")
            Case "windowsnt"
                oService = New ServiceProcess.ServiceController("CRD5")
                If oService.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    oService.Start()
                End If
                oService = New ServiceProcess.ServiceController("CRD5 Monitor")
                If oService.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    oService.Start()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Kills the crd5 and crd5app processes by name, then asks each service to stop only if it is
    ''' Running. Stop does not wait for the service to finish stopping.
    ''' </summary>
    Private Sub _StopServices()
        On Error Resume Next
        Dim oProcesses() As Process, oProcess As Process, oService As ServiceProcess.ServiceController

        oProcesses = Process.GetProcessesByName("crd5")
        For Each oProcess In oProcesses
            oProcess.Kill()
        Next

        oProcesses = Process.GetProcessesByName("crd5app")
        For Each oProcess In oProcesses
            oProcess.Kill()
        Next

        oService = New ServiceProcess.ServiceController("CRD5")
        If oService.Status = ServiceProcess.ServiceControllerStatus.Running Then
            oService.Stop()
        End If
        oService = New ServiceProcess.ServiceController("CRD5 Monitor")
        If oService.Status = ServiceProcess.ServiceControllerStatus.Running Then
            oService.Stop()
        End If

    End Sub

    ''' <summary>
    ''' Returns True only if Windows authentication opens the CRD catalog on this machine's default
    ''' SQL Server instance and ReportAttr can be queried. Any failure returns False.
    ''' </summary>
    Private Function _CRDSQLExists() As Boolean
        Try
            Dim sConn As String = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=CRD;Data Source=" & Environment.MachineName
            Dim oConn As New ADODB.Connection
            Dim oRs As New ADODB.Recordset
            Dim sSQL As String = "SELECT TOP 1 * FROM ReportAttr"

            oConn.Open(sConn)
            oRs.Open(sSQL, oConn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            oRs.Close()
            oConn.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
