Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports DevComponents.DotNetBar

Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form
#Region "Declarations"
#End Region

    ''' <summary>
    ''' The node Tag holds a kind and an ID separated by a colon, for example "smartfolder:5", which
    ''' opens smart folder 5 into the list; kinds other than smartfolder and systemfolder leave the
    ''' list unchanged.
    ''' </summary>
    Private Sub tvSmartFolders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSmartFolders.AfterSelect
        Dim sKey As String = Convert.ToString(tvSmartFolders.SelectedNode.Tag)
        Dim sValue() As String = sKey.Split(":")
        Dim nKey As Integer = sValue(1)
        Dim sParent As String = tvSmartFolders.SelectedNode.Tag.SPlit(":")(0)
        Dim oUI As New clsMarsUI

        Select Case sParent.ToLower
            Case "smartfolder"
                oUI._OpenSmartFolder(nKey, lsvWindow)
            Case "systemfolder"
                oUI._ViewSystemFolder(nKey, lsvWindow)

        End Select
    End Sub

    Private Sub mnuEventCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventCopy.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        Dim nID As Integer = lsvWindow.SelectedItems(0).Tag.Split(":")(1)
        Dim oItem As ButtonItem


        ' Slot 0 names the kind of item copied and slot 1 its ID, so the paste handlers can refuse
        ' a clipboard holding another kind.
        gClipboard(0) = "Event"
        gClipboard(1) = nID

        ' The paste entries are enabled in both the event menu and the desktop menu, so either can
        ' paste the copied schedule.
        oItem = DotNetBarManager1.GetItem("mEventPaste", True)
        oItem.Enabled = True

        oItem = DotNetBarManager1.GetItem("mDesktopPaste", True)
        oItem.Enabled = True
    End Sub

    Private Sub mnuEventRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventRename.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return
        lsvWindow.SelectedItems(0).BeginEdit()
    End Sub

    ''' <summary>
    ''' All paste logic, including reading gClipboard, is left to clsMarsEvent.PasteSchedule.
    ''' </summary>
    Private Sub mnuEventPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventPaste.Click
        Dim oEvent As New clsMarsEvent
        oEvent.PasteSchedule()
    End Sub

    ''' <summary>
    ''' The new status is chosen from the current checked state of the mEventStatus toolbar item,
    ''' and the item's image is switched at once, before the database write and refresh.
    ''' </summary>
    Private Sub mnuEventStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventStatus.Click
        Dim status As Boolean = True
        Dim SQL As String
        Dim nStatus As Integer
        If lsvWindow.SelectedItems.Count = 0 Then Return
        Dim nID As Integer = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        Dim oData As New clsMarsData
        Dim oRes As ButtonItem
        Dim oItem As ListViewItem

        oItem = lsvWindow.SelectedItems(0)

        oRes = DotNetBarManager1.GetItem("mEventStatus", True)

        If oRes Is Nothing Then Return

        ' Unchecked gives Status 1 with image 9, checked gives Status 0 with image 10;
        ' DisabledDate is set to now in both cases.
        Select Case oRes.Checked
            Case False
                nStatus = 1
                oItem.ImageIndex = 9
            Case True
                nStatus = 0
                oItem.ImageIndex = 10
        End Select

        SQL = "UPDATE EventAttr SET Status = " & nStatus & _
        ",DisabledDate = '" & _
        ConDateTime(Date.Now) & "' WHERE EventID =" & nID

        oData._WriteData(SQL)

        oUI._RefreshView(Me)
    End Sub

    ''' <summary>
    ''' The confirmed event is deleted through oUI and its row removed directly, without a full
    ''' refresh.
    ''' </summary>
    Private Sub mnuEventDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventDelete.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim EventID As Integer = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
        Dim oEvent As New clsMarsEvent
        Dim ans As DialogResult

        ans = MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' event-based schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ans = Windows.Forms.DialogResult.Yes Then


            oUI._DeleteEvent(EventID)
            lsvWindow.SelectedItems(0).Remove()
        End If
    End Sub

    Private Sub mnuEventProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventProperties.Click
        Dim oSched As New frmEventProp

        ' The empty Catch means that with no selected item, where SelectedItems(0) is out of
        ' range, or when the dialog fails, nothing happens.
        Try
            Dim nID As Integer = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")

            oSched.EditSchedule(nID)
        Catch : End Try
    End Sub

    Private Sub tvSmartFolders_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvSmartFolders.MouseUp

    End Sub

    ''' <summary>
    ''' Delete removes the selected item after a type-specific prompt; Enter opens the property
    ''' dialog that matches the item's type, both read from the first word of the Tag.
    ''' </summary>
    Private Sub lsvWindow_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvWindow.KeyUp
        If lsvWindow.SelectedItems.Count = 0 Then Return

        If e.KeyCode = Keys.Delete Then
            Dim sType As String = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 1, ":").ToLower

            Select Case sType
                Case "report"
                    If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        ' A report is deleted with its ID, passed as a lowercased string, and 0 as
                        ' the second argument; only the row is removed, whereas a package delete
                        ' below also refreshes the whole view.
                        oUI._DeleteReport(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":").ToLower, 0)
                        lsvWindow.SelectedItems(0).Remove()
                    End If
                Case "package"
                    If MessageBox.Show("Delete the '" & lsvWindow.SelectedItems(0).Text & "' package?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        oUI._DeletePackage(GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":").ToLower)
                        lsvWindow.SelectedItems(0).Remove()
                        oUI._RefreshView(Me)
                    End If
                Case "folder"
                    ' Folders, automation and events reuse the menu handlers; the KeyEventArgs is
                    ' accepted where EventArgs is expected because it derives from it.
                    mnuFolderDelete_Click(sender, e)
                Case "automation"
                    mnuAutoDelete_Click(sender, e)
                Case "event"
                    mnuEventDelete_Click(sender, e)
            End Select

        ElseIf e.KeyCode = Keys.Enter Then
            ' Here the Tag is split directly: part 0 is the type, part 1 the numeric ID, so
            ' "package:7" opens package 7 in frmPackageProp.
            Dim nID As Integer = lsvWindow.SelectedItems(0).Tag.Split(":")(1)
            Dim sType = lsvWindow.SelectedItems(0).Tag.Split(":")(0).ToLower

            Select Case sType
                Case "report"
                    Dim oSched As New frmSingleProp

                    oSched.EditSchedule(nID)
                Case "package"
                    Dim oPack As New frmPackageProp

                    oPack.EditPackage(nID)
                Case "event"
                    Dim oSched As New frmEventProp
                    oSched.EditSchedule(nID)
                Case "automation"
                    Dim oAuto As New frmAutoProp

                    oAuto.EditSchedule(nID)
                Case "packaged report"
                    Dim oRep As New frmPackedReport
                    oRep._EditReport(nID)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Clicking the column already sorted ascending switches it to descending; any other click
    ''' sorts ascending. With header "Name", clicks give "&gt; Name", then "&lt; Name", then "&gt;
    ''' Name" again; clicking "Date" next restores "Name" and shows "&gt; Date".
    ''' </summary>
    Private Sub lsvWindow_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsvWindow.ColumnClick
        Dim new_sorting_column As ColumnHeader = lsvWindow.Columns(e.Column)

        Dim sort_order As SortOrder

        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then

                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If

            ' Substring(2) is only reached for a column that was marked by an earlier click, so
            ' the two-character prefix is always present.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column

        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & _
                m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & _
                m_SortingColumn.Text
        End If

        ' A new comparer is built for the clicked column index and direction, and Sort reorders
        ' the items with it.
        lsvWindow.ListViewItemSorter = New ListviewComparer(e.Column, sort_order)

        lsvWindow.Sort()
    End Sub


    Private Sub frmWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Each time this window gains focus its Tag is stored in the shared nWindowCurrent.
        nWindowCurrent = Me.Tag
    End Sub

    Private Sub mnuPackageCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackageCopy.Click
        If lsvWindow.SelectedItems.Count > 0 Then
            gClipboard(0) = "Package"
            gClipboard(1) = GetDelimitedWord(lsvWindow.SelectedItems(0).Tag, 2, ":")
            ' Besides the toolbar items, the form's own package paste menu entry is enabled.
            mnuPackagePaste.Enabled = True

            Dim oItem As ButtonItem

            oItem = DotNetBarManager1.GetItem("mPackPaste", True)
            oItem.Enabled = True
            oItem = DotNetBarManager1.GetItem("mDesktopPaste", True)
            oItem.Enabled = True
        End If
    End Sub

    Private Sub mnuPackagePaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPackagePaste.Click
        ' Pasting is refused unless the last copy was a package.
        If gClipboard(0) <> "Package" Then Return

        Dim oPack As New clsMarsReport
        Dim nNewID As Integer
        Dim nParent As Integer

        ' If the folder tree's selected node is a folder, its ID is used; any other node makes the
        ' user pick a folder, and element 1 of the returned array is taken as the ID.
        Select Case tvFolders.SelectedNode.Tag.SPlit(":")(0).ToString.ToLower
            Case "folder"
                nParent = GetDelimitedWord(tvFolders.SelectedNode.Tag, 2, ":")
            Case Else
                Dim oFolder As New frmFolders
                Dim sFolder() As String

                sFolder = oFolder._GetFolder("Please select the folder")

                nParent = sFolder(1)
        End Select

        ' _CopyPackage returns the new package's ID; only a positive value is treated as success
        ' and opens the copy for editing.
        nNewID = oPack._CopyPackage(gClipboard(1), nParent)

        '//select the new package


        If nNewID > 0 Then
            Dim oPackProp As New frmPackageProp

            oPackProp.grpReports.BringToFront()
            oPackProp.Label1.Text = "Reports"

            oPackProp.EditPackage(nNewID)

            oUI._RefreshView(Me)
        End If
    End Sub

    ''' <summary>
    ''' Conversion order matters: an embedded-email check, a unique name, then a package row,
    ''' report, schedule, packaged-report and destination updates; any failed write jumps to
    ''' ErrorHandler.
    ''' </summary>
    Private Sub mnuToPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToPackage.Click
        If lsvWindow.SelectedItems.Count = 0 Then Return

        Dim oData As New clsMarsData
        Dim nPackID As Long
        Dim nReportID As Integer
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oUI As New clsMarsUI

        ' The package ID is allocated before any write so that the rollback can find every row
        ' tied to it.
        nPackID = oData._CreateDataID

        nReportID = lsvWindow.SelectedItems(0).Tag.Split(":")(1)
        Dim sName As String = lsvWindow.SelectedItems(0).Text
        Dim sFields As String
        Dim sValues As String
        Dim sWhere As String
        Dim sOldTitle As String = Nothing

        sWhere = " WHERE ReportID =" & nReportID

        SQL = "SELECT d.Embed FROM DestinationAttr d INNER JOIN ReportAttr r ON d.ReportID = r.ReportID WHERE r.ReportID = " & _
        nReportID & " AND DestinationType = 'Email'"

        oRs = oData._GetData(SQL)

        ' Any Email destination of this report with Embed = 1 blocks the conversion before
        ' anything is written.
        If oRs Is Nothing = False Then
            Do While oRs.EOF = False
                If oRs.Fields(0).Value = 1 Then
                    MessageBox.Show("You cannot convert this schedule to a package as the report is embeded in an email. Please remove this property and then try again", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    oRs.Close()
                    Return
                End If

                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        '//check for duplicate package name exits
        While oData._IsDuplicate("PackageAttr", "PackageName", sName, True) = True

            ' The prompt repeats until the name is unique; Cancel or an empty entry returns an
            ' empty string and aborts with no changes made.
            sName = InputBox("A package with the provided name already exists. Please provide a name for the package.", Application.ProductName)

            If sName.Length = 0 Then Return
        End While

        oRs = oData._GetData("SELECT ReportTitle FROM ReportAttr" & sWhere)

        If oRs Is Nothing = False Then
            If oRs.EOF = False Then sOldTitle = Convert.ToString(oRs.Fields(0).Value)
            oRs.Close()
        End If

        oUI._BusyProgress(10, "Creating Package...")

        sFields = "PackID,PackageName,Parent,Retry,AssumeFail,CheckBlank,Owner,FailOnOne"

        ' Parent, Retry, AssumeFail and CheckBlank are unquoted column names, so the new package
        ' row copies them from the report's ReportAttr row; only the ID, name, owner and FailOnOne
        ' are literals.
        sValues = nPackID & ",'" & SQLPrepare(sName) & "',Parent,Retry,AssumeFail,CheckBlank,'" & _
        SQLPrepare(gUser) & "',0"

        SQL = "INSERT INTO PackageAttr (" & sFields & ") SELECT " & sValues & _
        " FROM ReportAttr " & sWhere

        If oData._WriteData(SQL) = False Then GoTo ErrorHandler

        oUI._BusyProgress(30, "Updating report attributes")

        ' The report title gets a "1:" prefix and the report is linked to the new package.
        SQL = "UPDATE ReportAttr SET ReportTitle = '1:" & SQLPrepare(sName) & "', PackID =" & nPackID & sWhere

        If oData._WriteData(SQL) = False Then GoTo ErrorHandler

        oUI._BusyProgress(50, "Updating schedule attributes")

        ' The schedule now belongs only to the package, with ReportID cleared, so the rollback has
        ' to find it by PackID rather than by report.
        SQL = "UPDATE ScheduleAttr SET ReportID =0, PackID = " & nPackID & sWhere

        If oData._WriteData(SQL) = False Then GoTo ErrorHandler

        oUI._BusyProgress(70, "Creating package attributes")

        sFields = "AttrID,PackID,ReportID,OutputFormat,CustomExt,AppendDateTime,DateTimeFormat,CustomName"

        sValues = oData._CreateDataID & "," & nPackID & "," & nReportID & ",OutputFormat,CustomExt,AppendDateTime,DateTimeFormat,CustomName"

        ' TOP 1 creates a single PackagedReportAttr row from the first matching destination, even
        ' if the report has several.
        SQL = "INSERT INTO PackagedReportAttr (" & sFields & ") SELECT TOP 1 " & sValues & " FROM DestinationAttr " & sWhere

        If oData._WriteData(SQL) = False Then GoTo ErrorHandler

        oUI._BusyProgress(80, "Updating destination attributes")

        ' This must come after the INSERT above, because clearing ReportID here would leave the
        ' ReportID filter matching no destination rows.
        SQL = "UPDATE DestinationAttr SET OutputFormat = 'Package', ReportID =0, PackID =" & nPackID & sWhere

        If oData._WriteData(SQL) = False Then GoTo ErrorHandler

        oUI._BusyProgress(95, "Cleaning up")

        oUI._RefreshView(Me)
        oUI._BusyProgress(0, "Ready", True)

        Return

' Every undo is keyed by nPackID or nReportID, so statements for steps that never ran match no
' rows; the same sequence works whichever write failed.
ErrorHandler:
        '//Something went wrong so we undo eveything we have done - thank god we have a DB
        oData._WriteData("DELETE FROM PackageAttr WHERE PackID =" & nPackID)
        oData._WriteData("UPDATE ReportAttr SET PackID =0 WHERE ReportID =" & nReportID)
        If sOldTitle IsNot Nothing Then _WriteParams("UPDATE ReportAttr SET ReportTitle = ? WHERE ReportID = ?", sOldTitle, nReportID)
        oData._WriteData("UPDATE ScheduleAttr SET PackID =0, ReportID =" & nReportID & " WHERE PackID = " & nPackID)

        oData._WriteData("DELETE FROM PackagedReportAttr WHERE PackID = " & nPackID)
        oData._WriteData("UPDATE DestinationAttr SET PackID =0, ReportID = " & nReportID & " WHERE PackID = " & nPackID)

        oUI._BusyProgress(0, "Ready", True)
    End Sub
End Class
