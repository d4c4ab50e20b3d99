Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form
#Region "Schedule editing triggers"

    ''' <summary>
    ''' Lowercasing sType makes the match case-insensitive, so "Report" and "REPORT" both take the
    ''' first branch, and any other type does nothing. Each branch finds the schedule ID, recomputes
    ''' NextRun from the stored ScheduleAttr settings through _GetNextRun, writes it back and
    ''' deletes the matching ThreadManager row. The report and package branches call _TaskManager
    ''' with Log. The automation branch writes its own history entry instead.
    ''' </summary>
    Private Sub _RemoveFromQueue(ByVal nID As Integer, ByVal sType As String, ByVal Log As Boolean)
        Dim srType As String = sType.ToLower

        If srType = "report" Then
            Dim nScheduleID As Integer
            Dim SQL As String
            Dim oRs As ADODB.Recordset
            Dim NewDate As Date

            ' The report ID goes in the first slot of GetScheduleID with the other two at 0. The
            ' package and automation branches fill the second and third slots in the same way.
            nScheduleID = oSchedule.GetScheduleID(nID, 0, 0)

            'we remove the task from TaskManager
            oSchedule._TaskManager("Remove", nID, 0, Log)

            'we get its details
            SQL = "SELECT * FROM ScheduleAttr WHERE ScheduleID = " & nScheduleID
            ' A forward-only cursor is enough because only the first row is read.
            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' With no recordset or no ScheduleAttr row, neither NextRun nor ThreadManager is
            ' touched, although the _TaskManager removal above has already run.
            If Not oRs Is Nothing Then
                If oRs.EOF = False Then
                    'we work out the new next run
                    NewDate = oSchedule._GetNextRun(nScheduleID, _
                    oRs("frequency").Value, _
                    oRs("startdate").Value, _
                    oRs("starttime").Value, _
                    Convert.ToBoolean(oRs("repeat").Value), _
                    oRs("repeatinterval").Value, _
                    oRs("repeatuntil").Value, _
                    IsNull(oRs("calendarname").Value, ""), True)
                    ' NextRun is written as one quoted literal made of the ConDate and ConTime
                    ' parts of the new date, joined by a space.
                    SQL = "UPDATE ScheduleAttr SET NextRun =" & "'" & ConDate(NewDate) & " " & ConTime(NewDate) & "' WHERE ScheduleID = " & nScheduleID
                    oData._WriteData(SQL, True, False)
                    ' The ThreadManager row is keyed by ReportID here, by PackID for packages and
                    ' by AutoID for automations.
                    oData._WriteData("DELETE FROM ThreadManager WHERE ReportID = " & nID, False, False)
                End If
            End If
        ElseIf srType = "package" Then
            Dim nScheduleID As Integer
            Dim SQL As String
            Dim oRs As ADODB.Recordset
            Dim NewDate As Date

            ' The package ID goes in the second slot of GetScheduleID.
            nScheduleID = oSchedule.GetScheduleID(0, nID, 0)

            'we remove the task from TaskManager
            oSchedule._TaskManager("Remove", 0, nID, Log)

            'we get its details
            SQL = "SELECT * FROM ScheduleAttr WHERE ScheduleID = " & nScheduleID
            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                If oRs.EOF = False Then
                    'we work out the new next run
                    NewDate = oSchedule._GetNextRun(nScheduleID, _
                    oRs("frequency").Value, _
                    oRs("startdate").Value, _
                    oRs("starttime").Value, _
                     Convert.ToBoolean(oRs("repeat").Value), _
                    oRs("repeatinterval").Value, _
                    oRs("repeatuntil").Value, _
                    IsNull(oRs("calendarname").Value, ""), True)
                    SQL = "UPDATE ScheduleAttr SET NextRun =" & "'" & ConDate(NewDate) & " " & ConTime(NewDate) & "' WHERE ScheduleID = " & nScheduleID
                    oData._WriteData(SQL, True, False)
                    oData._WriteData("DELETE FROM ThreadManager WHERE PackID = " & nID, False, False)
                End If
            End If
        ElseIf srType = "automation" Then
            Dim nScheduleID As Integer
            Dim SQL As String
            Dim oRs As ADODB.Recordset
            Dim NewDate As Date

            ' Automations skip the _TaskManager call, so logging is handled below when Log is
            ' True.
            nScheduleID = oSchedule.GetScheduleID(0, 0, nID)

            'we get its details
            SQL = "SELECT * FROM ScheduleAttr WHERE ScheduleID = " & nScheduleID
            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                If oRs.EOF = False Then
                    'we work out the new next run
                    NewDate = oSchedule._GetNextRun(nScheduleID, _
                    oRs("frequency").Value, _
                    oRs("startdate").Value, _
                    oRs("starttime").Value, _
                    Convert.ToBoolean(oRs("repeat").Value), _
                    oRs("repeatinterval").Value, _
                    oRs("repeatuntil").Value, _
                    IsNull(oRs("calendarname").Value, ""), True)
                    SQL = "UPDATE ScheduleAttr SET NextRun =" & "'" & ConDate(NewDate) & " " & ConTime(NewDate) & "' WHERE ScheduleID = " & nScheduleID
                    oData._WriteData(SQL, True, False)
                    ' History is written only when Log is True and a ScheduleAttr row was found.
                    ' It is recorded as an unsuccessful entry with the automation ID in the third
                    ' slot.
                    If Log = True Then
                        oSchedule._SetScheduleHistory(False, "User remove schedule from queue", 0, 0, nID)
                    End If
                    oData._WriteData("DELETE FROM ThreadManager WHERE AutoID = " & nID, False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each selected row's Tag holds "type:id". For example, "package:12" splits into type
    ''' "package" and ID 12. Each entry is removed from the queue with logging on and then taken out
    ''' of the list.
    ''' </summary>
    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click

        If lsvTaskManager.SelectedItems.Count = 0 Then
            Return
        End If

        Dim sType As String
        Dim nRef As Integer

        For Each lvi As ListViewItem In lsvTaskManager.SelectedItems
            sType = lvi.Tag.split(":")(0)
            ' The second part of the split is converted implicitly to Integer, so a Tag without a
            ' numeric part after the colon throws here.
            nRef = lvi.Tag.split(":")(1)

            _RemoveFromQueue(nRef, sType, True)

            lvi.Remove()
        Next
    End Sub

