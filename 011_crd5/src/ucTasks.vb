Public Class ucTasks
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Shared by the delete and move handlers, which call DeleteTask and MoveTask on it; the import
    ''' handler creates its own local instance instead.
    ''' </summary>
    Dim oTask As clsMarsTask = New clsMarsTask
    ''' <summary>
    ''' Every query, insert, reorder and dialog in this control is keyed on this value, so the host
    ''' must assign the real schedule before calling LoadTasks or letting the user press any button.
    ''' </summary>
    Public ScheduleID As Integer = 99999
    ''' <summary>
    ''' Handed to frmTaskSelection by the Add button and to every editor's EditTask, so one setting
    ''' governs both adding and editing.
    ''' </summary>
    Public ShowAfterType As Boolean = True
    ''' <summary>
    ''' Passed through unchanged to frmTaskSelection by both add paths; nothing else in this control
    ''' reads it.
    ''' </summary>
    Public oAuto As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Opens the task picker for this schedule and, once the dialog closes, rebuilds the list from
    ''' the database so whatever the dialog saved shows up in OrderID order.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim ofrm As New frmTaskSelection

        ofrm.ShowAfter = Me.ShowAfterType
        ofrm.ScheduleID = Me.ScheduleID
        ofrm.oAuto = oAuto

        ofrm.ShowDialog()

        LoadTasks()
    End Sub

    ''' <summary>
    ''' Entry point for adding tasks from outside the control; it matches the Add button except that
    ''' it hands the dialog only ScheduleID and oAuto, not ShowAfterType, then reloads the list the
    ''' same way.
    ''' </summary>
    Public Sub AddTasks()
        Dim ofrm As New frmTaskSelection

        ofrm.ScheduleID = Me.ScheduleID
        ofrm.oAuto = oAuto

        ofrm.ShowDialog()

        LoadTasks()
    End Sub

    ''' <summary>
    ''' Rebuilds lsvTasks from the Tasks table; the add, edit, move and import paths all call it
    ''' afterwards, so the rows on screen always come from the database rather than from in-place
    ''' changes.
    ''' </summary>
    Public Sub LoadTasks()
        Dim AddItem As System.Windows.Forms.ListViewItem
        Dim oRs As ADODB.Recordset
        Dim oData As clsMarsData = New clsMarsData
        Dim Criteria As String
        Dim SQL As String
        Dim TaskType As String
        Dim TaskID As Integer
        Dim OrderBy As String

        Criteria = " WHERE ScheduleID = " & Me.ScheduleID
        OrderBy = " ORDER BY OrderID"

        ' Clearing first keeps rows from doubling up, since each call re-adds every task of the
        ' schedule.
        If Me.lsvTasks.Items.Count > 0 Then Me.lsvTasks.Items.Clear()

        SQL = "SELECT * FROM Tasks " & Criteria & OrderBy

        ' A forward-only cursor is enough because rows are read once, top to bottom; if no
        ' recordset comes back the list is simply left empty.
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If Not oRs Is Nothing Then
            Do While oRs.EOF = False
                AddItem = New ListViewItem

                TaskType = IsNull(oRs("tasktype").Value, "")
                TaskID = oRs("taskid").Value

                ' The tag packs type and ID into one string, e.g. type "copyfile" with ID 12 gives
                ' "copyfile:12"; the edit, delete and move handlers split it back with
                ' GetDelimitedWord, field 1 for the type and field 2 for the ID, so this format
                ' must stay in step with them.
                AddItem.Tag = TaskType & ":" & TaskID

                AddItem.Text = oRs("taskname").Value

                'this is because VB.NET can't work out the correct
                'overloaded method to fire if the datatype of the parameters
                'is variant........
                Select Case LCase(TaskType)
                    ' Matching is on the lower-cased type, and each number is an index into
                    ' imgTasks, the list's SmallImageList; a type not named here keeps the item's
                    ' default ImageIndex, so its row shows no picture.
                    Case "copyfile"
                        AddItem.ImageIndex = 5
                    Case "deletefile"
                        AddItem.ImageIndex = 7
                    Case "sendmail"
                        AddItem.ImageIndex = 13
                    Case "createfolder"
                        AddItem.ImageIndex = 9
                    Case "movefolder"
                        AddItem.ImageIndex = 11
                    Case "pause"
                        AddItem.ImageIndex = 14
                    Case "print"
                        AddItem.ImageIndex = 2
                    Case "program"
                        AddItem.ImageIndex = 1
                    Case "renamefile"
                        AddItem.ImageIndex = 6
                    Case "webbrowse"
                        AddItem.ImageIndex = 15
                    Case "writefile"
                        AddItem.ImageIndex = 8
                    Case "sqlscript"
                        AddItem.ImageIndex = 22
                    Case "sqlproc"
                        AddItem.ImageIndex = 21
                    Case "dbupdate"
                        AddItem.ImageIndex = 35
                    Case "dbinsert"
                        AddItem.ImageIndex = 33
                    Case "dbdelete"
                        AddItem.ImageIndex = 34
                    Case "dbcreatetable"
                        AddItem.ImageIndex = 23
                    Case "dbdeletetable"
                        AddItem.ImageIndex = 24
                    Case "dbmodifytable_add"
                        AddItem.ImageIndex = 25
                    Case "dbmodifytable_drop"
                        AddItem.ImageIndex = 26
                    Case "ftpupload"
                        AddItem.ImageIndex = 29
                    Case "ftpdownload"
                        AddItem.ImageIndex = 30
                    ' Both FTP delete types share one image here, although the edit handler opens
                    ' a different editor for each.
                    Case "ftpdeletefile", "ftpdeletedirectory"
                        AddItem.ImageIndex = 31
                    Case "ftpcreatedirectory"
                        AddItem.ImageIndex = 32
                    Case "registrycreatekey"
                        AddItem.ImageIndex = 39
                    Case "registrydeletekey"
                        AddItem.ImageIndex = 38
                    Case "registrysetkey"
                        AddItem.ImageIndex = 37
                    Case "runschedule"
                        AddItem.ImageIndex = 40
                    Case "zipfiles"
                        AddItem.ImageIndex = 41
                    Case "unzipfile"
                        AddItem.ImageIndex = 42
                    Case "mergepdf"
                        AddItem.ImageIndex = 43
                End Select

                ' The two sub-items fill the Run and After Type columns in that order, matching
                ' ColumnHeader2 and ColumnHeader3 in the designer.
                With AddItem.SubItems
                    .Add(IsNull(oRs("runwhen").Value, ""))
                    .Add(IsNull(oRs("aftertype").Value, ""))
                End With

                Me.lsvTasks.Items.Add(AddItem)
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor form that matches the selected task's type, passing its ID and
    ''' ShowAfterType, then reloads the list; with several rows selected only the first is edited.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If Me.lsvTasks.SelectedItems.Count = 0 Then Return
        Dim item As ListViewItem

        item = Me.lsvTasks.SelectedItems(0)

        Dim tasktype As String
        Dim TaskID As Integer

        ' Field 1 of the tag is the type and field 2 the numeric ID, exactly as LoadTasks wrote
        ' them.
        tasktype = GetDelimitedWord(item.Tag, 1, ":")
        TaskID = GetDelimitedWord(item.Tag, 2, ":")

        Select Case tasktype.ToLower
            Case "copyfile"
                Dim ofrm As New frmTaskCopyFile

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "deletefile"
                Dim ofrm As New frmTaskDeleteFile

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "sendmail"
                Dim ofrm As New frmTaskEmail

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "createfolder"
                Dim ofrm As New frmTaskFolderCreate

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "movefolder"
                Dim ofrm As New frmTaskFolderMove

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "pause"
                Dim ofrm As New frmTaskPause

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "print"
                Dim ofrm As New frmTaskPrint

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "program"
                Dim ofrm As New frmTaskProgram

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "renamefile"
                Dim ofrm As New frmTaskRenameFile

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "webbrowse"
                Dim ofrm As New frmTaskWebBrowse

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "writefile"
                Dim ofrm As New frmTaskWriteFile

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "sqlscript"
                Dim ofrm As New frmTaskSQLScript

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "sqlproc"
                Dim ofrm As New frmTaskSQLProc

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "dbupdate"
                Dim ofrm As New frmTaskDBUpdate

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "dbinsert"
                Dim ofrm As New frmTaskDBInsert

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "dbdelete"
                Dim ofrm As New frmTaskDBDelete

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "dbcreatetable"
                Dim ofrm As New frmTaskTableCreate

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "dbdeletetable"
                Dim ofrm As New frmTaskTableDelete

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            ' Both table-modify variants share one editor, which is given only the task ID and not
            ' the type.
            Case "dbmodifytable_add", "dbmodifytable_drop"
                Dim ofrm As New frmTaskTableModify

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "ftpupload"
                Dim ofrm As New frmTaskFTPUpload

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "ftpdownload"
                Dim ofrm As New frmTaskFTPDownload

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "ftpdeletefile"
                Dim ofrm As New frmTaskFTPDeleteFile

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "ftpcreatedirectory"
                Dim ofrm As New frmTaskFTPCreateDirectory

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "ftpdeletedirectory"
                Dim ofrm As New frmTaskFTPDeleteDirectory

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "registrycreatekey"
                Dim ofrm As New frmTaskAddKey

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "registrydeletekey"
                Dim ofrm As New frmTaskDeleteKey

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "registrysetkey"
                Dim ofrm As New frmTaskSetKey

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "runschedule"
                Dim ofrm As New frmTaskRunSchedule

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "zipfiles"
                Dim ofrm As New frmTaskZip

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "unzipfile"
                Dim ofrm As New frmTaskUnzip

                ofrm.EditTask(TaskID, Me.ShowAfterType)
            Case "mergepdf"
                Dim ofrm As New frmTaskPDFMerge

                ofrm.EditTask(TaskID, Me.ShowAfterType)
        End Select

        ' Runs even when no case matched, so a type with no editor here just refreshes the list.
        Me.LoadTasks()
    End Sub

    Private Sub ucTasks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Asks once for the whole selection, then deletes each selected task from the database through
    ''' oTask and drops its row from the list directly, without reloading from the database.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim oItem As ListViewItem
        Dim TaskID As Integer

        If Me.lsvTasks.SelectedItems.Count = 0 Then Exit Sub

        If MessageBox.Show("Delete the selected task(s)?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        For Each oItem In Me.lsvTasks.SelectedItems
            TaskID = GetDelimitedWord(oItem.Tag, 2, ":")

            oTask.DeleteTask(TaskID)

            oItem.Remove()
        Next
    End Sub

    ''' <summary>
    ''' Only the first selected row is moved; the reload afterwards orders by OrderID, so whatever
    ''' MoveTask changed in the stored order is what the list shows.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Dim oItem As ListViewItem
        Dim TaskID As Integer

        If Me.lsvTasks.SelectedItems.Count = 0 Then Exit Sub

        oItem = lsvTasks.SelectedItems(0)

        TaskID = GetDelimitedWord(oItem.Tag, 2, ":")

        oTask.MoveTask(Me.ScheduleID, TaskID, clsMarsTask.TaskDirection.Up)

        LoadTasks()

    End Sub

    ''' <summary>
    ''' Mirror of the up button using TaskDirection.Down; again only the first selected row is
    ''' passed.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim oItem As ListViewItem
        Dim TaskID As Integer

        If Me.lsvTasks.SelectedItems.Count = 0 Then Exit Sub

        oItem = lsvTasks.SelectedItems(0)

        TaskID = GetDelimitedWord(oItem.Tag, 2, ":")

        oTask.MoveTask(Me.ScheduleID, TaskID, clsMarsTask.TaskDirection.Down)

        LoadTasks()
    End Sub

    Private Sub lsvTasks_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvTasks.SelectedIndexChanged
    End Sub

    Private Sub lsvTasks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvTasks.DoubleClick
    End Sub

    ''' <summary>
    ''' Writes every task of this schedule to an XML file in a Tasks folder under sAppPath through
    ''' _CreateXML; if the schedule has no tasks, nothing is asked or written.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oData As clsMarsData

        ' Unlike LoadTasks this query has no ORDER BY, so rows reach the file in whatever order
        ' the database returns them.
        SQL = "SELECT * FROM Tasks WHERE ScheduleID = " & ScheduleID

        oData = New clsMarsData
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                Dim sPath As String
                Dim sName As String

                sPath = sAppPath & "\Tasks\"

                ' The folder is created on first export so the later existence check and the XML
                ' write have somewhere to go.
                If System.IO.Directory.Exists(sPath) = False Then
                    System.IO.Directory.CreateDirectory(sPath)
                End If

                ' Cancelling the VB InputBox returns an empty string, which ends the export before
                ' any file is written.
                sName = InputBox("Please enter the name of the task list", Application.ProductName)

                If sName.Length = 0 Then Exit Sub

                sPath &= sName

                ' A typed name "Weekly" becomes sAppPath\Tasks\Weekly.xml; a name already ending
                ' in ".xml" is used as it stands.
                If sPath.EndsWith(".xml") = False Then sPath &= ".xml"

                ' An existing file is replaced only after the user confirms; answering No leaves
                ' it untouched and ends the export.
                If System.IO.File.Exists(sPath) = True Then
                    If MessageBox.Show("A task list with that name already exists. Ok to overwrite?", _
                    Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        Exit Sub
                    End If
                End If


                oData._CreateXML(oRs, sPath)

                MessageBox.Show("Task list saved successfully")
            End If
        Catch ex As Exception
            ' Any exception from folder creation, the prompt or the XML write lands here,
            ' reporting the message together with the method name and a line number pulled from
            ' the stack trace.
            _ErrorHandle("Failed to export the task list (" & ex.Message & ")", Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        Finally
            If Not oRs Is Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Imports a task list file, whose path comes from frmTaskManager, into the current schedule by
    ''' inserting one Tasks row per XML row and then reloading the list.
    ''' </summary>
    Private Sub cmdLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLoad.Click
        Dim oTasks As New frmTaskManager
        Dim tasksPath As String = oTasks._GetTaskListPath
        Dim oData As clsMarsData
        Dim oRs As ADODB.Recordset
        Dim oTask As clsMarsTask
        ' These three numeric fields fall back to 0 whenever the file's value for the current row
        ' cannot be read as an Integer.
        Dim ftpPort As Integer = 0
        Dim replaceFiles As Integer = 0
        Dim pauseInt As Integer = 0
        ' 24 column names whose order must match the 24 values built up in sVals1 to sVals4: 11 in
        ' sVals1 up to ReplaceFiles, 6 more through OrderID, 2 through FtpPort and the last 5
        ' through AfterType.
        Dim sCols As String = _
        "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,ProgramParameters,WindowStyle,PrinterName,FileList,PauseInt,ReplaceFiles," & _
        "Msg,SendTo,Cc,Bcc,Subject,OrderID,FTPServer,FtpPort,FTPUser,FTPPassword,FTPDirectory,RunWhen,AfterType"
        Dim sVals1 As String
        Dim SQL As String

        ' An empty path ends the import before anything is read or written.
        If tasksPath.Length = 0 Then Return

        oData = New clsMarsData

        oRs = oData._GetXML(tasksPath)

        If oRs Is Nothing Then Return

        ' A fresh local clsMarsTask, separate from the field of the same name, supplies the
        ' OrderID for each inserted row.
        oTask = New clsMarsTask

        Try
        Do While oRs.EOF = False

            ' Converting a null or non-numeric Value to Integer throws, so each Try turns such a
            ' value into 0 instead of aborting the whole import.
            Try
                ftpPort = oRs("ftpport").Value
            Catch : ftpPort = 0
            End Try

            Try
                replaceFiles = oRs("replacefiles").Value
            Catch : replaceFiles = 0
            End Try

            Try
                pauseInt = oRs("pauseint").Value
            Catch : pauseInt = 0
            End Try

            ' The file's own TaskID and ScheduleID are not used: each row gets a new ID from
            ' _CreateDataID and this control's ScheduleID, so a list exported from one schedule
            ' can be imported into another. Text fields go through SQLPrepare and are wrapped in
            ' single quotes, while numbers are inserted bare.
            sVals1 = oData._CreateDataID & "," & _
            ScheduleID & ",'" & _
            SQLPrepare(oRs("tasktype").Value) & "','" & _
            SQLPrepare(oRs("taskname").Value) & "','" & _
            SQLPrepare(oRs("programpath").Value) & "','" & _
            SQLPrepare(oRs("programparameters").Value) & "','" & _
            SQLPrepare(oRs("windowstyle").Value) & "','" & _
            SQLPrepare(oRs("printername").Value) & "','" & _
            SQLPrepare(oRs("filelist").Value) & "'," & _
            pauseInt & "," & _
            replaceFiles

            ' GetOrderID is called once per row, after the previous row has been inserted, so it
            ' sees the tasks imported earlier in the same loop.
            Dim sVals2 As String = sVals1 & ",'" & _
            SQLPrepare(oRs("msg").Value) & "','" & _
            SQLPrepare(oRs("sendto").Value) & "','" & _
            SQLPrepare(oRs("cc").Value) & "','" & _
            SQLPrepare(oRs("bcc").Value) & "','" & _
            SQLPrepare(oRs("subject").Value) & "'," & _
            oTask.GetOrderID(ScheduleID)

            Dim sVals3 As String = sVals2 & ",'" & _
            SQLPrepare(oRs("ftpserver").Value) & "'," & _
            ftpPort

            Dim sVals4 As String = sVals3 & ",'" & _
            SQLPrepare(oRs("ftpuser").Value) & "','" & _
            SQLPrepare(oRs("ftppassword").Value) & "','" & _
            SQLPrepare(oRs("ftpdirectory").Value) & "','" & _
            SQLPrepare(oRs("runwhen").Value) & "','" & _
            SQLPrepare(oRs("aftertype").Value) & "'"

            SQL = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals4 & ")"

            ' A failed insert stops the import at that row: rows already written stay in the table
            ' and the list is not reloaded.
            If oData._WriteData(SQL, True, False) = False Then
                Exit Sub
            End If

            oRs.MoveNext()
        Loop

        Finally
            oRs.Close()
        End Try

        ' Reloading only after the whole loop means the imported tasks appear together, in OrderID
        ' order with the existing ones.
        Me.LoadTasks()
    End Sub

End Class
