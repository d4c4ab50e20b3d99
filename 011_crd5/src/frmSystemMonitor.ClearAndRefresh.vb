Imports Microsoft.Win32
Imports System.IO

Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws the package history tree in the order set by the package radio buttons. The last
    ''' argument is always False here, so a refresh drops any filter that chkPackageFilter applied
    ''' until that box is toggled again. The group box is disabled only while the draw runs and is
    ''' enabled again afterwards.
    ''' </summary>
    Private Sub cmdPackRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPackRefresh.Click
        If optPackageAsc.Checked = True Then
            Me.grpSingleSort.Enabled = False
            oSchedule._DrawScheduleHistory(Me.tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, " ASC ", False)
            Me.grpSingleSort.Enabled = True
        Else
            Me.grpSingleSort.Enabled = False
            oSchedule._DrawScheduleHistory(Me.tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, " DESC ", False)
            Me.grpSingleSort.Enabled = True
        End If
    End Sub

    Private Sub cmdSingleClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSingleClear.Click

    End Sub

    ''' <summary>
    ''' Redraws the single (REPORT) history tree in ascending or descending order from optSingleAsc.
    ''' As with the other refresh buttons, the filter flag is fixed at False, while
    ''' chkSingleFilter_CheckedChanged passes the checkbox state instead.
    ''' </summary>
    Private Sub cmdSingleRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSingleRefresh.Click
        If optSingleAsc.Checked = True Then
            Me.grpSingleSort.Enabled = False
            oSchedule._DrawScheduleHistory(tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, " ASC ", False)
            Me.grpSingleSort.Enabled = True
        Else
            Me.grpSingleSort.Enabled = False
            oSchedule._DrawScheduleHistory(tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, " DESC ", False)
            Me.grpSingleSort.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Wired to mnuAutoClear rather than a button. Nothing happens unless the user answers Yes;
    ''' then all AUTOMATION history is deleted and the refresh handler is called directly, so the
    ''' tree is redrawn from the now empty history with the current sort direction.
    ''' </summary>
    Private Sub mnuAutoClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoClear.Click
        Dim ans As DialogResult

        ans = MessageBox.Show("Delete all Automation Schedules' history?", Application.ProductName, _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ans = Windows.Forms.DialogResult.Yes Then
            oSchedule._DeleteAllHistory(clsMarsScheduler.enScheduleType.AUTOMATION)

            cmdAutoRefresh_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Automation counterpart of the two refresh handlers above: the same disable, draw and
    ''' re-enable sequence on tvAutoHistory, again with the filter flag False.
    ''' </summary>
    Private Sub cmdAutoRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoRefresh.Click
        If optAutoAsc.Checked = True Then
            Me.grpSingleSort.Enabled = False
            oSchedule._DrawScheduleHistory(tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " ASC ", False)
            Me.grpSingleSort.Enabled = True
        Else
            Me.grpSingleSort.Enabled = False
            oSchedule._DrawScheduleHistory(tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " DESC ", False)
            Me.grpSingleSort.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Opens the refresh schedule panel. It rebuilds the object tree, then reloads every
    ''' RefresherAttr row into lsvSchedules, with columns in the order type, name, frequency, last
    ''' run, next run and repeat, before showing and raising the panel.
    ''' </summary>
    Private Sub NavBarItem11_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) _
    Handles NavBarItem11.LinkClicked
        Dim oUI As New clsMarsUI
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oItem As ListViewItem

        oUI._BuildTree(Me.tvObjects, True, False)

        SQL = "SELECT * FROM RefresherAttr"

        ' The forward-only cursor allows one pass from first to last row, which is all the loop
        ' below needs.
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Clearing first means that opening the panel again replaces the rows instead of appending
        ' duplicates.
        Me.lsvSchedules.Items.Clear()

        Do While oRs.EOF = False
            With lsvSchedules.Items
                oItem = .Add(oRs("objecttype").Value)
            End With

            With oItem.SubItems
                .Add(oRs("objectname").Value)
                .Add(oRs("frequency").Value)
                ' A null lastrun goes through IsNull with an empty-string default, so a schedule
                ' that has never run shows a blank cell.
                .Add(CType(IsNull(oRs("lastrun").Value, ""), String))

                ' In VB, CType of a DBNull to String throws. A null nextrun therefore lands in the
                ' Catch and shows the current date and time instead.
                Try
                    .Add(CType(oRs("nextrun").Value, String))
                Catch
                    .Add(ConDateTime(Now))
                End Try

                .Add(CType(oRs("repeatevery").Value, String))
            End With

            ' The refreshid in Tag is the key MenuItem2_Click reads back to delete the row from
            ' RefresherAttr.
            oItem.Tag = oRs("refreshid").Value

            oRs.MoveNext()
        Loop

        ' The recordset is closed only after the loop has read every row.
        oRs.Close()

        Me.grpRefreshSchedule.Visible = True
        grpRefreshSchedule.BringToFront()
        Me.Label1.Text = "Refresh Schedule"
    End Sub

    ''' <summary>
    ''' Adds a refresh schedule for the selected tree node. The node's Tag must be "type:number";
    ''' for example "report:42" gives sObjectType "report" and nObjectID 42. nObjectID
    ''' goes into the ObjectID column, while the repeat count comes from txtzRpt.
    ''' </summary>
    Private Sub cmdAddSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddSchedule.Click
        If tvObjects.SelectedNode Is Nothing Then Exit Sub

        Dim nID As Integer
        Dim sValues As String
        Dim sSQL As String
        Dim sCols As String
        Dim nObjectID As Integer
        Dim sFrequency As String
        Dim oItem As ListViewItem
        Dim dStartDate As DateTime

        Dim sObjectType As String

        sObjectType = tvObjects.SelectedNode.Tag.Split(":")(0)
        nObjectID = CType(tvObjects.SelectedNode.Tag.Split(":")(1), Integer)

        ' The type match ignores case. Any type other than folder, desktop, report or package gets
        ' a warning and exits before anything is written.
        Select Case sObjectType.ToLower
            Case "folder", "desktop", "report", "package"
                ' If none of the four options is checked, sFrequency stays Nothing and is
                ' concatenated into the SQL as an empty string.
                If Me.optrDaily.Checked = True Then
                    sFrequency = "Daily"
                ElseIf Me.optrWeekly.Checked = True Then
                    sFrequency = "Weekly"
                ElseIf Me.optrMonthly.Checked = True Then
                    sFrequency = "Monthly"
                ElseIf Me.optrYearly.Checked = True Then
                    sFrequency = "Yearly"
                End If

                ' The start is today's date joined to the time of day from dtRunTime. That text is
                ' converted implicitly when it is assigned to the DateTime variable.
                dStartDate = ConDate(Now.Date) & " " & ConTime(Me.dtRunTime.Value)
            Case Else
                MessageBox.Show("The selected object does not require refreshing. Please select a folder, report or package", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
        End Select

        ' The values below must follow this column order: ID, type, frequency, name, object ID
        ' from the Tag, next run, repeat count, start time.
        sCols = "RefreshID,ObjectType,Frequency,ObjectName,ObjectID,NextRun,RepeatEvery,StartTime"

        ' The new ID goes into the INSERT and also becomes the list item's Tag, so the new row can
        ' be deleted at once without reloading the panel.
        nID = oData._CreateDataID

        ' Only the node text goes through SQLPrepare. For Tag "report:42" on a node named Sales
        ' with Daily checked, this builds nID,'report','Daily','Sales',42, with the next run,
        ' repeat count and start time appended on the next line.
        sValues = nID & ",'" & sObjectType & "','" & sFrequency & "','" & SQLPrepare(Me.tvObjects.SelectedNode.Text) & "'," & _
        nObjectID

        sValues = sValues & ",'" & ConDateTime(dStartDate) & "'," & txtzRpt.Value & ",'" & ConTime(dtRunTime.Value) & "'"

        sSQL = "INSERT INTO  RefresherAttr (" & sCols & ") VALUES (" & sValues & ")"

        ' The list row is added only when the write reports success. Its last-run cell is blank
        ' and its next-run cell shows the start date just computed.
        If oData._WriteData(sSQL, True, False) = True Then

            oItem = New ListViewItem
            oItem.Text = sObjectType
            oItem.Tag = nID

            With oItem.SubItems
                .Add(tvObjects.SelectedNode.Text)
                .Add(sFrequency)
                .Add("")
                .Add(dStartDate)
                .Add(txtzRpt.Value)
            End With

            lsvSchedules.Items.Add(oItem)
        End If

    End Sub

    ''' <summary>
    ''' Deletes the first selected refresh schedule by the RefreshID kept in its Tag. Other selected
    ''' items are ignored, and the row leaves the list only if the DELETE succeeds.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If lsvSchedules.SelectedItems.Count = 0 Then Exit Sub

        Dim nID As Integer
        Dim SQL As String

        nID = lsvSchedules.SelectedItems(0).Tag

        SQL = "DELETE FROM RefresherAttr WHERE RefreshID =" & nID

        If oData._WriteData(SQL, True, False) = True Then
            lsvSchedules.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set. The Checked
    ''' test makes only the newly chosen frequency set the unit label next to the repeat count.
    ''' </summary>
    Private Sub optrDaily_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optrDaily.CheckedChanged
        If Me.optrDaily.Checked = True Then
            Me.Label12.Text = "days"
        End If
    End Sub

    Private Sub optrWeekly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optrWeekly.CheckedChanged
        If Me.optrWeekly.Checked = True Then
            Me.Label12.Text = "weeks"
        End If
    End Sub

    Private Sub optrMonthly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optrMonthly.CheckedChanged
        If Me.optrMonthly.Checked = True Then
            Me.Label12.Text = "months"
        End If
    End Sub

    Private Sub optrYearly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optrYearly.CheckedChanged
        If Me.optrYearly.Checked = True Then
            Me.Label12.Text = "years"
        End If
    End Sub

    Private Sub lsvSchedules_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvSchedules.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Sorts the schedule list by the clicked column and keeps the sort state in the header text
    ''' itself. A first click on Name gives "&gt; Name" ascending, a second gives "&lt; Name"
    ''' descending, and a third goes back to ascending. Clicking another column strips the
    ''' two-character prefix from the old header and marks the new one ascending.
    ''' </summary>
    Private Sub lsvSchedules_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvSchedules.ColumnClick
        Dim clickedCol As ColumnHeader = Me.lsvSchedules.Columns(e.Column)
        Dim newSortOrder As SortOrder

        If m_SortingColumn Is Nothing Then
            newSortOrder = SortOrder.Ascending
        Else
            If clickedCol.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    newSortOrder = SortOrder.Descending
                Else
                    newSortOrder = SortOrder.Ascending
                End If
            Else
                newSortOrder = SortOrder.Ascending
            End If
            ' Substring(2) assumes the old header carries a prefix. That holds because
            ' m_SortingColumn is only ever set below, right before a prefix is added.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = clickedCol
        If newSortOrder = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & _
                m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & _
                m_SortingColumn.Text
        End If

        ' A new comparer is built for every click, with the chosen column and direction, and Sort
        ' applies it at once.
        Me.lsvSchedules.ListViewItemSorter = New ListViewComparer(e.Column, newSortOrder)
        Me.lsvSchedules.Sort()
    End Sub


    ''' <summary>
    ''' Each timer tick processes the email queue. The timer is switched off when the form starts
    ''' closing.
    ''' </summary>
    Private Sub tmEmailQueue_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmEmailQueue.Elapsed

        EmailQueue()

    End Sub

    ''' <summary>
    ''' Only the button that becomes checked reloads the log, so switching direction loads it once
    ''' rather than twice.
    ''' </summary>
    Private Sub optLogAsc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLogAsc.CheckedChanged
        If optLogAsc.Checked = True Then
            EmailLog("asc")
        End If
    End Sub

    Private Sub optLogDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLogDesc.CheckedChanged
        If optLogDesc.Checked = True Then
            EmailLog("desc")
        End If
    End Sub

    ''' <summary>
    ''' Redraws the event history. The direction is taken from optDesc and the filter from the
    ''' checkbox's new state.
    ''' </summary>
    Private Sub chkEventFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEventFilter.CheckedChanged
        Dim oEvent As New clsMarsEvent

        If optDesc.Checked = True Then
            oEvent.DrawEventHistory(tvHistory, 0, " DESC ", Me.chkEventFilter.Checked)
        Else
            oEvent.DrawEventHistory(tvHistory, 0, " ASC ", Me.chkEventFilter.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Redraws single history with the current direction and the checkbox state as the filter.
    ''' </summary>
    Private Sub chkSingleFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSingleFilter.CheckedChanged
        If optSingleDesc.Checked = True Then
            oSchedule._DrawScheduleHistory(tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, " DESC ", Me.chkSingleFilter.Checked)
        Else
            oSchedule._DrawScheduleHistory(tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, " ASC ", Me.chkSingleFilter.Checked)
        End If
    End Sub

    Private Sub chkPackageFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPackageFilter.CheckedChanged
        If optPackageAsc.Checked = True Then
            oSchedule._DrawScheduleHistory(tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, " ASC ", Me.chkPackageFilter.Checked)
        Else
            oSchedule._DrawScheduleHistory(tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, " DESC ", Me.chkPackageFilter.Checked)
        End If
    End Sub

    Private Sub chkAutoFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoFilter.CheckedChanged

        If optAutoAsc.Checked = True Then
            oSchedule._DrawScheduleHistory(Me.tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " ASC ", Me.chkAutoFilter.Checked)
        Else
            'call sub with filter
            oSchedule._DrawScheduleHistory(Me.tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " DESC ", Me.chkAutoFilter.Checked)
        End If


    End Sub

    ''' <summary>
    ''' Both timers are disabled before the form closes, so no tick handler runs against a form that
    ''' is being torn down.
    ''' </summary>
    Private Sub frmSystemMonitor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.tmEmailQueue.Enabled = False
        Me.tmScheduleMon.Enabled = False
    End Sub


    ''' <summary>
    ''' The checkbox is stored under sKey in HKEY_LOCAL_MACHINE as 1 or 0, through Convert.ToInt32
    ''' on the Boolean, on every toggle.
    ''' </summary>
    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        Dim oUI As New clsMarsUI
        oUI._SaveRegistry(Registry.LocalMachine, _
        sKey, "AutoRefresh", Convert.ToInt32(Me.chkAutoRefresh.Checked))
    End Sub

    ''' <summary>
    ''' Only a right button release opens the clear menu, placed at the cursor's position relative
    ''' to the button. Other buttons exit here.
    ''' </summary>
    Private Sub cmdSingleClear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSingleClear.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        Me.cmnuSingleClear.Show(cmdSingleClear, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' After confirmation, deletes all REPORT history and redraws through the single refresh
    ''' handler.
    ''' </summary>
    Private Sub mnuSingleClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSingleClearAll.Click
        Dim ans As DialogResult

        ans = MessageBox.Show("Delete all Single Schedule history?", Application.ProductName, _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ans = Windows.Forms.DialogResult.Yes Then
            oSchedule._DeleteAllHistory(clsMarsScheduler.enScheduleType.REPORT)

            cmdSingleRefresh_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Clears history for the selected single schedule only. Int32.Parse is used just as a check: a
    ''' node whose Tag is not numeric, such as a history entry or grouping node, makes the method
    ''' return without deleting anything.
    ''' </summary>
    Private Sub mnuSingleClearSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSingleClearSel.Click
        If tvSingle.SelectedNode Is Nothing Then Exit Sub

        Dim sWhere As String
        Dim ID As Integer

        Try
            Int32.Parse(CType(Me.tvSingle.SelectedNode.Tag, String))

            ID = Me.tvSingle.SelectedNode.Tag
        Catch ex As Exception
            Return
        End Try

        ' The numeric Tag is used as the ReportID of the history rows to delete.
        sWhere = "DELETE FROM ScheduleHistory WHERE ReportID =" & ID

        ' The write result is not checked, so the child nodes are cleared below even if the DELETE
        ' did not succeed.
        oData._WriteData(sWhere, True, False)

        ' Only the children are removed; the schedule node itself stays in the tree.
        Try
            Me.tvSingle.SelectedNode.Nodes.Clear()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Package version of mnuSingleClearSel_Click: the same Tag check and the same tree update, but
    ''' rows are matched on PackID.
    ''' </summary>
    Private Sub mnuPackageClearSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackageClearSel.Click
        If tvPackage.SelectedNode Is Nothing Then Exit Sub

        Dim sWhere As String
        Dim ID As Integer

        Try
            Int32.Parse(CType(tvPackage.SelectedNode.Tag, String))

            ID = tvPackage.SelectedNode.Tag
        Catch ex As Exception
            Return
        End Try


        sWhere = "DELETE FROM ScheduleHistory WHERE PackID =" & ID

        oData._WriteData(sWhere, True, False)

        Try
            Me.tvPackage.SelectedNode.Nodes.Clear()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Right-click on the package clear button opens its context menu at the cursor.
    ''' </summary>
    Private Sub cmdPackClear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdPackClear.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        Me.cmnuPackageClear.Show(cmdPackClear, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' Right-click on the automation clear button opens its context menu at the cursor.
    ''' </summary>
    Private Sub cmdAutoClear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAutoClear.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        Me.cmnuAutoClear.Show(cmdAutoClear, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' Automation version of the selective clear, matching history rows on AutoID.
    ''' </summary>
    Private Sub mnuAutoClearSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAutoClearSel.Click
        If tvAutoHistory.SelectedNode Is Nothing Then Exit Sub

        Dim sWhere As String
        Dim ID As Integer

        Try
            Int32.Parse(CType(Me.tvAutoHistory.SelectedNode.Tag, String))

            ID = Me.tvAutoHistory.SelectedNode.Tag
        Catch ex As Exception
            Return
        End Try

        sWhere = "DELETE FROM ScheduleHistory WHERE AutoID =" & ID

        oData._WriteData(sWhere, True, False)

        Try
            tvAutoHistory.SelectedNode.Nodes.Clear()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Saved as a 1/0 flag under the name OneEmailPerFailure, which differs from the checkbox's
    ''' name.
    ''' </summary>
    Private Sub chkOneEmailPerSchedule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOneEmailPerSchedule.CheckedChanged
        Dim oUI As New clsMarsUI
        oUI._SaveRegistry(Registry.LocalMachine, _
        sKey, "OneEmailPerFailure", Convert.ToInt32(Me.chkOneEmailPerSchedule.Checked))
    End Sub


    ''' <summary>
    ''' TextChanged fires on every edit, so each keystroke rewrites the retention value under
    ''' KeepSingle.
    ''' </summary>
    Private Sub txtKeepSingle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeepSingle.TextChanged
        Dim oUI As New clsMarsUI
        oUI._SaveRegistry(Registry.LocalMachine, _
        sKey, "KeepSingle", Me.txtKeepSingle.Value)
    End Sub

    ''' <summary>
    ''' Uses the class-level oUI rather than a local one, and writes the package retention under
    ''' KeepPackage on each change.
    ''' </summary>
    Private Sub txtKeepPack_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeepPack.TextChanged
        oUI._SaveRegistry(Registry.LocalMachine, _
        sKey, "KeepPackage", Me.txtKeepPack.Value)
    End Sub

    ''' <summary>
    ''' Writes the automation retention under KeepAuto on each change.
    ''' </summary>
    Private Sub txtKeepAuto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeepAuto.TextChanged
        oUI._SaveRegistry(Registry.LocalMachine, _
        sKey, "KeepAuto", Me.txtKeepAuto.Value)
    End Sub

    ''' <summary>
    ''' After confirmation, deletes crderror.log from sAppPath. If the delete fails, the error is
    ''' shown and the text box is left as it is.
    ''' </summary>
    Private Sub cmdErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdErrorLog.Click
        Dim ans As DialogResult

        ans = MessageBox.Show("Clear the entire error log? This cannot be undone.", Application.ProductName, MessageBoxButtons.YesNo, _
        MessageBoxIcon.Question)

        If ans = Windows.Forms.DialogResult.Yes Then

            Try
                File.Delete(sAppPath & "crderror.log")
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End Try

            txtErrorLog.Text = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Writes the log retention under KeepLogs on each change.
    ''' </summary>
    Private Sub txtKeepLogs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKeepLogs.TextChanged
        oUI._SaveRegistry(Registry.LocalMachine, _
        sKey, "KeepLogs", Me.txtKeepLogs.Value)
    End Sub

    ''' <summary>
    ''' Runs the selected queued tasks at once, one after another on a single clsMarsThreading
    ''' instance whose ID fields are overwritten for each item. Each Tag is "type:id". Because the
    ''' loop is inside the Try, an exception stops the remaining items, and AppStatus(False) still
    ''' runs in Finally.
    ''' </summary>
    Private Sub mnuExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExecute.Click
        Dim SQL As String
        Dim sType As String
        Dim oRs As ADODB.Recordset
        Dim nID As Integer
        Dim oItem As ListViewItem

        Dim oThread As New clsMarsThreading

        Try
            If Me.lsvTaskManager.SelectedItems.Count = 0 Then Return

            Call AppStatus(True)

            For Each oItem In lsvTaskManager.SelectedItems
                sType = oItem.Tag.Split(":")(0)

                nID = oItem.Tag.Split(":")(1)

                ' SubItems(3) is the fourth column, the task's status, which shows that the run
                ' was started by hand.
                oItem.SubItems(3).Text = "Manual execution..."

                Select Case sType.ToLower
                    Case "report"
                        oThread.xReportID = nID

                        ' Reports are registered with the task manager using the report ID in the
                        ' second argument; packages use the third argument.
                        oSchedule._TaskManager("Add", nID, 0, False)

                        SQL = "SELECT Dynamic, Bursting FROM ReportAttr WHERE ReportID =" & nID

                        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        If oRs Is Nothing = False Then
                            If oRs.EOF = False Then
                                ' Dynamic takes priority over Bursting. A null value defaults to
                                ' 0, so it never matches "1". If the ReportAttr row is missing, no
                                ' thread runs, but the task is still removed from the queue below.
                                If IsNull(oRs(0).Value, 0) = "1" Then
                                    oThread.DynamicScheduleThread()
                                ElseIf IsNull(oRs(1).Value, 0) = "1" Then
                                    oThread.BurstingScheduleThread()
                                Else
                                    oThread.SingleScheduleThread()
                                End If
                            End If

                            oRs.Close()
                        End If
                    Case "package"
                        oThread.xPackID = nID

                        oSchedule._TaskManager("Add", 0, nID, False)

                        oThread.PackageScheduleThread()
                    ' Automation tasks start their thread without a _TaskManager call.
                    Case "automation"
                        oThread.xAutoID = nID

                        oThread.AutoScheduleThread()
                End Select

                ' Every selected item is removed from the queue after its branch has finished,
                ' including items whose type matched no case.
                _RemoveFromQueue(nID, sType, False)
            Next

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod().Name, _GetLineNumber(ex.StackTrace), "", False)
        Finally
            Call AppStatus(False)
        End Try
    End Sub
End Class