#End Region

#Region "Schedule Filtering"
    ''' <summary>
    ''' Changing the filter reloads the monitor at once with the combo text, the same call the timer
    ''' makes on each tick.
    ''' </summary>
    Private Sub cmbFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilter.SelectedIndexChanged

        ScheduleMonitor(Me.cmbFilter.Text)

    End Sub
#End Region

#Region "Dynamic loads"
    ''' <summary>
    ''' Rebuilds lsvDefer from every DeferDeliveryAttr row ordered by DueDate. SortOrder is appended
    ''' straight into the SQL, so callers pass "ASC" or "DESC". Each item's Tag holds the deferid,
    ''' which the deliver and remove handlers put into their WHERE clauses. Nothing happens until
    ''' IsLoaded is True.
    ''' </summary>
    Public Sub DeferedList(Optional ByVal SortOrder As String = "ASC")
        If IsLoaded = False Then Return

        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim LvItem As ListViewItem

        SQL = "SELECT * FROM DeferDeliveryAttr ORDER BY DueDate " & SortOrder

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' The list is emptied before the rows are read, so a failed read leaves it empty or partly
        ' filled.
        lsvDefer.Items.Clear()

        lsvDefer.BeginUpdate()

        Try
            Do While oRs.EOF = False
                LvItem = New ListViewItem

                With LvItem
                    .Text = oRs("filename").Value
                    .Tag = oRs("deferid").Value
                    With .SubItems
                        .Add(oRs("filepath").Value)
                        ' Convert.ToString turns a DBNull due date into an empty string, so a
                        ' missing date shows as a blank cell.
                        .Add(Convert.ToString(oRs("duedate").Value))
                    End With
                End With

                lsvDefer.Items.Add(LvItem)

                oRs.MoveNext()
            Loop

            oRs.Close()

        Catch ex As Exception
            ' Read errors go to _ErrorHandle with this method's name and the line taken from the
            ' stack trace.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        Finally
            lsvDefer.EndUpdate()
        End Try


    End Sub
#End Region

