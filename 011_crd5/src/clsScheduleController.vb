Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Threading
''' <summary>
''' Switches the scheduler between two run modes. One is the "CRD5" and "CRD5 Monitor" service pair,
''' installed through installUtil.exe. The other is crd5app.exe started from the machine Run key.
''' The mode chosen is written as CRDService under sKey, and _StopScheduler reads it back to decide
''' what to stop.
''' </summary>
Public Class clsServiceController

#Region "NT Service Controls"

    Dim oSec As New clsMarsSecurity
    Dim oUI As New clsMarsUI
    ''' <summary>
    ''' sChar is a double quote and is wrapped around every path, so a path with spaces reaches
    ''' installUtil as one argument.
    ''' </summary>
    Dim sChar = Chr(34)
    ''' <summary>
    ''' HKEY_LOCAL_MACHINE, so the Run entry and the saved mode apply machine-wide rather than to
    ''' one user.
    ''' </summary>
    Dim oReg As RegistryKey = Registry.LocalMachine

    Sub RemoveNTService()
        ' Reading Status on a service that is not installed raises an error. Resume Next lets the
        ' method carry on to the uninstall commands in that case, so it can be called whatever the
        ' current mode is.
        On Error Resume Next

        'remove the NT service and its monitor

        Dim oController As New ServiceController
        Dim oController2 As New ServiceController

        oController.ServiceName = "CRD5"

        oController2.ServiceName = "CRD5 Monitor"

        ' Only a Running service is stopped; one that is paused or still starting is left as it is
        ' before the uninstall.
        If oController.Status = ServiceControllerStatus.Running Then
            oController.Stop()
        End If

        If oController2.Status = ServiceControllerStatus.Running Then
            oController2.Stop()
        End If

        ' The paths are made by plain concatenation, so sAppPath must end with a path separator.
        MarsCommon.SuperShell(sChar & sAppPath & "installUtil.exe" & sChar & " " & sChar & sAppPath & "crd5svc.exe" & sChar & " /u")

        MarsCommon.SuperShell(sChar & sAppPath & "installUtil.exe" & sChar & " " & sChar & sAppPath & "crd5svcmonitor.exe" & sChar & " /u")

    End Sub

    ''' <summary>
    ''' Returns False if the user cancels the warning, the credentials fail verification, or MAPI
    ''' setup is declined. It also returns False if a step raises an error or either service cannot
    ''' be found after the installer commands have been run; otherwise it returns True.
    ''' </summary>
    Function InstallNTScheduler(ByVal sDomain As String, ByVal sUser As String, ByVal sPassword As String, ByVal sMailType As String) As Boolean
        Dim oController As New ServiceController("CRD5")
        Dim InatallBin As String
        Dim oInstall As Process
        Dim oProcs As System.Diagnostics.Process()
        Dim oProc As Process
        Dim oController2 As New ServiceController("CRD5 Monitor")
        Dim iResult As DialogResult
        Dim iResponse = MsgBox("Make sure the user '" & sDomain & "\" & sUser & "' has assigned the Windows' local security policy attribute 'Log on as a service'. If you don't do this, CRD5 may fail to run." & vbCrLf & "This can be set up in Windows Administrative Tools - Security Policies - User Rights Assignment." & vbCrLf & vbCrLf & _
            "Also please note:" & vbCrLf & _
                "During the service installation process:" & vbCrLf & _
                    "- You must be logged into the domain you have just entered." & vbCrLf & _
                    "- You must be logged in as the user you have just entered." & vbCrLf & _
                "This is a windows security requirement." & vbCrLf & vbCrLf & _
            "Once the service is installed, you can log out and log back in as another user", _
                MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, Application.ProductName)

        ' Cancelling here returns before anything on the machine has changed.
        If iResponse = MsgBoxResult.Cancel Then Return False

        ' The login is verified before the Run entry is removed and crd5app is killed, so a failed
        ' login leaves the background mode in place.
        If oSec._VerifyLogin(sUser, sPassword, sDomain) = False Then
            MessageBox.Show("Failed to aunthenticate the provided user credentials. Please check the following:" & vbCrLf & vbCrLf & _
                        "1. The user has Windows local security policy attribute 'Act as part of the operating system' on this PC." & vbCrLf & _
                        "2. The user has Windows local security policy attribute 'Log on as a service' on this PC. This can be set up in Windows by going to Administrative Tools – Security Policies - User Rights Assignment." & vbCrLf & _
                        "3. The user is a local administrator on this PC (member of the Administrators security group)" & vbCrLf & _
                        "4. You have restarted your PC after making any security changes" & _
                        "If you are using MAPI, make sure the user has full rights to the MAPI account you are going to be using." & vbCrLf & vbCrLf & _
                  "Also please note:" & vbCrLf & _
                      "During the service installation process:" & vbCrLf & _
                          "- You must be logged into the domain you have just entered." & vbCrLf & _
                          "- You must be logged in as the user you have just entered." & vbCrLf & _
                      "This is a windows security requirement. " & _
                  "Once the service is installed, you can log out and log back in as another user", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            AppStatus(False)
            Return False
        End If

        Dim Mapitype As frmMAPIType
        Dim product As String

        AppStatus(False)

        ' The MAPI dialog is shown only when sMailType is exactly "MAPI"; the comparison is
        ' case-sensitive.
        If sMailType = "MAPI" Then
            Mapitype = New frmMAPIType
            If Mapitype.MAPISetup = False Then Return False
        End If

        oUI._DeleteRegistry(oReg, "Software\Microsoft\Windows\CurrentVersion\Run", "CRD5")

        oInstall = New Process

        ' The process name is lowered before the comparison, so any casing of crd5app is killed.
        ' This keeps the background mode from running alongside the service.
        oProcs = Process.GetProcesses

        For Each oProc In oProcs
            If oProc.ProcessName.ToLower = "crd5app" Then
                oProc.Kill()
            End If
        Next


        AppStatus(True)

        'stop any running instances
        On Error Resume Next
        oUI._BusyProgress(25, "Interogating service control...")

        With oController
            ' Reading DisplayName probes whether "CRD5" exists. If it is missing, Err.Number
            ' becomes nonzero and the stop and uninstall steps are skipped.
            Dim sVal As Object = .DisplayName

            If Err.Number = 0 Then
                If .Status = ServiceControllerStatus.Running Then
                    .Stop()
                    .WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If

                If oController2.Status = ServiceControllerStatus.Running Then
                    oController2.Stop()
                    oController2.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
                End If

                'uninstall existing services first
                MarsCommon.SuperShell(sChar & sAppPath & "installUtil.exe" & sChar & " " & sChar & sAppPath & "crd5svc.exe" & sChar & " /u")

                MarsCommon.SuperShell(sChar & sAppPath & "installUtil.exe" & sChar & " " & sChar & sAppPath & "crd5svcmonitor.exe" & sChar & " /u")
            End If
        End With
        Err.Clear()


        oUI._BusyProgress(50, "Installing service...")
        'install
        ' The account values are quoted so that spaces in them stay within their argument.
        product = " /username=" & sChar & sDomain & "\" & sUser & sChar
        product &= " /password=" & sChar & sPassword & sChar
        product &= " " & sChar & sAppPath & "crd5svc.exe" & sChar

        InatallBin = sChar & sAppPath & "installutil.exe" & sChar & product

        MarsCommon.SuperShell(InatallBin)

        product = " " & sChar & sAppPath & "crd5svcmonitor.exe" & sChar
        InatallBin = sChar & sAppPath & "installutil.exe" & sChar & product

        MarsCommon.SuperShell(InatallBin)


        oUI._BusyProgress(95, "Cleaning up...")
        'store the service account and mark the scheduler as an NT service
        oUI._SaveRegistry(Registry.LocalMachine, sKey, "NTLoginName", sUser)
        ' Only the password goes through oSec._Encrypt; the user name and domain are stored as
        ' given.
        oUI._SaveRegistry(Registry.LocalMachine, sKey, "NTLoginPassword", oSec._Encrypt(sPassword))
        oUI._SaveRegistry(Registry.LocalMachine, sKey, "NTDomain", sDomain)

        Dim oCheck As Object = New ServiceController("CRD5").Status
        oCheck = New ServiceController("CRD5 Monitor").Status
        If Err.Number <> 0 Then
            oUI._BusyProgress(0, "Ready", True)
            Return False
        End If

        ' _StopScheduler reads this "WindowsNT" value to choose the service branch, and
        ' ServiceType carries the same value for the running program.
        oUI._SaveRegistry(oReg, sKey, "CRDService", "WindowsNT")
        ServiceType = "WindowsNT"

        ' Kill here deletes the install log file. Under Resume Next, a missing log is ignored.
        Kill(sAppPath & "crd5svc.installlog")
        oUI._DeleteRegistry(oReg, "Software\Microsoft\Windows\CurrentVersion\Run", "CRD5")


        oUI._BusyProgress(0, "Ready", True)

        iResult = MessageBox.Show("Would you like to open the services control panel?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If iResult = Windows.Forms.DialogResult.Yes Then
            ' Opens the Services console from the system directory so the user can check the newly
            ' installed service.
            product = Environment.SystemDirectory & "\services.msc"

            Process.Start(product)
        End If

        Return True

    End Function


    ''' <summary>
    ''' The Run entry is written before the services are removed, and crd5app is not started here;
    ''' Windows launches programs listed under the Run key at the next logon.
    ''' </summary>
    Sub InstallBGScheduler()
        'installs the scheduler so that it runs in the background
        'as an application and not as a service
        oUI._BusyProgress(50, "Installing application...")

        oUI._SaveRegistry(oReg, "Software\Microsoft\Windows\CurrentVersion\Run", "CRD5", sChar & sAppPath & "crd5app.exe" & sChar)

        ' RemoveNTService swallows its own errors, so this call does not raise when no service is
        ' installed.
        RemoveNTService()

        oUI._BusyProgress(95, "Cleaning up...")
        oUI._SaveRegistry(oReg, sKey, "CRDService", "WindowsApp")
        ServiceType = "WindowsApp"

        oUI._BusyProgress(0, "Ready", True)
    End Sub


    Public Sub _StopScheduler()
        ' "NONE" is the default when the mode was never saved. That value, or any value other than
        ' the two below, makes the method do nothing.
        Dim Service As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "NONE")
        Dim controller As ServiceController
        Dim oProc As Process
        Dim oProcs As Process()

        If Service = "WindowsApp" Then
            'search for a running instance of the scheduler and
            'stop it
            oProcs = Process.GetProcessesByName("crd5app")

            For Each oProc In oProcs
                oProc.Kill()
            Next
        ElseIf Service = "WindowsNT" Then
            controller = New ServiceController

            controller.ServiceName = "CRD5"

            Try
                ' Anything not already Stopped is asked to stop. Stop does not wait for the
                ' service to finish. If the service is missing or already stopping, the error is
                ' caught and ignored, so the monitor is still tried.
                If controller.Status <> ServiceControllerStatus.Stopped Then
                    controller.Stop()
                End If
            Catch

            End Try

            controller = New ServiceController

            controller.ServiceName = "CRD5 Monitor"

            Try
                If controller.Status <> ServiceControllerStatus.Stopped Then
                    controller.Stop()
                End If
            Catch

            End Try
        End If
    End Sub
#End Region

End Class

''' <summary>
''' A status bar that overlays a ProgressBar on one of its panels. setProgressBar picks the panel by
''' index and makes it owner-drawn, so the status bar raises DrawItem for it. Reposition then sizes
''' and shows the bar over that panel's bounds. The bar stays hidden until the first such draw.
''' </summary>
Public Class ProgressStatus
    Inherits StatusBar

    ''' <summary>
    ''' Public, so callers set Value, Minimum and Maximum on the bar directly.
    ''' </summary>
    Public progressBar As ProgressBar = New ProgressBar
    ''' <summary>
    ''' -1 means no panel has been chosen yet, so the bar never appears.
    ''' </summary>
    Dim _progressBar As Int32 = -1

    Public Sub New()
        MyBase.New()

        progressBar.Hide()
        Me.Controls.Add(progressBar)
    End Sub

    Public Property setProgressBar() As Int32
        Get
            Return Me._progressBar
        End Get
        Set(ByVal Value As Int32)
            Me._progressBar = Value
            ' Value must be a valid index into Panels, or Item throws; panels must be added first.
            ' Choosing a new index does not reset the old panel's style, so both panels stay
            ' owner-drawn.
            Me.Panels.Item(Me._progressBar).Style = StatusBarPanelStyle.OwnerDraw
        End Set
    End Property

    ''' <summary>
    ''' Runs on each owner-draw paint, so the bar follows its panel when the status bar is resized.
    ''' </summary>
    Private Sub Reposition(ByVal sender As Object, ByVal sbdevent As StatusBarDrawItemEventArgs) Handles MyBase.DrawItem
        If Me.Panels.IndexOf(sbdevent.Panel) <> Me._progressBar Then Return
        ' For example, panel bounds of X=120, Y=2, Width=200 and Height=18 put the bar at (120, 2)
        ' with a size of 200 by 18, covering the panel exactly.
        Me.progressBar.Location = New Point(sbdevent.Bounds.X, sbdevent.Bounds.Y)
        Me.progressBar.Size = New Size(sbdevent.Bounds.Width, sbdevent.Bounds.Height)
        Me.progressBar.Show()

    End Sub
End Class
