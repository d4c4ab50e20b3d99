Imports Microsoft.Win32

Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Rebuilds tvSingle as a three-level tree: frequency, then each single report with that
    ''' frequency, then a "Recurring" node with the next run time followed by one node per history
    ''' row, with success and failure rows shown by different images.
    ''' </summary>
    Sub SingleTree()
        If Me.IsLoaded = False Then Exit Sub
        Try
            Dim oRs As ADODB.Recordset
            Dim oRs1 As ADODB.Recordset
            Dim oRS2 As ADODB.Recordset
            Dim oFreq As TreeNode
            Dim oDesc As TreeNode
            Dim oReports As TreeNode
            Dim oRecur As TreeNode
            Dim SortString As String

            ' The suffix is appended straight after the ReportID in the history query, so with
            ' Desc checked and report 7 the SQL ends "ReportID = 7 ORDER BY entrydate DESC".
            If Me.optSingleDesc.Checked = True Then
                SortString = " ORDER BY entrydate DESC"
            Else
                SortString = " ORDER BY entrydate ASC"
            End If

            ' Every distinct Frequency among schedules tied to a report becomes one top-level
            ' node, in the order the database returns them.
            oRs = oData._GetData("SELECT DISTINCT(Frequency) FROM ScheduleAttr WHERE ReportID <> 0", ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' BeginUpdate holds off repainting until EndUpdate further down, and the sort buttons
            ' stay disabled for the whole rebuild so a click can't start a second rebuild partway
            ' through.
            Me.tvSingle.BeginUpdate()
            Me.grpSingleSort.Enabled = False

            ' Clearing first makes each call a full rebuild, so repeated calls never duplicate
            ' nodes.
            Me.tvSingle.Nodes.Clear()

            If Not oRs Is Nothing AndAlso oRs.EOF = False Then
                Do While oRs.EOF = False
                    ' The node text is reused below as the filter value, so the frequency string
                    ' must survive into the WHERE clause unchanged.
                    oFreq = Me.tvSingle.Nodes.Add(oRs("frequency").Value)
                    oFreq.ImageIndex = 2
                    oFreq.SelectedImageIndex = 2

                    ' Single quotes are doubled for the SQL literal, so a frequency of O'Neil is
                    ' sent as 'O''Neil'; PackID = 0 keeps reports that belong to packages out of
                    ' this tree.
                    oRs1 = oData._GetData("SELECT ReportTitle, R.ReportID, NextRun FROM ReportAttr R INNER JOIN ScheduleAttr S ON R.ReportID = S.ReportID WHERE R.PackID = 0 AND Frequency = '" & _
                    oFreq.Text.Replace("'", "''") & "'", ADODB.CursorTypeEnum.adOpenForwardOnly)

                    Do While oRs1.EOF = False
                        '//OK so we've got the schedule create the schedule node

                        oReports = oFreq.Nodes.Add(oRs1("reporttitle").Value)

                        oReports.ImageIndex = 0
                        oReports.SelectedImageIndex = 0

                        '//now add the 'Recurring xxxx-xx-xx' node
                        oRecur = oReports.Nodes.Add("Recurring " & oRs1("nextrun").Value)
                        oRecur.ImageIndex = 5
                        oRecur.SelectedImageIndex = 5

                        '//OK now for the actual schedule history for this report
                        oRS2 = oData._GetData("SELECT * FROM ScheduleHistory WHERE PackID = 0 AND ReportID = " & _
                        oRs1("reportid").Value & SortString, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        ' History nodes are added to the report node rather than to the Recurring
                        ' node, so they sit beside it, and the Recurring node is always the
                        ' report's first child.
                        Do While oRS2.EOF = False
                            ' Only a success value of exactly 1 counts as success; any other value
                            ' shows the entry date joined to errmsg, e.g. "01/02 - Timeout".
                            If oRS2("success").Value = 1 Then
                                oDesc = oReports.Nodes.Add(oRS2("entrydate").Value & " - Success")
                                oDesc.ImageIndex = 3
                                oDesc.SelectedImageIndex = 3
                            Else
                                oDesc = oReports.Nodes.Add(oRS2("entrydate").Value & " - " & oRS2("errmsg").Value)
                                oDesc.ImageIndex = 4
                                oDesc.SelectedImageIndex = 4
                            End If

                            oRS2.MoveNext()

                        Loop

                        ' Each inner recordset is closed before the outer cursor moves on, so only
                        ' one history recordset is open per report.
                        oRS2.Close()
                        '//get the next report/schedule
                        oRs1.MoveNext()
                    Loop

                    oRs1.Close()

                    '//move on to the next schedule
                    oRs.MoveNext()
                Loop

                oRs.Close()

            End If

            Dim N As TreeNode

            ' Expanding every root shows all reports and history entries without the user opening
            ' nodes.
            For Each N In Me.tvSingle.Nodes
                N.ExpandAll()
            Next

            Me.tvSingle.EndUpdate()
            Me.grpSingleSort.Enabled = True
        Catch ex As Exception
            ' Any failure goes to _ErrorHandle with the method name and the line number taken from
            ' the stack trace; the last argument is False.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Me.tvSingle.EndUpdate()
            Me.grpSingleSort.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same layout as SingleTree, but for package schedules: the middle level holds package names
    ''' and the history covers every row of the package.
    ''' </summary>
    Sub PackageTree()
        If Me.IsLoaded = False Then Exit Sub

        Try

            Dim oRs As ADODB.Recordset
            Dim oRs1 As ADODB.Recordset
            Dim oRS2 As ADODB.Recordset
            Dim oFreq As TreeNode
            Dim oDesc As TreeNode
            Dim oReports As TreeNode
            Dim oRecur As TreeNode
            Dim SortString As String

            If Me.optPackageDesc.Checked = True Then
                SortString = " ORDER BY entrydate DESC"
            Else
                SortString = " ORDER BY entrydate ASC"
            End If

            ' PackID <> 0 picks the frequencies used by package schedules, the mirror of the
            ' ReportID filter in SingleTree.
            oRs = oData._GetData("SELECT DISTINCT(Frequency) FROM ScheduleAttr WHERE PackID <> 0", ADODB.CursorTypeEnum.adOpenForwardOnly)

            Me.tvPackage.BeginUpdate()
            Me.grpPackageSort.Enabled = False

            Me.tvPackage.Nodes.Clear()

            If Not oRs Is Nothing AndAlso oRs.EOF = False Then
                Do While oRs.EOF = False
                    oFreq = Me.tvPackage.Nodes.Add(oRs("frequency").Value)
                    oFreq.ImageIndex = 2
                    oFreq.SelectedImageIndex = 2

                    ' There is no ReportID filter here, so each package joined to its schedule
                    ' gives exactly one middle-level node per matching ScheduleAttr row.
                    oRs1 = oData._GetData("SELECT PackageName, P.PackID, NextRun FROM PackageAttr P INNER JOIN ScheduleAttr S ON P.PackID = S.PackID WHERE Frequency = '" & oFreq.Text.Replace("'", "''") & "'", ADODB.CursorTypeEnum.adOpenForwardOnly)

                    Do While oRs1.EOF = False
                        '//OK so we've got the schedule create the schedule node
                        oReports = oFreq.Nodes.Add(oRs1("packagename").Value)

                        oReports.ImageIndex = 1
                        oReports.SelectedImageIndex = 1

                        '//now add the 'Recurring xxxx-xx-xx' node
                        oRecur = oReports.Nodes.Add("Recurring " & oRs1("nextrun").Value)
                        oRecur.ImageIndex = 5
                        oRecur.SelectedImageIndex = 5

                        '//OK now for the actual schedules with this schedule ID
                        oRS2 = oData._GetData("SELECT * FROM ScheduleHistory WHERE PackID = " & oRs1("packid").Value & SortString, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        ' History is matched on PackID alone, so every history row recorded for
                        ' the package appears under it, in the order set by SortString.
                        Do While oRS2.EOF = False
                            If oRS2("success").Value = 1 Then
                                oDesc = oReports.Nodes.Add(oRS2("entrydate").Value & " - Success")
                                oDesc.ImageIndex = 3
                                oDesc.SelectedImageIndex = 3
                            Else
                                oDesc = oReports.Nodes.Add(oRS2("entrydate").Value & " - " & oRS2("errmsg").Value)
                                oDesc.ImageIndex = 4
                                oDesc.SelectedImageIndex = 4
                            End If

                            oRS2.MoveNext()

                        Loop

                        oRS2.Close()

                        '//get the next report/schedule
                        oRs1.MoveNext()
                    Loop
                    oRs1.Close()
                    '//move on to the next schedule
                    oRs.MoveNext()
                Loop

                oRs.Close()

            End If

            Dim N As TreeNode

            For Each N In Me.tvPackage.Nodes
                N.ExpandAll()
            Next

            Me.tvPackage.EndUpdate()
            Me.grpPackageSort.Enabled = True


        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Me.tvPackage.EndUpdate()
            Me.grpPackageSort.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Shows the single-schedule view, redrawing through oSchedule rather than SingleTree and
    ''' always with the filter off on first display.
    ''' </summary>
    Private Sub NavBarItem1_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) _
    Handles NavBarItem1.LinkClicked

        Dim Sort As String

        If Me.IsLoaded = False Then Exit Sub

        ' Only the sort word is passed here, padded with spaces, since _DrawScheduleHistory takes
        ' it on its own rather than a full ORDER BY clause.
        If Me.optSingleAsc.Checked = True Then
            Sort = " ASC "
        Else
            Sort = " DESC "
        End If

        oSchedule._DrawScheduleHistory(Me.tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, Sort, False)

        Me.grpSingle.BringToFront()
        Me.Label1.Text = "Single Schedule History"

        ' The spinner shows the stored KeepSingle value read from HKLM under sKey, with 14 passed
        ' as the last argument to _ReadRegistry.
        Me.txtKeepSingle.Value = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepSingle", 14)

    End Sub

    ''' <summary>
    ''' Package counterpart of NavBarItem1: draws the package history with the current sort and the
    ''' filter off, then loads KeepPackage.
    ''' </summary>
    Private Sub NavBarItem2_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) _
    Handles NavBarItem2.LinkClicked
        Dim Sort As String

        If Me.IsLoaded = False Then Exit Sub

        If Me.optPackageAsc.Checked = True Then
            Sort = " ASC "
        Else
            Sort = " DESC "
        End If

        oSchedule._DrawScheduleHistory(Me.tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, Sort, False)

        Me.grpPackage.BringToFront()
        Me.Label1.Text = "Package Schedule History"
        Me.txtKeepPack.Value = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepPackage", 14)

    End Sub


    ''' <summary>
    ''' Redraws with the filter checkbox's current state; this handler doesn't test Checked, so it
    ''' also redraws when the button loses its check.
    ''' </summary>
    Private Sub optSingleAsc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSingleAsc.CheckedChanged
        Me.grpSingleSort.Enabled = False
        oSchedule._DrawScheduleHistory(Me.tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, " ASC ", Me.chkSingleFilter.Checked)
        Me.grpSingleSort.Enabled = True
    End Sub

    Private Sub optSingleDesc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSingleDesc.CheckedChanged
        Me.grpSingleSort.Enabled = False
        oSchedule._DrawScheduleHistory(Me.tvSingle, clsMarsScheduler.enScheduleType.REPORT, 0, " DESC ", Me.chkSingleFilter.Checked)
        Me.grpSingleSort.Enabled = True
    End Sub

    ''' <summary>
    ''' Returning while the form is hidden skips redraws raised by setting the radio buttons before
    ''' the form is shown.
    ''' </summary>
    Private Sub optPackageAsc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPackageAsc.CheckedChanged
        If Me.Visible = False Then Exit Sub

        ' CheckedChanged also fires on the button that loses its check, so testing Checked makes
        ' only the newly chosen order redraw the tree.
        If Me.optPackageAsc.Checked = True Then
            Me.grpPackageSort.Enabled = False
            oSchedule._DrawScheduleHistory(Me.tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, " ASC ", Me.chkPackageFilter.Checked)
            Me.grpPackageSort.Enabled = True
        End If
    End Sub

    Private Sub optPackageDesc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPackageDesc.CheckedChanged

        If Me.Visible = False Then Return


        If Me.optPackageDesc.Checked = True Then
            Me.grpPackageSort.Enabled = False
            oSchedule._DrawScheduleHistory(Me.tvPackage, clsMarsScheduler.enScheduleType.PACKAGE, 0, " DESC ", Me.chkPackageFilter.Checked)
            Me.grpPackageSort.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the email log in ascending order and loads the KeepLogs retention value into its
    ''' spinner.
    ''' </summary>
    Private Sub NavBarItem3_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem3.LinkClicked

        Me.grpLog.BringToFront()
        Me.Label1.Text = "Email Log"
        EmailLog("ASC")
        Me.txtKeepLogs.Value = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepLogs", 14)

    End Sub

    Private Sub NavBarItem4_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem4.LinkClicked

        Me.grpQue.BringToFront()
        Me.Label1.Text = "Email Queue"
        ' Fills the queue list first, then starts tmEmailQueue, which keeps running after the user
        ' leaves this view.
        EmailQueue()
        Me.tmEmailQueue.Enabled = True

    End Sub

    ''' <summary>
    ''' Deletes each selected queued mail from SendWait by the queue number kept in the item's Tag,
    ''' then drops the row from the list.
    ''' </summary>
    Private Sub cmdRemoveOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveOne.Click
        If Me.lsvEmailQueue.SelectedItems.Count = 0 Then Exit Sub

        Dim lsvItem As ListViewItem
        Dim SQL As String

        For Each lsvItem In Me.lsvEmailQueue.SelectedItems
            ' Tag is joined into the SQL as written, so it must hold the numeric QueueNumber, e.g.
            ' Tag 42 gives "DELETE FROM SendWait WHERE QueueNumber = 42".
            SQL = "DELETE FROM SendWait WHERE QueueNumber = " & lsvItem.Tag

            oData._WriteData(SQL, True, False)

            Me.lsvEmailQueue.Items.Remove(lsvItem)

        Next
    End Sub

    ''' <summary>
    ''' Asks before deleting every SendWait row; the database delete runs only on Yes.
    ''' </summary>
    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Dim RES As DialogResult = MessageBox.Show("Clear all mails from the queue?", Application.ProductName, MessageBoxButtons.YesNo)
        Dim SQL As String

        If RES = Windows.Forms.DialogResult.Yes Then
            SQL = "DELETE FROM SendWait"

            oData._WriteData(SQL, True, False)

            Me.lsvEmailQueue.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Resends each selected queued mail: loads its SendWait row, sends it by the configured mail
    ''' type, and on success deletes the row and removes it from the list.
    ''' </summary>
    Private Sub cmdSendNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendNow.Click
        If Me.lsvEmailQueue.SelectedItems.Count = 0 Then Exit Sub

        Dim oMsg As clsMarsMessaging = New clsMarsMessaging
        Dim sTo, sAttach, sSubject As String
        Dim sMsg, sExtras, sFormat, sSendType As String
        Dim nAttach As Integer
        Dim oLsvItem As ListViewItem
        Dim sCC, sBcc, sFrom, sInbody, sFileList, SQL As String
        Dim oRs As ADODB.Recordset
        Dim bValue As Boolean

        For Each oLsvItem In Me.lsvEmailQueue.SelectedItems
            ' One query per selected item, keyed by the QueueNumber stored in the list item's Tag.
            SQL = "SELECT * FROM SendWait WHERE QueueNumber = " & oLsvItem.Tag

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Null columns are mapped through IsNull to empty strings, or to 0 and False for
            ' numattach and inbody.
            If Not oRs Is Nothing AndAlso oRs.EOF = False Then
                sTo = IsNull(oRs("addresses").Value, "")
                sSubject = IsNull(oRs("subject").Value, "")
                sMsg = IsNull(oRs("body").Value, "")
                sSendType = IsNull(oRs("sendtype").Value, "")
                sAttach = IsNull(oRs("attach").Value, "")
                nAttach = IsNull(oRs("numattach").Value, 0)
                sExtras = IsNull(oRs("extras").Value, "")
                sCC = IsNull(oRs("sendcc").Value, "")
                sBcc = IsNull(oRs("sendbcc").Value, "")
                sFrom = IsNull(oRs("sname").Value, "")
                sInbody = IsNull(oRs("inbody").Value, False)
                sFormat = IsNull(oRs("sformat").Value, "")
                sFileList = IsNull(oRs("filelist").Value, "")

                ' The pipe-separated file list is split into rptFileNames before the send call, so
                ' "a.pdf|b.xls" gives two entries.
                rptFileNames = sFileList.Split("|")
                oRs.Close()
            Else
                If Not oRs Is Nothing Then oRs.Close()
                Continue For
            End If

            ' MailType selects the transport; SMTP and CRDMAIL share the SendSMTP path, while MAPI
            ' goes through SendMAPI with its own argument order.
            Select Case MailType
                Case MarsGlobal.gMailType.MAPI
                    bValue = oMsg.SendMAPI(sTo, sSubject, sMsg, sSendType, sAttach, _
                    nAttach, sExtras, sCC, sBcc, Convert.ToBoolean(sInbody), sFormat, _
                    sFrom, False, "")
                Case MarsGlobal.gMailType.SMTP, MarsGlobal.gMailType.CRDMAIL
                    bValue = oMsg.SendSMTP(sTo, sSubject, sMsg, sSendType, sAttach, _
                    nAttach, sExtras, sCC, sBcc, sFrom, Convert.ToBoolean(sInbody), _
                    sFormat, False, True, "TEXT", "Default", "")
            End Select

            ' A failed send leaves the row in SendWait and the item in the list, so it can be
            ' retried later.
            If bValue = True Then
                oData._WriteData("DELETE FROM SendWait WHERE QueueNumber =" & oLsvItem.Tag, True, False)

                Me.lsvEmailQueue.Items.Remove(oLsvItem)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Shows the schedule manager panel and hands "None" to ScheduleMonitor to fill it.
    ''' </summary>
    Private Sub NavBarItem5_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem5.LinkClicked
        Me.Label1.Text = "Schedule Manager"
        Me.grpTaskManager.BringToFront()
        ScheduleMonitor("None")
    End Sub

    Private Sub NavBarItem6_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem6.LinkClicked
        Me.Label1.Text = "Error Log"
        Me.grpErrorLog.BringToFront()

        ' The error log is read only if crderror.log exists in sAppPath; otherwise the text box
        ' keeps whatever it last held.
        If IO.File.Exists(sAppPath & "crderror.log") Then
            Me.txtErrorLog.Text = ReadTextFromFile(sAppPath & "crderror.log")
        End If

    End Sub


    ''' <summary>
    ''' Shows event-based history; DrawEventHistory gets the tree, an id of 0, a bare "ASC" with no
    ''' padding and the filter off.
    ''' </summary>
    Private Sub NavBarItem8_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem8.LinkClicked
        If Me.IsLoaded = False Then Exit Sub

        Me.Label1.Text = "Event-Based Schedules History"

        Me.grpEventHistory.BringToFront()

        Dim oMars As clsMarsEvent = New clsMarsEvent

        oMars.DrawEventHistory(Me.tvHistory, 0, "ASC", False)

    End Sub

    Private Sub optAsc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAsc.CheckedChanged
        If Me.IsLoaded = False Then Exit Sub

        ' A new clsMarsEvent is created on every change; it holds no state between redraws.
        Dim oMars As clsMarsEvent = New clsMarsEvent

        ' As with the other sort pairs, only the newly checked button redraws, using the event
        ' filter checkbox's current state.
        If optAsc.Checked = True Then
            oMars.DrawEventHistory(Me.tvHistory, 0, "ASC", Me.chkEventFilter.Checked)
        End If
    End Sub

    Private Sub optDesc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDesc.CheckedChanged
        If Me.IsLoaded = False Then Exit Sub

        Dim oMars As clsMarsEvent = New clsMarsEvent

        If optDesc.Checked = True Then
            oMars.DrawEventHistory(Me.tvHistory, 0, "DESC", Me.chkEventFilter.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Draws the automation history ascending with the filter off, then loads the KeepAuto
    ''' retention value.
    ''' </summary>
    Private Sub NavBarItem7_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem7.LinkClicked
        If Me.IsLoaded = False Then Exit Sub

        oSchedule._DrawScheduleHistory(Me.tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " ASC ", False)

        Me.Label1.Text = "Automation Schedule History"

        Me.grpAutoHistory.BringToFront()

        Me.txtKeepAuto.Value = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepAuto", 14)

    End Sub

    Private Sub optAutoAsc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAutoAsc.CheckedChanged
        If Me.IsLoaded = False Then Exit Sub

        ' Checked is tested so that switching order gives one redraw, not one for each button in
        ' the pair.
        If Me.optAutoAsc.Checked = True Then
            oSchedule._DrawScheduleHistory(Me.tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " ASC ", Me.chkAutoFilter.Checked)
        End If
    End Sub

    Private Sub optAutoDesc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAutoDesc.CheckedChanged
        If Me.IsLoaded = False Then Exit Sub

        If Me.optAutoDesc.Checked = True Then
            oSchedule._DrawScheduleHistory(Me.tvAutoHistory, clsMarsScheduler.enScheduleType.AUTOMATION, 0, " DESC ", Me.chkAutoFilter.Checked)
        End If
    End Sub


    ''' <summary>
    ''' Deletes every EmailLog row, then clears the list to match, with no confirmation prompt.
    ''' </summary>
    Private Sub cmdClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearLog.Click
        Dim SQL As String = "DELETE FROM EmailLog"

        oData._WriteData(SQL, True, False)

        Me.lsvLog.Items.Clear()
    End Sub


End Class