#Region "Deferred delivery"
    Private Sub optDeferAsc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeferAsc.CheckedChanged
        If IsLoaded = False Then Return

        ' CheckedChanged fires for the option being unchecked as well, so testing Checked reloads
        ' the list only once per switch.
        If optDeferAsc.Checked = True Then
            DeferedList("ASC")
        End If
    End Sub

    Private Sub optDeferDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDeferDesc.CheckedChanged
        If IsLoaded = False Then Return

        If optDeferDesc.Checked = True Then
            DeferedList("DESC")
        End If
    End Sub

    ''' <summary>
    ''' Brings the deferred panel to the front and always loads it ascending, whichever sort option
    ''' is shown.
    ''' </summary>
    Private Sub NavBarItem9_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem9.LinkClicked
        Me.grpDefer.BringToFront()
        Me.Label1.Text = "Deferred Delivery"

        DeferedList("ASC")
    End Sub

    ''' <summary>
    ''' For each selected deferred item, finds the owning report through DestinationAttr and calls
    ''' _DeliverDefered with the DeferID. On success it records history, runs the after-delivery
    ''' tasks and deletes the row. On failure it reports the global error values and logs a failed
    ''' history entry.
    ''' </summary>
    Private Sub mnuDeferDeliver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeferDeliver.Click

        If lsvDefer.SelectedItems.Count = 0 Then Return

        Dim nDestinationID As Integer
        Dim nReportID As Integer
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oTask As New clsMarsTask
        Dim oUI As New clsMarsUI

        Dim oReport As New clsMarsReport

        For Each lsvItem As ListViewItem In lsvDefer.SelectedItems
            oUI._BusyProgress(60, "Performing the requested action", False)

            SQL = "SELECT x.ReportID FROM DeferDeliveryAttr d INNER JOIN " & _
            "DestinationAttr x ON d.DestinationID = x.DestinationID WHERE d.DeferID =" & lsvItem.Tag

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            nReportID = 0

            Try
                ' If the join finds no row, nReportID stays 0.
                If oRs.EOF = False Then
                    nReportID = oRs(0).Value
                End If

                oRs.Close()
            Catch ex As Exception
                _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            End Try


            If oReport._DeliverDefered(lsvItem.Tag) = True Then
                Dim nScheduleID As Integer

                oUI._BusyProgress(75, "Getting schedule properties...", False)

                ' The schedule ID is needed only for TaskPreProcessor below.
                nScheduleID = oSchedule.GetScheduleID(nReportID, 0, 0)

                oUI._BusyProgress(90, "Setting schedule history...", False)

                oSchedule._SetScheduleHistory(True, "Deferred delivery peformed successfully", nReportID, 0, 0)

                oUI._BusyProgress(95, "Performing custom actions...", False)

                ' Runs the schedule's tasks set for the AFTERDEL run time, and only after a
                ' successful delivery.
                oTask.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.AFTERDEL)

                oUI._BusyProgress(100, "Cleaning up...", False)

                ' The row is deleted only after delivery succeeds, so a failed item stays in the
                ' table and in the list.
                oData._WriteData("DELETE FROM DeferDeliveryAttr WHERE DeferID =" & lsvItem.Tag, False, False)

                lsvItem.Remove()

                oUI._BusyProgress(0, "Ready", True)

                ' A message box is shown once for each delivered item, so a multiple selection
                ' gives several messages.
                MessageBox.Show("Report delivered successfully!", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The failure details come from the global gError values rather than from an
                ' exception. The history text has the form "description [number]", for example
                ' "Timeout [5]".
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)

                oSchedule._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nReportID, 0, 0)

                oUI._BusyProgress(0, "Ready", True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks once for the whole selection, then logs a removal entry in each item's report history
    ''' and deletes the row without delivering it.
    ''' </summary>
    Private Sub mnuDeferRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeferRemove.Click
        Dim oResponse As DialogResult

        If lsvDefer.SelectedItems.Count = 0 Then Return

        oResponse = MessageBox.Show("Remove the selected delivery from the list?", _
        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If oResponse = DialogResult.No Then Return

        Dim nReportID As Integer
        Dim nScheduleID As Integer
        Dim SQL As String
        Dim oRs As ADODB.Recordset

        For Each lsvItem As ListViewItem In lsvDefer.SelectedItems
            SQL = "SELECT x.ReportID FROM DeferDeliveryAttr d INNER JOIN " & _
            "DestinationAttr x ON d.DestinationID = x.DestinationID WHERE d.DeferID =" & lsvItem.Tag

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            nReportID = 0

            ' The Try covers the whole item, so an error on one item is reported, that item stays
            ' in the list and the loop moves on to the next.
            Try
                If oRs.EOF = False Then
                    nReportID = oRs(0).Value
                End If


                oRs.Close()

                nScheduleID = oSchedule.GetScheduleID(nReportID, 0, 0)

                oSchedule._SetScheduleHistory(False, "Deferred delivery removed from queue by user", nReportID, 0, 0)

                oData._WriteData("DELETE FROM DeferDeliveryAttr WHERE DeferID =" & lsvItem.Tag, False, False)

                lsvItem.Remove()
            Catch ex As Exception
                _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            End Try
        Next

    End Sub
#End Region

#Region "Schedule backup"
    ''' <summary>
    ''' The frequency options only change the unit shown by Label5 and Label9. The chosen frequency
    ''' itself is read when the backup is saved.
    ''' </summary>
    Private Sub optDaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDaily.CheckedChanged
        If Me.optDaily.Checked = True Then
            Me.Label5.Text = "days"
            Me.Label9.Text = "days"
        End If
    End Sub

    Private Sub optWeekly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWeekly.CheckedChanged
        If Me.optWeekly.Checked = True Then
            Me.Label5.Text = "weeks"
            Me.Label9.Text = "weeks"
        End If
    End Sub

    Private Sub optMonthly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMonthly.CheckedChanged
        If Me.optMonthly.Checked = True Then
            Me.Label5.Text = "months"
            Me.Label9.Text = "months"
        End If
    End Sub

    Private Sub optYearly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optYearly.CheckedChanged
        If Me.optYearly.Checked = True Then
            Me.Label5.Text = "years"
            Me.Label9.Text = "years"
        End If
    End Sub

    ''' <summary>
    ''' A new dialog starts with an empty SelectedPath, and Cancel leaves it unchanged. The length
    ''' check therefore keeps the current path when nothing is chosen.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Using fd As New FolderBrowserDialog

        With fd
            .Description = "Please select the path to backup to (a subfolder will be created for each backup)"
            ' With the new-folder button hidden, only an existing folder can be picked.
            .ShowNewFolderButton = False
            .ShowDialog()

            If .SelectedPath.Length = 0 Then Return

            Me.txtPath.Text = .SelectedPath

        End With
        End Using
    End Sub

    ''' <summary>
    ''' Builds a one-row, disconnected recordset of the backup settings and writes it to backup.xml
    ''' under sAppPath through _CreateXML. NavBarItem10_LinkClicked reads the same fields back.
    ''' </summary>
    Private Sub cmdSaveBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveBackup.Click
        Dim oRs As New ADODB.Recordset
        Dim sPath As String = sAppPath & "backup.xml"
        Dim oField As ADODB.Fields


        If txtPath.Text.Length = 0 Then
            ep.SetError(txtPath, "Please select the backup path")
            txtPath.Focus()
            Return
        End If

        ' The old file is removed first, and a failed delete is ignored.
        If IO.File.Exists(sPath) = True Then
            Try
                IO.File.Delete(sPath)
            Catch : End Try
        End If

        With oRs
            oField = .Fields

            ' ADO field lookups ignore case, so the lowercase names used below and in the loader
            ' match these appended names.
            oField.Append("Frequency", ADODB.DataTypeEnum.adVarChar, 50)
            oField.Append("RunTime", ADODB.DataTypeEnum.adVarChar, 50)
            oField.Append("RepeatEvery", ADODB.DataTypeEnum.adInteger)
            oField.Append("BackupPath", ADODB.DataTypeEnum.adVarWChar, 255)
            oField.Append("NextRun", ADODB.DataTypeEnum.adDate, 50)
            oField.Append("KeepFor", ADODB.DataTypeEnum.adInteger)



            ' Opening with no source or connection creates an in-memory recordset from the
            ' appended fields, so every field must be appended before this call.
            .Open(, , ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)

            .AddNew()

            ' If no frequency option is checked, the field stays empty.
            If optDaily.Checked = True Then
                .Fields("frequency").Value = "Daily"
            ElseIf optWeekly.Checked = True Then
                .Fields("frequency").Value = "Weekly"
            ElseIf optMonthly.Checked = True Then
                .Fields("frequency").Value = "Monthly"
            ElseIf optYearly.Checked = True Then
                .Fields("frequency").Value = "Yearly"
            End If

            ' RunTime uses 24-hour format, so 2:30 PM is stored as "14:30:00".
            .Fields("runtime").Value = dtBackup.Value.ToString("HH:mm:ss")
            ' NextRun is today's date at the chosen time, even when that time has already passed
            ' today.
            .Fields("nextrun").Value = Now.Date & " " & dtBackup.Value.ToString("HH:mm:ss")
            .Fields("repeatevery").Value = txtInterval.Value
            .Fields("backuppath").Value = txtPath.Text
            .Fields("KeepFor").Value = txtKeep.Value

            .Update()

            oData._CreateXML(oRs, sPath)

            MessageBox.Show("Scheduled backup saved successfully", Application.ProductName, MessageBoxButtons.OK, _
            MessageBoxIcon.Information)

        End With

    End Sub

    ''' <summary>
    ''' Fills the backup controls from backup.xml when the file exists, then shows the backup panel.
    ''' A load error is reported, but the panel is still shown.
    ''' </summary>
    Private Sub NavBarItem10_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem10.LinkClicked


        Try
            Dim oRs As New ADODB.Recordset
            Dim sPath As String = sAppPath & "backup.xml"

            If IO.File.Exists(sPath) = True Then
                oRs = oData._GetXML(sPath)

                ' An unknown frequency value leaves the options as they were.
                Select Case CStr(oRs.Fields("frequency").Value).ToLower
                    Case "daily"
                        optDaily.Checked = True
                    Case "weekly"
                        optWeekly.Checked = True
                    Case "monthly"
                        optMonthly.Checked = True
                    Case "yearly"
                        optYearly.Checked = True
                End Select

                ' The time picker gets today's date combined with the stored run time.
                dtBackup.Value = ConDate(Now.Date) & " " & ConTime(oRs("runtime").Value)
                txtInterval.Value = oRs("repeatevery").Value
                txtPath.Text = oRs("backuppath").Value
                ' Files saved without a KeepFor field make this read throw, and the keep count
                ' falls back to 5.
                Try
                    txtKeep.Text = oRs("keepfor").Value
                Catch ex As Exception
                    txtKeep.Text = 5
                End Try
            End If
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try


        Me.grpBackup.BringToFront()

        Me.Label1.Text = "Scheduled Backup"
    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        ' Calls SetError on the sender with an empty string, undoing the call made when the path
        ' was empty on save.
        ep.SetError(sender, String.Empty)
    End Sub

    Private Sub chkBackups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBackups.CheckedChanged
        ' An edition number below 5 shows the upgrade prompt and clears the box instead of
        ' enabling backups.
        If gnEdition < 5 Then
            _NeedUpgrade(gEdition.ENTERPRISE)
            chkBackups.Checked = False
            Return
        End If

        ' The settings group and the Save button follow the checkbox state.
        Me.GroupBox3.Enabled = Me.chkBackups.Checked
        Me.cmdSaveBackup.Enabled = chkBackups.Checked

        Dim UI As New clsMarsUI
        ' Stores AutoBackUp as 1 when checked and 0 when not, because Convert.ToInt32 maps True to
        ' 1.
        UI._SaveRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "AutoBackUp", Convert.ToInt32(Me.chkBackups.Checked))

    End Sub
#End Region
#Region "task manager related"
    ''' <summary>
    ''' Each timer tick reloads the monitor with the current filter text.
    ''' </summary>
    Private Sub tmScheduleMon_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmScheduleMon.Elapsed
        ScheduleMonitor(Me.cmbFilter.Text)
    End Sub

    Private Sub lsvTaskManager_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvTaskManager.SelectedIndexChanged
        If Me.lsvTaskManager.SelectedItems.Count > 0 Then
            ' sPersist keeps the text of the first selected row, and is empty when nothing is
            ' selected.
            sPersist = Me.lsvTaskManager.SelectedItems(0).Text
        Else
            sPersist = String.Empty
        End If
    End Sub
#End Region
#Region "edition command for package and events"
    ''' <summary>
    ''' Redraws the event history in tvHistory, ascending when optAsc is checked and descending
    ''' otherwise.
    ''' </summary>
    Private Sub cmdEventRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEventRefresh.Click
        Dim oHistory As New clsMarsEvent

        If Me.optAsc.Checked = True Then
            oHistory.DrawEventHistory(Me.tvHistory, 0, "ASC", False)
        Else
            oHistory.DrawEventHistory(Me.tvHistory, 0, "DESC", False)
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes every EventHistory row, then reuses the refresh handler to
    ''' redraw the empty tree.
    ''' </summary>
    Private Sub cmdEventclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEventclear.Click
        Dim oRes As DialogResult

        oRes = MessageBox.Show("Delete all Event-Based Schedules' history?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If oRes = DialogResult.No Then Return

        oData._WriteData("DELETE FROM EventHistory", False, False)

        cmdEventRefresh_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Wired to the mnuPackageClear menu item. After confirmation, it clears all package history
    ''' through _DeleteAllHistory, then refreshes through cmdPackRefresh_Click.
    ''' </summary>
    Private Sub mnuPackageClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackageClear.Click
        Dim oRes As DialogResult

        oRes = MessageBox.Show("Delete all Package history?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If oRes = DialogResult.No Then Return

        oSchedule._DeleteAllHistory(clsMarsScheduler.enScheduleType.PACKAGE)

        cmdPackRefresh_Click(sender, e)
    End Sub

#End Region

End Class
