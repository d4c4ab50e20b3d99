' Runs the desktop window: loading and saving its layout, listing what the selected tree node
' holds, opening the right-click menu for each kind of item, and carrying out those menus'
' actions. Every tree node and list item carries a "kind:ID" Tag. GetDelimitedWord splits it so
' the kind picks the menu or branch and the ID goes to the database helpers, the oUI calls or the
' clsMars objects. Copy handlers put a kind and an ID in gClipboard, and paste handlers check that
' kind before PasteFolder picks a target. Status entries read Status through IsEnabled and write
' its opposite through ToggleStatus, then redraw with _RefreshView.
Imports Microsoft.Win32
Imports DevComponents.DotNetBar

''' <summary>
''' The desktop window's own events and the actions of its context menus. Tree nodes and list items
''' carry their kind and ID in the Tag ("Folder:12", "Report:7", "Packed Report:9"); the menus act
''' on the list item selected in lsvWindow.
''' </summary>
Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

#Region "Window"
    ''' <summary>
    ''' Restores the saved size and view style, finds the search box on the toolbar, builds the trees
    ''' and selects the Desktop, which lists it.
    ''' </summary>
    Private Sub frmWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The registry value holds "width,height", so "800,600" gives a 800 by 600 window; the
        ' empty default splits into one empty part, so the length check below skips it.
        Dim sSize() As String = CStr(oUI._ReadRegistry(Registry.LocalMachine, sKey, "frmWindow", "")).Split(",")

        ' The search box is fetched by name so that the filter handler can read its text later.
        oTextBoxItem = DotNetBarManager1.GetItem("txtSearch", True)

        ' A view-style name that Enum.Parse rejects, or size parts that are not numbers, leave the
        ' defaults; a bad style also skips the size, since it is parsed first.
        Try
            lsvWindow.View = [Enum].Parse(GetType(View), oUI._ReadRegistry(Registry.LocalMachine, sKey, "WindowViewStyle", "LargeIcon"))
            If sSize.Length = 2 Then Me.Size = New Size(sSize(0), sSize(1))
        Catch : End Try

        ' The trees must be built before _FindNode below, which looks for the Desktop among
        ' tvFolders' nodes.
        oUI._BuildTree(tvFolders)
        oUI._AddSmartFolders(tvSmartFolders, True)
        oUI._AddSystemFolders(tvSystemFolders)

        oUI._FindNode("Desktop:0", tvFolders)
    End Sub

    Private Sub frmWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Pairs with RestoreColumnData at the end of tvFolders_AfterSelect.
        SaveColumnData()
    End Sub

    ''' <summary>
    ''' Lists what the selected desktop, folder, package or smart folder holds, in the view style
    ''' saved for the windows, and keeps the list for the search box.
    ''' </summary>
    Private Sub tvFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        ' For "Folder:12" word 1 is "Folder" and word 2 is 12; "Desktop:0" gives ID 0.
        Dim nID As Integer = GetDelimitedWord(e.Node.Tag, 2, ":")
        ' The style comes from the registry, not from lsvWindow.View; in Details the builders get
        ' the whole form instead of the list.
        Dim Details As Boolean = oUI._ReadRegistry(Registry.LocalMachine, sKey, "WindowViewStyle", "LargeIcon") = "Details"

        Me.Text = e.Node.Text

        ' Kinds are compared in lower case; smart folders ignore the view style, and any other
        ' kind leaves the list as it was, though it is still snapshotted below.
        Select Case GetDelimitedWord(e.Node.Tag, 1, ":").ToLower
            Case "desktop", "folder"
                If Details Then oUI._BuildFolderDetails(nID, Me) Else oUI._CreateDeskTop(e.Node, lsvWindow)
            Case "package"
                If Details Then oUI._BuildPackageDetails(nID, Me) Else oUI._OpenPackage(e.Node, lsvWindow)
            Case "smartfolder"
                oUI._OpenSmartFolder(nID, lsvWindow)
        End Select

        ' On an empty list this is ReDim gItemList(-1), a zero-length array rather than Nothing,
        ' and CopyTo then copies nothing.
        ReDim gItemList(lsvWindow.Items.Count - 1)
        lsvWindow.Items.CopyTo(gItemList, 0)

        ' Runs after the list has been rebuilt, so the saved column settings land on the new
        ' contents.
        RestoreColumnData()
    End Sub

    ''' <summary>
    ''' A right click selects the node under the mouse and opens the tree's menu for its kind.
    ''' </summary>
    Private Sub tvFolders_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvFolders.MouseUp
        Dim oNode As TreeNode = tvFolders.GetNodeAt(e.X, e.Y)

        ' A left click, or a right click on empty tree space, does nothing.
        If e.Button <> MouseButtons.Right Or oNode Is Nothing Then Return

        ' The menu handlers learn from oSelTree which tree the menu was opened on, so it is set
        ' before the menu pops up.
        oSelTree = tvFolders
        ' Setting SelectedNode raises AfterSelect, so a right click also relists the window for
        ' that node.
        tvFolders.SelectedNode = oNode

        ' Packages and other kinds get no tree menu.
        Select Case GetDelimitedWord(oNode.Tag, 1, ":").ToLower
            Case "desktop"
                oUI._PopUpMenu(DotNetBarManager1, "mDesktop")
            Case "folder"
                oUI._PopUpMenu(DotNetBarManager1, "mTree")
            Case "smartfolder"
                oUI._PopUpMenu(DotNetBarManager1, "mSmartFolders")
        End Select
    End Sub

    ''' <summary>
    ''' A right click selects the item under the mouse alone and opens the menu for its kind, with
    ''' the status entries checked when the schedule is enabled; on empty space, the desktop menu.
    ''' </summary>
    Private Sub lsvWindow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvWindow.MouseUp
        Dim oItem As ListViewItem = lsvWindow.GetItemAt(e.X, e.Y)
        ' Stays Nothing for kinds the Select below does not name, and then no menu is shown.
        Dim oMenu As ContextMenu = Nothing
        Dim nID As Integer

        If e.Button <> MouseButtons.Right Then Return

        ' Empty list space gets the DotNetBar desktop menu rather than a WinForms ContextMenu.
        If oItem Is Nothing Then
            oUI._PopUpMenu(DotNetBarManager1, "mDesktop")
            Return
        End If

        ' Clearing first leaves the clicked item as SelectedItems(0), which every menu handler
        ' reads.
        lsvWindow.SelectedItems.Clear()
        oItem.Selected = True
        nID = GetDelimitedWord(oItem.Tag, 2, ":")

        ' Each status lookup uses its own table and key: a packed report with PackagedReportAttr
        ' Status 1 shows its status entry checked.
        Select Case GetDelimitedWord(oItem.Tag, 1, ":").ToLower
            Case "report"
                oMenu = mnuSingleReport
            Case "package"
                oMenu = mnuPackage
            Case "folder"
                oMenu = mnuFolder
            Case "packed report"
                oMenu = mnuPackedReport
                ShowStatus(mnuPackedStatus, "mPackedStatus", IsEnabled("PackagedReportAttr", "ReportID", nID))
            Case "automation"
                oMenu = mnuAuto
                ShowStatus(mnuAutoStatus, "mAutoStatus", IsEnabled("ScheduleAttr", "AutoID", nID))
            Case "event"
                oMenu = mnuEvent
                ShowStatus(mnuEventStatus, "mEventStatus", IsEnabled("EventAttr", "EventID", nID))
        End Select

        ' The menu opens at the click point, in lsvWindow's coordinates.
        If oMenu IsNot Nothing Then oMenu.Show(lsvWindow, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' A folder opens in the window; a schedule opens its properties.
    ''' </summary>
    Private Sub lsvWindow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvWindow.DoubleClick
        If lsvWindow.SelectedItems.Count = 0 Then Return

        ' Reports, packages and every other kind fall through to the Enter key handler; packed
        ' reports open their editor and folders open in place.
        Select Case GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 1, ":").ToLower
            Case "folder"
                OpenItem(lsvWindow.SelectedItems(0))
            Case "packed report"
                MenuItem13_Click(sender, e)
            Case Else
                lsvWindow_KeyUp(sender, New KeyEventArgs(Keys.Enter))
        End Select
    End Sub

    ''' <summary>
    ''' The toolbar's Delete acts on any selected item, its Preview on a report.
    ''' </summary>
    Private Sub lsvWindow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvWindow.SelectedIndexChanged
        Dim sType As String = ""

        ' sType stays "" with nothing selected, which disables both toolbar buttons.
        If lsvWindow.SelectedItems.Count > 0 Then sType = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 1, ":").ToLower

        DotNetBarManager1.GetItem("tbDelete", True).Enabled = sType.Length > 0
        DotNetBarManager1.GetItem("tbPreview", True).Enabled = sType = "report" Or sType = "packed report"
    End Sub

    ''' <summary>
    ''' Saves the name typed over a list item (a rename started with BeginEdit); an empty name is
    ''' refused.
    ''' </summary>
    Private Sub lsvWindow_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lsvWindow.AfterLabelEdit
        ' Label is Nothing when the edit was cancelled, and the old text stays.
        If e.Label Is Nothing Then Return

        ' CancelEdit puts the old text back when the new one is blank ("   " trims to length 0) or
        ' the UPDATE reports failure.
        If e.Label.Trim.Length = 0 OrElse RenameItem(lsvWindow.Items(e.Item).Tag, e.Label) = False Then e.CancelEdit = True
    End Sub

    ''' <summary>
    ''' One handler serves both trees; smart-folder Tags are handled by RenameItem's "smartfolder"
    ''' branch.
    ''' </summary>
    Private Sub tvFolders_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvFolders.AfterLabelEdit, tvSmartFolders.AfterLabelEdit
        If e.Label Is Nothing Then Return

        If e.Label.Trim.Length = 0 OrElse RenameItem(e.Node.Tag, e.Label) = False Then e.CancelEdit = True
    End Sub

    Private Sub mnuSingleReport_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSingleReport.Popup
        If lsvWindow.SelectedItems.Count = 0 Then Return

        ' The entry reads "Disable" while the schedule's ScheduleAttr Status is 1, the same check
        ' ToggleStatus uses to choose its write.
        mnuReportDisable.Text = IIf(IsEnabled("ScheduleAttr", "ReportID", GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")), "Disable", "Enable")
        ' gClipboard(0) holds the copied kind and gClipboard(1) its ID, so paste is offered only
        ' for a copied report.
        mnuReportPaste.Enabled = gClipboard(0) = "Report"
    End Sub

    Private Sub mnuPackage_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackage.Popup
        If lsvWindow.SelectedItems.Count = 0 Then Return

        mnuPackageDisable.Text = IIf(IsEnabled("ScheduleAttr", "PackID", GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")), "Disable", "Enable")
        mnuPackagePaste.Enabled = gClipboard(0) = "Package"
    End Sub

    Private Sub mnuSingleSchedule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSingleSchedule.Click
        Dim oSingle As New frmSingleScheduleWizard
        oSingle.ShowDialog()
    End Sub

    Private Sub mnuPackagedSchedule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackagedSchedule.Click
        Dim oPack As New frmPackWizard
        oPack.ShowDialog()
    End Sub
#End Region

#Region "Single schedules"
    Private Sub mnuReportCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportCopy.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        ' The paste handler checks this kind and uses this ID.
        gClipboard(0) = "Report"
        gClipboard(1) = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")

        ' Turns on the paste entries in the window's menu and in both bar menus.
        mnuReportPaste.Enabled = True
        DotNetBarManager1.GetItem("mPaste", True).Enabled = True
        DotNetBarManager1.GetItem("mDesktopPaste", True).Enabled = True
    End Sub

    ''' <summary>
    ''' Copies the report on the clipboard, under a name the user gives, into the selected folder.
    ''' </summary>
    Private Sub mnuReportPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportPaste.Click
        ' A clipboard holding another kind does nothing here.
        If gClipboard(0) <> "Report" Then Return

        Dim oReport As New clsMarsReport
        Dim nParent As Integer = PasteFolder()

        ' 0 means the user picked no folder, so nothing is copied.
        If nParent = 0 Then Return

        ' The view is redrawn only when _CopyReport returns a positive value.
        If oReport._CopyReport(gClipboard(1), nParent) > 0 Then oUI._RefreshView(Me)
    End Sub

    Private Sub mnuReportRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportRename.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        ' The typed name is saved by lsvWindow_AfterLabelEdit.
        lsvWindow.SelectedItems(0).BeginEdit()
    End Sub

    Private Sub mnuReportDisable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportDisable.Click
        ToggleStatus("ScheduleAttr", "ReportID")
    End Sub

    ''' <summary>
    ''' MenuItem7 shares this handler.
    ''' </summary>
    Private Sub mnuReportSingle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportSingle.Click, MenuItem7.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oT As New clsMarsThreading

        ' xReportID must be set before PreviewReport runs.
        oT.xReportID = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        oT.PreviewReport()
    End Sub

    ''' <summary>
    ''' Runs the schedule now, as a dynamic, bursting or plain single schedule by its report's flags.
    ''' </summary>
    Private Sub mnuSingleExecute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSingleExecute.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oT As New clsMarsThreading
        Dim oRs As ADODB.Recordset

        oT.xReportID = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        ' Null flags count as 0; Dynamic is tested first, so a report with both flags set to 1
        ' runs as dynamic.
        oRs = _RunParams(Nothing, "SELECT Dynamic, Bursting FROM ReportAttr WHERE ReportID = ?", oT.xReportID)

        ' A report with no ReportAttr row still runs as a plain single schedule.
        If oRs.EOF = True Then
            oT.SingleScheduleThread()
        ElseIf IsNull(oRs(0).Value, 0) = 1 Then
            oT.DynamicScheduleThread()
        ElseIf IsNull(oRs(1).Value, 0) = 1 Then
            oT.BurstingScheduleThread()
        Else
            oT.SingleScheduleThread()
        End If
    End Sub

    Private Sub mnuReportDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportDelete.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Passes 0 as the second argument, where the packed-report delete passes the package
            ' ID.
            oUI._DeleteReport(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"), 0)
            ' Only the list row is removed; the rest of the window is not relisted.
            lsvWindow.SelectedItems(0).Remove()
        End If
    End Sub

    Private Sub mnuReportProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportProperties.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oSched As New frmSingleProp
        oSched.EditSchedule(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
    End Sub
#End Region

#Region "Packages"
    Private Sub mnuPackageAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageAdd.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        ' The package ID comes from the list item here; MenuItem1 takes it from the tree node
        ' instead.
        AddPackageReport(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
    End Sub

    Private Sub mnuPackageDisable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageDisable.Click
        ToggleStatus("ScheduleAttr", "PackID")
    End Sub

    Private Sub mnuPackageRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageRename.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        lsvWindow.SelectedItems(0).BeginEdit()
    End Sub

    Private Sub mnuPackageOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageOpen.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        OpenItem(lsvWindow.SelectedItems(0))
    End Sub

    Private Sub mnuPackageExecute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageExecute.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oT As New clsMarsThreading

        ' xPackID must be set before PackageScheduleThread runs.
        oT.xPackID = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        oT.PackageScheduleThread()
    End Sub

    Private Sub mnuPackageDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageDelete.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' package?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            oUI._DeletePackage(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
            lsvWindow.SelectedItems(0).Remove()
            ' Unlike a report delete, a package delete also redraws the whole window.
            oUI._RefreshView(Me)
        End If
    End Sub

    Private Sub mnuPackageProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackageProperties.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oPack As New frmPackageProp
        oPack.EditPackage(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
    End Sub
#End Region

#Region "Packed reports"
    ''' <summary>
    ''' The packed-report menu acts in an open package: the package is the node selected in the tree.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Inside an open package the list shows packed reports, so the package is the selected
        ' tree node; this assumes a node is selected.
        AddPackageReport(GetDelimitedWord(tvFolders.SelectedNode.Tag, 2, ":"))
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        lsvWindow.SelectedItems(0).BeginEdit()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' report from the package?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The second argument is the package ID from the selected tree node, so the report is
            ' removed from that package.
            oUI._DeleteReport(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"), GetDelimitedWord(tvFolders.SelectedNode.Tag, 2, ":"))
            lsvWindow.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' Also reached by double-clicking a packed report.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oRep As New frmPackedReport
        oRep._EditReport(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
    End Sub
#End Region

#Region "Folders"
    Private Sub mnuFolderOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolderOpen.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        OpenItem(lsvWindow.SelectedItems(0))
    End Sub

    Private Sub mnuFolderMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolderMove.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        oUI._MoveFolder(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
        ' The window is redrawn so the moved folder shows in its new place.
        oUI._RefreshView(Me)
    End Sub

    Private Sub mnuFolderRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolderRename.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        lsvWindow.SelectedItems(0).BeginEdit()
    End Sub

    Private Sub mnuFolderDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFolderDelete.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' folder? All contents will be lost.", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' No list row is removed here; _RefreshView rebuilds the list instead.
            oUI._DeleteFolder(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
            oUI._RefreshView(Me)
        End If
    End Sub
#End Region

#Region "Automation schedules"
    Private Sub mnuAutoCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoCopy.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        ' Marks the clipboard for mnuAutoPaste, which ignores any other kind.
        gClipboard(0) = "Automation"
        gClipboard(1) = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")

        DotNetBarManager1.GetItem("mAutoPaste", True).Enabled = True
        DotNetBarManager1.GetItem("mDesktopPaste", True).Enabled = True
    End Sub

    ''' <summary>
    ''' CopyAuto asks for the copy's name, opens its properties and redraws the window.
    ''' </summary>
    Private Sub mnuAutoPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoPaste.Click
        If gClipboard(0) <> "Automation" Then Return

        Dim oAuto As New clsMarsAutoSchedule
        Dim nParent As Integer = PasteFolder()

        ' 0 means no folder was picked, so nothing is copied.
        If nParent = 0 Then Return

        oAuto.CopyAuto(gClipboard(1), nParent)
    End Sub

    Private Sub mnuAutoRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoRename.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        lsvWindow.SelectedItems(0).BeginEdit()
    End Sub

    Private Sub mnuAutoStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoStatus.Click
        ' Keyed on AutoID in ScheduleAttr, the same lookup lsvWindow_MouseUp uses to check the
        ' entry.
        ToggleStatus("ScheduleAttr", "AutoID")
    End Sub

    Private Sub mnuAutoExecute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoExecute.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oT As New clsMarsThreading

        ' xAutoID must be set before AutoScheduleThread runs.
        oT.xAutoID = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        oT.AutoScheduleThread()
    End Sub

    Private Sub mnuAutoDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoDelete.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' automation schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            oUI._DeleteAutoSchedule(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
            lsvWindow.SelectedItems(0).Remove()
        End If
    End Sub

    Private Sub mnuAutoProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAutoProperties.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oAuto As New frmAutoProp
        oAuto.EditSchedule(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":"))
    End Sub
#End Region

#Region "Helpers"
    ''' <summary>
    ''' Selects the tree node of a listed folder or package, which lists what it holds; a folder the
    ''' tree doesn't show is listed directly.
    ''' </summary>
    Private Sub OpenItem(ByVal oItem As ListViewItem)
        Dim sTag As String = oItem.Tag

        ' When _FindNode selects the matching node, that node's AfterSelect fills the list.
        oUI._FindNode(sTag, tvFolders)

        ' Not finding the Tag among the tree's nodes leaves another node, or none, selected;
        ' folders are then listed directly, and packages do nothing.
        If tvFolders.SelectedNode Is Nothing OrElse tvFolders.SelectedNode.Tag <> sTag Then
            If sTag.ToLower.StartsWith("folder") Then oUI._OpenWindow(GetDelimitedWord(sTag, 2, ":"), lsvWindow)
        End If
    End Sub

    ''' <summary>
    ''' Opens the package's properties on its reports, where reports are added.
    ''' </summary>
    Private Sub AddPackageReport(ByVal nPackID As Integer)
        Dim oPack As New frmPackageProp

        ' Shows the reports group, titled "Reports", before EditPackage opens the form.
        oPack.grpReports.BringToFront()
        oPack.Label1.Text = "Reports"
        oPack.EditPackage(nPackID)

        ' Redraws once EditPackage returns, so newly added reports show.
        oUI._RefreshView(Me)
    End Sub

    ''' <summary>
    ''' The folder a pasted schedule goes into: the folder selected in the tree, else one the user
    ''' picks; 0 when none is picked.
    ''' </summary>
    Private Function PasteFolder() As Integer
        ' A selected folder is the target; with the Desktop, a package or no node selected, the
        ' user is asked to pick one.
        If tvFolders.SelectedNode IsNot Nothing AndAlso GetDelimitedWord(tvFolders.SelectedNode.Tag, 1, ":").ToLower = "folder" Then
            Return GetDelimitedWord(tvFolders.SelectedNode.Tag, 2, ":")
        End If

        Dim oFolder As New frmFolders
        Dim sFolder() As String = oFolder._GetFolder("Please select the folder")

        ' An array that is Nothing or has an empty first element means the picker was cancelled.
        If sFolder Is Nothing OrElse sFolder(0).Length = 0 Then Return 0

        ' The second element holds the chosen folder's ID, converted to Integer on return.
        Return sFolder(1)
    End Function

    ''' <summary>
    ''' Whether the schedule with the ID given in the key column is enabled (Status 1).
    ''' </summary>
    Private Function IsEnabled(ByVal sTable As String, ByVal sColumn As String, ByVal nID As Integer) As Boolean
        ' Table and column names are joined into the SQL text from the callers' literals; only the
        ' ID is a parameter.
        Dim oRs As ADODB.Recordset = _RunParams(Nothing, "SELECT Status FROM " & sTable & " WHERE " & sColumn & " = ?", nID)

        ' A missing row or a Null Status gives False, so such a schedule counts as disabled.
        IsEnabled = oRs.EOF = False AndAlso IsNull(oRs(0).Value, 0) = 1
        oRs.Close()
    End Function

    ''' <summary>
    ''' Disables the selected schedule when it is enabled and enables it otherwise, recording when,
    ''' then redraws the window.
    ''' </summary>
    Private Sub ToggleStatus(ByVal sTable As String, ByVal sColumn As String)
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        ' Status 1 writes 0, and any other status writes 1.
        Dim nStatus As Integer = IIf(IsEnabled(sTable, sColumn, nID), 0, 1)

        ' DisabledDate is written for both directions, enabling as well as disabling.
        _WriteParams("UPDATE " & sTable & " SET Status = ?, DisabledDate = ? WHERE " & sColumn & " = ?", nStatus, ConDateTime(Date.Now), nID)

        oUI._RefreshView(Me)
    End Sub

    ''' <summary>
    ''' Checks a status entry, in the window's menu and the bar's, when the schedule is enabled, so
    ''' its click handler disables it.
    ''' </summary>
    Private Sub ShowStatus(ByVal oMenuItem As MenuItem, ByVal sBarItem As String, ByVal Enabled As Boolean)
        Dim oBarItem As ButtonItem = DotNetBarManager1.GetItem(sBarItem, True)

        ' Both the WinForms entry and the bar entry get the same check state.
        oMenuItem.Checked = Enabled
        oBarItem.Checked = Enabled
    End Sub

    ''' <summary>
    ''' Saves a new name for the folder, schedule, packed report or smart folder a Tag names.
    ''' </summary>
    Private Function RenameItem(ByVal sTag As String, ByVal sName As String) As Boolean
        Dim sTable, sColumn, sKeyColumn As String

        ' Reports and packed reports both rename their ReportAttr row; any other kind, such as
        ' "Desktop:0", returns False and so cancels the label edit.
        Select Case GetDelimitedWord(sTag, 1, ":").ToLower
            Case "folder"
                sTable = "Folders" : sColumn = "FolderName" : sKeyColumn = "FolderID"
            Case "report", "packed report"
                sTable = "ReportAttr" : sColumn = "ReportTitle" : sKeyColumn = "ReportID"
            Case "package"
                sTable = "PackageAttr" : sColumn = "PackageName" : sKeyColumn = "PackID"
            Case "automation"
                sTable = "AutomationAttr" : sColumn = "AutoName" : sKeyColumn = "AutoID"
            Case "event"
                sTable = "EventAttr" : sColumn = "EventName" : sKeyColumn = "EventID"
            Case "smartfolder"
                sTable = "SmartFolders" : sColumn = "SmartName" : sKeyColumn = "SmartID"
            Case Else
                Return False
        End Select

        ' The result of _WriteParams is returned; the AfterLabelEdit handlers cancel the edit when
        ' it is False.
        Return _WriteParams("UPDATE " & sTable & " SET " & sColumn & " = ? WHERE " & sKeyColumn & " = ?", sName, CInt(GetDelimitedWord(sTag, 2, ":")))
    End Function
#End Region
End Class
