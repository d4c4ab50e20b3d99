#Region "Imports"
Imports System.ServiceProcess
Imports DevComponents.DotNetBar
Imports System.IO.Path
Imports System.Windows.Forms.ListView
Imports System.Threading
#End Region

Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

#Region "Control Routines"
    ''' <summary>
    ''' Routes every toolbar and context-menu click to its action in two passes. The first Select
    ''' matches the item's caption with "&amp;" mnemonic markers removed and lower-cased. The second
    ''' matches the item's Name. Both passes run for every click, so an item whose caption and name
    ''' both match will trigger two actions. Any exception ends the work, is shown in a message, and falls
    ''' through to the busy-progress reset at the end, but the Exit Sub and Return paths skip that
    ''' reset.
    ''' </summary>
    Private Sub DotNetBarManager1_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ItemClick
        ' Shared by the smart-folder enable and disable loops, which rebuild it for each list item
        ' before writing it.
        Dim SQL As String

        Try
            Dim oData As clsMarsData
            ' Created up front because the smart-folder branches in the second Select use it for
            ' reads and writes.
            oData = New clsMarsData

            Dim nodeName As String
            Dim oItem As DevComponents.DotNetBar.BaseItem

            'setup the nodename, this will be used to select the correct node
            'if the action taken requires it

            If tvFolders.SelectedNode Is Nothing Then
                ' With no node selected, "Desktop" is used as the name to reselect after the
                ' package delete rebuilds the tree.
                nodeName = "Desktop"
            Else
                nodeName = tvFolders.SelectedNode.Text
            End If

            ' Several smart-folder branches act on oSelTree.SelectedNode, so the folder tree is
            ' used when no tree has been recorded.
            If oSelTree Is Nothing Then oSelTree = tvFolders

            ' Implicit conversion: a sender that is not a BaseItem throws here, and the outer
            ' Catch ends the handler.
            oItem = sender

            ' Captions are compared with "&" removed and in lower case, so "&Delete" and "Delete"
            ' both match "delete".
            Select Case oItem.Text.ToLower.Replace("&", "")
                Case "cancel search"
                    ' Clearing the search text box is the whole of cancelling a search.
                    oTextBoxItem.ControlText = String.Empty
                Case "new schedule"
                    'do nothing here...carry on!!
                Case "smart folder"
                    Dim oSmart As New frmSmartFolders

                    oSmart.ShowDialog(oMain)
                Case "new folder", "folder"

                    Dim oParent As String
                    Dim nParentID As Integer

                    Try
                        ' Node tags hold colon-separated fields with the type first. If no node is
                        ' selected or the node has no tag, the exception gives "xfolder", which
                        ' forces the folder chooser below.
                        oParent = tvFolders.SelectedNode.Tag.Split(":")(0)
                    Catch
                        oParent = "xfolder"
                    End Try

                    If oParent.ToLower = "folder" Or oParent.ToLower = "new folder" Or oParent.ToLower = "desktop" Then
                        ' A folder or desktop node can be the parent directly, so its id comes
                        ' from the tag's second field and its caption is kept for reselection.
                        nParentID = GetDelimitedWord(tvFolders.SelectedNode.Tag, 2, ":")
                        oParent = tvFolders.SelectedNode.Text
                    Else
                        Dim oChooser As New frmFolders
                        Dim sValue() As String

                        oChooser.SelectDeskTop = True
                        ' Gives the path in element 0 and the folder id in element 1; on cancel
                        ' the path is empty.
                        sValue = oChooser._GetFolder("Please select the parent folder")

                        Select Case sValue(0) = ""
                            Case True
                                Exit Sub
                            Case False
                                nParentID = sValue(1)
                                oParent = sValue(0)

                                If oParent.Length = 0 Then Exit Sub
                                ' Keeps only the last path segment, so that segment matches a node
                                ' caption. For example, "Desktop\Sales\Monthly" splits into three
                                ' parts with upper bound 2, giving "Monthly".
                                oParent = oParent.Split("\")(oParent.Split("\").GetUpperBound(0))
                        End Select

                    End If

                    oUI._NewFolder(CInt(nParentID))

                    ' The refresh rebuilds the tree, so the parent is located afterwards. Doing it
                    ' in the other order would select a node that no longer exists.
                    oUI._RefreshView(Me)

                    oUI._FindNode(oParent, tvFolders, tvFolders.Nodes(0))

                Case "delete"
                    If lsvWindow.SelectedItems.Count = 0 Then Exit Select

                    Dim sType As String

                    ' The list item's tag type decides which delete path runs: "report",
                    ' "package", "folder", "automation", "event" or "packed report".
                    sType = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 1, ":").ToLower

                    Select Case sType
                        Case "report"
                            If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                ' The id is the tag's second field. The ToLower has no effect on
                                ' digits before CInt.
                                oUI._DeleteReport(CInt(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":").ToLower), 0)
                                lsvWindow.SelectedItems(0).Remove()
                            End If
                        Case "package"
                            If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' package?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                oUI._DeletePackage(CInt(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":").ToLower))
                                lsvWindow.SelectedItems(0).Remove()
                                ' Deleting a package changes the tree, so it is rebuilt with
                                ' redraw suspended, and the node captured in nodeName is
                                ' reselected before drawing resumes.
                                tvFolders.BeginUpdate()
                                oUI._BuildTree(tvFolders, False, True)
                                oUI._FindNode(nodeName, tvFolders, tvFolders.Nodes(0))
                                tvFolders.EndUpdate()
                            End If
                        Case "folder"
                            mnuFolderDelete_Click(sender, e)
                        Case "automation"
                            Call mnuAutoDelete_Click(sender, e)
                        Case "event"
                            Call mnuEventDelete_Click(sender, e)
                        Case "packed report"
                            ' Exit Sub here skips both the name-based dispatch and the final
                            ' "Ready" progress reset.
                            Call MenuItem9_Click(sender, e)
                            Exit Sub
                    End Select
                Case "options"
                    Dim oOptions As New frmOptions
                    oOptions.ShowDialog()
                Case "system monitor"
                    Dim oSystem As New frmSystemMonitor
                    oSystem.Show()
                Case "preview"
                    If lsvWindow.SelectedItems.Count = 0 Then
                        ' Leaving here with nothing selected also skips the closing progress
                        ' reset.
                        Exit Sub
                    Else
                        ' The tag's second field is converted implicitly to the report id that the
                        ' previewer receives.
                        Dim nID As Integer = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
                        Dim oT As New clsMarsThreading

                        oT.xReportID = nID

                        oT.PreviewReport()
                    End If
                Case "help"
                    Try
                        ' The help file is expected beside the application. A failure to launch it
                        ' is ignored.
                        System.Diagnostics.Process.Start(sAppPath & "crd.chm")
                    Catch : End Try

                Case "single report schedule"
                    Dim oSingle As New frmSingleScheduleWizard
                    oSingle.ShowDialog()
                Case "packaged reports schedule"
                    Dim oPack As New frmPackWizard
                    oPack.ShowDialog()
                Case "automation schedule"
                    Dim oAuto As New frmAutoScheduleWizard
                    oAuto.ShowDialog()
                Case "dynamic schedule"
                    Dim oDynamic As New frmDynamicSchedule
                    oDynamic.ShowDialog()
                Case "event-based schedule"
                    Dim oEvent As New frmEventWizard
                    oEvent.ShowDialog()
                Case "bursting schedule"
                    Dim oBurst As New frmBurstSchedule
                    oBurst.ShowDialog()
            End Select


            ' Second dispatch, keyed on the item's Name. Most entries only forward to the matching
            ' context-menu handler, so their behaviour lives in those handlers.
            Select Case oItem.Name.ToLower
                Case "mcopy"
                    Call mnuReportCopy_Click(sender, e)
                Case "mpaste"
                    Call mnuReportPaste_Click(sender, e)
                Case "mrename"
                    Call mnuReportRename_Click(sender, e)
                Case "mstatus"
                    Call mnuReportDisable_Click(sender, e)
                Case "mpreview"
                    Call mnuReportSingle_Click(sender, e)
                Case "mexecute"
                    Call mnuSingleExecute_Click(sender, e)
                Case "mdelete"
                    Call mnuReportDelete_Click(sender, e)
                Case "madhoc"
                    Dim sends As New frmAdhocSend
                    Dim nReportID As Integer

                    ' The id is the second tag field. Here it goes in AdHocSend's first argument,
                    ' while the "mpackageadhoc" branch passes its id in the second argument with 0
                    ' in the first.
                    nReportID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

                    sends.AdHocSend(nReportID, 0)
                Case "mtopackage"
                    Call mnuToPackage_Click(sender, e)
                Case "mproperties"
                    Call mnuReportProperties_Click(sender, e)
                Case "mrefresh"
                    Call mnuSingleRefresh_Click(sender, e)
                Case "msingletest"
                    Call mnuTestSchedule_Click(sender, e)
                Case "mpackageadhoc"
                    Dim sends As New frmAdhocSend
                    Dim nPackID As Integer

                    nPackID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)

                    sends.AdHocSend(0, nPackID)
                Case "mpackaddreport"
                    Call mnuPackageAdd_Click(sender, e)
                Case "mpackstatus"
                    Call mnuPackageDisable_Click(sender, e)
                Case "mpackrename"
                    Call mnuPackageRename_Click(sender, e)
                Case "mpackopen"
                    Call mnuPackageOpen_Click(sender, e)
                Case "mpackexecute"
                    Call mnuPackageExecute_Click(sender, e)
                Case "mpackdelete"
                    Call mnuPackageDelete_Click(sender, e)
                Case "mpackproperties"
                    Call mnuPackageProperties_Click(sender, e)
                Case "mpackcopy"
                    Call mnuPackageCopy_Click(sender, e)
                Case "mpackpaste"
                    Call mnuPackagePaste_Click(sender, e)
                Case "msplitpackage"
                    Call mnuSplitPackage_Click(sender, e)
                Case "mpackagerefresh"
                    Call mnuPackageRefresh_Click(sender, e)
                Case "mpackagetest"
                    Call mnuTestPackage_Click(sender, e)
                Case "mfolderopen"
                    Call mnuFolderOpen_Click(sender, e)
                Case "mfoldermove"
                    Call mnuFolderMove_Click(sender, e)
                Case "mfolderrename"
                    Call mnuFolderRename_Click(sender, e)
                Case "mfolderdelete"
                    Call mnuFolderDelete_Click(sender, e)
                Case "malldisable"
                    Call mnuDisableAll_Click(sender, e)
                Case "mallenable"
                    Call mnuEnableAll_Click(sender, e)
                Case "mallexecute"
                    Call mnuExecuteAll_Click(sender, e)
                Case "mallrefresh"
                    Call mnuRefreshAll_Click(sender, e)
                Case "mpackedadd"
                    Call MenuItem1_Click(sender, e)
                Case "mpackedrename"
                    Call MenuItem5_Click(sender, e)
                Case "mpackeddelete"
                    Call MenuItem9_Click(sender, e)
                Case "mpackedproperties"
                    Call MenuItem13_Click(sender, e)
                Case "mpackedrefresh"
                    ' The packed-item refresh reuses the single-report refresh handler.
                    Call mnuSingleRefresh_Click(sender, e)
                Case "mpackedexecute"
                    Call MenuItem24_Click(sender, e)
                Case "mpackedstatus"
                    Call mnuPackedStatus_Click(sender, e)
                Case "mautocopy"
                    Call mnuAutoCopy_Click(sender, e)
                Case "mautopaste"
                    Call mnuAutoPaste_Click(sender, e)
                Case "mautorename"
                    Call mnuAutoRename_Click(sender, e)
                Case "mautostatus"
                    Call mnuAutoStatus_Click(sender, e)
                Case "mautoexecute"
                    Call mnuAutoExecute_Click(sender, e)
                Case "mautodelete"
                    Call mnuAutoDelete_Click(sender, e)
                Case "mautoproperties"
                    Call mnuAutoProperties_Click(sender, e)

                Case "msmartrename"
                    ' Starts in-place editing of the selected smart-folder node in whichever tree
                    ' is recorded in oSelTree.
                    oSelTree.SelectedNode.BeginEdit()
                Case "msmartdelete"
                    ' Smart-folder node tags carry the folder id in their second field. The
                    ' implicit conversion throws if that field is not numeric.
                    Dim nItemID As Integer = oSelTree.SelectedNode.Tag.split(":")(1)

                    Dim ans As DialogResult

                    ans = MessageBox.Show("Delete the '" & oSelTree.SelectedNode.Text & "' smart folder?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If ans = Windows.Forms.DialogResult.Yes Then
                        oUI._DropSmartFolder(nItemID)
                        ' The view is rebuilt only after a confirmed drop, so a "No" answer leaves
                        ' both the data and the tree untouched.
                        oUI._RefreshView(Me)
                    End If

                Case "msmartproperties"
                    Dim oSmart As New frmSmartProp
                    Dim nItem As Integer = oSelTree.SelectedNode.Tag.split(":")(1)

                    oSmart.EditSmartFolder(nItem)

                Case "msmartprint"
                    Try
                        Dim nSmartID As Integer = oSelTree.SelectedNode.Tag.Split(":")(1)
                        Dim sCriteria() As String
                        Dim oSmart As frmSmartReport

                        ' The smart folder's stored criteria are turned into query criteria and
                        ' shown in a report titled with the node caption. Any failure on the way
                        ' is shown in a message.
                        sCriteria = oUI._SmartQueryBuilder(nSmartID)
                        oSmart = New frmSmartReport

                        oSmart._ViewReport(sCriteria, oSelTree.SelectedNode.Text)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try

                Case "meventcopy"
                    Call mnuEventCopy_Click(sender, e)
                Case "meventpaste"
                    Call mnuEventPaste_Click(sender, e)
                Case "meventrename"
                    Call mnuEventRename_Click(sender, e)
                Case "meventstatus"
                    Call mnuEventStatus_Click(sender, e)
                Case "meventdelete"
                    Call mnuEventDelete_Click(sender, e)
                Case "meventproperties"
                    Call mnuEventProperties_Click(sender, e)
                Case "meventexecute"
                    Call mnuEventTest_Click(sender, e)

                Case "mdesktoppaste"
                    ' gClipboard(0) holds the type of the copied item. The comparison is
                    ' case-sensitive, and any other value pastes nothing.
                    Select Case gClipboard(0)
                        Case "Report"
                            Call mnuReportPaste_Click(sender, e)
                        Case "Automation"
                            Call mnuAutoPaste_Click(sender, e)
                        Case "Event"
                            Call mnuEventPaste_Click(sender, e)
                        Case "Package"
                            Call mnuPackagePaste_Click(sender, e)
                    End Select
                Case "mdesktoprefresh"
                    oUI._RefreshView(Me)

                Case "mtreeopen"
                    Dim sName As String

                    ' Opens the selected folder in a new child window. The counter is raised
                    ' first, so the new form takes the next slot in oWindow. ReDim Preserve grows
                    ' the array while keeping the existing windows.
                    nWindowCount += 1

                    sName = tvFolders.SelectedNode.Text

                    ReDim Preserve oWindow(nWindowCount)

                    oWindow(nWindowCount) = New frmWindow

                    With oWindow(nWindowCount)
                        ' Marks the new window as the current one before it is shown.
                        nWindowCurrent = nWindowCount

                        .MdiParent = oMain

                        .Show()

                        ' Tag records the window's slot in oWindow. The caption matches the folder
                        ' name.
                        .Tag = nWindowCount
                        .Text = sName

                        ' Runs after Show, so the search covers the new window's own tree as it
                        ' stands once the form has loaded.
                        oUI._FindNode(sName, .tvFolders, .tvFolders.Nodes(0))
                    End With

                Case "mtreemove"
                    Dim nFolderID As Integer

                    ' The second tag field of the folder node is the folder id used for the move.
                    nFolderID = tvFolders.SelectedNode.Tag.Split(":")(1)

                    Call oUI._MoveFolder(nFolderID)
                    Call oUI._RefreshView(Me)

                Case "mtreerename"
                    ' BeginEdit raises an exception unless the tree's LabelEdit is on, so it is
                    ' enabled first.
                    tvFolders.LabelEdit = True
                    tvFolders.SelectedNode.BeginEdit()
                Case "mtreedelete"
                    Dim oDelete As DialogResult
                    oDelete = MessageBox.Show("Delete the '" & tvFolders.SelectedNode.Text & "' folder? All contents will be lost.", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If oDelete = Windows.Forms.DialogResult.Yes Then
                        ' Deletes the folder by the id from its tag. The refresh afterwards
                        ' removes it and its contents from the tree.
                        Call oUI._DeleteFolder(tvFolders.SelectedNode.Tag.Split(":")(1))
                        Call oUI._RefreshView(Me)
                    End If


                Case "malldisable1" 'all disable
                    ' These folder-wide actions need a selected node, and they return before the
                    ' busy-progress reset when there is none.
                    If tvFolders.SelectedNode Is Nothing Then Return
                    Dim oFolders As New clsFolders
                    Dim nFolderID As Integer

                    nFolderID = tvFolders.SelectedNode.Tag.Split(":")(1)

                    ' After disabling or enabling, the view is refreshed so the status shown
                    ' matches the database. The folder refresh and execute branches below show
                    ' only the completion message.
                    oFolders.DisableFolder(nFolderID)
                    Call oUI._RefreshView(Me)
                    MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "mallenable1" 'all enable
                    If tvFolders.SelectedNode Is Nothing Then Return
                    Dim oFolders As New clsFolders
                    Dim nFolderID As Integer

                    nFolderID = tvFolders.SelectedNode.Tag.Split(":")(1)
                    oFolders.EnableFolder(nFolderID)
                    Call oUI._RefreshView(Me)
                    MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Case "mallrefresh1" 'all refresh
                    If tvFolders.SelectedNode Is Nothing Then Return
                    Dim oFolders As New clsFolders
                    Dim nFolderID As Integer

                    nFolderID = tvFolders.SelectedNode.Tag.Split(":")(1)
                    oFolders.RefreshFolder(nFolderID)
                    MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Case "mallexecute1" 'all execute
                    If tvFolders.SelectedNode Is Nothing Then Return
                    Dim oFolders As New clsFolders
                    Dim nFolderID As Integer

                    nFolderID = tvFolders.SelectedNode.Tag.Split(":")(1)
                    oFolders.ExecuteFolder(nFolderID)
                    MessageBox.Show("The requested task has completed", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)


                    'START THE DETAILED ACTIONS
                Case "msmartrefresh"
                    'refresh all smart folder items
                    Dim nID As Integer
                    Dim oPack As New clsMarsReport
                    Dim sKey As String

                    ' Acts on whatever the list currently shows, which for a smart folder is its
                    ' matching items. Tags are "type:id". Only reports and packages are refreshed;
                    ' other types are passed over.
                    For Each lsvItem As ListViewItem In lsvWindow.Items
                        sKey = lsvItem.Tag.ToString.Split(":")(0)
                        nID = lsvItem.Tag.ToString.Split(":")(1)

                        Select Case sKey.ToLower
                            Case "report"
                                oPack._RefreshReport(nID, "")
                            Case "package"
                                oPack._RefreshPackage(nID)
                        End Select
                    Next

                    MessageBox.Show("The requested operation completed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "msmartdisable"
                    Dim nID As Integer
                    Dim sKey As String
                    Dim oReport As New clsMarsReport
                    ' The folder caption is saved so the same node can be found again after the
                    ' refresh rebuilds the tree.
                    Dim sFolder As String = tvFolders.SelectedNode.Text

                    For Each lsvItem As ListViewItem In lsvWindow.Items
                        sKey = lsvItem.Tag.ToString.Split(":")(0)
                        nID = lsvItem.Tag.ToString.Split(":")(1)

                        Select Case sKey.ToLower
                            Case "report"
                                ' Reports, packages and automations share ScheduleAttr, keyed by
                                ' ReportID, PackID and AutoID respectively. Events keep their
                                ' status in EventAttr. Status 0 disables, and the current time is
                                ' recorded in DisabledDate.
                                SQL = "UPDATE ScheduleAttr SET Status = 0, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE ReportID = " & nID
                            Case "package"
                                SQL = "UPDATE ScheduleAttr SET Status = 0, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE PackID = " & nID
                            Case "automation"
                                SQL = "UPDATE ScheduleAttr SET Status = 0, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE AutoID = " & nID
                            Case "event"
                                SQL = "UPDATE EventAttr SET Status = 0, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE EventID = " & nID
                        End Select

                        ' One write per list item, so an item that fails to write does not stop
                        ' the earlier items from having been written.
                        oData._WriteData(SQL, True, False)
                    Next

                    oUI._RefreshView(Me)
                    ' Passing Nothing as the start node leaves the choice of where to begin
                    ' searching to _FindNode.
                    oUI._FindNode(sFolder, tvFolders, Nothing)

                    MessageBox.Show("The requested operation completed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "msmartenable"
                    Dim nID As Integer
                    Dim sKey As String
                    Dim oReport As New clsMarsReport
                    Dim sFolder As String = tvFolders.SelectedNode.Text

                    For Each lsvItem As ListViewItem In lsvWindow.Items
                        sKey = lsvItem.Tag.ToString.Split(":")(0)
                        nID = lsvItem.Tag.ToString.Split(":")(1)

                        Select Case sKey.ToLower
                            Case "report"
                                ' Mirrors the disable loop with Status set to 1.
                                SQL = "UPDATE ScheduleAttr SET Status = 1, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE ReportID = " & nID
                            Case "package"
                                SQL = "UPDATE ScheduleAttr SET Status = 1, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE PackID = " & nID
                            Case "automation"
                                SQL = "UPDATE ScheduleAttr SET Status = 1, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE AutoID = " & nID
                            Case "event"
                                SQL = "UPDATE EventAttr SET Status = 1, DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE EventID = " & nID
                        End Select

                        ' Written per item, like the disable loop.
                        oData._WriteData(SQL, True, False)
                    Next

                    oUI._RefreshView(Me)
                    ' The node is reselected by the caption saved before the loop.
                    oUI._FindNode(sFolder, tvFolders, Nothing)

                    MessageBox.Show("The requested operation completed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case "msmartexecute"
                    Dim nID As Integer
                    Dim sKey As String
                    Dim oReport As New clsMarsReport
                    Dim oAuto As New clsMarsAutoSchedule
                    Dim oEvent As New clsMarsEvent
                    Dim oTask As New clsMarsScheduler
                    Dim rsTemp As ADODB.Recordset


                    ' Runs every listed item immediately, in list order. Reports and packages
                    ' record a history entry. On failure, the entry's text is built from the
                    ' global error fields, so a description "Timeout" with number 5 is stored as
                    ' "Timeout [5]".
                    For Each lsvItem As ListViewItem In lsvWindow.Items
                        sKey = lsvItem.Tag.ToString.Split(":")(0)
                        nID = lsvItem.Tag.ToString.Split(":")(1)

                        Select Case sKey.ToLower
                            Case "report"
                                ' Reads the report's Dynamic flag to decide how it runs.
                                rsTemp = oData._GetData("SELECT Dynamic FROM ReportAttr WHERE ReportID =" & nID, ADODB.CursorTypeEnum.adOpenForwardOnly)
                                Dim bStarted As Boolean = False
                                Try
                                    ' A report with no ReportAttr row is not run at all.
                                    If rsTemp.EOF = False Then
                                        ' IsNull maps a null flag to "", so only a flag of "1"
                                        ' chooses the dynamic run. Any other value, including
                                        ' null, runs the report as a single schedule.
                                        If IsNull(rsTemp(0).Value, "") = "1" Then
                                            bStarted = True
                                            If oReport._RunDynamicSchedule(nID, False) = True Then
                                                ' History slots are report id, then package id, then
                                                ' a third value. Reports fill the first slot with 0
                                                ' in the others.
                                                oTask._SetScheduleHistory(True, "", nID, 0, 0)
                                            Else
                                                oTask._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nID, 0, 0)
                                            End If
                                        Else
                                            bStarted = True
                                            If oReport._RunSingleSchedule(nID, False, False, "", "") = True Then
                                                oTask._SetScheduleHistory(True, "", nID, 0, 0)
                                            Else
                                                oTask._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nID, 0, 0)
                                            End If
                                        End If
                                    End If

                                Catch
                                    ' If the flag lookup throws before a run starts, the report
                                    ' is run as a plain single schedule, and that result is
                                    ' recorded instead. A run that has started is not repeated.
                                    If bStarted Then Exit Try
                                    If oReport._RunSingleSchedule(nID, False, False, "", "") = True Then
                                        oTask._SetScheduleHistory(True, "", nID, 0, 0)
                                    Else
                                        oTask._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nID, 0, 0)
                                    End If
                                Finally
                                    If rsTemp IsNot Nothing AndAlso rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then rsTemp.Close()
                                End Try

                            Case "package"
                                If oReport._RunPackageSchedule(nID, False, "", 0) = True Then
                                    ' Packages put their id in the second history slot.
                                    oTask._SetScheduleHistory(True, "", 0, nID, 0)
                                Else
                                    oTask._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", 0, nID, 0)
                                End If
                            Case "automation"
                                ' Automation and event runs write no history entry here.
                                oAuto.ExecuteAutomationSchedule(nID)
                            Case "event"
                                oEvent.RunEvents(nID)
                        End Select
                    Next

                    MessageBox.Show("The requested operation completed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' Clears the busy indicator with "Ready" after normal completion and after a caught
        ' exception, but not on the early Exit Sub and Return paths.
        oUI._BusyProgress(0, "Ready", True)

    End Sub
#End Region
End Class
