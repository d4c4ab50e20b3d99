Public Class clsMain

''' <summary>
''' Registry subkey under LocalMachine whose CRDService value tells how the scheduler runs; _Action
''' reads it to choose what to stop and later restart.
''' </summary>
Private sKey As String = "Software\SelreTor\CRD"

    '/// <summary>
    '/// The main entry point for the application.
    '/// </summary>
    <STAThread()> Public Shared Sub Main()

    Dim oMain As New clsMain
        
        ' Element 0 of the argument array is the executable path, so a length of 1 means no
        ' arguments were given; only then is progress shown, and any argument runs it silently.
        If Environment.GetCommandLineArgs.Length = 1 Then
            oMain._Action(True)
        Else
            oMain._Action(False)
        End If
    
    End Sub

    Public Sub _Action(Progress As Boolean)
    Dim oProcess As System.Diagnostics.Process
    Dim bCRDKilled As Boolean = False
    Dim sHome As String
    Dim sVersion As String
    Dim sMajor As String
    Dim sInteropOld As String
    Dim sInteropNew As String
    Dim frmProgress As Form1
    Dim oFVI As System.Diagnostics.FileVersionInfo
    Dim sService As String
    ' Set only when a scheduler process or service was actually killed or stopped, so the restart
    ' step brings back only what was running before.
    Dim bSchedulerStopped As Boolean
    Dim sCRD5 As System.ServiceProcess.ServiceController
    Dim sCRD5Monitor As System.ServiceProcess.ServiceController

    Try
        frmProgress = New Form1
        frmProgress.ProgressShow = Progress
        sHome = Application.StartupPath
        If sHome.EndsWith("\") = False Then
            sHome = sHome & "\"
        End If

        ' Failures in the steps below are reported, and the restart steps still run afterwards.
        Try
        '/// Crystal Service
        frmProgress._ShowProgress("Stopping the CRD scheduler...")
        ' The default "NONE" matches neither case below, so nothing is stopped here and nothing is
        ' restarted later.
        sService = _ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "CRDService", "NONE")
        Select Case sService.ToLower
            Case "windowsapp"
                For Each oProcess In System.Diagnostics.Process.GetProcessesByName("crd5app")
                    bSchedulerStopped = True
                    oProcess.Kill()
                Next
            Case "windowsnt"
                sCRD5Monitor = New System.ServiceProcess.ServiceController("CRD5 Monitor")
                ' The monitor service is stopped before CRD5, and the restart below starts them in
                ' the reverse order. Stop is only requested here and is not awaited.
                If sCRD5Monitor.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then
                    bSchedulerStopped = True
                    sCRD5Monitor.Stop()
                End If
                sCRD5 = New System.ServiceProcess.ServiceController("CRD5")
                If sCRD5.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then
                    bSchedulerStopped = True
                    sCRD5.Stop()
                End If
        End Select
        
        '/// Stopping CRD
        frmProgress._ShowProgress("Stopping CRD...")
        For Each oProcess In System.Diagnostics.Process.GetProcessesByName("crd5")
            bCRDKilled = True
            oProcess.Kill()
        Next

        frmProgress._ShowProgress("Validating Crystal version...")

        oFVI = System.Diagnostics.FileVersionInfo.GetVersionInfo(sHome & "crd5.exe")
        ' The Comments field is split on "/" and element 1 is taken as the major version, e.g.
        ' "a/90/b" gives "90". With no "/" the index throws, the Catch shows the error, and no
        ' files have been touched yet.
        sVersion = oFVI.Comments    'Read in the Version of CRD
        sMajor = sVersion.Split("/"c)(1)

        oFVI = Nothing

        '/// Delete interop files
        frmProgress._ShowProgress("Cleaning Interop files...")
        ' Each known major version picks a source interop library and a source executable. Any
        ' other value stops the refresh before any file is deleted.
        Select Case sMajor

            Case "85"
                sInteropOld = "interop.CRAXDRT85.dll"
                sInteropNew = "interop85.dll"

            Case "90"
                sInteropOld = "interop.CRAXDRT90.dll"
                sInteropNew = "interop90.dll"

            Case "100"
                sInteropOld = "interop.CRAXDRT10.dll"
                sInteropNew = "interop10.dll"

            Case "110"
                sInteropOld = "interop.CRAXDRT11.dll"
                sInteropNew = "interop11.dll"

            Case Else
                Throw New ApplicationException("Unsupported Crystal version: " & sMajor)

        End Select

        '/// Delay
        System.Threading.Thread.Sleep(5000)

        '/// Delete old files
        System.IO.File.Delete(sHome & "interop.CRAXDRT.dll")
        ' The version was read from this same file above, so that read must stay ahead of this
        ' delete.
        System.IO.File.Delete(sHome & "crd5.exe")

        '/// Copy new files
        frmProgress._ShowProgress("Refreshing Interop files...")
        ' The sources are copied rather than moved, so they stay in the folder and the tool can be
        ' run again for another version. Overwrite is True in case the deletes above did not
        ' remove the targets.
        System.IO.File.Copy(sHome & sInteropOld, sHome & "Interop.CRAXDRT.dll", True)
        System.IO.File.Copy(sHome & sInteropNew, sHome & "crd5.exe", True)

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.ToString, _
                                          "CRD Refresh", _
                                          Windows.Forms.MessageBoxButtons.OK, _
                                          Windows.Forms.MessageBoxIcon.Error)
        End Try


        ' Restarting CRD5 before its monitor reverses the stop order. Each service is started only
        ' if it reports Stopped at this moment.
        If bSchedulerStopped = True Then
            frmProgress._ShowProgress("Restarting CRD scheduler...")
            Select Case sService.ToLower
                Case "windowsapp"
                    System.Diagnostics.Process.Start(sHome & "crd5app.exe")
                Case "windowsnt"
                    sCRD5 = New System.ServiceProcess.ServiceController("CRD5")
                    If sCRD5.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        sCRD5.Start()
                    End If
                    sCRD5 = New System.ServiceProcess.ServiceController("CRD5 Monitor")
                    If sCRD5.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        sCRD5.Start()
                    End If
            End Select
        End If

        ' The main program is restarted from the newly copied crd5.exe, and only if instances were
        ' killed earlier.
        If bCRDKilled = True Then
            '/// Re-Start
            frmProgress._ShowProgress("Restarting CRD...")
            System.Diagnostics.Process.Start(sHome & "crd5.exe")
        End If

    Catch ex As Exception

        ' The full exception text, including the stack, is shown so the failing step can be
        ' identified.
        Windows.Forms.MessageBox.Show(ex.ToString, _
                                      "CRD Refresh", _
                                      Windows.Forms.MessageBoxButtons.OK, _
                                      Windows.Forms.MessageBoxIcon.Error)
    Finally
        ' No message loop was ever started with Application.Run. This call closes the progress
        ' form whether the work succeeded or failed.
        Windows.Forms.Application.Exit()
    End Try
        Windows.Forms.Application.Exit()
    End Sub


    '/// <summary>
    '/// Function that reads in values from registry returning the value if the key exists or returns a default value if the setting does not exist]
    '/// </summary>

    Function _ReadRegistry(ByVal ParentKey As Microsoft.Win32.RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Object
        Dim KeyRead As Microsoft.Win32.RegistryKey
        Dim ValueDefault As Object
        ValueDefault = Value
        Try
            ' The key is opened read-only, as only a read follows. If that open is refused,
            ' the Catch returns the default.
            KeyRead = ParentKey.OpenSubKey(SubKey, False) 'Read the sub-key

            If KeyRead Is Nothing Then
                Return ValueDefault
            Else
                ' Value is ByRef, so the caller's variable is overwritten with the raw read, or
                ' with Nothing when the value is absent. The default kept in ValueDefault is still
                ' what gets returned in that case.
                Value = KeyRead.GetValue(ValueName)  'Read the Value 
                KeyRead.Close()
                If Value Is Nothing Then
                    Return ValueDefault
                Else
                    Return Value
                End If
            End If

        Catch ex As Exception
            Return ValueDefault
        End Try
    End Function
End Class
