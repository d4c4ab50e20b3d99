' Holds the program's shared state and its startup logic. Main reads the first command-line
' argument. With no argument, or one containing "syspath", it runs the interactive editor: load
' settings into globals, create the Crystal Reports object, open data, check edition and licence,
' show splash and main form, then clean up. Any other argument runs one command-line action, such
' as registration through the helper link.exe or a scheduling pass. Most methods read values under
' sKey in HKEY_LOCAL_MACHINE, and _SetGlobalVars must run first because later steps use the paths
' and mail type it sets. _ErrorHandle is the common sink for reporting errors.
Imports System.Threading
Imports ADODB
Imports Microsoft.Win32

Module MarsGlobal
    Public Const sDSN As String = ""
    Public oApp As CRAXDRT.Application
    Public oMain As frmMain
    Public oWindow() As frmWindow
    Public nWindowCount As Int32 = 0
    Public nWindowCurrent As Int32 = 0
    Public sCon As String
    Public rptFileNames() As String  'used for opening existing schedule.
    Public SMTPErr As String
    Public CurVersion As String
    Public CustID As Integer
    Public sAppPath As String
    ''' <summary>
    ''' The gError fields below are reset to empty or zero at the end of _ErrorHandle, but only when
    ''' it runs to the end without an early Exit Sub.
    ''' </summary>
    Public gErrorNumber As Long
    Public gErrorDesc As String = ""
    Public gErrorSource As String = ""
    Public gErrorLine As Integer
    Public gErrorSuggest As String = ""
    ''' <summary>
    ''' Main sets this to True only after _GetEdition in editor mode, and to False for command-line
    ''' scheduling. _ErrorHandle shows its error form only while it is True, so errors raised before
    ''' that point in startup get no dialog from it.
    ''' </summary>
    Public gVisible As Boolean
    Public ServiceType As String
    ''' <summary>
    ''' Filled by _SetGlobalVars from the "MailType" registry text. A text that matches no case
    ''' leaves this at NONE, and NONE sends no mail from _ErrorHandle.
    ''' </summary>
    Public MailType As gMailType = gMailType.NONE
    Public gClipboard(1) As String
    Public gsID(1) As String
    Public gsEdition As String
    Public gnEdition As gEdition
    Public gScheduleName As String = ""
    ''' <summary>
    ''' Exists only in editor mode. Every _SetMsg call is guarded by RunEditor, and Main closes it
    ''' and sets it to Nothing before the admin and splash dialogs.
    ''' </summary>
    Private oLoader As frmLoader 'new app loader
    ''' <summary>
    ''' Main sets this from the command line before anything else runs. _CheckHPStatus and
    ''' _CreateCrystal branch on it to decide between dialogs and unattended handling.
    ''' </summary>
    Public RunEditor As Boolean = True 'this determines whether we run the CRD schedule editior or simply run the service

    Public gExportedFileName As String = ""

    ''' <summary>
    ''' _ErrorHandle sends alerts with SendMAPI for MAPI and with SendSMTP for both SMTP and
    ''' CRDMAIL.
    ''' </summary>
    Public Enum gMailType
        NONE
        MAPI
        SMTP
        CRDMAIL 'communigate
    End Enum

    '/// variables to aid with clustering and also to distinguish between installs
    Public sKey As String = "Software\SelreTor\" & Application.ProductName
    Public gPCName As String = ""
    ''' <summary>
    ''' Only "DAT" and "ODBC" are assigned, both in _SetGlobalVars. Main writes AutoCompact = 0 for
    ''' any type other than "DAT".
    ''' </summary>
    Public gConType As String = "DAT"
    Public gKeyValue As String = ""
    Public gParent As String = ""
    Public gParentID As Integer = 0

    Public gTables(1) As String

    ''' <summary>
    ''' Only BRONZE has an explicit value among the paid editions, so the rest count up from it:
    ''' SILVER 2, GOLD 3, PLATINUM 4, ENTERPRISE 5, ENTERPRISEPRO 6, ENTERPRISEPROPLUS 7, CORPORATE
    ''' 8. EVALUATION is 10, so 9 matches no member and _GetEdition rejects it.
    ''' </summary>
    Public Enum gEdition
        EVALUATION = 10
        BRONZE = 1
        SILVER
        GOLD
        PLATINUM
        ENTERPRISE
        ENTERPRISEPRO
        ENTERPRISEPROPLUS
        CORPORATE
    End Enum

    '/// the program's own error numbers, raised with Err.Raise
    Public Enum gErrNumber As Integer
        ''' <summary>
        ''' vbObjectError + 513 is the usual start for application-defined COM error numbers, which
        ''' keeps these two clear of the system range.
        ''' </summary>
        mars_InvalidRecordset = vbObjectError + 513
        mars_EmptyRecordset = vbObjectError + 514
    End Enum

    '/// settings are kept under HKEY_LOCAL_MACHINE (server install), so remote reads go there too
    Public MarsServerMode As Boolean = True

    ''' <summary>
    ''' Set by _GetEdition: 15 for Bronze, 30 for Silver, 50 for Gold, and 0 for every other
    ''' edition.
    ''' </summary>
    Public nMax As Integer
    ''' <summary>
    ''' Read as text from the "TimeLeft" registry value, with "0" when it is absent.
    ''' </summary>
    Public nTimeLeft As String
    Public gsCon As String
    Public gThread As Threading.Thread
    'global variables to determine current users and screens open
    'if no user logged in then double login is allowed
    Public gUser As String
    Public gRole As String

    'global conection object
    Public gCon As ADODB.Connection

    'export directory
    Public gPath As String

    '/// range variables
    Public gParNames() As String
    Public gParValues() As Object

    '/// Grouping Global
    Public gGroupValue As Object

    Public ScheduleStart As Date
    ''' <summary>
    ''' Finds the licensed edition by running the helper link.exe and reading back what it leaves in
    ''' the registry. It then sets gnEdition, gsEdition and nMax and runs the subscription check.
    ''' Any failure stops the process with End. Example: if EdTemp decrypts to "3", nEdition becomes
    ''' GOLD, gsEdition "Gold" and nMax 50. "0" becomes EVALUATION, "9" falls to Case Else, and
    ''' non-numeric text fails the cast; both of those end the program.
    ''' </summary>
    Public Sub _GetEdition()

        Dim oProc As New Process
        Dim oReg As clsMarsUI
        Dim sLLic As String

        Dim nEdition As Integer

        ' sAppPath already ends with a backslash (see _SetGlobalVars), so plain concatenation
        ' gives a full path.
        Dim sApp As String = sAppPath & "link.exe"

        ' EdTemp and HyperProc are removed before the helper runs. The EdTemp read afterwards can
        ' then only see what this run of the helper wrote, and _CheckHPStatus, which defaults
        ' HyperProc to "0", skips its check unless the helper writes HyperProc again.
        oReg = New clsMarsUI

        'delete the registry entry that holds the edition name from the end user machine
        oReg._DeleteRegistry(Registry.LocalMachine, sKey, "EdTemp")

        'delete the hyperproc master reg
        oReg._DeleteRegistry(Registry.LocalMachine, sKey, "HyperProc")

        ' End stops the whole process at once, so nothing after this point runs without the
        ' helper.
        If System.IO.File.Exists(sApp) = False Then
            MessageBox.Show("Could not locate system linker (Code -1090)", Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        Else
            ' Start and WaitForExit below run the helper synchronously; the registry reads must
            ' come after it has exited.
            oProc.StartInfo.FileName = sApp
        End If


        'trigger the linker to determine the current edition
        oProc.Start()

        'wait for the linker to finish
        oProc.WaitForExit()

        'get the latest edition
        sLLic = "NOTOK"

        ' Read with no default. The Nothing test further down covers an empty result coming back
        ' through Decrypt.
        sLLic = oReg._ReadRegistry(Registry.LocalMachine, sKey, "EdTemp")

        ' Read with a default of "0" and kept as text.
        nTimeLeft = oReg._ReadRegistry(Registry.LocalMachine, sKey, "TimeLeft", "0")

        'decrypt the edition text
        sLLic = Decrypt(sLLic, "DECRYPTION_KEY_PLACEHOLDER")

        'delete the edition text
        oReg._DeleteRegistry(Registry.LocalMachine, sKey, "EdTemp")

        ' A Nothing result, or text that can't be cast to Integer, leads to the same message and
        ' End. The EdTemp value has already been deleted by this point, so a failed run leaves no
        ' encrypted edition behind.
        Try
            If sLLic Is Nothing Then
                MessageBox.Show("Could not validate system edition (Code -1080)", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End
            Else
                ' CType throws on non-numeric text, and the Catch below turns that into the
                ' validation failure.
                nEdition = CType(sLLic, Integer)
                'store it in the registry so our integrety check can verify it
                oReg._SaveRegistry(Registry.LocalMachine, sKey, "EDID", Convert.ToString(nEdition))
            End If
        Catch
            MessageBox.Show("Could not validate system edition (Code -1080)", Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End
        End Try

        ' A decoded 0 is treated as Evaluation, which is then stored in gnEdition and mapped to
        ' name and limit below.
        If nEdition = 0 Then nEdition = gEdition.EVALUATION
        gnEdition = nEdition

        ' Each known edition sets a display name and the nMax limit. Unknown numbers end the
        ' program, so gnEdition is only left at an unlisted value if End fails to run.
        Select Case nEdition
            Case gEdition.EVALUATION
                gsEdition = "Evaluation"
                nMax = 0
            Case gEdition.BRONZE
                gsEdition = "Bronze"
                nMax = 15
            Case gEdition.SILVER
                gsEdition = "Silver"
                nMax = 30
            Case gEdition.GOLD
                gsEdition = "Gold"
                nMax = 50
            Case gEdition.PLATINUM
                gsEdition = "Platinum"
                nMax = 0
            Case gEdition.ENTERPRISE
                gsEdition = "Enterprise"
                nMax = 0
            Case gEdition.ENTERPRISEPRO
                gsEdition = "Enterprise Pro"
                nMax = 0
            Case gEdition.ENTERPRISEPROPLUS
                gsEdition = "Enterprise Pro Plus"
                nMax = 0
            Case gEdition.CORPORATE
                gsEdition = "Corporate"
                nMax = 0
            Case Else
                MessageBox.Show("Could not validate system edition (Code -1080)", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End
        End Select

        ' Runs only after a valid edition is set. In editor mode gVisible is still False here,
        ' which is why _CheckHPStatus shows its own MessageBox next to _ErrorHandle.
        Call _CheckHPStatus()
    End Sub

    ''' <summary>
    ''' Checks the subscription only when the "HyperProc" value is "1". In editor mode it checks
    ''' online at every start; in command-line mode it checks only once the stored "HyperCheck" date
    ''' is reached. A failed check logs the error and ends the process. Example: if the stored date
    ''' is 50 days past, it checks now and saves that date plus 42, still 8 days past, so the next
    ''' run checks again. Exceptions are dropped by the empty Catch and startup goes on.
    ''' </summary>
    Private Function _CheckHPStatus()
        Try
            Dim oREG As New clsMarsUI
            Dim CanUseHP As String

            ' The default "0" means a missing value skips every subscription check.
            CanUseHP = oREG._ReadRegistry(Registry.LocalMachine, sKey, "HyperProc", "0")

            If CanUseHP = "1" Then
                'the user is authorised to use the hyper processor. Is it time for a re-registration?
                If RunEditor = True Then
                    ' oLoader is still open here because _GetEdition runs before Main closes it.
                    ' In command-line mode RunEditor is False and this branch is not taken.
                    oLoader._SetMsg("Validating  subscription  status,  this  may  take  a  few  moments...")

                    ' An editor start has no date throttle, so every launch calls _CheckMaint and
                    ' waits for the web round trip.
                    If _CheckMaint() = False Then
                        _ErrorHandle("Your subscription has lapsed. Please go to http://www.plimus.com, click on 'Customer Login' and re-instate your subscription, or contact sales@plimus.com", _
                        -214760911, "MarsGlobal._CheckMaint", 0)
                        MessageBox.Show("Your subscription has lapsed. Please go to http://www.plimus.com, click on 'Customer Login' and re-instate your subscription, or contact sales@plimus.com", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End
                    End If
                Else
                    ' A missing value defaults to today, so the first unattended run checks at
                    ' once. Text that won't convert to a Date is also caught and treated as today.
                    Dim nDate As Date
                    Try
                        ' The registry result is converted implicitly to Date, and that conversion
                        ' is what the inner Catch guards.
                        nDate = oREG._ReadRegistry(Registry.LocalMachine, sKey, "HyperCheck", Now.Date)
                    Catch e As Exception
                        nDate = Now.Date
                    End Try

                    ' The stored date is the next due date: any run on or after it performs the
                    ' online check.
                    If Now.Date >= nDate.Date Then
                        If _CheckMaint() = False Then
                            _ErrorHandle("Your subscription has lapsed. Please go to http://www.plimus.com, click on 'Customer Login' and re-instate your subscription, or contact sales@plimus.com", _
                            -214760911, "MarsGlobal._CheckMaint", 0)
                            End
                        Else
                            'add another 6 weeks
                            nDate = nDate.AddDays(42)
                            ' The new due date is 42 days after the stored date, not after today.
                            ' A long gap between runs can therefore leave it still due.
                            oREG._SaveRegistry(Registry.LocalMachine, sKey, "HyperCheck", _
                            ConDate(nDate))
                        End If
                    End If
                End If
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Confirms the maintenance subscription by filling the customer number into a remote web form
    ''' through a hidden browser COM object and reading the reply text. It returns True only when
    ''' the page has no "DSN Error", is at most 50 characters long, and contains "OK". For example,
    ''' a reply of "OK" gives True, while a 60-character page containing "OK" gives False. Any
    ''' exception is reported through _ErrorHandle with a connectivity hint and gives False.
    ''' </summary>
    Private Function _CheckMaint() As Boolean
        Dim oReg As New clsMarsUI
        Dim sCustNo As String
        Dim oIE As SHDocVw.InternetExplorer
        Dim oHead As mshtml.HTMLDocument
        Dim sHTML As String
        Dim oElem As Object

        Try
            sCustNo = oReg._ReadRegistry(Registry.LocalMachine, sKey, "CustNo")

            ' With no stored customer number there is nothing to submit, so it fails before any
            ' network work.
            If sCustNo Is Nothing Then Return False

            ' The browser runs invisibly, so the form is driven only through its document object
            ' model.
            oIE = New SHDocVw.InternetExplorer
            oIE.Visible = False
            oIE.Navigate("http://www.selretor.com/_supp/checknum.cgi")

            ' Pumps Windows messages until the page load finishes. The loop runs at least once and
            ' has no time limit; it exits only when Busy turns False.
            Do
                Application.DoEvents()
            Loop Until oIE.Busy = False

            ' Every input named "number", compared in lower case, gets the customer number.
            For Each oElem In oIE.Document.All.tags("input")
                If oElem.name.ToLower = "number" Then
                    oElem.Value = sCustNo
                End If
            Next

            ' Every form on the page is submitted, which assumes the page has just the one check
            ' form.
            For Each oElem In oIE.Document.All.Tags("form")
                oElem.Submit()
            Next

            Do
                Application.DoEvents()
            Loop Until oIE.Busy = False

            ' Wait again for the reply page before its body text is read.
            oHead = oIE.Document
            sHTML = oHead.body.innerText

            ' The tests run in order, so a "DSN Error" reply or an over-long page is rejected even
            ' if it also contains "OK".
            If sHTML.IndexOf("DSN Error") > -1 Then
                Return False
            ElseIf sHTML.Length > 50 Then
                Return False
            ElseIf sHTML.IndexOf("OK") > -1 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            _ErrorHandle("An error was encountered during client validation. (" & ex.Message & ")", _
            -2147645911, Reflection.MethodInfo.GetCurrentMethod.Name, 0, _
            "Please make sure you are connected to the internet.")
            Return False
        Finally
            ' The COM objects are released even after a failure. The inner Catch covers oIE or
            ' oHead being Nothing when the failure happened before they were set.
            Try
                oIE.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oIE)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(oHead)
            Catch
            End Try
            oIE = Nothing
            oHead = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Makes sure at least one administrator exists besides the built-in account left out by the
    ''' query. If none does, or the query returns Nothing, the admin setup dialog opens modally.
    ''' Main calls this after the loader closes and before the splash login.
    ''' </summary>
    Public Sub _CheckAdminExists()
        Dim oData As New clsMarsData
        Dim oRs As Recordset
        ' The built-in ID is excluded, so an install that has only that account still counts as
        ' having no administrator.
        Dim SQL As String = "SELECT * FROM CRDUsers WHERE UserRole = 'Administrator' AND UserID <> 'CRDAdmin'"
        Dim oAdmin As frmSetupAdmin

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' A Nothing recordset is handled like an empty one, so a failed query also leads to admin
        ' setup.
        If oRs Is Nothing = False Then
            If oRs.EOF = True Then
                oAdmin = New frmSetupAdmin
                oAdmin.ShowDialog()
            End If
            oRs.Close()
        Else
            oAdmin = New frmSetupAdmin
            oAdmin.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Starts the background scheduler if it is not already running, in whichever form the
    ''' "CRDService" registry value names. A "CheckScheduler" value that converts to True makes it
    ''' return at once. Errors are dropped silently.
    ''' </summary>
    Public Sub _CheckServices()
        '/// check if the service is running
        '/// if not start it
        '/// check if service is not already running
        Dim oProc As New Process
        Dim oUI As clsMarsUI = New clsMarsUI
        Dim sType As String
        Dim oService As ServiceProcess.ServiceController

        '/// check if we are using the scheduler...NT only
        '/// If not then simply return
        If oUI._ReadRegistry(Registry.LocalMachine, sKey, "CheckScheduler", 0) Then Return

        ' Only "WindowsApp" and "WindowsNT" act; any other value, including the "NONE" default,
        ' does nothing.
        Try
            'getting the app type from the registry
            sType = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "NONE")

            ' In app mode a running process with the expected name, compared in lower case and
            ' without extension, means there is nothing to start.
            If sType = "WindowsApp" Then
                ' The oProc created at declaration is simply replaced by each process in the loop.
                For Each oProc In Process.GetProcesses
                    If oProc.ProcessName.ToLower = "crd5app" Then Return
                Next
                Process.Start(sAppPath & "crd5app.exe")

            ElseIf sType = "WindowsNT" Then
                ' In service mode both the main service and its monitor are started, each only if
                ' its status is exactly Stopped. Pending states are left alone.
                oService = New ServiceProcess.ServiceController("CRD5")

                If oService.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    oService.Start()
                End If

                oService = New ServiceProcess.ServiceController("CRD5 Monitor")

                If oService.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                    oService.Start()
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per install while the "FirstRun" value reads True, defaulting to 1. It registers
    ''' the background app to start at logon, removes the NT service, records "WindowsApp" as the
    ''' service type, and launches the background app. A registry read that throws is treated as a
    ''' first run.
    ''' </summary>
    Public Sub _FirstRun()
        Dim f As New clsMarsUI
        Dim nFirstRun As Boolean
        ' A single double-quote character. It wraps the path in the Run entry so that a path
        ' containing spaces is read as one command.
        Dim QUOTE As String = "" & Chr(34) & ""

        Dim oService As New System.ServiceProcess.ServiceController("CRD5")

        Dim oService2 As New clsServiceController

        Try
            ' The stored value is converted to Boolean, so a 1 or a missing value (default 1) both
            ' give True.
            nFirstRun = f._ReadRegistry(Registry.LocalMachine, sKey, "FirstRun", 1)
        Catch
            nFirstRun = True
        End Try

        If nFirstRun = False Then Exit Sub

        f._BusyProgress(50, "Installing application...", False)

        ' Writing to this HKEY_LOCAL_MACHINE key makes Windows launch the background app at every
        ' user logon.
        f._SaveRegistry(Registry.LocalMachine, "Software\Microsoft\Windows\CurrentVersion\Run", "CRD5", _
        QUOTE & sAppPath & "crd5app.exe" & QUOTE)

        ' The NT service is removed before app mode is recorded, so the scheduler does not end up
        ' installed both ways.
        oService2.RemoveNTService()

        f._BusyProgress(95, "Cleaning up...", False)

        ' The registry and the in-memory ServiceType are set to the same mode for the rest of this
        ' session.
        f._SaveRegistry(Registry.LocalMachine, sKey, "CRDService", "WindowsApp")
        ServiceType = "WindowsApp"

        Dim nProc As New Process

        With nProc
            .StartInfo.FileName = sAppPath & "crd5app.exe"
            .Start()
        End With

        f._BusyProgress(0, "Ready", True)
    End Sub

    ''' <summary>
    ''' Restarts the scheduler after registration, in the mode recorded under "CRDService". In app
    ''' mode it always launches a new process with the "hide" argument, without the running-process
    ''' check that _CheckServices makes. In service mode it starts each service only if it is
    ''' Stopped, and ignores errors.
    ''' </summary>
    Public Sub _RestartServices()
        Dim oREG As New clsMarsUI
        Dim sType As String
        Dim nProc As Process

        sType = oREG._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "")

        ' An empty or unknown type matches no case, so nothing is restarted.
        Select Case sType
            Case "WindowsApp"
                nProc = New Process

                With nProc
                    .StartInfo.Arguments = "hide"
                    .StartInfo.FileName = sAppPath & "crd5app.exe"
                    .Start()
                End With

            Case "WindowsNT"
                Dim oService As ServiceProcess.ServiceController

                oService = New ServiceProcess.ServiceController("CRD5")

                Dim oService2 As System.ServiceProcess.ServiceController

                oService2 = New ServiceProcess.ServiceController("CRD5 Monitor")

                Try
                    If oService.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        oService.Start()
                    End If

                    If oService2.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                        oService2.Start()
                    End If
                Catch
                End Try


        End Select

    End Sub

    ''' <summary>
    ''' Shuts the scheduler down before the registration helper runs. It asks the user to close the
    ''' editor, requests a stop of both services if they are Running, and in app mode asks the user
    ''' to exit the background process from the tray. Stop only requests the stop; nothing here
    ''' waits for the Stopped state.
    ''' </summary>
    Public Sub _StopServices()
        Dim oService As ServiceProcess.ServiceController
        Dim oService2 As ServiceProcess.ServiceController
        Dim nTry As Boolean = False
        Dim oReg As clsMarsUI


        oService = New ServiceProcess.ServiceController("CRD5")

        oService2 = New ServiceProcess.ServiceController("CRD5 Monitor")

        ' This is only a notice; the code does not check whether the editor is actually closed.
        MessageBox.Show("Please ensure that the CRD Schedule editor is closed before proceeding." & vbCrLf & _
        "Click OK to continue", Application.ProductName, _
        MessageBoxButtons.OK, MessageBoxIcon.Information)

        Try
            ' Service errors, such as a service that isn't installed, are ignored so that app-mode
            ' installs go on to the check below.
            If oService.Status = ServiceProcess.ServiceControllerStatus.Running Then
                oService.Stop()
            End If

            If oService2.Status = ServiceProcess.ServiceControllerStatus.Running Then
                oService2.Stop()
            End If
        Catch ex As Exception

        End Try

        oReg = New clsMarsUI

        Dim sType As String

        ' The default "" keeps ToLower from failing when the value is missing.
        sType = oReg._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "")

        If sType.ToLower = "windowsapp" Then
            Try
                ' The user is asked once, on the first matching process. Clicking OK is taken as
                ' confirmation, and the process list is not checked again.
                For Each p As Process In Process.GetProcesses
                    If p.ProcessName.ToLower = "crd5app" Then
                        MessageBox.Show("Please shutdown the CRD background scheduler by right-clicking on the CRD icon in the system tray (next to the system clock) and selecting 'Exit'" & vbCrLf _
                        & "Click OK when you have done this to continue with the Activation process.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit For
                    End If
                Next

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Creates the Crystal Reports application object into oApp. If that fails, it offers a
    ''' self-repair by launching crfr.exe, at most once per day, using "CRFixAttempt" to remember
    ''' the day of the last attempt. In editor mode startup continues afterwards with oApp unset; in
    ''' unattended mode the message closes on its own and the process ends.
    ''' </summary>
    Private Sub _CreateCrystal()

        '/// Create the app objects
        '/// Then set any properties
        Try
            ' oApp is the only object this creates. Main carries on whether or not it succeeds.
            oApp = New CRAXDRT.Application
        Catch ex As Exception
            Try
                Dim oREG As New clsMarsUI

                ' A missing value defaults to yesterday, so the first failure of a day always
                ' offers repair. Example: stored yesterday gives DateDiff 1, so repair runs and
                ' today is saved; a second failure that day gives 0, so only the final message
                ' appears.
                Dim sVal As String = oREG._ReadRegistry(Registry.LocalMachine, sKey, "CRFixAttempt", ConDate(DateAdd(DateInterval.Day, -1, Date.Now.Date)))
                Dim sMsg As String
                Dim i As Boolean

                ' If the stored text can't be parsed as a date, the exception reaches the empty
                ' Catch below, and neither message nor repair happens.
                If DateDiff(DateInterval.Day, Convert.ToDateTime(sVal).Date, Date.Now.Date) = 0 Then
                    sMsg = "Could not create a COM handle for Crystal Reports and CRD could not repair itself. Please reinstall Crystal Reports Developer or Developer Advanced including the latest service pack and all the hotfixes. Then download and install the very latest build of CRD. Ensure all installation are done whilst logged on as a LOCAL Administrator so that these modules are visible to CRD and all users."
                    i = False
                Else
                    sMsg = "Could not create a COM handle for Crystal Reports." & vbCrLf & ex.Message & vbCrLf & _
                    "Click 'OK' to let CRD attempt to repair itself."
                    i = True

                    ' Today is recorded before the repair runs, so a repair that doesn't help is
                    ' not offered again the same day.
                    oREG._SaveRegistry(Registry.LocalMachine, sKey, "CRFixAttempt", _
                    ConDate(Date.Now.Date))

                End If

                ' Interactive runs block on a MessageBox. Unattended runs use frmAutoClose so that
                ' no dialog waits for input forever.
                If MarsGlobal.RunEditor = True Then
                    MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    If i = True Then
                        Process.Start(Application.StartupPath & IO.Path.DirectorySeparatorChar & "crfr.exe")
                    End If
                Else
                    Dim oAu As New frmAutoClose

                    ' After this message the unattended process ends with End, whether or not
                    ' repair was launched.
                    oAu._ShowMsg(sMsg, 45)

                    If i = True Then
                        Process.Start(Application.StartupPath & IO.Path.DirectorySeparatorChar & "crfr.exe")
                    End If

                    End
                End If
            Catch
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' STAThread is needed because Windows Forms and the COM objects used here (Crystal Reports,
    ''' the browser) expect a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Sub Main()
        Dim oData As clsMarsData
        Dim oSplash As frmSplash
        Dim oTools As clsSystemTools
        Dim oUI As New clsMarsUI

        oTools = New clsSystemTools

        '/// is this the first run?
        Dim oArgs() As String = Environment.GetCommandLineArgs

        Try
            ' Editor mode is chosen when there are no arguments, or when the first argument
            ' contains "syspath", which only moves the data file. Any other first argument means
            ' command-line mode, so oArgs(1) is sure to exist in the Else branch below.
            If oArgs.Length > 1 Then
                If oArgs(1).ToLower.IndexOf("syspath") > -1 Then
                    RunEditor = True
                Else
                    'if the command line arguments include the "REG" command
                    'no display a loader and then run the schedule editor
                    RunEditor = False
                End If
            Else
                RunEditor = True
            End If
        Catch : RunEditor = True
        End Try

        ' The loader is created only in editor mode, and every later _SetMsg call is guarded by
        ' the same test.
        If RunEditor = True Then oLoader = New frmLoader

        ' _SetGlobalVars fills sAppPath, sCon, gConType and MailType, which the helper paths here
        ' and _ErrorHandle depend on, so it must come before the other startup steps.
        ' _CreateCrystal then runs in both modes.
        If RunEditor = True Then oLoader._SetMsg("Setting  global  variables...")
        'check that our registry value has been setup
        _SetGlobalVars()

        '//do the reg checks
        If RunEditor = True Then oLoader._SetMsg("Registering  COM  handlers...")

        '/// Check that all the required interops dll's are in place
        'this section makes sure that Crystal Reports is installed and that the necessary DLLs handled
        _CreateCrystal()

        '///Licence our  FTP library
        Xceed.Ftp.Licenser.LicenseKey = "XCEED_LICENSE_KEY_PLACEHOLDER"

        If RunEditor = True Then oLoader._SetMsg("Connecting  to  CRD  system...")

        ' The database is created and the main connection opened in both modes, before the
        ' mode-specific work.
        oData = New clsMarsData

        '/// create the db used to store the rds values
        oData._CreateDB()

        '///Open our main data connection
        oData._OpenMainDataConnection()

        Try
            With oUI
                ' A "DAT" connection leaves AutoCompact as it is. Any other type writes 0, and
                ' failures are ignored.
                Select Case gConType
                    Case "DAT"
                    Case Else
                        ._SaveRegistry(Registry.LocalMachine, sKey, "AutoCompact", 0)
                End Select
            End With
        Catch
        End Try

        ' Editor start order: clean and upgrade the database, one-time value encryption, package
        ' ordering, integrity checks, edition, licence, admin check, splash login, then the main
        ' form. Application.Run blocks until the main form closes, and the cleanup steps below run
        ' only after that.
        If RunEditor = True Then
            oLoader._SetMsg("Cleaning  up  system  database...")
            oData._CleanDB()

            oLoader._SetMsg("Upgrading  system  database...")
            oData._UpgradeCRDDb("")

            ' Declared here because the licence check further down also uses it.
            Dim oSecurity As New clsMarsSecurity

            'run the encryption method once!!!!!!!
            oSecurity._EncryptDBValuesOnce()

            'update packages created with a previous version of CRD to include order
            oData._UpdatePackOrder()

            oLoader._SetMsg("Validating  system  integrity...")
            ' Both system checks run before the edition is loaded, while the loader is still
            ' showing.
            oTools._CheckSysSize()

            oTools._CheckSysIntegrity()

            ' Created now but shown only after the loader closes and the admin check is done.
            oSplash = New frmSplash

            '/// app edition
            oLoader._SetMsg("Validating  system  edition...")

            'load our edition
            _GetEdition()

            'make sure Windows is loaded
            gVisible = True

            'check the edition to see if we requre registration
            If gnEdition <> gEdition.EVALUATION Then
                ' Registration values are read only for non-Evaluation editions.
                Dim Reg As String
                Dim RegID As String
                Dim agg As String
                Dim crdmaster As String
                Dim crdreg As String

                ' These come from this install's own key, each defaulting to "".
                Reg = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegNo", "")
                RegID = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegCo", "")
                agg = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegUser", "")

                ' With no RegNo here, the values are read from the older key in crdmaster and
                ' copied over.
                If Reg.Length = 0 Then
                    crdmaster = "Software\SelreTor\Crystal Reports Distributor"

                    Reg = oUI._ReadRegistry(Registry.LocalMachine, crdmaster, "Registration", "")
                    RegID = oUI._ReadRegistry(Registry.LocalMachine, crdmaster, "RegCo", "")
                    agg = oUI._ReadRegistry(Registry.LocalMachine, crdmaster, "RegUser", "")
                    crdreg = oUI._ReadRegistry(Registry.LocalMachine, crdmaster, "CustNo", "")

                    ' The copy happens only when the older key has a registration. Once it is
                    ' copied, later starts find RegNo in this install's key and skip the fallback.
                    If Reg.Length > 0 Then
                        oUI._SaveRegistry(Registry.LocalMachine, sKey, "RegCo", RegID)
                        oUI._SaveRegistry(Registry.LocalMachine, sKey, "RegNo", Reg)
                        oUI._SaveRegistry(Registry.LocalMachine, sKey, "RegUser", agg)
                        oUI._SaveRegistry(Registry.LocalMachine, sKey, "CustNo", crdreg)
                    End If

                End If

                ' A failed check, including one made with empty values, opens the licence entry in
                ' the About form. Startup then goes on.
                If oSecurity._CheckLicense(Reg, RegID, agg) = False Then
                    Dim oAbout As New frmAbout
                    oAbout._ProvideLicense()
                End If
            End If

            'close our loader
            oLoader.Close()
            ' From here on oLoader is Nothing. Nothing later in editor mode may call _SetMsg or
            ' _CheckHPStatus, which would dereference it.
            oLoader = Nothing

            ' Admin setup has to finish before the splash login, so that at least one
            ' administrator can sign in.
            _CheckAdminExists()

            oSplash.ShowDialog()

            ' A login that isn't validated ends the process before the main form is created.
            If oSplash.IsValidated = False Then
                End
            End If

            'load our main
            oMain = New frmMain

            ' The first-run setup and the service check run after the main form is built but
            ' before Application.Run shows it.
            _FirstRun()

            '/// Check that system task running
            _CheckServices()

            'run the application
            Application.Run(oMain)

            ' Maintenance after the editor closes; the main connection is closed last because the
            ' steps before it may use it.
            oData._CleanDB()

            oUI._Archive()

            oData._ClearHistory()

            Dim oSnaps As New clsMarsSnapshots
            oSnaps._ClearSnapshots()

            oData._CloseMainDataConnection()
        Else
            'check if we are being started in UNCHAIN MODE
            Select Case oArgs(1).ToLower
                ' An exact match on the whole argument is needed for these four actions. Anything
                ' else, including the switches below, goes to Case Else.
                Case "register"
                    Dim oProc As New Process
                    'ok just do the registration thing
                    'shutdown CRD 5 if its currently running
                    _StopServices()

                    ' The scheduler is stopped before the helper runs and restarted after it
                    ' exits, because WaitForExit blocks until registration is done.
                    oProc.StartInfo.Arguments = "register"

                    oProc.StartInfo.FileName = sAppPath & "link.exe"

                    oProc.Start()
                    oProc.WaitForExit()

                    _RestartServices()

                ' Runs the activation flow with both flags True; the code's own comment says this
                ' asks to activate.
                Case "regwiz"
                    Dim oSystem As New clsSystemTools

                    oSystem._ActivateSystem(True, True) 'ask to activate

                ' fixclock and unregister start the helper without waiting for it, so Main reaches
                ' its end while the helper may still be running.
                Case "fixclock"
                    Dim oProc As New Process
                    oProc.StartInfo.Arguments = "fixclock"
                    oProc.StartInfo.FileName = sAppPath & "link.exe"
                    oProc.Start()
                Case "unregister"
                    Dim oProc As New Process
                    oProc.StartInfo.Arguments = "unregister"
                    oProc.StartInfo.FileName = sAppPath & "link.exe"
                    oProc.Start()
                ' Unattended scheduling path: check the subscription, turn off dialogs from
                ' _ErrorHandle, open the connection, then dispatch on the switch prefix.
                Case Else
                    '/// check if HyperProc is enabled
                    Call _CheckHPStatus()

                    ' Set after _CheckHPStatus; gVisible is already False by default, so that
                    ' check shows no error form either.
                    gVisible = False 'dont show Windows when we run cmd line

                    oData._OpenMainDataConnection()

                    ' Matching is by prefix on the lower-cased first argument, so both "-S" and
                    ' "-s..." go to the single-schedule handler.
                    Dim sValue As String = oArgs(1).ToLower.Trim

                    ' The -s and -p handlers are called with no arguments.
                    If sValue.StartsWith("-s") Then
                        Dim oComm As New clsCommandLines
                        oComm._Single()
                    Else
                        If sValue.StartsWith("!xp") Then

                            Dim oSched As New clsMarsScheduler

                            ' The !x switches need a second argument, oArgs(2), naming what to
                            ' run; without it the array index fails, and nothing here catches
                            ' that.
                            oSched._ScheduleThread(oArgs(2), _
                            clsMarsScheduler.enScheduleType.PACKAGE)

                        ElseIf sValue.StartsWith("!xs") Then
                            Dim oSched As New clsMarsScheduler

                            oSched._ScheduleThread(oArgs(2), _
                            clsMarsScheduler.enScheduleType.REPORT)
                        ElseIf sValue.StartsWith("!xa") Then
                            Dim oSched As New clsMarsScheduler

                            oSched._ScheduleThread(oArgs(2), _
                            clsMarsScheduler.enScheduleType.AUTOMATION)

                        ElseIf sValue.StartsWith("-p") Then
                            Dim oComm As New clsCommandLines
                            oComm._Package()
                        ElseIf sValue.StartsWith("-x") Then
                            Dim oCommand As New clsCommandLines

                            oCommand._CreateSingleSchedule()

                        ElseIf sValue.StartsWith("-b") Then
                            ' The backup path is rebuilt from all the raw arguments, joined with
                            ' spaces, so that a path the shell split at spaces is whole again and
                            ' keeps its case. Example: "-b/C:\My Backups" arrives as "-b/C:\My"
                            ' and "Backups", is joined to "-b/C:\My Backups", and the text after
                            ' the first "/" gives "C:\My Backups".
                            Dim N As Integer

                            sValue = ""

                            ' Element 0 of GetCommandLineArgs is the executable itself, so the
                            ' loop starts at 1.
                            For N = 1 To System.Environment.GetCommandLineArgs().GetUpperBound(0)
                                sValue &= System.Environment.GetCommandLineArgs(N) & " "
                            Next
                            sValue = sValue.Trim

                            ' Only the text after the first "/" is used. Without a "/", IndexOf
                            ' returns -1 and the whole joined string is passed.
                            oTools._BackupSystem(sValue.Substring(sValue.IndexOf("/") + 1), False)

                        ElseIf sValue.StartsWith("-r") Then
                            Dim oSched As clsSystemTools

                            oSched = New clsSystemTools
                            oSched._RefreshAll()

                        ElseIf sValue.StartsWith("/?") Or sValue.StartsWith("?") Or sValue.ToLower.StartsWith("help") Or sValue.ToLower.StartsWith("/help") Then
                            ' Shows the usage text and ends at once, so the history clearing and
                            ' connection close below are skipped on this path.
                            Dim sMsg As String

                            sMsg = "To execute a Single Schedules:" & vbCrLf & vbCrLf & _
                            "...\Program Files\SelreTor\CRD\crd5.exe -s schedulename=[nameofschedule];sendto=[emailaddress];showmsg=[yes/no];parameter=[parametername]:[parametervalue]" & vbCrLf & vbCrLf & _
                            "Use | to specify range values for parameters e.g. parameter=Order Date:2004-01-01|2004-12-31" & vbCrLf & vbCrLf & _
                            "To execute a Package Schedule:" & vbCrLf & vbCrLf & _
                            "...\Program Files\SelreTor\CRD\crd5.exe -p schedulename=[nameofschedule];sendto=[emailaddress];showmsg=[yes/no]" & vbCrLf & vbCrLf & _
                            "To perform a system backup:" & vbCrLf & vbCrLf & _
                            "...\Program Files\SelreTor\CRD\crd5.exe -b/[pathforbackup]" & vbCrLf & vbCrLf & _
                            "To specify a schedule location:" & vbCrLf & vbCrLf & _
                            "crd5.exe syspath=[path to folder]  e.g. crd5.exe syspath=c:\mycrddata.  By default CRD will use the data held in the folder it was installed in. (Program Files\SelreTor\CRD)" & vbCrLf & vbCrLf & _
                            "To refresh all schedules:" & vbCrLf & vbCrLf & _
                            "...\Program Files\SelreTor\CRD\crd5.exe -r"

                            MessageBox.Show(sMsg, Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End
                        Else
                            ' With no recognised switch, the run is an ordinary scheduling pass.
                            ' "SystemEnvironment" decides between a standalone run and cluster
                            ' mode.
                            Dim sCluster As String = _
                            oUI._ReadRegistry(Registry.LocalMachine, sKey, "SystemEnvironment")

                            ' In VB, = treats a Nothing string as equal to "", so an empty or
                            ' missing value runs the plain scheduler.
                            If sCluster = "" Then
                                Dim oSched As New clsMarsScheduler

                                oSched._Schedule(False) 'execute the tasks
                            Else
                                Dim oCluster As New clsClustering
                                Dim [cType] As String

                                [cType] = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ClusterType")

                                ' Only a "Master" node does backup, events, deferred schedules,
                                ' the mail queue and cluster dispatch. Any other ClusterType value
                                ' just follows the master.
                                If [cType] = "Master" Then
                                    Dim oevent As New clsMarsEvent
                                    Dim oPoll As New clsMarsScheduler
                                    Dim oMsg As New clsMarsMessaging
                                    Dim bDoBackup As Boolean

                                    Try
                                        ' A value that can't be converted to Boolean leaves the
                                        ' backup off, the same as the default.
                                        bDoBackup = Convert.ToBoolean(oUI._ReadRegistry(Registry.LocalMachine, sKey, "AutoBackUp", 0))
                                    Catch
                                        bDoBackup = False

                                    End Try

                                    If bDoBackup = True Then
                                        oPoll._RunSystemBackup()
                                    End If

                                    ' Runs after the optional backup and before the deferred
                                    ' schedules.
                                    oevent.RunEvents(0)

                                    oPoll._ScheduleDeferred()

                                    Dim sServiceType As String

                                    sServiceType = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", _
                                    "NONE")

                                    ' The mail queue is processed here only when mail isn't MAPI
                                    ' and the scheduler is not the NT service.
                                    If MailType <> MarsGlobal.gMailType.MAPI And sServiceType <> "WindowsNT" Then
                                        oMsg.ProcessEmailQueue()
                                    End If

                                    oCluster._RunCluster()
                                Else
                                    oCluster._ObeyCluster()
                                End If
                            End If

                        End If
                    End If

                    ' Every Case Else path except help reaches this cleanup: history is cleared,
                    ' then the connection closed.
                    oData._ClearHistory()

                    oData._CloseMainDataConnection()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads the mail type, data source, connection string, application folder, sample path and
    ''' customer number into the globals. The data file defaults to crdlive.dat next to the
    ''' executable; a "syspath=" argument can point elsewhere. Every failure is swallowed by the
    ''' outer Try, which can leave later globals unset.
    ''' </summary>
    Public Sub _SetGlobalVars()
        Dim oReg As clsMarsUI
        Dim sSource As String
        Dim sPath As String
        Dim s As String
        Dim nCon As String

        Try
            oReg = New clsMarsUI

            ' Unrecognised text matches no case and leaves MailType unchanged.
            s = oReg._ReadRegistry(Registry.LocalMachine, sKey, "MailType", "NONE")

            Select Case s
                Case "MAPI"
                    MailType = gMailType.MAPI
                Case "SMTP"
                    MailType = gMailType.SMTP
                Case "NONE"
                    MailType = gMailType.NONE
                Case "CRDMAIL"
                    MailType = gMailType.CRDMAIL
            End Select


            ' The default data path swaps the executable's file name for crdlive.dat in the
            ' lower-cased executable path. This works only when the file name is the one in the
            ' code.
            If System.Environment.GetCommandLineArgs.Length = 1 Then
                ' The whole path is lower-cased first, so the file-name match doesn't depend on
                ' case.
                sSource = Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat")
            Else
                If System.Environment.GetCommandLineArgs(1).ToLower.IndexOf("syspath") = -1 Then
                    sSource = Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat")
                Else
                    Dim N As Integer
                    Dim strTemp As String
                    ' The arguments are joined with spaces so that a folder path containing spaces
                    ' survives. strTemp starts as Nothing, which &= treats as "".
                    For N = 1 To System.Environment.GetCommandLineArgs.GetUpperBound(0)
                        strTemp &= System.Environment.GetCommandLineArgs(N) & " "
                    Next

                    ' Only the text between the first and second "=" is kept, so a path that
                    ' itself contains "=" is cut short. Example: "syspath=c:\mycrddata " gives
                    ' "c:\mycrddata".
                    sPath = (strTemp.Split("="))(1).Trim

                    'if a file is specified then leave it as is...otherwise add crdlive.dat
                    If sPath.ToLower.IndexOf("crdlive.dat") = -1 Then
                        ' A folder gets a backslash and crdlive.dat, so "c:\mycrddata" becomes
                        ' "c:\mycrddata\crdlive.dat". A path that already names the file is left
                        ' as it is.
                        If sPath.EndsWith("\") = False Then sPath &= "\"

                        sPath &= "crdlive.dat"
                    End If

                    Try
                        ' A path that doesn't exist falls back to the default file, with a
                        ' warning.
                        If System.IO.File.Exists(sPath) = False Then
                            MessageBox.Show("CRD could not connect to the specified system file. CRD will use the default system file", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            sSource = Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat")
                        Else
                            sSource = sPath
                        End If
                    Catch
                        MessageBox.Show("CRD could not connect to the specified system file. CRD will use the default system file", Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        sSource = Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat")
                    End Try

                End If
            End If

            ' "DAT" builds a Jet OLE DB string from the chosen file. Any other value uses the
            ' stored "ConString" and marks the type as ODBC.
            nCon = oReg._ReadRegistry(Registry.LocalMachine, sKey, "ConType", "DAT")

            If nCon = "DAT" Then
                gConType = "DAT"
                sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sSource & ";Persist Security Info=False"
            Else
                gConType = "ODBC"
                sCon = oReg._ReadRegistry(Registry.LocalMachine, sKey, "ConString", "")
            End If


            ' An empty stored ODBC string falls back to the Jet file, while gConType stays "ODBC".
            If sCon.Length = 0 Then
                sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sSource & ";Persist Security Info=False"
            End If

            ' The folder path keeps the lower-cased form with the executable name removed, and the
            ' next line makes sure it ends with a backslash.
            sAppPath = Application.ExecutablePath.ToLower.Replace("crd5.exe", "")

            If sAppPath.Substring(sAppPath.Length - 1, 1) <> "\" Then sAppPath = sAppPath & "\"

            gPath = sAppPath & "Samples"

            '/// gets the customer no

            Try
                ' A non-numeric or out-of-range customer number leaves CustID at 0.
                CustID = oReg._ReadRegistry(Registry.LocalMachine, sKey, "CustNo", "0")
            Catch ex As Exception
                CustID = 0
            End Try
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Reports an error: it builds a text block, shows the error form when gVisible is True, then
    ''' logs, emails or sends SMS. If the "ErrorHandle" value is set to log, email or both, that
    ''' choice is used once and then deleted. Otherwise the ErrorByLog, ErrorByMail and ErrorBySMS
    ''' flags (1 = on) decide.
    ''' </summary>
    Public Sub _ErrorHandle(ByVal sMsg As String, ByVal nNumber As Long, _
    ByVal sSource As String, ByVal nLine As Integer, Optional ByVal sSuggest As String = "", _
    Optional ByVal DoNotEmail As Boolean = False)

        ' With Resume Next, any failing statement is skipped, so a failed send or file write never
        ' throws back to the caller.
        On Error Resume Next

        Dim curReg As New clsMarsUI
        Dim err As frmError
        Dim sFinal As String
        Dim sStart As String
        Dim sEnd As String
        Dim iFinal As String

        ' An empty message is ignored entirely, including the reset of the gError fields.
        If sMsg.Length = 0 Then Exit Sub

        ' The same text block goes to the log file, to email and to SMS.
        sFinal = "PC Name: " & Environment.MachineName & _
        vbCrLf & "Date: " & Date.Now & vbCrLf & _
        "Error Description: " & sMsg & vbCrLf & _
        "Error Number: " & nNumber & vbCrLf & _
        "Error Source: " & sSource & vbCrLf & _
        "Line Number: " & nLine

        sFinal = "-----------------------------------------------------" & vbCrLf & _
        sFinal & vbCrLf & _
        "-----------------------------------------------------"

        ' The dialog is separate from delivery: with gVisible False the error is still logged or
        ' sent.
        If gVisible = True Then
            err = New frmError

            err._ShowError(nNumber, sSource, sMsg, nLine, sSuggest)
        End If

        ' A non-empty "ErrorHandle" value takes priority over the flags below.
        sStart = curReg._ReadRegistry(Registry.LocalMachine, sKey, "ErrorHandle", "")

        ' Each log write goes to crderror.log in the application folder.
        If sStart.Length > 0 Then
            Select Case sStart.ToLower
                Case "log"
                    iFinal = sAppPath & "crderror.log"
                    SaveTextToFile(sFinal, iFinal, , True)
                Case "email"
                    ' The early Exit Sub paths in this block also skip deleting "ErrorHandle" and
                    ' clearing the gError fields.
                    If DoNotEmail = True Then Exit Sub

                    Dim oMsg As New clsMarsMessaging
                    Dim oMail As String

                    oMail = curReg._ReadRegistry(Registry.LocalMachine, sKey, _
                    "AlertWho", "")

                    ' An empty "AlertWho" means no recipient is set, so nothing is sent.
                    If oMail.Length = 0 Then
                        Exit Sub
                    Else
                        oMail = oMsg.ResolveEmailAddress(oMail)
                    End If

                    ' With MailType NONE neither call runs.
                    If MailType = MarsGlobal.gMailType.MAPI Then
                        oMsg.SendMAPI(oMail, "CRD Error Alert", sFinal)
                    ElseIf MailType = MarsGlobal.gMailType.SMTP Or MailType = MarsGlobal.gMailType.CRDMAIL Then
                        oMsg.SendSMTP(oMail, "CRD Error Alert", sFinal)
                    End If
                ' Logs first, then mails, so the log entry is written even when DoNotEmail or an
                ' empty recipient stops the mail.
                Case "both"
                    iFinal = sAppPath & "crderror.log"
                    SaveTextToFile(sFinal, iFinal, , True)

                    If DoNotEmail = True Then Exit Sub

                    Dim oMsg As New clsMarsMessaging
                    Dim oMail As String

                    oMail = curReg._ReadRegistry(Registry.LocalMachine, sKey, _
                    "AlertWho", "")

                    If oMail.Length = 0 Then
                        Exit Sub
                    Else
                        oMail = oMsg.ResolveEmailAddress(oMail)
                    End If

                    If MailType = MarsGlobal.gMailType.MAPI Then
                        oMsg.SendMAPI(oMail, "CRD Error Alert", sFinal)
                    ElseIf MailType = MarsGlobal.gMailType.SMTP Or MailType = MarsGlobal.gMailType.CRDMAIL Then
                        'current smtp class causes general failures
                        oMsg.SendSMTP(oMail, "CRD Error Alert", sFinal)
                    End If

            End Select

            ' Deleted after use, so the next error is handled by the ErrorBy flags.
            curReg._DeleteRegistry(Registry.LocalMachine, sKey, "ErrorHandle")
        Else
            ' Each flag acts only when it reads exactly 1; a missing value defaults to 0.
            Dim nErrorByLog As Integer = 0
            Dim nErrorByMail As Integer = 0
            Dim nErrorBySMS As Integer = 0
            Dim oKey As RegistryKey = Registry.LocalMachine
            Dim oREG As clsMarsUI

            oREG = New clsMarsUI

            nErrorByLog = oREG._ReadRegistry(oKey, _
            sKey, "ErrorByLog", 0)

            nErrorByMail = oREG._ReadRegistry(oKey, _
            sKey, "ErrorByMail", 0)

            nErrorBySMS = oREG._ReadRegistry(oKey, _
            sKey, "ErrorBySMS", 0)

            ' The log write is independent of the mail and SMS settings.
            If nErrorByLog = 1 Then
                iFinal = sAppPath & "crderror.log"
                SaveTextToFile(sFinal, iFinal, , True)
            End If

            If nErrorByMail = 1 Then
                ' DoNotEmail leaves the whole sub here, so the SMS step and the gError reset below
                ' are skipped too.
                If DoNotEmail = True Then Exit Sub

                Dim oMsg As New clsMarsMessaging
                Dim oMail As String

                oMail = curReg._ReadRegistry(Registry.LocalMachine, sKey, _
                "AlertWho", "")

                If oMail.Length = 0 Then
                    Exit Sub
                Else
                    oMail = oMsg.ResolveEmailAddress(oMail)
                End If

                ' The resolved address is checked again, since resolution can produce an empty
                ' string.
                If oMail.Length > 0 Then
                    If MailType = MarsGlobal.gMailType.MAPI Then
                        oMsg.SendMAPI(oMail, "CRD Error Alert", sFinal)
                    ElseIf MailType = MarsGlobal.gMailType.SMTP Or MailType = MarsGlobal.gMailType.CRDMAIL Then
                        oMsg.SendSMTP(oMail, "CRD Error Alert", sFinal)
                    End If

                End If
            End If
            ' SMS uses its own recipient value, "SMSAlertWho", and is not blocked by DoNotEmail.
            If nErrorBySMS = 1 Then
                Dim oMsg As New clsMarsMessaging
                Dim oMail As String

                oMail = curReg._ReadRegistry(Registry.LocalMachine, sKey, _
                "SMSAlertWho", "")

                If oMail.Length = 0 Then
                    Exit Sub
                Else
                    oMail = oMsg.ResolveEmailAddress(oMail)
                End If

                If oMail.Length > 0 Then
                    oMsg.SendSMS(oMail, sFinal)
                End If
            End If

        End If

        ' The gError fields are cleared only when the sub gets this far.
        gErrorDesc = ""
        gErrorNumber = 0
        gErrorSource = ""
        gErrorLine = 0
        gErrorSuggest = ""

    End Sub

    ''' <summary>
    ''' Shows a message box titled with the product name, using a warning icon unless another is
    ''' given.
    ''' </summary>
    Public Sub ThrowUserError(ByVal sMsg As String, Optional ByVal oIcon As MessageBoxIcon = MessageBoxIcon.Warning)
        MessageBox.Show(sMsg, Application.ProductName, _
        MessageBoxButtons.OK, oIcon)
    End Sub

    ''' <summary>
    ''' Puts the message on the ErrorProvider next to the control; passing an empty string clears
    ''' it.
    ''' </summary>
    Public Sub UserError(ByVal sMsg As String, ByVal oErr As ErrorProvider, ByVal oControl As Control)

        oErr.SetError(oControl, sMsg)
    End Sub

    ''' <summary>
    ''' nHowMuch is in seconds.
    ''' </summary>
    Public Sub _Delay(ByVal nHowMuch As Double)
        Dim time As Long

        ' Example: 1.5 seconds becomes 1500 milliseconds.
        time = CLng(nHowMuch * 1000)

        Call MarsCommon.AppStatus(True)

        ' Pending messages are handled once before the sleep; the calling thread, often the UI
        ' thread, is then blocked for the whole delay.
        Application.DoEvents()

        System.Threading.Thread.Sleep(time)

        Call MarsCommon.AppStatus(False)

    End Sub

    ''' <summary>
    ''' Applies a flat look, fixed colours and fonts to every control under oControl, walking nested
    ''' containers by recursion. GroupBoxes tagged "3dline" keep their style, buttons that have an
    ''' image keep theirs, and text boxes tagged "memo" keep their length.
    ''' </summary>
    Public Sub FormatForWinXP(ByVal oControl As Control)
        ' Errors on any single control are skipped, so one failing property doesn't stop the walk.
        On Error Resume Next

        For Each c As Control In oControl.Controls
            If TypeOf c Is GroupBox Then
                Dim oGroup As GroupBox = CType(c, GroupBox)

                ' A GroupBox tagged "3dline" keeps its style and colour but still gets the Tahoma
                ' font below.
                If oGroup.Tag <> "3dline" Then
                    oGroup.FlatStyle = FlatStyle.Flat

                    oGroup.ForeColor = Color.Black
                End If

                ' The font is set on every GroupBox, whatever its tag.
                oGroup.Font = New Font("Tahoma", 8, FontStyle.Regular, GraphicsUnit.Point)
            ElseIf TypeOf c Is CheckBox Then
                Dim oCheck As CheckBox = CType(c, CheckBox)

                oCheck.FlatStyle = FlatStyle.Flat
                oCheck.ForeColor = Color.Black

            ElseIf TypeOf c Is RadioButton Then
                Dim oRadio As RadioButton = CType(c, RadioButton)

                oRadio.FlatStyle = FlatStyle.Flat
                oRadio.ForeColor = Color.Black
            ElseIf TypeOf c Is Button Then
                Dim oButton As Button = CType(c, Button)

                ' Buttons that show an image keep their style; only their text colour changes.
                If oButton.Image Is Nothing Then
                    oButton.FlatStyle = FlatStyle.Flat
                End If

                oButton.ForeColor = Color.Black

            ElseIf TypeOf c Is TextBox Then
                Dim oText As TextBox = CType(c, TextBox)

                oText.ForeColor = Color.Navy

                ' Text boxes not tagged "memo" are limited to 50 characters.
                If c.Tag.ToLower <> "memo" Then
                    oText.MaxLength = 50
                End If

            ElseIf TypeOf c Is Label Then
                Dim oLabel As Label = CType(c, Label)

                ' Only labels under 10 points are recoloured and enabled, so larger heading labels
                ' keep their look.
                If oLabel.Font.SizeInPoints < 10 Then
                    oLabel.ForeColor = Color.Black
                    oLabel.Enabled = True
                End If
            ElseIf TypeOf c Is ComboBox Then
                Dim oCombo As ComboBox = CType(c, ComboBox)

                oCombo.ForeColor = Color.Navy
                oCombo.MaxLength = 50

            ElseIf TypeOf c Is TreeView Then
                Dim oTree As TreeView = CType(c, TreeView)

                oTree.ForeColor = Color.Navy

            ElseIf TypeOf c Is ListView Then
                Dim oListView As ListView = CType(c, ListView)

                oListView.ForeColor = Color.Navy
            ElseIf TypeOf c Is StatusBar Then
                Dim oStatus As StatusBar = CType(c, StatusBar)

                oStatus.ForeColor = Color.Black
            End If

            ' Any control with children, whether or not it matched above, is walked in turn.
            If c.Controls.Count > 0 Then
                FormatForWinXP(c)
            End If
        Next
    End Sub
End Module
