Imports System.Math
Imports System.IO
Imports System.Management
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports Xceed.Ftp
Imports Xceed.FileSystem

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

Private Sub cmdRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRegister.Click

        ' With no component selected there is nothing to test or register, so the handler returns
        ' before building anything.
        If Me.lsvComponents.SelectedItems.Count = 0 Then Return

        Dim oProcess As System.Diagnostics.Process
        ' The helper DLLs are taken from a sibling folder of the application path: for example
        ' "C:\Program Files\CRD\" becomes "c:\program files\common\". Every occurrence of "crd" in
        ' the lowercased path is replaced, not just the folder name.
        Dim sPath As String = sAppPath

        oProcess = New Process

        sPath = sPath.ToLower.Replace("crd", "common")

        If Me.lsvComponents.SelectedItems.Count = 0 Then Exit Sub

        'uh oh another check for compatibility
        Try
            ' The selected item's caption is lowercased before matching, so each Case label must
            ' be written in lowercase. A caption that matches no label does nothing.
            Select Case Me.lsvComponents.SelectedItems(0).Text.ToLower
                Case "collaboration data objects"
                    Dim oSession As MAPI.Session
                    Dim sVer As String
                    ' The first entry is only tested, not registered. Reading the session's
                    ' Version proves the COM library can be created and called, and a failure
                    ' shows how to install it instead.
                    oSession = New MAPI.Session

                    Try
                        sVer = oSession.Version

                        MessageBox.Show("Collaboration Data Objects Test successful." & Environment.NewLine & _
                        "Installed version is cdo " & sVer, Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch
                        MessageBox.Show("Error initialising Collaborative Data Objects (CDO)." & Environment.NewLine & _
                        "CDO might not be installed correctly on your pc." & Environment.NewLine & _
                        "You can install CDO from your Microsoft Office as follows:" & Environment.NewLine & _
                        "1. Run your Office Setup" & Environment.NewLine & _
                        "2. Select 'Add or Remove Features'..." & Environment.NewLine & _
                        "3. In the next screen, Open the 'Microsoft Outlook for Windows' node" & _
                        Environment.NewLine & _
                        "4. Open 'Collaboration Data Objects' and select 'Run from My Computer'" & _
                        Environment.NewLine & _
                        "5. Click the 'Update' button", Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                Case "compression support"
                    ' The DLL path is wrapped in double quotes (Chr(34)) so regsvr32 accepts
                    ' folders that contain spaces. Because no /s switch is passed, regsvr32 shows
                    ' its own success or failure message.
                    oProcess.StartInfo.Arguments = Chr(34) & sPath & "dzactx.dll" & Chr(34)
                    oProcess.StartInfo.FileName = "regsvr32.exe"
                    oProcess.Start()
                Case "extended mapi support"
                    oProcess.StartInfo.Arguments = Chr(34) & sPath & "redemption.dll" & Chr(34)
                    oProcess.StartInfo.FileName = "regsvr32.exe"
                    oProcess.Start()
                Case "mapi profiles enumerator"
                    oProcess.StartInfo.Arguments = Chr(34) & sPath & "profman.dll" & Chr(34)
                    oProcess.StartInfo.FileName = "regsvr32.exe"
                    oProcess.Start()
                Case "crd - crystal connector"
                    Try
                        Dim result As DialogResult

                        ' These files cannot be replaced while they are in use. This method only
                        ' starts crfr.exe after the user answers Yes, and any shutdown is left to
                        ' that program.
                        result = MessageBox.Show("This action will shut down CRD and the scheduler " & _
                        "so that the files in use can be accessed. Proceed?", Application.ProductName, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If result = Windows.Forms.DialogResult.Yes Then
                            Process.Start(sAppPath & "crfr.exe")
                        End If

                        ' Leaving here skips the Return below, which has the same effect; either
                        ' answer ends the handler.
                        Exit Sub


                    Catch ex As System.Exception
                        ' A failure to start crfr.exe is reported through the shared error
                        ' handler. Errors from the other cases reach the outer Catch and are
                        ' reported there the same way.
                        _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        _GetLineNumber(ex.StackTrace), "", False)
                    End Try

            End Select

        Catch ex As System.Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodBase.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try

        Return


    End Sub

    Private Sub txtDefSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefSubject.TextChanged
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub cmbMAPIProfile_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMAPIProfile.DropDown
        Dim oProfiles As ProfMan.Profiles
        Dim I As Integer

        Try
            ' The enumerator is created before the list is cleared. If the enumerator cannot be
            ' created, the Catch leaves the previous entries in the drop-down.
            oProfiles = New ProfMan.Profiles

            Me.cmbMAPIProfile.Items.Clear()

            ' Profiles are read from index 1 through Count, as this loop does. An empty collection
            ' leaves the list cleared.
            For I = 1 To oProfiles.Count
                Me.cmbMAPIProfile.Items.Add(oProfiles.Item(I).Name)
            Next

        Catch
        End Try

    End Sub

    Private Sub cmdSpell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSpell.Click

        Dim oSpell As Keyoti.RapidSpell.RapidSpellDialog
        ' In VB the declared bound is the highest index, so this array holds three text boxes,
        ' numbered 0 to 2.
        Dim oList(2) As System.Windows.Forms.TextBox

        ' The form-level Speller dialog is configured and reused here rather than a new one being
        ' created on each click.
        oSpell = Speller


        oList(0) = Me.txtDefSubject
        oList(1) = Me.txtDefaultEmail
        oList(2) = Me.txtSig

        ' The dialog is modal and owned by this form, so Check returns only after the subject,
        ' body and signature have all been checked, in array order.
        With oSpell
            .Modal = True
            .ModalOwner = Me
            .TextBoxBasesToCheck = oList
            .Check()
        End With
    End Sub

    Private Sub chkArchive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkArchive.CheckedChanged
        Me.txtArchive.Enabled = chkArchive.Checked
    End Sub

    ''' <summary>
    ''' Each of these option handlers only enables Apply, which marks the options as changed so the
    ''' user can save them.
    ''' </summary>
    Private Sub chkMaintainColAlign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMaintainColAlign.CheckedChanged
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub chkUseFormat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseFormat.CheckedChanged
        Me.cmdApply.Enabled = True
    End Sub
    Private Sub chkKeepImages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepImages.CheckedChanged
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub oSMTP_SMTPStatus(ByVal TotalSent As Long, ByVal TotalSize As Long) Handles oSMTP.SMTPStatus
        Dim tSize As Double
        Dim tSent As Double
        Dim value As Double

        ' Both counters are copied to Double before dividing, so the division is floating-point
        ' and not truncated. For example, 512 bytes sent of 2048 gives 25, which CInt then rounds
        ' to a whole percent for the progress bar.
        tSize = TotalSize
        tSent = TotalSent

        value = (tSent / tSize) * 100

        oUI._BusyProgress(CInt(value), "Sending email...", False)
    End Sub
    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        ' In the Evaluation edition the preset account stays locked, and the user is only told how
        ' to test it.
        If gnEdition = gEdition.EVALUATION Then

            Dim msg As String

            msg = "The account cannot be changed in the Evaluation edition. The preset " & vbCrLf & _
            "account is fully functional during the evaluation period. You can test " & vbCrLf & _
            "it by clicking 'Test Settings', and it can be used to email scheduled reports"

            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Activation opens the activation page in the default browser. It records
            ' CRDMailActivation = 1 in the registry and then makes the address and sender boxes
            ' editable.
            Process.Start("http://www.vendor.example/crd/members/crdmailactivate.htm")

            oUI._SaveRegistry(oReg, sKey, "CRDMailActivation", 1)

            txtCRDAddress.ReadOnly = False
            txtCRDSender.ReadOnly = False
        End If
    End Sub

    Private Sub cmdClearSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearSettings.Click
        Dim res As DialogResult
        Dim sMailType As String

        res = MessageBox.Show("Clear the select mail settings? This cannot be undone", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Only an explicit No cancels; the message box has no other way to decline.
        If res = DialogResult.No Then Return

        ' Which group of settings is wiped depends on the mail type chosen in the combo,
        ' lowercased. A type not listed below clears nothing.
        sMailType = Me.cmbMailType.Text.ToLower

        Select Case sMailType
            Case "mapi"
                With oUI
                    ' Each stored value is overwritten with an empty value rather than deleted,
                    ' and the matching controls are then emptied so the form agrees with the
                    ' registry.
                    ._SaveRegistry(oReg, sKey, "MAPIProfile", String.Empty)
                    ._SaveRegistry(oReg, sKey, "MAPIPassword", String.Empty)
                    ._SaveRegistry(oReg, sKey, "MAPIAlias", String.Empty)
                    ._SaveRegistry(oReg, sKey, "MAPIType", String.Empty)
                    ._SaveRegistry(oReg, sKey, "MAPIDomain", String.Empty)
                    ._SaveRegistry(oReg, sKey, "MAPIServer", String.Empty)
                    ._SaveRegistry(oReg, sKey, "MAPIUser", String.Empty)
                End With

                Me.cmbMAPIProfile.Text = String.Empty
                Me.txtMAPIPassword.Text = String.Empty
            Case "smtp"
                With oUI
                    ._SaveRegistry(oReg, sKey, "SMTPPassword", String.Empty)
                    ._SaveRegistry(oReg, sKey, "SMTPProfile", String.Empty)
                    ._SaveRegistry(oReg, sKey, "SMTPSenderAddress", String.Empty)
                    ._SaveRegistry(oReg, sKey, "SMTPSenderName", String.Empty)
                    ._SaveRegistry(oReg, sKey, "SMTPServer", String.Empty)
                    ._SaveRegistry(oReg, sKey, "SMTPTimeout", String.Empty)
                    ._SaveRegistry(oReg, sKey, "SMTPUserID", String.Empty)
                End With

                Me.txtSMTPPassword.Text = String.Empty
                Me.txtSMTPSenderAddress.Text = String.Empty
                Me.txtSMTPServer.Text = String.Empty
                Me.txtSMTPUserID.Text = String.Empty
                Me.txtSMTPSenderName.Text = String.Empty
                ' Assigning the number 0 to Text is converted implicitly to the string "0", so the
                ' timeout shows zero rather than blank.
                Me.cmbSMTPTimeout.Text = 0
            Case "crdmail"
                With oUI
                    ._SaveRegistry(oReg, sKey, "CRDAddress", String.Empty)
                    ._SaveRegistry(oReg, sKey, "CRDSender", String.Empty)
                End With

                Me.txtCRDAddress.Text = String.Empty
                Me.txtCRDSender.Text = String.Empty
        End Select
    End Sub

    Private Sub navDefaultDest_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navDefaultDest.LinkClicked
        ' The option pages are stacked group boxes in one area. A page is shown by making its
        ' group visible and bringing it to the front, while the other groups are hidden and the
        ' caption label is renamed.
        Me.grpDefaultDest.Visible = True
        Me.grpDefaultDest.BringToFront()
        Me.Label1.Text = "Default Destinations"
        Me.grpGeneral.Visible = False
        Me.grpMessaging.Visible = False
        Me.grpScheduling.Visible = False
        Me.grpHouseKeeping.Visible = False
        Me.grpUserDefaults.Visible = False
        Me.grpClustering.Visible = False
    End Sub

    Private Sub cmdAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddReport.Click
        Try
            Dim oRs As ADODB.Recordset
            Dim slaveExists As Boolean
            Dim ofd As New FolderBrowserDialog
            Dim sPath As String
            Dim sCon As String
            Dim sPC As String
            Dim sSQL As String
            Dim oItem As ListViewItem
            Dim sPoll As String

            oRs = New ADODB.Recordset

            With ofd
                .Description = "Please selec the path to the slave's CRD folder"
                .ShowDialog()

                ' Cancelling the folder dialog leaves SelectedPath empty, which ends the handler
                ' before anything is contacted.
                If .SelectedPath.Length = 0 Then Exit Sub

                sPath = .SelectedPath

                ' The trailing backslash is added so that file names can be appended directly, as
                ' in the checks below.
                If sPath.EndsWith("\") = False Then sPath &= "\"

                ' Or evaluates both checks. The folder is accepted only if it holds both the
                ' system file and the executable.
                If System.IO.File.Exists(sPath & "crdlive.dat") = False Or System.IO.File.Exists(sPath & "crd5.exe") = False Then
                    MessageBox.Show("The folder you selected is not a valid CRD folder. " & vbCrLf & _
                    "Please reinstall CRD on the slave if the problem persists", Application.ProductName, MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End With

            oUI._BusyProgress(10, "Establishing connection to slave...", False)


            _Delay(1)

            ' The Jet 4.0 OLE DB provider opens crdlive.dat as the database file for the test read
            ' below.
            sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "\crdlive.dat;Persist Security Info=False"

            oUI._BusyProgress(25, "Configuring slave...", False)

            ' The machine name is taken from a UNC path. For example, "\\SALES01\crd\" splits into
            ' "", "", "SALES01", "crd", "" and index 2 gives "SALES01", which is then uppercased.
            If _IsNetworkPath(sPath, "slave") = False Then Exit Sub

            sPC = sPath.Split("\")(2).ToUpper

            ' gPCName is set only around this registry read. The chkCluster check treats a
            ' non-empty gPCName as remote administration, so it is cleared straight after the read
            ' and also in the Catch below.
            gPCName = sPC

            sPoll = oUI._ReadRegistry(oReg, sKey, "Poll", "")

            gPCName = String.Empty

            ' An empty Poll value is taken to mean the slave's registry could not be read. The
            ' busy display is closed before the message so the two do not overlap.
            If sPoll = "" Then
                oUI._BusyProgress(100, "", True)
                MessageBox.Show("Could not read slave's registry. Please make sure that you " & vbCrLf & _
                "have enough access privilidges to the slave and that the " & vbCrLf & _
                "Remote Registry service is running on the slave", Application.ProductName, MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation)

                Exit Sub
            End If


            'check if the selected slave has already been added
            For Each item As ListViewItem In Me.lsvSlaves.Items
                ' Both names are uppercase, because items are added with the uppercased sPC below,
                ' so a difference in case cannot slip a duplicate through.
                If sPC = item.Text Then
                    MessageBox.Show("The selected computer has already been added as a slave to the cluster.", Application.ProductName, MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next

            oUI._BusyProgress(40, "Waiting for reply...", False)

            _Delay(1)

            sSQL = "SELECT TOP 10 * FROM ReportAttr"

            oUI._BusyProgress(60, "Attempting to read from slave's system file...", False)

            Try
                ' Opening a forward-only, read-only recordset of at most ten rows is enough to
                ' prove that the slave's system file is reachable and readable. The -1 leaves the
                ' command type unspecified, and any failure here only clears slaveExists.
                oRs.Open(sSQL, sCon, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

                oUI._BusyProgress(90, "Slave contacted successfully. Closing connection...", False)

                slaveExists = True

                oRs.Close()
            Catch
                oUI._BusyProgress(90, "Failed to read slave's system file...", False)

                slaveExists = False
            End Try

            oUI._BusyProgress(100, "", True)

            ' Being the local machine is checked before the read result. A folder on this computer
            ' is therefore always refused, even if it was readable.
            If sPC = System.Environment.MachineName.ToUpper Then
                MessageBox.Show("The master cannot be set as a slave in the " & _
                "same cluster", Application.ProductName, MessageBoxButtons.OK, _
                        MessageBoxIcon.Warning)
            ElseIf slaveExists = False Then
                MessageBox.Show("Could not read from slave's system file. Make sure you " & _
                        "have read/write access to the slave", Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The list row holds the machine name as its text and the folder path as its first
                ' subitem.
                oItem = Me.lsvSlaves.Items.Add(sPC)
                oItem.SubItems.Add(sPath)
            End If


        Catch ex As Exception
            gPCName = String.Empty

            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodBase.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try

        ' This runs after any outcome of the checks above and after a caught error. The early Exit
        ' Sub paths inside the Try skip it.
        Me.cmdApply.Enabled = True
    End Sub
    Private Sub cmdRemoveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveReport.Click

        ' With Resume Next, a failed registry delete on the slave does not stop the row from being
        ' removed from the list.
        On Error Resume Next

        If Me.lsvSlaves.SelectedItems.Count = 0 Then Exit Sub

        Dim sPC As String

        sPC = Me.lsvSlaves.SelectedItems(0).Text

        ' The slave's name is put in gPCName so that its three cluster keys are deleted, and it is
        ' cleared again once the row is gone.
        gPCName = sPC

        oUI._DeleteRegistry(oReg, sKey, "ClusterType")
        oUI._DeleteRegistry(oReg, sKey, "SystemEnvironment")
        oUI._DeleteRegistry(oReg, sKey, "ClusterMaster")

        Me.lsvSlaves.SelectedItems(0).Remove()

        gPCName = String.Empty

        Me.cmdApply.Enabled = True
    End Sub

    Private Sub chkCluster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCluster.CheckedChanged
        If chkCluster.Checked Then
            ' Editions are compared by their numeric order, so any edition below CORPORATE is
            ' refused. Unticking the box raises this event again with Checked = False, which
            ' disables GroupBox6 and enables Apply.
            If gnEdition < gEdition.CORPORATE Then
                _NeedUpgrade(gEdition.CORPORATE)
                Me.chkCluster.Checked = False
                Return
            ElseIf gPCName.Length > 0 Then
                MessageBox.Show("You cannot setup clustering while in remote administration. Please disconnect and try again.")
                Me.chkCluster.Checked = False
                Return
            End If
        End If

        Me.GroupBox6.Enabled = chkCluster.Checked
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub cmbClusterType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClusterType.SelectedIndexChanged
        ' The text must equal "Master" exactly, the same value cmdMaster expects in the remote
        ' ClusterType key. Any other selection shows the master picker instead of the slave list.
        If cmbClusterType.Text = "Master" Then
            Me.grpSlaves.Visible = True
            Me.grpMaster.Visible = False
        Else
            Me.grpSlaves.Visible = False
            Me.grpMaster.Visible = True
        End If

        Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtSlaveTimeout_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSlaveTimeout.ValueChanged
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtSlavePoll_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSlavePoll.ValueChanged
        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' The machine name is taken from the folder's network path, so a folder picked any other way
    ''' closes the busy display and is refused with a message naming the role, slave or master.
    ''' </summary>
    Private Function _IsNetworkPath(ByVal sPath As String, ByVal sRole As String) As Boolean
        If sPath.StartsWith("\\") Then Return True
        oUI._BusyProgress(100, "", True)
        MessageBox.Show("Please select the " & sRole & "'s CRD folder through its network path " & vbCrLf & _
        "(for example \\computer\share\)", Application.ProductName, MessageBoxButtons.OK, _
        MessageBoxIcon.Exclamation)
        Return False
    End Function

    Private Sub cmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMaster.Click
        Try
            Dim oRs As ADODB.Recordset
            Dim masterExists As Boolean
            Dim ofd As New FolderBrowserDialog
            Dim sPath As String
            Dim sCon As String
            Dim sPC As String
            Dim sSQL As String

            oRs = New ADODB.Recordset

            With ofd
                .Description = "Please selec the path to the Master's system files!"
                .ShowDialog()

                If .SelectedPath.Length = 0 Then Exit Sub

                sPath = .SelectedPath

                If sPath.EndsWith("\") = False Then sPath &= "\"

                If System.IO.File.Exists(sPath & "\crdlive.dat") = False Or System.IO.File.Exists(sPath & "crd5.exe") = False Then
                    MessageBox.Show("The folder you selected is not a valid CRD folder. " & vbCrLf & _
                    "Please reinstall CRD on the master if the problem persists", Application.ProductName, MessageBoxButtons.OK, _
                    MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End With

            oUI._BusyProgress(10, "Checking the status of the crd instance...", False)

            ' The machine name comes from the UNC path as in cmdAddReport. sPC is then reused to
            ' hold that machine's ClusterType value, which must read "Master" before any
            ' connection is tried.
            If _IsNetworkPath(sPath, "master") = False Then Exit Sub

            sPC = sPath.Split("\")(2).ToUpper

            gPCName = sPC

            sPC = oUI._ReadRegistry(oReg, sKey, "ClusterType", "")

            gPCName = String.Empty

            If sPC <> "Master" Then
                oUI._BusyProgress(100, "", True)

                MessageBox.Show("The selected machine has not been configured as CRD Cluster master." & vbCrLf & _
                "Please set up this machine as a master before proceeding.", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Return
            End If

            oUI._BusyProgress(25, "Establishing connection to master...", False)

            _Delay(1)

            sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "\crdlive.dat;Persist Security Info=False"

            oUI._BusyProgress(40, "Waiting for reply...", False)

            _Delay(1)

            sSQL = "SELECT TOP 10 * FROM ReportAttr"

            oUI._BusyProgress(60, "Attempting to read from master's system file...", False)

            Try
                ' The same ten-row read-only test as for slaves checks that the master's system
                ' file can be opened.
                oRs.Open(sSQL, sCon, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

                oUI._BusyProgress(90, "Master contacted successfully. Closing connection...", False)

                masterExists = True

                oRs.Close()
            Catch
                oUI._BusyProgress(90, "Failed to read master's system file...", False)

                masterExists = False
            End Try

            oRs = Nothing

            oUI._BusyProgress(100, "", True)

            ' The path is stored only if the test read succeeded. Otherwise the user is told that
            ' the master's system file could not be read.
            If masterExists Then
                txtMaster.Text = sPath
            Else
                MessageBox.Show("Could not read from master's system file. Make sure you " & _
                        "have read/write access to the master", Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception

            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodBase.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    Private Sub navCluster_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles navCluster.LinkClicked
        On Error Resume Next

        Me.grpClustering.Visible = True
        Me.grpClustering.BringToFront()
        Me.grpGeneral.Visible = False
        Me.grpMessaging.Visible = False
        Me.grpScheduling.Visible = False
        Me.grpHouseKeeping.Visible = False
        Me.grpUserDefaults.Visible = False
        Me.grpDefaultDest.Visible = False
        Me.Label1.Text = "Clustering"
    End Sub
    Private Sub cmdSMTPMore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSMTPMore.Click
        ' Managing more than one SMTP server requires the ENTERPRISEPRO edition or higher. Lower
        ' editions get the upgrade prompt and no dialog.
        If gnEdition < gEdition.ENTERPRISEPRO Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Return
        End If

        Dim oSMTPEx As New frmSMTPServers
        oSMTPEx.IsDialog = True

        oSMTPEx.ShowDialog(Me)
    End Sub

    Private Sub cmdDBLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDBLoc.Click
        Dim [of] As System.Windows.Forms.OpenFileDialog = New OpenFileDialog

        With [of]
            .Title = "Please select the file to set as the default attachment"
            .ShowDialog()
            .Multiselect = False

            ' Cancelling leaves FileName empty, so the current default attachment is kept.
            If .FileName.Length = 0 Then Exit Sub

            Me.txtDefAttach.Text = .FileName
        End With
    End Sub


    Private Sub chkAutoCompact_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoCompact.CheckedChanged
        Me.dtAutoCompact.Enabled = chkAutoCompact.Checked

        ' The change is flagged and warned about only while ShowCompactMsg is set. The warning
        ' appears only when auto-compact is turned on.
        If ShowCompactMsg = True Then
            Me.UpdateAutoCompact = True

            If chkAutoCompact.Checked = True Then
                MessageBox.Show("The CRD scheduler will need to shutdown the editor in " & _
            "order to carry out the auto-compact. This will be done at the selected time and " & _
            "will occur without warning.", Application.ProductName, MessageBoxButtons.OK, _
            MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    Private Sub cmdRptLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRptLoc.Click
        ' This uses the form-level ofd, not a local dialog, so the description and button settings
        ' stay on it for later uses. An empty SelectedPath keeps the current report location.
        With ofd
            .Description = "Please select the path to your Crystal Reports"
            .ShowNewFolderButton = False
            .ShowDialog()

            If .SelectedPath.Length > 0 Then
                Me.txtReportLoc.Text = .SelectedPath
            End If
        End With
    End Sub


    Private Sub optUseSMSC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseSMSC.CheckedChanged
        Me.grpSMSC.Enabled = Me.optUseSMSC.Checked
    End Sub

    Private Sub cmbSMSDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSMSDevice.SelectedIndexChanged
    End Sub

    Private Sub cmbSMSDevice_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSMSDevice.DropDown
        ' The device list is filled only once. Later drop-downs keep the existing entries.
        If Me.cmbSMSDevice.Items.Count > 0 Then Exit Sub

        Dim oSMSC As ASMSCTRLLib.SMSC
        Dim x As Integer

        oSMSC = New ASMSCTRLLib.SMSC
        oSMSC.Activate("XXXXX-XXXXX-XXXXX")

        With Me.cmbSMSDevice
            ' Devices reported by the control are listed first, indexed from 0. COM1 to COM4 are
            ' always appended after them, even if they duplicate a reported device.
            For x = 0 To oSMSC.GetDeviceCount - 1
                .Items.Add(oSMSC.GetDevice(x))
            Next
            .Items.Add("COM1")
            .Items.Add("COM2")
            .Items.Add("COM3")
            .Items.Add("COM4")
        End With
    End Sub

    Private Sub optErrorSMS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optErrorSMS.CheckedChanged
        On Error Resume Next

        ' The alert text box and its button follow the SMS alert option. Resume Next lets the
        ' remaining lines run if one assignment fails.
        Me.cmdApply.Enabled = True
        Me.txtAlertSMS.Enabled = Me.optErrorSMS.Checked
        Me.cmdAlertSMS.Enabled = Me.optErrorSMS.Checked
    End Sub

    Private Sub cmdAlertWho_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlertWho.Click

    End Sub
End Class
