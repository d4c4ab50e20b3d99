Imports Microsoft.Win32
Imports Xceed.FileSystem
Imports Xceed.Ftp

Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns every report in the selected package into a single schedule placed in the folder
    ''' selected in tvFolders, then deletes the package.
    ''' </summary>
    Private Sub mnuSplitPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSplitPackage.Click
        Dim SQL As String
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim ReportName, sCols, sVals, sWhere As String
        Dim nPackID, nReportID As Integer
        Dim oRs1 As ADODB.Recordset
        Dim oUI As New clsMarsUI
        Dim reportcount As Integer = 1
        Dim Format, CustomExt, DateFormat, CustomName As String
        Dim AppendDateTime As Integer
        Dim nFolderID As Integer
        Dim nScheduleID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        ' The package ID is the part of the selected item's Tag after the first colon; sWhere
        ' reuses it to find the package's destinations, schedule, options and tasks.
        nPackID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        sWhere = " WHERE PackID = " & nPackID

        SQL = "SELECT * FROM ReportAttr " & sWhere

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenStatic)

        Try
            oUI._BusyProgress(10, "Retrieving packaged reports...", False)

            If oRs.EOF = True Then
                MessageBox.Show("You cannot split a package that does not contain any reports", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                oRs.Close()
                Return
            End If

            Do While oRs.EOF = False
                nReportID = oRs("reportid").Value
                ReportName = oRs("reporttitle").Value

                ' Packaged report titles are split on ':' and only the text after the first colon
                ' is kept; a title of "3:Sales", for example, becomes "Sales".
                ReportName = ReportName.Split(New Char() {":"c}, 2)(1)

                nFolderID = tvFolders.SelectedNode.Tag.Split(":")(1)

                ' Asks for a new name until the title is unused, suggesting the current name with
                ' "1" appended. An empty answer ends the whole split at once, so reports converted
                ' on earlier passes stay single schedules and the package is not deleted.
                Do While oData._IsDuplicate("ReportAttr", "ReportTitle", ReportName, True) = True
                    ReportName = InputBox("Please provide a new name for the single schedule", Application.ProductName, ReportName & "1")
                    If ReportName.Length = 0 Then
                        oRs.Close()
                        oUI._BusyProgress(0, "Ready", True)
                        Return
                    End If
                Loop

                oUI._BusyProgress(30, "Converting report " & reportcount & " of " & oRs.RecordCount & " to single schedule", False)

                ' Clearing PackID and setting Parent moves the report out of the package and into
                ' the chosen folder.
                SQL = "UPDATE ReportAttr SET PackID = 0, " & _
                "ReportTitle = '" & SQLPrepare(ReportName) & "'," & _
                "Parent = " & nFolderID & _
                " WHERE ReportID = " & nReportID

                oData._WriteData(SQL, True, False)

                oUI._BusyProgress(50, "Updating report attributes", False)

                oRs1 = oData._GetData("SELECT * FROM PackagedReportAttr WHERE ReportID = " & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                ' These values override the format columns of every destination copied for this
                ' report. When no row exists they keep whatever the previous report set, or
                ' Nothing on the first pass.
                If oRs1.EOF = False Then
                    Format = oRs1("outputformat").Value
                    CustomExt = oRs1("customext").Value
                    DateFormat = oRs1("datetimeformat").Value
                    CustomName = oRs1("customname").Value
                    AppendDateTime = oRs1("appenddatetime").Value
                End If

                oRs1.Close()

                oUI._BusyProgress(70, "Copying package destinations", False)

                oRs1 = oData._GetData("SELECT DestinationID FROM DestinationAttr" & sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Do While oRs1.EOF = False
                    sCols = "DestinationID,DestinationType,SendTo,CC,BCC,Subject,Message, " & _
                    "Extras,OutputPath,PrinterName,PrinterDriver,PrinterPort, " & _
                    "Orientation,PageFrom,PageTo,Copies,[Collate],ReportID,PackID, " & _
                    "FTPServer,FTPUserName,FTPPassword,FTPPath,DestinationName,OutputFormat," & _
                    "CustomExt,AppendDateTime,CustomName,DateTimeFormat,IncludeAttach,Compress,Embed,MailFormat,HTMLSplit"

                    ' Each bare column name in the SELECT list copies that column from the source
                    ' row. Only the ID, ReportID, a PackID of 0 and the report's own format
                    ' settings are replaced. Single quotes are doubled for the SQL literal, so
                    ' O'Brien is written as O''Brien.
                    sVals = oData._CreateDataID & ",DestinationType,SendTo,CC,BCC,Subject,Message, " & _
                    "Extras,OutputPath,PrinterName,PrinterDriver,PrinterPort, " & _
                    "Orientation,PageFrom,PageTo,Copies,[Collate]," & nReportID & ",0, " & _
                    "FTPServer,FTPUserName,FTPPassword,FTPPath,DestinationName,'" & _
                    Replace(Format, "'", "''") & "','" & Replace(CustomExt, "'", "''") & "'," & _
                    AppendDateTime & ",'" & Replace(CustomName, "'", "''") & "','" & Replace(DateFormat, "'", "''") & "'," & _
                    "IncludeAttach,Compress,Embed,MailFormat,HTMLSplit"

                    ' A fresh DestinationID is made on every pass, so each report receives its own
                    ' copy of each package destination.
                    SQL = "INSERT INTO DestinationAttr (" & sCols & ") SELECT " & sVals & _
                        " FROM DestinationAttr WHERE DestinationID = " & oRs1(0).Value

                    oData._WriteData(SQL, True, False)

                    oRs1.MoveNext()
                Loop
                oRs1.Close()

                oUI._BusyProgress(80, "Copying schedule attributes", False)

                sCols = "ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval," & _
                "RepeatUntil,Status,ReportID,PackID,AutoID,Description,Keyword,CalendarName"

                ' The new schedule ID is kept so that the copied options and tasks below can point
                ' to it.
                nScheduleID = oData._CreateDataID
                sVals = nScheduleID & ",Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval," & _
                "RepeatUntil,Status," & nReportID & ",0,AutoID,Description,Keyword,CalendarName"

                SQL = "INSERT INTO ScheduleAttr (" & sCols & ") SELECT " & sVals & " FROM ScheduleAttr " & sWhere

                oData._WriteData(SQL, True, False)

                sCols = "OptionID,WeekNo,DayNo,MonthsIn,nCount,ScheduleID,ScheduleTYpe"

                sVals = oData._CreateDataID & ",WeekNo,DayNo,MonthsIn,nCount," & _
                nScheduleID & ",ScheduleTYpe"

                ' The subquery finds the package's schedule ID, which still exists because the
                ' package is deleted only after the loop.
                SQL = "INSERT INTO ScheduleOptions (" & sCols & ") SELECT " & sVals & _
                " FROM ScheduleOptions WHERE ScheduleID =(SELECT ScheduleID FROM ScheduleAttr" & sWhere & ")"

                oData._WriteData(SQL, True, False)

                oUI._BusyProgress(90, "Copying custom tasks", False)

                ' Tasks are copied one row at a time so that each copy gets its own new TaskID
                ' while sharing the new ScheduleID.
                oRs1 = oData._GetData("SELECT TaskID FROM Tasks WHERE ScheduleID =(SELECT ScheduleID FROM ScheduleAttr" & sWhere & ")", ADODB.CursorTypeEnum.adOpenForwardOnly)

                Do While oRs1.EOF = False
                    sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,ProgramParameters,WindowStyle,PrinterName,FileList,PauseInt,ReplaceFiles," & _
                    "Msg,SendTo,CC,Bcc,Subject,OrderID,FTPServer,FTPPort,FTPUser,FTPPassword,FTPDirectory,RunWhen,AfterType"

                    sVals = oData._CreateDataID & "," & nScheduleID & ",TaskType,TaskName,ProgramPath,ProgramParameters,WindowStyle,PrinterName,FileList,PauseInt,ReplaceFiles," & _
                    "Msg,SendTo,CC,Bcc,Subject,OrderID,FTPServer,FTPPort,FTPUser,FTPPassword,FTPDirectory,RunWhen,AfterType"

                    SQL = "INSERT INTO Tasks (" & sCols & ") SELECT " & sVals & " FROM Tasks WHERE TaskID =" & oRs1(0).Value

                    oData._WriteData(SQL, True, False)

                    oRs1.MoveNext()
                Loop

                oRs1.Close()

                reportcount += 1

                oRs.MoveNext()
            Loop

            oRs.Close()

            ' The package is deleted only after every report has taken copies of its rows, since
            ' each copy reads from the package's records.
            oUI._BusyProgress(95, "Deleting package", False)
            oUI._DeletePackage(nPackID)
            oUI._BusyProgress(100, "Cleaning up", False)
            oUI._RefreshView(Me)
            oUI._BusyProgress(0, "Ready", True)
        Catch ex As Exception
            If oRs1 IsNot Nothing AndAlso oRs1.State = ADODB.ObjectStateEnum.adStateOpen Then oRs1.Close()
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            _ErrorHandle(ex.Message, Err.Number, "frmWindow.mnuSplitPackage_Click", _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Filters the list by a case-insensitive substring of the item text. For example, "sal" keeps
    ''' "Monthly Sales". The list is first refilled from gItemList so that a shorter filter can
    ''' bring back items an earlier one removed.
    ''' </summary>
    Private Sub oTextBoxItem_InputTextChanged(ByVal sender As Object) Handles oTextBoxItem.InputTextChanged
        Dim oUI As New clsMarsUI
        Dim oItem As ListViewItem
        Dim oItem2 As ListViewItem

        ' An empty filter, or no snapshot to filter, restores the normal view instead.
        If Me.oTextBoxItem.ControlText.Length = 0 Or gItemList Is Nothing Then
            oUI._RefreshView(Me)
            Return
        End If

        ' BeginUpdate and EndUpdate stop the list from repainting while items are cleared, added
        ' and removed.
        lsvWindow.BeginUpdate()
        lsvWindow.Items.Clear()

        For Each oItem In gItemList
            lsvWindow.Items.Add(oItem)
        Next

        For Each oItem2 In gItemList
            If oItem2.Text.ToLower.IndexOf(Me.oTextBoxItem.ControlText.ToLower) = -1 Then
                oItem2.Remove()
            End If
        Next

        lsvWindow.EndUpdate()
    End Sub

    ''' <summary>
    ''' Refreshes the selected single report through clsMarsReport and shows success, or reports the
    ''' values held in the gError globals with a hint to reselect the source reports.
    ''' </summary>
    Private Sub mnuSingleRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSingleRefresh.Click
        Dim nReportID As Integer
        Dim oReport As clsMarsReport

        If lsvWindow.SelectedItems.Count = 0 Then Return

        nReportID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oReport = New clsMarsReport

        If oReport._RefreshReport(nReportID, "") = True Then
            MessageBox.Show("Report refreshed successfully")
        Else
            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "Please reselect the source reports and then try refreshing the schedule again.", False)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes every report in the selected package by its ID, then resets the busy indicator to
    ''' Ready on success.
    ''' </summary>
    Private Sub mnuPackageRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackageRefresh.Click
        Dim nPackID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oData As New clsMarsData
        Dim oReport As New clsMarsReport
        Dim ReportCount As Integer = 1

        nPackID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        If oReport._RefreshPackage(nPackID) = True Then
            MessageBox.Show("All reports in the package have been refreshed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            oUI._BusyProgress(0, "Ready", True)
        Else
            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
        End If
    End Sub

    ''' <summary>
    ''' A packaged report is refreshed the same way as a single report, using the report ID in its
    ''' own Tag.
    ''' </summary>
    Private Sub mnuPackedRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackedRefresh.Click
        mnuSingleRefresh_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The folder handlers below all take the folder ID from the selected item's Tag and show the
    ''' same completion message, whatever the clsFolders call did.
    ''' </summary>
    Private Sub mnuRefreshAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRefreshAll.Click
        Dim nFolderID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oFolder As New clsFolders
        Dim oData As New clsMarsData

        nFolderID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oFolder.RefreshFolder(nFolderID)

        MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub mnuDisableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisableAll.Click
        Dim nFolderID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oFolder As New clsFolders
        Dim oData As New clsMarsData

        nFolderID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oFolder.DisableFolder(nFolderID)

        MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub mnuExecuteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExecuteAll.Click
        Dim nFolderID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oFolder As New clsFolders
        Dim oData As New clsMarsData

        nFolderID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oFolder.ExecuteFolder(nFolderID)

        MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub mnuEnableAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnableAll.Click
        Dim nFolderID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oFolder As New clsFolders
        Dim oData As New clsMarsData

        nFolderID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oFolder.EnableFolder(nFolderID)

        MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The selected schedule's ID goes in the first argument with 0 in the second. The package test
    ''' swaps them.
    ''' </summary>
    Private Sub mnuTestSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTestSchedule.Click
        Dim nID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oTest As New frmTestDestination

        nID = lsvWindow.SelectedItems(0).Tag.split(":")(1)

        oTest._SelectDestination(nID, 0)
    End Sub

    Private Sub mnuTestPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTestPackage.Click
        Dim nID As Integer

        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oTest As New frmTestDestination

        nID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oTest._SelectDestination(0, nID)
    End Sub

    ''' <summary>
    ''' oSelTree records which of the two trees was clicked last.
    ''' </summary>
    Private Sub tvFolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFolders.Click
        oSelTree = tvFolders
    End Sub

    Private Sub tvSmartFolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvSmartFolders.Click
        oSelTree = tvSmartFolders
    End Sub

    ''' <summary>
    ''' The completion message appears once RunEvents returns for the selected event ID.
    ''' </summary>
    Private Sub mnuEventTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventTest.Click
        Dim nEventID As Integer
        Dim oEvents As clsMarsEvent

        If lsvWindow.SelectedItems.Count = 0 Then Return

        nEventID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

        oEvents = New clsMarsEvent

        oEvents.RunEvents(nEventID)

        MessageBox.Show("The event based schedule has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The report ID comes from the selected list item and the package ID from the node selected in
    ''' tvFolders. Both must be set on clsMarsThreading before PackageScheduleThread is called.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        If Me.lsvWindow.SelectedItems.Count = 0 Then Return

        Dim nReportID As Integer = Me.lsvWindow.SelectedItems(0).Tag.Split(":")(1)
        Dim nPackID As Integer = tvFolders.SelectedNode.Tag.Split(":")(1)

        Dim oThread As New clsMarsThreading

        With oThread
            .xReportID = nReportID
            .xPackID = nPackID

            .PackageScheduleThread()
        End With

    End Sub

    ''' <summary>
    ''' Remembers the folder node selected when the drag starts. With no node selected, reading Text
    ''' throws and the empty Catch ignores it, so the Move drag still begins with the dragged list
    ''' item.
    ''' </summary>
    Private Sub lsvWindow_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lsvWindow.ItemDrag
        Try
            m_node = tvFolders.SelectedNode
            Console.WriteLine(m_node.Text)
        Catch
        End Try
        Me.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub
End Class
