Imports Microsoft.Win32
Imports System.IO
Imports crd5.MarsCommon
Imports System.Data.OleDb

Public Class frmPackWizard
    Dim nStep As Int32
    Dim sFrequency As String
    Dim oErr As New clsMarsUI
    Dim oUI As New clsMarsUI
    Private Const S1 As String = "Step 1: Package Setup"
    Private Const S2 As String = "Step 2: Schedule Setup"
    Private Const S3 As String = "Step 3: Destination Setup"
    Private Const S4 As String = "Step 4: Add Reports"
    Private Const S5 As String = "Step 5: Exception Handling"
    Private Const S6 As String = "Step 6: Custom Tasks"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Asks the folder browser for a folder and gets back a two-element array: element 0 is the
    ''' display path and element 1 is the folder ID. The ID goes into txtFolder.Tag, which cmdFinish
    ''' writes as PackageAttr.Parent and uses to select the tree node. An empty result or "Desktop"
    ''' leaves the previous choice unchanged.
    ''' </summary>
    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oBrowse As New frmFolders
        Dim sFolder(1) As String

        sFolder = oBrowse._GetFolder("Please select the folder")

        If sFolder(0) = "" Or sFolder(0) = "Desktop" Then Exit Sub

        txtFolder.Text = sFolder(0)
        txtFolder.Tag = sFolder(1)

    End Sub

    ''' <summary>
    ''' Prepares the wizard on page 1. If _CheckScheduleCount fails, the handler returns before any
    ''' defaults are set. The end date defaults to 100 years from now, so a schedule with no
    ''' user-chosen end keeps running. The MAPI address-book item is disabled unless the mail type
    ''' is MAPI.
    ''' </summary>
    Private Sub frmPackWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If _CheckScheduleCount() = False Then Exit Sub

        Dim ListCount As Int32 = 0
        nStep = 1
        'set the defautl repeat interval to 0
        Me.ucSet.cmbRpt.Text = 0
        Me.UcDest.isPackage = True

        Me.ucSet.EndDate.Value = Date.Now.AddYears(100)

        'check if form is being viewed in 125% or 150% dpi
        FormatForWinXP(Me)

        Me.lblStep.Text = S1

        If MailType <> gMailType.MAPI Then Me.mnuMAPI.Enabled = False

        ' Pre-fills the folder only when both the global parent ID and name are set. Otherwise
        ' txtFolder keeps its designer Tag of "1" and empty text, which step 1 rejects until the
        ' user browses.
        If gParentID > 0 And gParent.Length > 0 Then
            txtFolder.Text = gParent
            txtFolder.Tag = gParentID
        End If

        Dim oData As New clsMarsData
        oData._CleanDB()
    End Sub

    ''' <summary>
    ''' Clears the error icon set by step 1's validation as soon as the user changes the folder.
    ''' </summary>
    Private Sub txtFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        oErr._ResetError(sender, Me.ErrProv)
    End Sub

    ''' <summary>
    ''' Each case hides the current page, shows the previous one and restores its header text.
    ''' Leaving page 6 swaps Finish back to Next and makes Next the Enter-key button again. Leaving
    ''' page 2 disables Back because page 1 has no predecessor. On page 1, Case Else returns before
    ''' the decrement, so nStep never drops below 1.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Select Case nStep
            Case 6
                Me.Step6.Visible = False
                Me.Step5.Visible = True
                Me.Step5.BringToFront()
                Me.lblStep.Text = S5
                Me.cmdNext.Visible = True
                Me.cmdFinish.Visible = False
                Me.AcceptButton = Me.cmdNext
            Case 5
                Me.Step5.Visible = False
                Me.Step4.Visible = True
                Me.Step4.BringToFront()
                Me.lblStep.Text = S4
            Case 4
                Me.Step4.Visible = False
                Me.Step3.Visible = True
                Me.Step3.BringToFront()
                Me.lblStep.Text = S3
            Case 3
                Me.Step3.Visible = False
                Me.Step2.Visible = True
                Me.Step2.BringToFront()
                Me.lblStep.Text = S2
            Case 2
                Me.Step2.Visible = False
                Me.Step1.Visible = True
                Me.Step1.BringToFront()
                Me.cmdBack.Enabled = False
                Me.lblStep.Text = S1
            Case Else
                Exit Sub
        End Select

        ' The decrement runs only after a page switch succeeds, keeping nStep in step with the
        ' visible panel.
        nStep -= 1
    End Sub

    ''' <summary>
    ''' Validates the page that nStep points to. Any failure sets an error icon, focuses the
    ''' offending control and returns before the increment, so the wizard stays on the same page.
    ''' Checks run in order and only the first failure is reported.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim oData As New clsMarsData

        Select Case nStep
            Case 1
                If txtName.Text = "" Then
                    ErrProv.SetError(txtName, "Please provide a name for this schedule")
                    txtName.Focus()
                    Exit Sub
                ElseIf txtFolder.Text = "" Then
                    ErrProv.SetError(cmdLoc, "Please select the destination folder")
                    cmdLoc.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("PackageAttr", "PackageName", txtName.Text, True) = True Then
                    ErrProv.SetError(txtName, "A package schedule already exist with this name")
                    txtName.Focus()
                    Exit Sub
                End If

                Me.Step1.Visible = False
                Me.Step2.Visible = True
                Me.lblStep.Text = S2
                Me.cmdBack.Enabled = True
            Case 2
                ' A start later than the end is rejected; equal values pass.
                If ucSet.StartDate.Value > ucSet.EndDate.Value Then
                    ErrProv.SetError(ucSet.StartDate, "Please select a valid date range")
                    ucSet.StartDate.Focus()
                    Exit Sub
                End If

                ' The custom-calendar check sits in the ElseIf, so it only runs when repeat is
                ' unchecked.
                If ucSet.chkRepeat.CheckState = CheckState.Checked Then
                    If ucSet.cmbRpt.Text = "" Then
                        ErrProv.SetError(ucSet.cmbRpt, "Please set the repeat interval")
                        ucSet.cmbRpt.Focus()
                        Exit Sub
                    End If

                    If ucSet.RepeatUntil.Value < ucSet.RunAt.Value Then
                        ErrProv.SetError(ucSet.RepeatUntil, "The 'repeat until' time cannot be before the execution time")
                        ucSet.RepeatUntil.Focus()
                        Exit Sub
                    End If
                ElseIf ucSet.optCustom.Checked = True Then
                    ' "[New...]" is a command entry in the calendar list, not a calendar name, so
                    ' it is refused like an empty choice.
                    If ucSet.cmbCustom.Text.Length = 0 Or ucSet.cmbCustom.Text = "[New...]" Then
                        ErrProv.SetError(ucSet.cmbCustom, "Please select a valid calendar")
                        ucSet.cmbCustom.Focus()
                        Exit Sub
                    End If
                End If

                Me.Step2.Visible = False
                Me.Step3.Visible = True
                Me.lblStep.Text = S3
            Case 3
                ' At least one destination is required before reports can be added.
                If UcDest.lsvDestination.Items.Count = 0 Then
                    ErrProv.SetError(UcDest.lsvDestination, "Please add a destination")
                    Exit Sub
                End If

                Me.Step3.Visible = False
                Me.Step4.Visible = True
                Me.lblStep.Text = S4
            Case 4
                ' chkDTStamp and cmbDateTime sit on the step 3 panel in the designer but are
                ' validated here on leaving step 4. The merge name boxes only need text when their
                ' checkbox is ticked.
                If Me.chkMergePDF.Checked = True And Me.txtMergePDF.Text.Length = 0 Then
                    ErrProv.SetError(txtMergePDF, "Please enter the name of the resulting PDF file")
                    Me.txtMergePDF.Focus()
                    Exit Sub
                ElseIf Me.chkMergeXL.Checked = True And Me.txtMergeXL.Text.Length = 0 Then
                    ErrProv.SetError(txtMergeXL, "Please enter the name of the resulting Excel file")
                    Me.txtMergeXL.Focus()
                    Exit Sub
                ElseIf Me.chkDTStamp.Checked = True And Me.cmbDateTime.Text.Length = 0 Then
                    ErrProv.SetError(cmbDateTime, "Please select the datetime stamp")
                    Me.cmbDateTime.Focus()
                    Exit Sub
                End If


                Me.Step4.Visible = False
                Me.Step5.Visible = True
                Me.lblStep.Text = S5
            Case 5
                ' A recipient is only required when the blank-report option sends an alert. These
                ' errors go to the user control's own error provider, not ErrProv.
                If Me.UcBlank.chkBlankReport.Checked = True Then
                    If (Me.UcBlank.optAlert.Checked = True Or UcBlank.optAlertandReport.Checked = True) And Me.UcBlank.txtAlertTo.Text.Length = 0 Then
                        Me.UcBlank.ep.SetError(Me.UcBlank.txtAlertTo, "Please enter the alert recipient")
                        Me.UcBlank.txtAlertTo.Focus()
                        Exit Sub
                    End If
                End If

                ' Page 6 is the last page, so Next is hidden and Finish becomes the Enter-key
                ' button; cmdBack case 6 reverses this.
                Me.Step5.Visible = False
                Me.Step6.Visible = True
                Me.lblStep.Text = S6
                Me.cmdNext.Visible = False
                Me.cmdFinish.Visible = True
                Me.AcceptButton = Me.cmdFinish
            Case Else
                Exit Sub
        End Select

        ' The increment runs only when a case completed without Exit Sub.
        nStep += 1
    End Sub


    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        oErr._ResetError(sender, Me.ErrProv)
    End Sub

    ''' <summary>
    ''' Lets the user pick several report files and registers each one through
    ''' frmPackedReport._AddReport under pack ID 99999. cmdFinish later moves rows with that ID onto
    ''' the new package. Each result array holds the title (0), report ID (1) and output format (2).
    ''' </summary>
    Private Sub cmdAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddReport.Click
        Dim ofd As New OpenFileDialog
        Dim oReport As frmPackedReport
        Dim sResults(2) As String

        With ofd
            .Title = "Please select the Crystal Reports to add to the package"
            .Filter = "Crystal Reports|*.rpt"
            .Multiselect = True

            ' The start folder comes from the ReportsLoc registry value when one is set, otherwise
            ' from gPath.
            If oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "").Length > 0 Then
                .InitialDirectory = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "")
            Else
                .InitialDirectory = gPath
            End If

            .ShowDialog()

            ' Cancelling the dialog leaves FileNames empty.
            If .FileNames.Length = 0 Then Exit Sub
        End With

        Dim itm As ListViewItem
        Dim sub1 As ListViewItem.ListViewSubItem

        For Each sReport As String In ofd.FileNames
            oReport = New frmPackedReport
            ' The order number is the current list count plus one, and the count grows as items
            ' are added in this loop. With two reports listed, three selected files get 3, 4 and
            ' 5.
            sResults = oReport._AddReport(Me.lsvReports.Items.Count + 1, sReport, 99999)

            ' An empty title ends the whole loop. Files already added stay, and the remaining
            ' selected files are skipped.
            If sResults(0) = "" Then Exit Sub

            itm = New ListViewItem
            sub1 = New ListViewItem.ListViewSubItem

            itm.Text = sResults(0)
            ' The report ID kept in Tag is the key that Remove, Edit, Up and Down use for their
            ' database updates.
            itm.Tag = sResults(1)
            sub1.Text = sResults(2)

            itm.SubItems.Add(sub1)

            Me.lsvReports.Items.Add(itm)
        Next

    End Sub

    ''' <summary>
    ''' Saves the package in a fixed order. The PackageAttr and ScheduleAttr rows are inserted
    ''' first, because their new IDs are needed to re-key everything the wizard wrote under 99999.
    ''' The re-keyed tables are schedule options, destinations, package options, tasks and reports.
    ''' Some failures delete the rows written so far before returning.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Dim SQL As String
        Dim sSpecial As String = ""
        Dim nStart As Int32 = 1
        Dim nPackID As Int32

        Dim oData As New clsMarsData
        Dim oTree As TreeView
        Dim nScheduleID As Long

        oErr._BusyProgress(10, "Saving package data...", False)
        ' Disabling Finish stops a second click from inserting a duplicate package while saving
        ' runs.
        Me.cmdFinish.Enabled = False

        '1. Create a record in the PackageAttr table
        nPackID = oData._CreateDataID()

        'here we save the Package Attributes
        SQL = "INSERT INTO PackageAttr(PackID,PackageName,Parent,Retry,AssumeFail,CheckBlank,Owner,FailOnOne,MergePDF,MergeXL," & _
        "MergePDFName,MergeXLName,DateTimeStamp,StampFormat) VALUES(" & _
        nPackID & ",'" & SQLPrepare(Me.txtName.Text) & "'," & txtFolder.Tag & "," & Me.cmbRetry.Value & _
        "," & Me.cmbAssumeFail.Value & "," & Convert.ToInt32(Me.UcBlank.chkBlankReport.Checked) & _
        ",'" & SQLPrepare(gUser) & "'," & Convert.ToInt32(Me.chkFailPackage.Checked) & "," & _
        Convert.ToInt32(Me.chkMergePDF.Checked) & "," & Convert.ToInt32(Me.chkMergeXL.Checked) & ",'" & _
        SQLPrepare(Me.txtMergePDF.Text) & "','" & SQLPrepare(txtMergeXL.Text) & "'," & Convert.ToInt32(Me.chkDTStamp.Checked) & _
        ",'" & SQLPrepare(Me.cmbDateTime.Text) & "')"


        ' Nothing else has been written yet when this insert fails.
        If oData._WriteData(SQL, True, False) = False Then
            oErr._BusyProgress(0, "Ready", True)
            Me.cmdFinish.Enabled = True
            Exit Sub
        End If

        oErr._BusyProgress(30, "Saving schedule data...", False)

        '2. Write the schedule attributes
        nScheduleID = oData._CreateDataID()

        With Me.ucSet
            ' NextRun joins the start date with the RunAt time. A start date at midnight with
            ' RunAt 09:30 gives a first run on that date at 09:30.
            SQL = "INSERT INTO ScheduleAttr(ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval," & _
            "RepeatUntil,Status,PackID,Description,KeyWord,CalendarName) VALUES(" & nScheduleID & ",'" & _
            .sFrequency & "','" & ConDateTime(.StartDate.Value) & "','" & ConDateTime(.EndDate.Value) & _
            "','" & ConDate(.StartDate.Value) & " " & ConTime(.RunAt.Value) & "','" & _
            .RunAt.Value.ToShortTimeString & "'," & _
            Convert.ToInt32(.chkRepeat.Checked) & ",'" & _
            SQLPrepare(.cmbRpt.Text) & "','" & .RepeatUntil.Value.ToShortTimeString & "'," & _
            Convert.ToInt32(.chkStatus.Checked) & "," & nPackID & ",'" & _
            SQLPrepare(Me.txtDesc.Text) & "','" & SQLPrepare(Me.txtKeyWord.Text) & "','" & SQLPrepare(.cmbCustom.Text) & "')"

            If oData._WriteData(SQL, True, False) = False Then
                oData._WriteData("DELETE FROM PackageAttr WHERE PackID = " & nPackID, True, False)
                oErr._BusyProgress(0, "Ready", True)
                Me.cmdFinish.Enabled = True
                Exit Sub
            End If

            ' Schedule options written under 99999 now belong to the new schedule ID.
            oData._WriteData("UPDATE ScheduleOptions SET ScheduleID = " & nScheduleID & " WHERE ScheduleID = 99999", True, False)
        End With

        oErr._BusyProgress(50, "Saving destination data...", False)

        '3. Write the destions data
        SQL = "UPDATE DestinationAttr SET ReportID =0, PackID = " & nPackID & " WHERE PackID = 99999"

        If oData._WriteData(SQL, True, False) = False Then
            'clear out the schedule, package and destinations record
            oData._WriteData("DELETE FROM PackageAttr WHERE PackID = " & nPackID, True, False)
            oData._WriteData("DELETE FROM ScheduleAttr WHERE PackID = " & nPackID, True, False)
            oData._WriteData("UPDATE ScheduleOptions SET ScheduleID = 99999 WHERE ScheduleID = " & nScheduleID, True, False)
            oErr._BusyProgress(0, "Ready", True)
            Me.cmdFinish.Enabled = True
            Exit Sub
        End If

        ' These rows come from the PDF/Excel merge option dialogs opened by the merge checkboxes
        ' under pack ID 99999.
        oData._WriteData("UPDATE PackageOptions SET PackID =" & nPackID & " WHERE PackID = 99999", True, False)

        oErr._BusyProgress(50, "Saving printers...", False)

        ' Custom tasks are keyed by schedule ID, not package ID.
        SQL = "UPDATE Tasks SET ScheduleID = " & nScheduleID & " WHERE ScheduleID = 99999"

        oData._WriteData(SQL, True, False)

        'add the blank report schedule assuming that the user checked that
        If UcBlank.chkBlankReport.Checked = True Then
            Dim sType As String

            If UcBlank.optAlert.Checked = True Then
                sType = "Alert"
            ElseIf UcBlank.optAlertandReport.Checked = True Then
                sType = "AlertandReport"
            ElseIf UcBlank.optIgnore.Checked = True Then
                sType = "Ignore"
            End If
            oErr._BusyProgress(70, "Saving error handling data...", False)
            SQL = "INSERT INTO BlankReportAlert(BlankID,[Type],[To],Msg,PackID,Subject) VALUES (" & _
            oData._CreateDataID() & ",'" & sType & "','" & SQLPrepare(Me.UcBlank.txtAlertTo.Text) & _
            "','" & SQLPrepare(Me.UcBlank.txtBlankMsg.Text) & "'," & nPackID & ",'" & SQLPrepare(UcBlank.txtSubject.Text) & "')"

            oData._WriteData(SQL, True, False)
        End If


        oErr._BusyProgress(90, "Saving reports data...", False)

        ' Report rows added in step 4 still carry PackID 99999 until this update.
        SQL = "UPDATE ReportAttr SET PackID = " & nPackID & " WHERE PackID = 99999"

        ' On failure, the package, schedule, destination and blank-alert rows for this package are
        ' deleted. Finish is re-enabled so the user can try again.
        If oData._WriteData(SQL, True, False) = False Then
            oErr._BusyProgress(0, "Ready", True)
            'clear out the schedule, package and destinations record
            oData._WriteData("DELETE FROM PackageAttr WHERE PackID = " & nPackID, True, False)
            oData._WriteData("DELETE FROM ScheduleAttr WHERE PackID = " & nPackID, True, False)
            oData._WriteData("DELETE FROM DestinationAttr WHERE PackID = " & nPackID, True, False)
            oData._WriteData("DELETE FROM BlankReportAlert WHERE PackID =" & nPackID, True, False)
            Me.cmdFinish.Enabled = True
            Exit Sub
        End If


        SQL = "UPDATE PackagedReportAttr SET PackID = " & nPackID & " WHERE PackID = 99999"

        oData._WriteData(SQL, True, False)
        ' Report options written under destination 99999 are reset to destination 0.
        oData._WriteData("UPDATE ReportOptions SET DestinationID =0 WHERE DestinationID =99999", True, False)

        ' Non-administrators get an explicit view assignment so the new package is visible to
        ' them.
        If gRole.ToLower <> "administrator" Then
            Dim oUser As New clsMarsUsers
            oUser._AssignView(nPackID, gUser, clsMarsUsers.enViewType.ViewPackage)
        End If

        oErr._BusyProgress(0, "Ready", True)

        ' From here on, errors are ignored, so a failed view refresh or node search still lets the
        ' form close.
        On Error Resume Next
        oErr._RefreshView(oWindow(nWindowCurrent))
        On Error Resume Next
        Dim lastFolder As Integer = txtFolder.Text.Split("\").GetUpperBound(0)

        oTree = oWindow(nWindowCurrent).tvFolders

        ' Selects the folder node for the stored folder ID in the current window's tree, using the
        ' "Folder:" key prefix.
        oErr._FindNode("Folder:" & txtFolder.Tag, oTree, oTree.Nodes(0))

        Me.Close()


    End Sub

    ''' <summary>
    ''' Runs the same _CleanDB as form load, then deletes parameter rows for every listed report by
    ''' its Tag ID. Any exception in that loop is swallowed so Cancel always closes the form.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim SQL As String

        Dim oData As clsMarsData = New clsMarsData

        oData._CleanDB()

        Try
            For Each itm As ListViewItem In lsvReports.Items
                SQL = "DELETE FROM ReportParameter WHERE ReportID =" & itm.Tag

                oData._WriteData(SQL, True, False)
            Next
        Catch ex As Exception
        End Try

        Me.Close()
    End Sub

    ''' <summary>
    ''' Only deletes the ReportAttr row while it is still under pack ID 99999, so it cannot touch a
    ''' saved package's reports. The list item is removed even if the deletes fail.
    ''' </summary>
    Private Sub cmdRemoveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveReport.Click
        Dim lsv As ListViewItem
        Dim ID As Integer
        Dim SQL As String
        Dim oData As New clsMarsData

        If lsvReports.SelectedItems.Count = 0 Then Exit Sub

        lsv = Me.lsvReports.SelectedItems(0)
        ID = lsv.Tag

        SQL = "DELETE FROM ReportAttr WHERE PackID = 99999 AND ReportID =" & ID

        oData._WriteData(SQL, True, False)

        SQL = "DELETE FROM ReportParameter WHERE ReportID=" & ID

        oData._WriteData(SQL, True, False)

        lsv.Remove()
    End Sub

    ''' <summary>
    ''' The timeout box is only editable while its checkbox is ticked.
    ''' </summary>
    Private Sub chkAssumeFail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAssumeFail.CheckedChanged
        Me.cmbAssumeFail.Enabled = Me.chkAssumeFail.Checked
    End Sub


    Private Sub cmbAssumeFail_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAssumeFail.ValueChanged

    End Sub

    ''' <summary>
    ''' A value that does not parse as an integer falls back to 1, the control's designer minimum.
    ''' </summary>
    Private Sub cmbAssumeFail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbAssumeFail.Validating
        Try
            Dim ts As Integer = Integer.Parse(Me.cmbAssumeFail.Value)
        Catch ex As Exception
            Me.cmbAssumeFail.Value = 1
        End Try
    End Sub

    Private Sub cmbRetry_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRetry.ValueChanged

    End Sub

    ''' <summary>
    ''' A value that does not parse as an integer falls back to 0 retries.
    ''' </summary>
    Private Sub cmbRetry_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbRetry.Validating
        Try
            Dim Ts As Integer = Integer.Parse(Me.cmbRetry.Value)
        Catch ex As Exception
            Me.cmbRetry.Value = 0
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected report by its ID. Nothing back means the edit was cancelled; otherwise
    ''' element 0 is the new title and element 1 the format.
    ''' </summary>
    Private Sub cmdEditReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditReport.Click
        If lsvReports.SelectedItems.Count = 0 Then Exit Sub

        Dim oReport As New frmPackedReport
        Dim sResults() As String

        sResults = oReport._EditReport(Me.lsvReports.SelectedItems(0).Tag)

        If sResults Is Nothing Then Exit Sub

        With lsvReports.SelectedItems(0)
            .Text = sResults(0)
            .SubItems(1).Text = sResults(1)
        End With
        lsvReports.Refresh()
    End Sub

    Private Sub lsvReports_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvReports.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Double-clicking a row behaves the same as the Edit button.
    ''' </summary>
    Private Sub lsvReports_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvReports.DoubleClick
        cmdEditReport_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Merging needs at least the ENTERPRISEPROPLUS edition; lower editions get the upgrade prompt
    ''' and the box is unticked. Ticking it opens the PDF options under pack ID 99999, which
    ''' cmdFinish re-keys in PackageOptions.
    ''' </summary>
    Private Sub chkMergePDF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMergePDF.CheckedChanged
        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Me.chkMergePDF.Checked = False
            Exit Sub
        End If

        Me.txtMergePDF.Enabled = Me.chkMergePDF.Checked

        If Me.chkMergePDF.Checked = True Then
            Dim oOpt As New frmRptOptions
            oOpt.PackageOptions("PDF", 99999)
        End If
    End Sub

    ''' <summary>
    ''' Same edition rule as PDF merging; ticking opens the XLS options under pack ID 99999.
    ''' </summary>
    Private Sub chkMergeXL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMergeXL.CheckedChanged
        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Me.chkMergeXL.Checked = False
            Exit Sub
        End If

        Me.txtMergeXL.Enabled = Me.chkMergeXL.Checked

        If Me.chkMergeXL.Checked = True Then
            Dim oOpt As New frmRptOptions
            oOpt.PackageOptions("XLS", 99999)
        End If
    End Sub

    ''' <summary>
    ''' Clears the step 4 "missing file name" error once the user types.
    ''' </summary>
    Private Sub txtMergePDF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMergePDF.TextChanged
        Me.ErrProv.SetError(sender, String.Empty)
    End Sub

    Private Sub txtMergeXL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMergeXL.TextChanged
        Me.ErrProv.SetError(sender, String.Empty)
    End Sub

    ''' <summary>
    ''' Unticking also empties the format, so StampFormat is saved blank when stamping is off.
    ''' </summary>
    Private Sub chkDTStamp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDTStamp.CheckedChanged
        Me.cmbDateTime.Enabled = Me.chkDTStamp.Checked

        If Me.chkDTStamp.Checked = False Then Me.cmbDateTime.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Swaps the selected report with the one above by exchanging the number before the colon in
    ''' their titles, and writes each new PackOrderID. For example, "3:Sales" below "2:Costs"
    ''' becomes "2:Sales" and "2:Costs" becomes "3:Costs". The list is then reloaded from the
    ''' database in PackOrderID order, and the moved report is selected again.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        If lsvReports.SelectedItems.Count = 0 Then Exit Sub
        Dim lsv1 As ListViewItem
        Dim lsv2 As ListViewItem

        lsv1 = lsvReports.SelectedItems(0)
        Dim ID1 As Object = lsv1.Tag

        ' The first row has nothing above it to swap with.
        If lsv1.Index = 0 Then
            Exit Sub
        Else
            lsv2 = lsvReports.Items(lsv1.Index - 1)
        End If

        Dim nOrder As Int32 = CType(lsv2.Text.Split(":")(0), Integer)
        Dim nOrder2 As Int32 = CType(lsv1.Text.Split(":")(0), Integer)
        Dim oData As New clsMarsData
        Dim sText As String

        sText = nOrder & ":" & lsv1.Text.Split(New Char() {":"c}, 2)(1)

        Dim SQL As String = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sText) & "', PackOrderID = " & nOrder & " WHERE ReportID = " & lsv1.Tag

        oData._WriteData(SQL, True, False)

        lsv1.Text = sText

        sText = nOrder2 & ":" & lsv2.Text.Split(New Char() {":"c}, 2)(1)

        SQL = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sText) & "', PackOrderID =" & nOrder2 & " WHERE ReportID =" & lsv2.Tag

        oData._WriteData(SQL, True, False)

        lsv2.Text = sText

        ' The reload only shows reports still under pack ID 99999 that also have a
        ' PackagedReportAttr row. The first column of the join is used as the item's ID tag.
        SQL = "SELECT * FROM ReportAttr INNER JOIN PackagedReportAttr ON ReportAttr.ReportID = PackagedReportAttr.ReportID WHERE ReportAttr.PackID = 99999 ORDER BY PackOrderID"

        Dim oRs As ADODB.Recordset

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Clearing the list drops the selection, so the report is found again below by the ID
        ' saved in ID1.
        Me.lsvReports.Items.Clear()

        Do While oRs.EOF = False
            lsv1 = New ListViewItem

            lsv1.Text = oRs("reporttitle").Value
            lsv1.Tag = oRs(0).Value

            lsv1.SubItems.Add(oRs("outputformat").Value)

            Me.lsvReports.Items.Add(lsv1)
            oRs.MoveNext()
        Loop

        oRs.Close()

        Dim sel As ListViewItem

        For Each kItem As ListViewItem In lsvReports.Items
            If kItem.Tag = ID1 Then
                sel = kItem
                Exit For
            End If
        Next

        If sel Is Nothing = False Then sel.Selected = True
    End Sub

    ''' <summary>
    ''' Mirror of cmdUp: swaps order numbers with the row below, saves both, reloads in PackOrderID
    ''' order and reselects the moved report. The last row cannot move down.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        If Me.lsvReports.SelectedItems.Count = 0 Then Exit Sub
        Dim lsv1 As ListViewItem
        Dim lsv2 As ListViewItem

        lsv1 = lsvReports.SelectedItems(0)
        Dim ID1 As Object = lsv1.Tag

        If lsv1.Index = lsvReports.Items.Count - 1 Then
            Exit Sub
        Else
            lsv2 = lsvReports.Items(lsv1.Index + 1)
        End If

        Dim nOrder As Int32 = CType(lsv2.Text.Split(":")(0), Integer)
        Dim nOrder2 As Int32 = CType(lsv1.Text.Split(":")(0), Integer)
        Dim oData As New clsMarsData
        Dim sText As String

        sText = nOrder & ":" & lsv1.Text.Split(New Char() {":"c}, 2)(1)

        Dim SQL As String = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sText) & "', PackOrderID =" & nOrder & " WHERE ReportID =" & lsv1.Tag

        oData._WriteData(SQL, True, False)

        lsv1.Text = sText

        sText = nOrder2 & ":" & lsv2.Text.Split(New Char() {":"c}, 2)(1)

        SQL = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sText) & "', PackOrderID = " & nOrder2 & " WHERE ReportID =" & lsv2.Tag

        oData._WriteData(SQL, True, False)

        lsv2.Text = sText

        SQL = "SELECT * FROM ReportAttr INNER JOIN PackagedReportAttr ON ReportAttr.ReportID = PackagedReportAttr.ReportID WHERE ReportAttr.PackID = 99999 ORDER BY PackOrderID"

        Dim oRs As ADODB.Recordset

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Me.lsvReports.Items.Clear()

        Do While oRs.EOF = False
            lsv1 = New ListViewItem

            lsv1.Text = oRs("reporttitle").Value
            lsv1.Tag = oRs(0).Value

            lsv1.SubItems.Add(oRs("outputformat").Value)

            Me.lsvReports.Items.Add(lsv1)
            oRs.MoveNext()
        Loop

        oRs.Close()

        Dim sel As ListViewItem

        For Each kItem As ListViewItem In lsvReports.Items
            If kItem.Tag = ID1 Then
                sel = kItem
                Exit For
            End If
        Next

        If sel Is Nothing = False Then sel.Selected = True
    End Sub
End Class
