Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.OleDb

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes the mail and error-handling settings on this form to every PC listed in lsvSlaves.
    ''' Each write goes through oUI._SaveRegistry with the same oReg and sKey, so the only thing
    ''' that changes per PC is the shared gPCName set below. Each PC's writes have their own Try. An
    ''' exception on one PC is reported, and the loop goes on to the next PC. gPCName is cleared
    ''' afterwards.
    ''' </summary>
    Sub SaveMailSettingsToSlaves()
        Dim oSec As New clsMarsSecurity
        Dim oValue As Object
        Dim sPCName As String
        Dim oLvw As ListViewItem
        Dim sErrorHandle As String
        Dim oTextBox As TextBox
        Dim oComboBox As ComboBox
        Dim i As Int32

        For Each oLvw In lsvSlaves.Items
            Try
                sPCName = oLvw.Text

                ' gPCName is shared state read outside this method. It must hold the current PC
                ' name before any write for that PC, and it is reset to empty once the loop ends
                ' or fails.
                gPCName = sPCName

                'these are the settings we want to push to the slave
                'Alert Who, What, Who.....
                'MAIL SETTINGS
                'ERROR LOGGING

                'first we set the stuff that's generic to all mail types
                oValue = "25"
                ' PrintPage gets the fixed value "25" for every PC, whatever the form shows.
                oUI._SaveRegistry(oReg, sKey, "PrintPage", oValue)
                oTextBox = txtErrorAlertWho
                oValue = oTextBox.Text
                ' Each setting follows the same round trip: the control's text is copied into the
                ' Object oValue, saved, then written back to the same control through CStr. The
                ' control ends up with the text it already had.
                oUI._SaveRegistry(oReg, sKey, "AlertWho", oValue)
                oTextBox.Text = CStr(oValue)

                oComboBox = cmbMailType
                oValue = oComboBox.Text
                ' The MailType value saved here comes from the combo text. The branch below is
                ' chosen by the MailType variable instead.
                oUI._SaveRegistry(oReg, sKey, "MailType", oValue)
                oComboBox.Text = CStr(oValue)

                oTextBox = txtSMTPServer
                oValue = oTextBox.Text
                oUI._SaveRegistry(oReg, sKey, "SMTPServer", oValue)
                oTextBox.Text = CStr(oValue)

                oTextBox = txtSMTPSenderName
                oValue = oTextBox.Text
                oUI._SaveRegistry(oReg, sKey, "SMTPSenderName", oValue)
                oTextBox.Text = CStr(oValue)

                ' Only the settings of the active mail type are written. The other types' keys on
                ' the target PC are left as they were.
                Select Case MailType
                    Case gMailType.MAPI
                        oComboBox = cmbMAPIProfile
                        oValue = oComboBox.Text

                        oUI._SaveRegistry(oReg, sKey, "MAPIProfile", oValue)
                        oComboBox.Text = CStr(oValue)

                        ' The MAPI password is stored only in the form returned by
                        ' clsMarsSecurity._Encrypt. The profile name is stored as plain text.
                        oUI._SaveRegistry(oReg, sKey, "MAPIPassword", oSec._Encrypt(txtMAPIPassword.Text))

                    Case "SMTP"
                        oTextBox = txtSMTPUserID
                        oValue = oTextBox.Text
                        oUI._SaveRegistry(oReg, sKey, "SMTPUserID", oValue)
                        oTextBox.Text = CStr(oValue)

                        ' The SMTP password is encrypted the same way before storing. The user ID,
                        ' sender address and timeout are stored as plain text.
                        oUI._SaveRegistry(oReg, sKey, "SMTPPassword", _
                            oSec._Encrypt(txtSMTPPassword.Text))

                        oTextBox = txtSMTPSenderAddress
                        oValue = oTextBox.Text
                        oUI._SaveRegistry(oReg, sKey, "SMTPSenderAddress", oValue)
                        oTextBox.Text = CStr(oValue)

                        oComboBox = cmbSMTPTimeout
                        oValue = oComboBox.Text
                        oUI._SaveRegistry(oReg, sKey, "SMTPTimeout", oValue)
                        oComboBox.Text = CStr(oValue)

                    Case "CRD Mail"
                        oTextBox = txtCRDSender
                        oValue = oTextBox.Text
                        oUI._SaveRegistry(oReg, sKey, "CRDSender", oValue)
                        oTextBox.Text = CStr(oValue)

                        oTextBox = txtCRDAddress
                        oValue = oTextBox.Text
                        oUI._SaveRegistry(oReg, sKey, "CRDAddress", oValue)
                        oTextBox.Text = CStr(oValue)
                End Select

                ' Neither log nor mail selected falls through to "Both". This is also what happens
                ' when a third option is the one checked.
                If optErrorLog.Checked = True Then
                    sErrorHandle = "Log"
                ElseIf optErrorMail.Checked = True Then
                    sErrorHandle = "Email"
                Else
                    sErrorHandle = "Both"
                End If

                oUI._SaveRegistry(oReg, sKey, "ErrorHandle", sErrorHandle)
            Catch ex As Exception
                gPCName = String.Empty
                _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                _GetLineNumber(ex.StackTrace), "Settings could not be saved to " & sPCName, False)
            End Try
        Next

        gPCName = String.Empty
    End Sub

    ''' <summary>
    ''' Tests the mail type named in cmbMailType, compared in lower case. Any text other than
    ''' "mapi", "smtp" or "crdmail" does nothing. Only a successful test re-enables OK, Apply and
    ''' chkEmailRetry. The mail-field change handlers below disable them, so edited mail settings
    ''' cannot be saved until a test passes.
    ''' </summary>
    Private Sub cmdMailTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMailTest.Click
        Dim oSession As MAPI.Session
        Dim sErr As String
        Dim oSMTPServer As Quiksoft.EasyMail.SMTP.SMTPServer
        Dim oMail As Quiksoft.EasyMail.SMTP.EmailMessage

        Select Case cmbMailType.Text.ToLower
            Case "mapi"
                Try
                    oSession = New MAPI.Session
                    oSession.Logon(cmbMAPIProfile.Text, txtMAPIPassword.Text, _
                    False, True)

                    MessageBox.Show("MAPI Mail test succeeded.", Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmdOK.Enabled = True
                    cmdApply.Enabled = True
                    chkEmailRetry.Enabled = True

                    ' Logoff runs only on the success path, after the message box is closed.
                    oSession.Logoff()

                Catch ex As Exception
                    ' Err is still filled inside a structured Catch, so its number drives the
                    ' hint. Numbers 429 and 91 are both treated as a failure to create or use the
                    ' CDO session, and they get the install instructions.
                    If Err.Number = 429 Or Err.Number = 91 Then
                        sErr = "Error initialising Collaborative Data Objects (CDO)." & System.Environment.NewLine & _
                        "CDO might not be installed correctly on your pc." & System.Environment.NewLine & _
                        "You can install CDO from your Microsoft Office as follows:" & System.Environment.NewLine & _
                        "1. Run your Office Setup" & System.Environment.NewLine & _
                        "2. Select 'Add or Remove Features'..." & System.Environment.NewLine & _
                        "3. In the next screen, Open the 'Microsoft Outlook for Windows' node" & System.Environment.NewLine & _
                        "4. Open 'Collaboration Data Objects' and select 'Run from My Computer'" & System.Environment.NewLine & _
                        "5. Click the 'Update' button"
                    ElseIf Err.Number = -2147221231 Then
                        ' This error number is treated as a rejected profile or password rather
                        ' than a missing component.
                        sErr = "Logging on to MAPI system failed. Please check the provided credentials"
                    Else
                        ' Unrecognised errors show the raw message with the number appended, for
                        ' example "...following error: text [5]".
                        sErr = "MAPI Mail test failed with the following error: " & ex.Message & _
                        " [" & Err.Number & "]"
                    End If

                    MessageBox.Show(sErr, Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

            Case "smtp", "crdmail"
                Dim sAddress As String

                ' The prompt is pre-filled with the last address used, read from TestSMTPAddress
                ' under HKLM.
                sAddress = InputBox("Please enter an email address to send to", _
                Application.ProductName, CStr(oUI._ReadRegistry(Registry.LocalMachine, sKey, "TestSMTPAddress", "")))

                ' The address is saved before it is checked. A cancelled InputBox returns an empty
                ' string, which is stored too, so the next prompt then starts empty.
                oUI._SaveRegistry(Registry.LocalMachine, sKey, "TestSMTPAddress", sAddress)

                ' The only check is non-empty text containing "@". "a@b" passes; "ab" returns
                ' silently with no message.
                If sAddress = "" Or sAddress.IndexOf("@") = -1 Then Return

                Try
                    oMail = New Quiksoft.EasyMail.SMTP.EmailMessage

                    Quiksoft.EasyMail.SMTP.License.Key = "YOUR-EASYMAIL-LICENSE-KEY"

                    oMail.Recipients.Add(sAddress, , Quiksoft.EasyMail.SMTP.RecipientType.To)

                    ' The mail type is chosen a second time to build the subject, body, server and
                    ' sender for that type. Both types share the send and error path below.
                    Select Case cmbMailType.Text.ToLower
                        Case "smtp"
                            oMail.Subject = "Test SMTP Email From CRD5"
                            oMail.BodyParts.Add("This is a test SMTP email sent by CRD5", Quiksoft.EasyMail.SMTP.BodyPartFormat.Plain)

                            oSMTPServer = New Quiksoft.EasyMail.SMTP.SMTPServer(txtSMTPServer.Text)

                            ' Authentication is set up only when a user ID is entered. The SMTP
                            ' timeout is also applied only inside this block, so without a user ID
                            ' the server's default timeout is used.
                            If txtSMTPUserID.Text.Length > 0 Then
                                With oSMTPServer
                                    .AuthMode = Quiksoft.EasyMail.SMTP.SMTPAuthMode.AuthLogin
                                    .Account = txtSMTPUserID.Text
                                    .Password = txtSMTPPassword.Text
                                    .Timeout = cmbSMTPTimeout.Text
                                End With
                            End If

                            oMail.From.Email = txtSMTPSenderAddress.Text
                            oMail.From.Name = txtSMTPSenderName.Text

                        Case "crdmail"
                            oMail.Subject = "Test CRDMail Email FROM CRD5"
                            oMail.BodyParts.Add("This is a test CRDMail email sent by CRD5", Quiksoft.EasyMail.SMTP.BodyPartFormat.Plain)

                            oSMTPServer = New Quiksoft.EasyMail.SMTP.SMTPServer("mail.mailhost.example")

                            ' Before sending, the hosted mail type logs in to its server by POP3.
                            ' The evaluation edition uses a fixed evaluation account and sender.
                            ' Other editions use the customer number as both the mailbox name and
                            ' the password. A failed login raises an exception that lands in the
                            ' Catch below.
                            If gnEdition = gEdition.EVALUATION Then
                                If oMsg._Pop3Login("evaluation@mailhost.example", "EVALUATION-PASSWORD", "mail.mailhost.example") = False Then
                                    Throw New Exception("Could not log into CRDMail server. Please try again letter")
                                End If
                                oMail.From.Name = "CRD Evaluation"
                                oMail.From.Email = "evaluation@mailhost.example"
                            Else
                                If oMsg._Pop3Login(txtCustomerNo.Text & "@mailhost.example", txtCustomerNo.Text, "mail.mailhost.example") = False Then
                                    Throw New Exception("Could not log into CRDMail server. Please make sure that you have activated your CRDMail account")
                                End If
                                oMail.From.Name = txtCRDSender.Text
                                oMail.From.Email = txtCRDAddress.Text
                            End If
                            ' A 120 timeout is set only for the hosted type. The SMTP branch takes
                            ' its timeout from cmbSMTPTimeout.
                            oSMTPServer.Timeout = 120
                    End Select

                    ' oSMTP lives outside this method and is reused by every test. Reset is called
                    ' after both success and failure to clear the server added here before the
                    ' next test.
                    oSMTP.SMTPServers.Add(oSMTPServer)

                    oSMTP.Send(oMail)
                    oUI._BusyProgress(100, "Ready", True)

                    MessageBox.Show("Email sent successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    cmdApply.Enabled = True
                    cmdOK.Enabled = True
                    chkEmailRetry.Enabled = True

                    oSMTP.Reset()
                Catch ex As Exception
                    oSMTP.Reset()

                    Dim errMsg As String = ""

                    ' The hint is chosen by substring tests in order. "auth", in any case, wins
                    ' first. Next, "GetHostByName" gives the connection hint. After that, any "5"
                    ' or "not implemented" gives the credentials hint; a message like
                    ' "535 rejected" lands there.
                    If ex.Message.ToLower.IndexOf("auth") > -1 Then
                        errMsg = "Your SMTP server is not configured to use a username, password or both. " & _
                        "Please remove the username and password and try again"
                    ElseIf ex.Message.IndexOf("GetHostByName") > -1 Then
                        errMsg = "CRD cannot find a connection to your server.  Please " & _
                        "ensure that you have a connection to your server, or that the mail " & _
                        "server name has been entered correctly."
                    ElseIf ex.Message.IndexOf("5") > -1 Or ex.Message.IndexOf("not implemented") > -1 Then
                        errMsg = "Please check the provided userid and password. " & _
                        "Also, some SMTP servers are not configured to use a username, password or both."
                    Else
                        ' An empty hint leaves _ErrorHandle with only the raw message, number,
                        ' method name and line.
                        errMsg = ""
                    End If

                    _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                    _GetLineNumber(ex.StackTrace), errMsg, False)
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Applies the scheduling mode picked by the three radio buttons. On Error Resume Next means a
    ''' failing step is skipped and the following lines still run. The button states may therefore
    ''' change even when an install or removal did not happen.
    ''' </summary>
    Private Sub cmdServiceApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdServiceApply.Click
        On Error Resume Next
        Dim WinUser As String
        Dim WinPassword As String
        Dim WinDomain As String
        Dim oSecurity As New clsMarsSecurity
        Dim oService As clsServiceController
        Dim q As String = Chr(34)
        Dim oService2 As ServiceController = New ServiceController("CRD5")
        Dim oMon As ServiceController = New ServiceController("CRD5 Monitor")
        Dim ret As DialogResult

        oService = New clsServiceController

        If optNTService.Checked = True Then
            ' Installs the scheduler as a Windows service under the given domain, user and
            ' password, and passes the mail type along. Apply and Start only swap, and ServiceType
            ' only records "WindowsNT", when the install returns True. chkCheckService is enabled
            ' either way.
            If oService.InstallNTScheduler(txtWinDomain.Text, txtWinUser.Text, _
            txtWinPassword.Text, cmbMailType.Text) = True Then
                Me.cmdServiceApply.Enabled = False
                Me.cmdServiceStart.Enabled = True
                ServiceType = "WindowsNT"
            End If
            Me.chkCheckService.Enabled = True
        ElseIf Me.optBackgroundApp.Checked = True Then
            'lets set the background application to run in Windows

            oService.InstallBGScheduler()
            Me.cmdServiceStart.Enabled = True
            oUI._BusyProgress(0, "Ready", True)
            Me.cmdServiceApply.Enabled = False
            Me.chkCheckService.Enabled = True
        ElseIf Me.optNoScheduling.Checked = True Then
            ret = MessageBox.Show("Having this option selected means no reports will be sent automatically, continue?", _
            Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If ret = Windows.Forms.DialogResult.Yes Then
                oUI._BusyProgress(25, "Removing services...", False)
                ' Service removal is attempted only when the platform string is "win32nt".
                If Environment.OSVersion.Platform.ToString.ToLower = "win32nt" Then
                    oService.RemoveNTService()
                End If

                ' Removes the startup Run entry, so the background app no longer launches at
                ' logon.
                oUI._DeleteRegistry(oReg, _
                    "Software\Microsoft\Windows\CurrentVersion\Run", "CRD5")

                Dim oProcesses As Process() = Process.GetProcesses
                Dim oProc As Process

                ' Every running process with this name, compared in lower case, is killed. This
                ' stops the background app immediately, not just at the next logon.
                For Each oProc In oProcesses
                    If oProc.ProcessName.ToLower = "crd5app" Then
                        oProc.Kill()
                    End If
                Next

                oUI._BusyProgress(95, "Cleaning up...", False)

                oUI._BusyProgress(0, "Ready", True)

                Me.cmdServiceStart.Enabled = False

                ' "NONE" is persisted as the service mode and mirrored in ServiceType, so a later
                ' refusal on this screen restores this choice.
                oUI._SaveRegistry(oReg, sKey, "CRDService", "NONE")
                ServiceType = "NONE"

                Me.cmdServiceStart.Enabled = False
                Me.cmdServiceApply.Enabled = False
                Me.chkCheckService.Enabled = False
            Else
                ' Declining restores the radio that matches the last applied ServiceType. Setting
                ' Checked raises the CheckedChanged handlers, which enable cmdServiceApply. That
                ' is why Apply is disabled again afterwards.
                Me.optNoScheduling.Checked = False

                Select Case ServiceType

                    Case "WindowsNT"
                        Me.optNTService.Checked = True
                    Case "WindowsApp"
                        Me.optBackgroundApp.Checked = True

                    Case "NONE"
                        Me.optNoScheduling.Checked = True
                End Select

                Me.cmdServiceApply.Enabled = False

                Call AppStatus(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the temporary output folder. An empty SelectedPath leaves the current
    ''' text unchanged.
    ''' </summary>
    Private Sub cmdTempFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTempFolder.Click
        On Error Resume Next
        With ofd
            .Description = "Please select the temporary output folder..."
            .ShowNewFolderButton = True
            .ShowDialog()

            If .SelectedPath = "" Then Exit Sub

            txtTempFolder.Text = .SelectedPath

            ' Adds a trailing backslash so the stored path always ends with a separator. "C:\Temp"
            ' becomes "C:\Temp\", and "C:\" is left as is.
            If txtTempFolder.Text.Substring(txtTempFolder.Text.Length - 1, 1) <> "\" Then _
            txtTempFolder.Text &= "\"
        End With
    End Sub

    ''' <summary>
    ''' Empties the temporary folder: every subfolder is deleted recursively, then every file at the
    ''' top level. The folder itself is kept. With On Error Resume Next, a file or folder that
    ''' cannot be deleted is skipped, and the success message is shown anyway.
    ''' </summary>
    Private Sub cmdPurge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPurge.Click
        On Error Resume Next
        Dim sDir As String
        Dim sFile As String

        For Each sDir In Directory.GetDirectories(txtTempFolder.Text)
            Directory.Delete(sDir, True)
        Next

        For Each sFile In Directory.GetFiles(txtTempFolder.Text)
            File.Delete(sFile)
        Next

        MessageBox.Show("All temporary files have been purged", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' OK saves through the Apply handler first, then closes the form.
        cmdApply_Click(sender, e)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Editing alert recipients needs no mail test, so Apply is simply enabled.
    ''' </summary>
    Private Sub txtErrorAlertWho_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtErrorAlertWho.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Changing any mail-connection field disables Apply, OK and the retry option. Only a
    ''' successful cmdMailTest_Click enables them again, so untested settings cannot be saved. The
    ''' handlers below follow the same rule.
    ''' </summary>
    Private Sub txtSMTPUserID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPUserID.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    Private Sub txtSMTPPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPPassword.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    Private Sub txtSMTPServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPServer.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    Private Sub txtSMTPSenderAddress_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPSenderAddress.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    Private Sub txtSMTPSenderName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMTPSenderName.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    ''' <summary>
    ''' The timeout combo only clears its error mark. Changing it does not lock saving, even though
    ''' the SMTP test uses it.
    ''' </summary>
    Private Sub cmbSMTPTimeout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSMTPTimeout.SelectedIndexChanged
        oUI._ResetError(sender, Me.ep)
    End Sub

    Private Sub cmbMAPIProfile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMAPIProfile.SelectedIndexChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    Private Sub txtMAPIPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMAPIPassword.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = False
        Me.cmdOK.Enabled = False
        Me.chkEmailRetry.Enabled = False
    End Sub

    ''' <summary>
    ''' Visibility is set only when this radio becomes checked. The NT credential group is hidden by
    ''' the other radios' handlers, not by this one unchecking.
    ''' </summary>
    Private Sub optNTService_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNTService.CheckedChanged
        If Me.optNTService.Checked = True Then _
            Me.grpNTService.Visible = True
        Me.cmdServiceApply.Enabled = True
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub optBackgroundApp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBackgroundApp.CheckedChanged
        If Me.optBackgroundApp.Checked = True Then _
            Me.grpNTService.Visible = False

        Me.cmdServiceApply.Enabled = True
        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when this radio is unchecked by choosing another mode. That is
    ''' when the ElseIf runs and re-enables retry, unless the mail type text is "NONE".
    ''' </summary>
    Private Sub optNoScheduling_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNoScheduling.CheckedChanged
        Me.cmdServiceApply.Enabled = True

        If Me.optNoScheduling.Checked = True Then
            Me.grpNTService.Visible = False
            Me.chkEmailRetry.Enabled = False
        ElseIf cmbMailType.Text <> "NONE" Then
            Me.chkEmailRetry.Enabled = True
        End If
        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts whichever scheduler mode is selected. For the service mode, the monitor service is
    ''' started before the main service, and each only if it is not already running. Errors are
    ''' resumed past, so Start is disabled at the end whether or not anything started.
    ''' </summary>
    Private Sub cmdServiceStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdServiceStart.Click
        On Error Resume Next
        Dim i As Int32

        If optNTService.Checked = True Then
            Dim oSvc As ServiceController = New ServiceController("CRD5")
            Dim oMon As ServiceController = New ServiceController("CRD5 Monitor")

            If oMon.Status <> ServiceControllerStatus.Running Then
                oMon.Start()
            End If

            If oSvc.Status <> ServiceControllerStatus.Running Then
                oSvc.Start()
            End If

            ' The loop steps through 1, 21, 41, 61 and 81 with no delay. It neither waits for nor
            ' reflects the real service status.
            For i = 1 To 100 Step 20
                oUI._BusyProgress(i, "Starting service...", False)
            Next
        ElseIf optBackgroundApp.Checked = True Then
            Dim oProc As Process
            Dim oBGApp As New Process

            ' The executable name is appended directly to sAppPath with no separator added here.
            oBGApp.StartInfo.FileName = sAppPath & "crd5app.exe"

            For i = 1 To 100 Step 20
                oUI._BusyProgress(i, "Starting service...", False)
            Next
            oBGApp.Start()
        End If

        oUI._BusyProgress(0, "Ready", True)

        Me.cmdServiceStart.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the alert recipient box from the MAPI address book through clsMarsMessaging.
    ''' </summary>
    Private Sub mnuMAPI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMAPI.Click
        Dim oMsg As New clsMarsMessaging
        oMsg.OutlookAddresses(Me.txtErrorAlertWho)
    End Sub

    ''' <summary>
    ''' Opens the contact picker with Cc and Bcc disabled, so only a To address comes back. A
    ''' Nothing result returns before the text box is touched.
    ''' </summary>
    Private Sub mnuMARS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMARS.Click
        Dim ofPicker As New frmPickContact
        Dim sContacts(2) As String

        With ofPicker
            .cmdBcc.Enabled = False
            .cmdCc.Enabled = False
            .txtBcc.Enabled = False
            .txtCc.Enabled = False

            sContacts = .PickContact("to")

            If sContacts Is Nothing Then Return
        End With

        ' A separator is added only when there is existing text that does not already end with
        ' ";". "a@x" plus a picked "b@y" gives "a@x;b@y".
        If Me.txtErrorAlertWho.Text.EndsWith(";") = False And Me.txtErrorAlertWho.Text.Length > 0 Then
            Me.txtErrorAlertWho.Text = Me.txtErrorAlertWho.Text & ";"
        End If

        ' If sContacts has no first element, the indexing error is ignored and the box keeps its text,
        ' including any separator just added.
        Try
            Me.txtErrorAlertWho.Text = Me.txtErrorAlertWho.Text & sContacts(0)
        Catch : End Try
    End Sub

    ''' <summary>
    ''' The recipient menu pops up at the click point on cmdAlertWho. The MAPI item is disabled
    ''' unless the mail type is MAPI, and nothing here enables it again.
    ''' </summary>
    Private Sub cmdAlertWho_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAlertWho.MouseUp
        If MailType <> gMailType.MAPI Then Me.mnuMAPI.Enabled = False

        Me.mnuContacts.Show(Me.cmdAlertWho, New Point(e.X, e.Y))
    End Sub

End Class
