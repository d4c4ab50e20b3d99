Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles three kinds of drop: tree nodes (folders and packages get a new parent), Explorer
	''' files (moved into the directory held in the target's Tag), and list view items (several item
	''' types get a new parent).
	''' </summary>
	Private Sub tvFolders_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles tvFolders.DragDrop

		Dim oData As New clsMarsData
		Dim oNode As TreeNode
		Dim oPoint As Point
		Dim nSourceID As Integer
		Dim oSourceNode As TreeNode
		Dim nParentID As Integer
		Dim sParentType As String
		Dim sSourceType As String
		Dim sSQL As String

		Try
			oPoint = New Point(e.X, e.Y)
			' e.X and e.Y are screen coordinates, so they must be converted to client coordinates
			' before GetNodeAt can use them.
			oPoint = tvFolders.PointToClient(oPoint)
			oNode = tvFolders.GetNodeAt(oPoint)

			' Dropping on empty space changes nothing, but the cleanup after the Try block still
			' runs.
			If oNode Is Nothing Then Exit Try

			If e.Data.GetDataPresent(GetType(TreeNode)) = True Then
				oSourceNode = e.Data.GetData(GetType(TreeNode))

				' Tags have the form "type:id", so "folder:12" gives type "folder" and ID 12; a
				' tag with no colon throws and is reported by the Catch.
				sSourceType = oSourceNode.Tag.Split(":")(0)

				nSourceID = oSourceNode.Tag.Split(":")(1)

				Dim sName As String = oSourceNode.Text

				sParentType = oNode.Tag.split(":")(0)

				' nParentID gets the numeric part of the target's tag, which is the ID written
				' as the new Parent.
				nParentID = oNode.Tag.split(":")(1)

				'see if this is allowed within the sys
				If oUI._IsNotChild(nSourceID, nParentID) = False Then
					' When _IsNotChild returns False, the move is dropped and the view is rebuilt.
					Me.ResetTreeviewNodeColor()
					oUI._RefreshView(Me)
					Exit Sub
				End If

				' The right-hand side parses as (type = "folder") = False, so only folders may
				' land on a node whose text is "desktop".
				If oNode.Text.ToLower = "desktop" And sSourceType.ToLower = "folder" = False Then
					Exit Sub
				End If

				If sSourceType.ToLower = "folder" = False And sParentType.ToLower = "desktop" Then
					Exit Sub
				End If

				Select Case sSourceType.ToLower
					Case "folder"
						' A folder may land only on a folder or the desktop; one dropped on a node
						' with its own ID is ignored rather than made its own parent.
						If nSourceID = nParentID OrElse (sParentType.ToLower <> "folder" And sParentType.ToLower <> "desktop") Then
							ResetTreeviewNodeColor(oNode)
							oUI._RefreshView(Me)
							Exit Sub
						End If
						' For example, folder 7 dropped on "folder:3" gives "UPDATE Folders SET
						' Parent =3 WHERE FolderID =7".
						sSQL = "UPDATE Folders SET Parent =" & nParentID _
						& " WHERE FolderID =" & nSourceID
					Case "package"
						' A package may land only on a folder, which also refuses a drop on itself.
						If sParentType.ToLower <> "folder" Then
							ResetTreeviewNodeColor(oNode)
							oUI._RefreshView(Me)
							Exit Sub
						End If

						sSQL = "UPDATE PackageAttr SET Parent =" & nParentID _
						& " WHERE PackID =" & nSourceID
					' Tree nodes of any other type cannot be moved by dragging in the tree.
					Case Else
						ResetTreeviewNodeColor(oNode)
						oUI._RefreshView(Me)
						Exit Sub
				End Select

				' The tree is rebuilt only after a successful write, and the moved item is then
				' found by its text starting from the first root.
				If oData._WriteData(sSQL, True, False) = True Then

					ResetTreeviewNodeColor()
					oUI._RefreshView(Me)
					oUI._FindNode(sName, tvFolders, tvFolders.Nodes(0))
				End If


			ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
				Dim sName() As String = e.Data.GetData(DataFormats.FileDrop)
				Dim s As String
				Dim file As String

				For Each s In sName
					' Here the whole target Tag is used as a directory path: Tag "C:\Out" with
					' source "D:\a.pdf" gives "C:\Out\a.pdf".
					file = CStr(oNode.Tag) & Path.DirectorySeparatorChar & Path.GetFileName(s)

					' An existing file is never overwritten; it is skipped with a message.
					If IO.File.Exists(file) = True Then
						MsgBox(Path.GetFileName(file) & " already exists. Ignoring.", MsgBoxStyle.Information, _
						"File Already Exists")
					Else
						' If a move fails, the Catch ends the loop, so the remaining files stay
						' where they were.
						System.IO.File.Move(s, file)
					End If
				Next
			ElseIf e.Data.GetDataPresent(GetType(ListViewItem)) = True Then
				'This is a listview item
				Dim lsv As ListViewItem = e.Data.GetData(GetType(ListViewItem))

				sParentType = oNode.Tag.Split(":")(0)

				nParentID = oNode.Tag.Split(":")(1)

				sSourceType = lsv.Tag.Split(":")(0)
				nSourceID = lsv.Tag.Split(":")(1)

				'see if this is allowed within the sys
				If oUI._IsNotChild(nSourceID, nParentID) = False Then
					Me.ResetTreeviewNodeColor()
					oUI._RefreshView(Me)
					Exit Sub
				End If

				' List items may land only on folder or desktop nodes.
				If sParentType.ToLower = "folder" = False And sParentType.ToLower = "desktop" = False Then
					Me.ResetTreeviewNodeColor()
					oUI._RefreshView(Me)
					Exit Sub
				End If

				If sParentType.ToLower = "desktop" And sSourceType <> "folder" Then
					Me.ResetTreeviewNodeColor()
					oUI._RefreshView(Me)
					Exit Sub
				End If

				Select Case sSourceType.ToLower
					Case "folder"
						If nSourceID = nParentID Then
							Me.ResetTreeviewNodeColor()
							oUI._RefreshView(Me)
							Exit Sub
						End If
						sSQL = "UPDATE Folders SET Parent =" & nParentID _
						& " WHERE FolderID =" & nSourceID
					Case "report"
						sSQL = "UPDATE ReportAttr SET Parent =" & nParentID _
						& " WHERE ReportID =" & nSourceID
					Case "package"
						sSQL = "UPDATE PackageAttr SET Parent =" & nParentID _
					& " WHERE PackID =" & nSourceID
					Case "event"
						sSQL = "UPDATE EventAttr SET Parent =" & nParentID _
						& " WHERE EventID =" & nSourceID
					Case "automation"
						sSQL = "UPDATE AutomationAttr SET Parent =" & nParentID _
						& " WHERE AutoID =" & nSourceID
					' Exit Sub skips the cleanup after the Try block, so the colour reset happens
					' here.
					Case Else
						Me.ResetTreeviewNodeColor()
						Exit Sub
				End Select

				' On a successful write the view is refreshed but no node is searched for.
				If oData._WriteData(sSQL, True, False) = True Then
					oUI._RefreshView(Me)
				End If
			End If

		Catch ex As Exception
			' Any failure, such as a non-numeric ID in a tag, is reported with the method name and
			' the line number taken from the stack trace.
			_ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
		End Try

		' Runs after normal completion, Exit Try or a caught error, but never after Exit Sub; it
		' selects again the node saved in DragEnter.
		Me.ResetTreeviewNodeColor()
		If m_node IsNot Nothing Then oUI._FindNode(m_node.Text, tvFolders, Nothing)
	End Sub

	''' <summary>
	''' Scrolls the tree while dragging and highlights the node under the pointer as the drop
	''' target.
	''' </summary>
	Private Sub tvFolders_DragOver(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles tvFolders.DragOver

		If TypeOf sender Is TreeView = True Then
			Dim MyTreeView As TreeView = CType(sender, Global.System.Windows.Forms.TreeView)
			With MyTreeView

				Dim ptClient As Point = .PointToClient(New Point(e.X, e.Y))
				Dim intHeightFromBottom As Integer
				' With Height 200 and pointer Y 150 the result is 50, which is the lower half, so
				' the next visible node is scrolled into view; at Y 30 it is 170, so the previous
				' node is scrolled into view.
				intHeightFromBottom = .Height - ptClient.Y

				' A pointer exactly at mid-height scrolls neither way.
				If intHeightFromBottom < (.Height / 2.0) And intHeightFromBottom > 0 Then
					Dim nodCurrent As TreeNode
					nodCurrent = .GetNodeAt(ptClient.X, ptClient.Y)
					If nodCurrent IsNot Nothing AndAlso nodCurrent.NextVisibleNode IsNot Nothing Then
						nodCurrent.NextVisibleNode.EnsureVisible()
					End If
				End If

				If intHeightFromBottom > (.Height / 2.0) And intHeightFromBottom < .Height Then
					Dim nodCurrent As TreeNode
					nodCurrent = .GetNodeAt(ptClient.X, ptClient.Y)
					If nodCurrent IsNot Nothing AndAlso nodCurrent.PrevVisibleNode IsNot Nothing Then
						nodCurrent.PrevVisibleNode.EnsureVisible()
					End If
				End If

				Dim TargetPoint As Point = _
   MyTreeView.PointToClient(New Point(e.X, e.Y))
				Dim TargetNode As TreeNode = _
   MyTreeView.GetNodeAt(TargetPoint)

				' Colours are repainted only when the hovered node is not already highlighted; the
				' old highlight is cleared from the expanded nodes under the first root.
				If TargetNode IsNot Nothing AndAlso Not TargetNode.BackColor.Equals(SystemColors.Highlight) Then
					ResetTreeviewNodeColor(.Nodes(0))
					TargetNode.BackColor = SystemColors.Highlight
					TargetNode.ForeColor = SystemColors.HighlightText
				End If
			End With
		End If
	End Sub

	Private Sub tvFolders_DragEnter(ByVal sender As Object, _
	ByVal e As System.Windows.Forms.DragEventArgs) _
	Handles tvFolders.DragEnter
		' Clearing the selection leaves the DragOver highlight as the only marker of the drop
		' target.
		m_node = tvFolders.SelectedNode
		If m_node IsNot Nothing Then Console.WriteLine(m_node.Text)
		tvFolders.SelectedNode = Nothing

		' Tree nodes and list items are moved, files are shown as a copy, and any other data is
		' refused.
		If e.Data.GetDataPresent(GetType(TreeNode)) = True Then
			e.Effect = DragDropEffects.Move
		ElseIf e.Data.GetDataPresent(GetType(ListViewItem)) = True Then
			e.Effect = DragDropEffects.Move
		ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
			e.Effect = DragDropEffects.Copy
		Else
			e.Effect = DragDropEffects.None
		End If
	End Sub

	Private Sub tvFolders_ItemDrag(ByVal sender As Object, _
	ByVal e As System.Windows.Forms.ItemDragEventArgs) _
	Handles tvFolders.ItemDrag

		' The TreeNode itself is the drag data, which DragDrop reads back with
		' GetData(GetType(TreeNode)).
		DoDragDrop(e.Item, DragDropEffects.Move)
	End Sub

	''' <summary>
	''' Given a node, clears colours on it and on its expanded descendants; collapsed branches are
	''' skipped because DragOver can only highlight visible nodes. Given no node, clears only the
	''' top-level nodes. Errors are ignored.
	''' </summary>
	Private Sub ResetTreeviewNodeColor(Optional ByVal node As TreeNode = Nothing)
		Try

			If node IsNot Nothing Then
				Dim i As TreeNode

				If node.BackColor.Equals(Color.Empty) = False Then
					node.BackColor = Color.Empty
					node.ForeColor = Color.Empty
				End If

				If node.FirstNode IsNot Nothing AndAlso node.IsExpanded Then
					For Each i In node.Nodes
						If i.BackColor.Equals(Color.Empty) = False Then
							i.BackColor = Color.Empty
							i.ForeColor = Color.Empty
						End If

						If i.FirstNode IsNot Nothing AndAlso i.IsExpanded Then
							Me.ResetTreeviewNodeColor(i)
						End If
					Next
				End If
			Else
				For Each i2 As TreeNode In Me.tvFolders.Nodes
					i2.BackColor = Color.Empty
					i2.ForeColor = Color.Empty
				Next
			End If
		Catch : End Try
	End Sub

	Private Sub tvFolders_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
	Handles tvFolders.DragLeave
		' Leaving the tree removes the drop-target highlight.
		Me.ResetTreeviewNodeColor()
	End Sub

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        Me.SaveColumnData()
    End Sub

    ''' <summary>
    ''' The last column layout written, so the timer writes only when the user has changed it.
    ''' </summary>
    Dim sColumnData As String = ""

    ''' <summary>
    ''' Keeps the list's column layout beside the window's size: each column as
    ''' "caption|position|width", joined by ";". The captions are the UserColumns captions (plus
    ''' Name), so a layout is restored onto whichever columns of it a view shows.
    ''' </summary>
    Public Sub SaveColumnData()
        Dim sData As String = ""

        Try
            For Each oCol As ColumnHeader In lsvWindow.Columns
                sData &= oCol.Text.Replace("> ", "").Replace("< ", "") & "|" & oCol.DisplayIndex & "|" & oCol.Width & ";"
            Next

            If sData.Length = 0 Or sData = sColumnData Then Return

            oUI._SaveRegistry(Registry.LocalMachine, sKey, "frmWindowColumns", sData)

            sColumnData = sData
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Puts back the saved position and width of each column whose caption the saved layout holds.
    ''' </summary>
    Public Sub RestoreColumnData()
        Dim sData As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "frmWindowColumns", "")

        For Each sEntry As String In sData.Split(";")
            If sEntry.Split("|").Length = 3 Then
                For Each oCol As ColumnHeader In lsvWindow.Columns
                    If oCol.Text = sEntry.Split("|")(0) Then
                        Try
                            oCol.Width = sEntry.Split("|")(2)
                            oCol.DisplayIndex = Math.Min(CInt(sEntry.Split("|")(1)), lsvWindow.Columns.Count - 1)
                        Catch
                        End Try
                    End If
                Next
            End If
        Next

        sColumnData = sData
    End Sub

	Private Sub frmWindow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		Try
			' Resizes that happen while the form is hidden are not saved.
			If Me.Visible = False Then Return
			' Stored as "width,height", for example "800,600", under the value name frmWindow.
			oUI._SaveRegistry(Registry.LocalMachine, sKey, "frmWindow", Me.Width & "," & Me.Height)
		Catch
		End Try
	End Sub

	Private Sub tvSystemFolders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvSystemFolders.AfterSelect
		Dim nFolderID As Integer
		Dim optUI As New clsMarsUI

		If tvSystemFolders.SelectedNode Is Nothing Then
			'do nothing
		Else
			' System folder tags also have the form "type:id"; the ID decides what
			' _ViewSystemFolder shows in lsvWindow.
			nFolderID = tvSystemFolders.SelectedNode.Tag.Split(":")(1)
			optUI._ViewSystemFolder(nFolderID, Me.lsvWindow)
		End If
	End Sub

	Private Sub mnuPackedStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPackedStatus.Click
		Dim nID As Integer
		Dim nStatus As Integer
		Dim oData As New clsMarsData
		' The ID is the second colon-separated field of the first selected item's tag, so a
		' selection must exist.
		If Me.lsvWindow.SelectedItems.Count = 0 Then Return
		nID = GetDelimitedWord(Me.lsvWindow.SelectedItems(0).Tag, 2, ":")
		Dim oItem As DevComponents.DotNetBar.ButtonItem = DotNetBarManager1.GetItem("mPackedStatus", True)
		Dim oLsv As ListViewItem = Me.lsvWindow.SelectedItems(0)
		Dim sSQL As String

		If oItem Is Nothing Then Return

		' If the menu item is unchecked, the report is enabled (Status 1, image 1); if checked, it
		' is disabled (Status 0, image 3). The check mark itself is not changed here.
		If oItem.Checked = False Then
			nStatus = 1
			oLsv.ImageIndex = 1
		ElseIf oItem.Checked = True Then
			nStatus = 0
			oLsv.ImageIndex = 3
		End If

		' DisabledDate is set to now both when enabling and when disabling.
		sSQL = "UPDATE PackagedReportAttr SET Status = " & nStatus & _
		",DisabledDate = '" & ConDateTime(Date.Now) & "' WHERE ReportID = " & nID


		' The write's result is ignored, so the item's icon keeps its new state even if the update
		' fails.
		oData._WriteData(sSQL, True, False)


		' Refreshes the window at index nWindowCurrent in MarsGlobal.oWindow, which need not be
		' this form.
		oUI._RefreshView(MarsGlobal.oWindow(MarsGlobal.nWindowCurrent))
	End Sub
End Class
