' A property dialog for one event-based schedule. EditSchedule is the entry point: it loads the
' event's EventAttr row into the General and Condition panels, fills lsvSchedules from
' EventSchedule, and then shows the form modally. The navigation links only swap which group panel
' is in front and keep Label1's caption in step. cmdApply_Click checks the panels in order
' (General, Condition, Schedules), updates EventAttr, rebuilds the EventSchedule rows from the
' list, and renames the cached-data folder when the name changes. cmdApply.Enabled serves as the
' unsaved-changes flag: edits turn it on, a successful apply turns it off, and cmdOK_Click reads
' it to decide whether to close.
Imports DevExpress.XtraNavBar
Public Class frmEventProp
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Error provider for controls that belong to this form itself. Most condition fields report
    ''' through UcEvents' own provider instead.
    ''' </summary>
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' Set by txtName_TextChanged. It also becomes True when EditSchedule fills txtName, not only
    ''' when the user types.
    ''' </summary>
    Dim NameChange As Boolean = False

    ''' <summary>
    ''' Each navigation handler brings its group panel to the front and sets the header caption to
    ''' match. No data is reloaded, except on the History link.
    ''' </summary>
    Private Sub NavBarItem1_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem1.LinkClicked
        grpGeneral.BringToFront()
        Label1.Text = "General"
    End Sub

    Private Sub NavBarItem2_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem2.LinkClicked
        grpCondition.BringToFront()
        Label1.Text = "Condition"
    End Sub

    Private Sub NavBarItem6_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem6.LinkClicked
        grpSchedules.BringToFront()
        Label1.Text = "Schedules"
    End Sub

    Private Sub NavBarItem7_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem7.LinkClicked
        grpHistory.BringToFront()
        Label1.Text = "History"

        ' Rebuilds tvHistory for the event whose ID is in txtID, in ascending order, every time
        ' the History panel is opened.
        Dim oEvt As New clsMarsEvent

        oEvt.DrawEventHistory(Me.tvHistory, txtID.Text, "ASC", False)
    End Sub

    Private Sub frmEventProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grpGeneral.BringToFront()

        FormatForWinXP(Me)

        Dim oUI As New clsMarsUI
        ' Fills tvFolders, then selects and expands the first root. This means cmdAdd always has a
        ' selected node to start from.
        oUI._BuildTree(Me.tvFolders, True, True)

        tvFolders.SelectedNode = tvFolders.Nodes(0)
        tvFolders.Nodes(0).Expand()

        Label1.Text = "General"

        ' Starting as True lets a saved "database record exists" condition pass cmdApply's parse
        ' check without being parsed again.
        Me.UcEvents.SQLValid = True

        Me.UcTasks.ShowAfterType = False
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Me.tvFolders.SelectedNode Is Nothing Then Exit Sub

        Dim oItem As ListViewItem
        Dim oNode As TreeNode = tvFolders.SelectedNode
        ' Node tags take the form "type:id". For example, "Report:42" gives sType "report".
        ' Container nodes (folder, desktop, smartfolder) are rejected, so only schedules can be
        ' linked.
        Dim sType As String = oNode.Tag


        sType = sType.Split(":")(0).ToLower

        If sType = "folder" Or sType = "desktop" Or sType = "smartfolder" Then
            Exit Sub
        End If

        ' A node is a duplicate only when both its text and its tag match an existing item,
        ' ignoring case. The same name with a different tag is still added.
        For Each oItem In Me.lsvSchedules.Items
            If oItem.Text.ToLower = oNode.Text.ToLower And _
                oItem.Tag.ToLower = oNode.Tag.ToLower Then Exit Sub
        Next

        ' The new item copies the node's tag unchanged, so cmdApply_Click can later split it on
        ' ":" into type and ID.
        oItem = New ListViewItem

        oItem.Text = oNode.Text
        oItem.Tag = oNode.Tag
        oItem.ImageIndex = oNode.ImageIndex

        Me.lsvSchedules.Items.Add(oItem)

        Me.cmdApply.Enabled = True

        ' Here sender is cmdAdd. This clears the "add a schedule" error that cmdApply_Click puts
        ' on cmdAdd when the list is empty.
        ep.SetError(CType(sender, Control), String.Empty)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If Me.lsvSchedules.SelectedItems.Count = 0 Then Exit Sub

        Dim oItem As ListViewItem

        For Each oItem In Me.lsvSchedules.SelectedItems
            oItem.Remove()
        Next

        ' Removing links counts as an unsaved change, so Apply is enabled again.
        Me.cmdApply.Enabled = True
        ep.SetError(CType(sender, Control), String.Empty)
    End Sub

    ''' <summary>
    ''' Loads event nEventID into the form and then shows it modally, so the call returns only after
    ''' the dialog closes. If no EventAttr row exists, it returns without showing the form. The
    ''' tasks are still loaded first.
    ''' </summary>
    Public Sub EditSchedule(ByVal nEventID As Integer)
        Dim oItem As ListViewItem
        Dim oData As New clsMarsData
        Dim sSQL As String = "SELECT * FROM EventAttr WHERE EventID =" & nEventID
        Dim oRs As ADODB.Recordset
        Dim nType As Integer
        Dim sSchedID, sSchedTable, sSchedType, sFields As String
        Dim sTemp As String
        Dim oParRs As ADODB.Recordset

        oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
        UcTasks.ScheduleID = nEventID
        UcTasks.LoadTasks()


        ' Every later query in this form reads the event ID from txtID: apply, history, and
        ' clearing history. The ID must therefore be set before anything else uses it.
        Me.txtID.Text = nEventID

        UcEvents.cmdApply = cmdApply

        Try
            If oRs.EOF = True Then
                oRs.Close()
                Exit Sub
            End If

            ' Assigning txtName and txtFolder fires their TextChanged handlers. As a result, the
            ' dialog opens with Apply already enabled and NameChange set to True.
            Me.txtName.Text = oRs("eventname").Value

            Me.Text = "Event-Based Schedule Properties - " & txtName.Text

            ' The parent folder's name is read by the Parent ID. If no matching folder row exists,
            ' reading oParRs(0) throws. The Catch then shows the message, and the dialog never
            ' appears.
            oParRs = oData._GetData("SELECT FolderName FROM Folders WHERE FolderID = " & oRs("Parent").Value, ADODB.CursorTypeEnum.adOpenForwardOnly)

            txtFolder.Text = oParRs(0).Value
            txtFolder.Tag = oRs("Parent").Value

            oParRs.Close()

            ' The lower-cased event type is kept in sTemp as the case key. cmbcondition, by
            ' contrast, gets the stored text with its original casing.
            sTemp = oRs("eventtype").Value

            ' Status 0 clears the checkbox. Any other value checks it.
            If oRs("status").Value = 0 Then
                Me.chkStatus.Checked = False
            Else
                Me.chkStatus.Checked = True
            End If
            sTemp = sTemp.ToLower

            txtDesc.Text = IsNull(oRs("description").Value, "")
            txtKeyWord.Text = IsNull(oRs("keyword").Value, "")

            With Me.UcEvents
                ' FireWhen 1 maps to "TRUE" and anything else to "FALSE". cmdApply_Click writes it
                ' back with the reverse mapping.
                If oRs("firewhen").Value = 1 Then
                    .cmbValue.Text = "TRUE"
                Else
                    .cmbValue.Text = "FALSE"
                End If

                .cmbcondition.Text = oRs("eventtype").Value

                Select Case sTemp
                    Case "file exists"
                        .txtPath.Text = oRs("filepath").Value
                    Case "file has been modified"
                        .txtModPath.Text = oRs("filepath").Value
                    Case "database record exists"
                        ' Search1 holds "dsn|user|password|", as written by cmdApply_Click. For
                        ' example, "Sales|u1|pw|" splits into "Sales", "u1", "pw", "". Only the
                        ' first three parts are used.
                        Dim sVal As String = oRs("search1").Value

                        .UcDSN.cmbDSN.Text = sVal.Split("|")(0)
                        .UcDSN.txtUserID.Text = sVal.Split("|")(1)
                        .UcDSN.txtPassword.Text = sVal.Split("|")(2)

                        .txtQuery.Text = oRs("search2").Value
                        ' For this condition, the FilePath column holds the key column name, not a
                        ' file path.
                        .cmbKey.Text = IsNull(oRs("filepath").Value, "")
                    Case "window is present"
                        .cmbWindowName.Text = oRs("search1").Value
                    Case "process exists"
                        .cmbProcess.Text = oRs("search1").Value
                    Case "unread email is present"
                        .txtServer.Text = oRs("popserver").Value
                        .txtUserID.Text = oRs("popuserid").Value
                        .txtPassword.Text = oRs("poppassword").Value
                        .txtSubject.Text = oRs("search1").Value
                        .txtMessage.Text = oRs("search2").Value

                        ' PopRemove may be null or non-boolean. If conversion fails, the box is
                        ' left unchecked instead of aborting the load.
                        Try
                            .chkRemove.Checked = Convert.ToBoolean(oRs("popremove").Value)
                        Catch ex As Exception
                            .chkRemove.Checked = False
                        End Try
                    Case "database record has changed"
                        Dim sCols, srType, sRecords As String

                        ' For this condition, Search1 holds the DSN string, Search2 the table
                        ' SELECT or recordset query, FilePath the key column, PopRemove the
                        ' chkTreat flag, and PopServer "Table" or "Recordset".
                        sRecords = oRs("search2").Value
                        sCols = oRs("search1").Value
                        srType = oRs("filepath").Value

                        Try
                            .chkTreat.Checked = Convert.ToBoolean(oRs("popremove").Value)
                        Catch ex As Exception
                            .chkTreat.Checked = False
                        End Try

                        With UcEvents
                            ' A null PopServer becomes "", which falls into Case Else. Any value
                            ' other than "Table" therefore loads as recordset mode.
                            Select Case IsNull(oRs("popserver").Value, "")
                                Case "Table"
                                    .optTable.Checked = True
                                    .cmbColumn.Text = srType
                                    ' In table mode, Search2 was stored as "SELECT * FROM name".
                                    ' Splitting on spaces puts the name at index 3: "SELECT * FROM
                                    ' Orders" gives "Orders".
                                    .cmbTableName.Text = sRecords.Split(" ")(3)
                                Case Else
                                    .optRecordset.Checked = True
                                    .txtRsQuery.Text = sRecords
                                    .cmbRsColumn.Text = srType
                            End Select

                            With .UcDSN1
                                .cmbDSN.Text = sCols.Split("|")(0)
                                .txtUserID.Text = sCols.Split("|")(1)
                                .txtPassword.Text = sCols.Split("|")(2)
                            End With
                        End With
                    Case Else
                End Select

            End With

            oRs.Close()

            sSQL = "SELECT * FROM EventSchedule WHERE EventID =" & nEventID

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Each EventSchedule row links one schedule. Its type chooses which attribute table,
            ' name column and ID column to query for the display name.
            Do While oRs.EOF = False
                sSchedType = oRs("scheduletype").Value.ToLower

                Select Case sSchedType
                    Case "report"
                        sFields = "ReportTitle"
                        sSchedTable = "ReportAttr"
                        sSchedID = "ReportID"
                        ' nType is used only as the list item's ImageIndex for this schedule type.
                        nType = 6
                    Case "package"
                        sFields = "PackageName"
                        sSchedTable = "PackageAttr"
                        sSchedID = "PackID"
                        nType = 3
                    Case "automation"
                        sFields = "AutoName"
                        sSchedTable = "AutomationAttr"
                        sSchedID = "AutoID"
                        nType = 7
                End Select

                sSQL = "SELECT " & sFields & "," & sSchedID & " FROM " & sSchedTable & _
                    " WHERE " & sSchedID & "=" & oRs("scheduleid").Value

                Dim ooRs As ADODB.Recordset

                ooRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                ' A link whose schedule row no longer exists is not listed. Because Apply rebuilds
                ' EventSchedule from the list, the next save drops that link.
                If ooRs.EOF = False Then
                    oItem = New ListViewItem

                    oItem.Text = ooRs(0).Value
                    oItem.ImageIndex = nType
                    ' The tag is rebuilt as "scheduletype:scheduleid", the format cmdApply_Click
                    ' splits. For example, "Package:17".
                    oItem.Tag = oRs("scheduletype").Value & ":" & oRs("scheduleid").Value

                    Me.lsvSchedules.Items.Add(oItem)
                End If

                ooRs.Close()


                oRs.MoveNext()
            Loop

            oRs.Close()

            ' The dialog is shown only after every query above has succeeded. Any failure goes to
            ' the Catch, which closes any recordset still open and reports the error instead.
            Me.ShowDialog()
        Catch ex As Exception
            If oParRs IsNot Nothing AndAlso oParRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oParRs.Close()
            If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()
            Console.WriteLine(ex.Message)
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Validation stops at the first failure. It shows the error, brings the relevant panel
    ''' forward, focuses the field and exits, so nothing is written until every check passes.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        If txtName.Text.Length = 0 Then
            ep.SetError(txtName, "Please enter the name of the schedule")
            grpGeneral.BringToFront()
            Label1.Text = "General"
            txtName.Focus()
            Exit Sub
        ElseIf txtFolder.Text.Length = 0 Then
            ep.SetError(txtFolder, "Please select the schedule's destination folder")
            grpGeneral.BringToFront()
            Label1.Text = "General"
            txtFolder.Focus()
            Exit Sub
        End If

        ' Condition errors go through UcEvents' own provider. The "database record exists" branch
        ' is the exception: it reports through this form's ep.
        With Me.UcEvents
            If .cmbValue.Text.Length = 0 Then
                .ep.SetError(.cmbValue, "Please select desired result")
                grpCondition.BringToFront()
                Label1.Text = "Condition"
                .cmbValue.Focus()
                Exit Sub
            End If

            Dim sVal As String = .cmbcondition.Text.ToLower

            Select Case sVal
                Case "file exists"
                    If .txtPath.Text.Length = 0 Then
                        .ep.SetError(.txtPath, "Please select the file path")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .txtPath.Focus()
                        Exit Sub
                    End If
                Case "file has been modified"
                    If .txtModPath.Text.Length = 0 Then
                        .ep.SetError(.txtModPath, "Please select the file path")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .txtModPath.Focus()
                        Exit Sub
                    End If
                Case "database record exists"
                    ' The query must have been parsed successfully; SQLValid is the flag for this.
                    ' It starts as True from the Load handler.
                    If .SQLValid = False Then
                        ep.SetError(.txtQuery, "Please parse the query")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .cmdParse.Focus()
                        Exit Sub
                    End If

                    If .cmbKey.Text.Length = 0 Then
                        ep.SetError(.cmbKey, "Please select the key column")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .cmbKey.Focus()
                        Exit Sub
                    End If
                Case "window is present"
                    If .cmbWindowName.Text.Length = 0 Then
                        .ep.SetError(.cmbWindowName, "Please enter the window name")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .cmbWindowName.Focus()
                        Exit Sub
                    End If
                Case "process exists"
                    If .cmbProcess.Text.Length = 0 Then
                        .ep.SetError(.cmbProcess, "Please select the window name")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .cmbProcess.Focus()
                        Exit Sub
                    End If
                Case "unread email is present"
                    If .txtServer.Text.Length = 0 Then
                        .ep.SetError(.txtServer, "Please enter the POP3 server name")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .txtServer.Focus()
                        Exit Sub
                    ElseIf .txtUserID.Text.Length = 0 Then
                        grpCondition.BringToFront()
                        .ep.SetError(.txtUserID, "Please enter the POP3 userid")
                        .txtUserID.Focus()
                        Label1.Text = "Condition"
                        Exit Sub
                    ElseIf .txtPassword.Text.Length = 0 Then
                        .ep.SetError(.txtPassword, "Please enter the POP3 password")
                        grpCondition.BringToFront()
                        Label1.Text = "Condition"
                        .txtPassword.Focus()
                        Exit Sub
                    End If
                Case "database record has changed"
                    With .UcDSN1
                        If .cmbDSN.Text.Length = 0 Then
                            .ep.SetError(.cmbDSN, "Please select the DSN data source")
                            .cmbDSN.Focus()
                            Exit Sub
                        End If
                    End With

                    ' Only the fields of the selected mode are checked. If neither option is
                    ' checked, no table or recordset field is required.
                    If .optTable.Checked = True Then
                        If .cmbTableName.Text.Length = 0 Then
                            .ep.SetError(.cmbTableName, "Please select the table name")
                            .cmbTableName.Focus()
                            Exit Sub
                        ElseIf .cmbColumn.Text.Length = 0 Then
                            .ep.SetError(.cmbColumn, "Please select the key column")
                            .cmbColumn.Focus()
                            Exit Sub
                        End If
                    ElseIf .optRecordset.Checked = True Then
                        If .txtRsQuery.Text.Length = 0 Then
                            .ep.SetError(.txtRsQuery, "Please enter the SQL query for the recordset")
                            .txtRsQuery.Focus()
                            Exit Sub
                        ElseIf .cmbRsColumn.Text.Length = 0 Then
                            .ep.SetError(.cmbRsColumn, "Please select the key column")
                            .cmbRsColumn.Focus()
                            Exit Sub
                        End If
                    End If
                Case Else
            End Select
        End With

        ' At least one linked schedule is required. The error is attached to cmdAdd, and
        ' cmdAdd_Click clears it.
        If Me.lsvSchedules.Items.Count = 0 Then
            ep.SetError(Me.cmdAdd, "Please add a schedules to execute")
            grpSchedules.BringToFront()
            Label1.Text = "Schedules"
            Me.cmdAdd.Focus()
            Exit Sub
        End If

        Dim oData As New clsMarsData
        Dim oItem As ListViewItem
        Dim sSQL, sCols, sTables, sVals, sCriteria As String
        Dim nType, nCount As Integer
        Dim sTableName, oldname, sSchedType As String
        Dim oRs As ADODB.Recordset

        Try
            ' Reads the stored name before it is overwritten and strips \ / ? | * : so it matches
            ' the folder name under Cached Data. If this fails, the current text is used instead,
            ' so the names compare equal and no rename happens.
            oRs = oData._GetData("SELECT EventName FROM EventAttr WHERE EventID =" & Me.txtID.Text, ADODB.CursorTypeEnum.adOpenForwardOnly)
            If oRs.EOF = False Then
                oldname = oRs(0).Value
                oldname = oldname.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")
            End If

            oRs.Close()
        Catch
            oldname = txtName.Text.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")
        End Try

        ' TRUE is stored as FireWhen 1, anything else as 0. This matches how EditSchedule reads
        ' it.
        If UcEvents.cmbValue.Text = "TRUE" Then
            nType = 1
        Else
            nType = 0
        End If


        ' Builds the common SET list. Text values pass through SQLPrepare. The trailing comma is
        ' there so the condition branch below can append its own columns.
        sVals = "EventName = '" & _
            SQLPrepare(txtName.Text) & _
            "',Parent =" & txtFolder.Tag & _
            ",EventType = '" & SQLPrepare(UcEvents.cmbcondition.Text) & _
            "',Status = " & Convert.ToInt32(Me.chkStatus.Checked) & _
            ",FireWhen = " & nType & _
            ",Description = '" & SQLPrepare(txtDesc.Text) & _
            "',KeyWord = '" & SQLPrepare(txtKeyWord.Text) & "',"

        With UcEvents
            Select Case .cmbcondition.Text.ToLower
                Case "file exists"
                    sVals &= "FilePath ='" & SQLPrepare(.txtPath.Text) & "'"
                Case "file has been modified"
                    sVals &= "FilePath ='" & SQLPrepare(.txtModPath.Text) & "'"
                Case "window is present"
                    sVals &= "Search1 ='" & SQLPrepare(.cmbWindowName.Text) & "'"
                Case "process exists"
                    sVals &= "Search1 ='" & SQLPrepare(.cmbProcess.Text) & "'"
                Case "database record exists"
                    Dim sDSN As String
                    Dim oDSN As ucDSN = .UcDSN

                    ' The trailing "|" keeps the layout EditSchedule splits: DSN, user and
                    ' password at indexes 0 to 2.
                    sDSN = oDSN.cmbDSN.Text & "|" & oDSN.txtUserID.Text & "|" & oDSN.txtPassword.Text & "|"

                    oDSN = Nothing

                    sVals &= "Search1 ='" & SQLPrepare(sDSN) & "',Search2 = '" & SQLPrepare(.txtQuery.Text) & "',FilePath = '" & SQLPrepare(.cmbKey.Text) & "'"
                Case "unread email is present"
                    sVals &= "Search1 ='" & SQLPrepare(.txtSubject.Text) & "',Search2 ='" & SQLPrepare(.txtMessage.Text) & _
                        "',PopServer ='" & SQLPrepare(.txtServer.Text) & _
                        "',PopUserID ='" & SQLPrepare(.txtUserID.Text) & _
                        "',PopPassword ='" & SQLPrepare(.txtPassword.Text) & _
                        "',PopRemove = " & Convert.ToInt32(.chkRemove.Checked)
                Case "database record has changed"
                    Dim sCond, sCol, sQ, DSN, sVal As String

                    If .optTable.Checked = True Then
                        ' Table mode stores a generated "SELECT * FROM name". EditSchedule
                        ' recovers the table from word 3 of it.
                        sCond = "SELECT * FROM " & .cmbTableName.Text
                        sCol = .cmbColumn.Text
                        sVal = "Table"
                    ElseIf .optRecordset.Checked = True Then
                        sCond = .txtRsQuery.Text
                        sCol = .cmbRsColumn.Text
                        sVal = "Recordset"
                    End If

                    With .UcDSN1
                        DSN = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|"
                    End With

                    sVals &= "Search1 ='" & SQLPrepare(DSN) & "',Search2 ='" & SQLPrepare(sCond) & "',FilePath ='" & SQLPrepare(sCol) & "',PopRemove =" & Convert.ToInt32(.chkTreat.Checked) & ",PopServer = '" & sVal & "'"
                Case Else
            End Select

        End With


        sSQL = "UPDATE EventAttr SET " & sVals & " WHERE EventID = " & Me.txtID.Text
        Dim bLinksFailed As Boolean = False

        ' Links are rewritten only after the EventAttr update succeeds. The existing links are
        ' deleted first, and then one row is inserted per list item.
        If oData._WriteData(sSQL, True, False) = True Then
            nCount = 1

            sCols = "ID,EventID,ScheduleID,ScheduleType"


            'first delete existing schedule entries
            oData._WriteData("DELETE FROM EventSchedule WHERE EventID =" & Me.txtID.Text, True, False)

            For Each oItem In Me.lsvSchedules.Items
                ' Splits the item tag. For example, "Report:42" gives schedule ID 42 and type
                ' "Report".
                nType = oItem.Tag.Split(":")(1)
                sSchedType = oItem.Tag.Split(":")(0)

                ' The running count 1, 2, 3 is added to the value from _CreateDataID. If that
                ' value were 500, the rows would get IDs 501, 502, 503, so rows written in one
                ' pass stay distinct.
                sVals = oData._CreateDataID + nCount & "," & _
                    Me.txtID.Text & "," & _
                    nType & ",'" & sSchedType & "'"

                sSQL = "INSERT INTO EventSchedule(" & sCols & ") VALUES(" & sVals & ")"

                ' The first failed insert stops the loop and sets bLinksFailed. The remaining
                ' items are not written, and Apply stays enabled.
                If oData._WriteData(sSQL, True, False) = False Then bLinksFailed = True : Exit For


                nCount += 1

            Next

        End If

        Try
            ' The cached-data folder is moved only when the cleaned old and new names differ.
            ' Errors are swallowed, so a missing folder never blocks the save.
            If oldname <> txtName.Text.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "") Then
                sTableName = sAppPath & "Cached Data\" & oldname

                Try
                    IO.Directory.Move(sTableName, sAppPath & "Cached Data\" & txtName.Text.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", ""))
                Catch : End Try
            End If
        Catch : End Try

        ' Turning Apply off marks the form as saved. cmdOK_Click relies on this to decide whether
        ' to close.
        If bLinksFailed = False Then Me.cmdApply.Enabled = False

    End Sub

    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oFolders As New frmFolders
        Dim sTemp(1) As String

        ' _GetFolder returns the folder name in element 0 and its ID in element 1. An empty name
        ' means nothing was chosen.
        sTemp = oFolders._GetFolder("Please select the folder")

        If sTemp(0) = "" Then
            Exit Sub
        ElseIf sTemp(0) = "Desktop" Then
        Else
            Me.txtFolder.Text = sTemp(0)
            Me.txtFolder.Tag = sTemp(1)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' If Apply is still enabled afterwards, the save was refused or incomplete, and the dialog
        ' stays open for correction.
        cmdApply_Click(sender, e)
        If Me.cmdApply.Enabled = True Then Exit Sub
        Me.Close()

        Dim oUI As New clsMarsUI

        ' After closing, the current main window's view is refreshed so it shows the saved
        ' changes.
        oUI._RefreshView(oWindow(nWindowCurrent))

    End Sub

    ''' <summary>
    ''' Any name edit marks the form unsaved and clears a pending "enter the name" error.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Me.cmdApply.Enabled = True
        ep.SetError(CType(sender, Control), String.Empty)

        NameChange = True
    End Sub

    ''' <summary>
    ''' Changing the folder marks the form unsaved and clears a pending folder error.
    ''' </summary>
    Private Sub txtFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        Me.cmdApply.Enabled = True
        ep.SetError(CType(sender, Control), String.Empty)
    End Sub

    Private Sub NavBarItem3_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem3.LinkClicked
        grpTasks.BringToFront()
        Label1.Text = "Custom Tasks"
    End Sub

    ''' <summary>
    ''' Redraws the history oldest first when this option becomes checked. Errors are ignored, so
    ''' toggling never interrupts the user.
    ''' </summary>
    Private Sub optAsc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAsc.CheckedChanged
        Try
            If optAsc.Checked = True Then
                Dim oEvent As New clsMarsEvent
                oEvent.DrawEventHistory(tvHistory, txtID.Text, "ASC", False)
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Redraws the history newest first when this option becomes checked. Errors are ignored here
    ''' as well.
    ''' </summary>
    Private Sub optDesc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDesc.CheckedChanged
        Try
            If optDesc.Checked = True Then
                Dim oEvent As New clsMarsEvent
                oEvent.DrawEventHistory(tvHistory, txtID.Text, "DESC", False)
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Redraws the history in whichever order is currently selected. Descending is used whenever
    ''' optAsc is not checked.
    ''' </summary>
    Private Sub cmdEventRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEventRefresh.Click
        Dim oEvent As New clsMarsEvent

        If optAsc.Checked = True Then
            oEvent.DrawEventHistory(tvHistory, txtID.Text, "ASC", False)
        Else
            oEvent.DrawEventHistory(tvHistory, txtID.Text, "DESC", False)
        End If
    End Sub

    Private Sub cmdEventclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEventclear.Click
        ' Deletes every EventHistory row for this event, but only after the user confirms. The
        ' tree is then redrawn in the current order.
        If MessageBox.Show("Delete all history for this schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim oData As New clsMarsData

            oData._WriteData("DELETE FROM EventHistory WHERE EventID =" & txtID.Text, False, False)

            ' Pauses briefly after the delete and before the tree is redrawn.
            _Delay(1)

            cmdEventRefresh_Click(sender, e)
        End If
    End Sub

End Class
