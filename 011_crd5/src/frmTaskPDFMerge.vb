''' <summary>
''' Edits a PDF merge task through a modal dialog. AddTask and EditTask each block in ShowDialog
''' until OK or Cancel closes the form, then read the controls and write to the database. cmdOK
''' validates, clears UserCancel and closes, while any other close leaves UserCancel set, which
''' both callers check before saving anything. The file list is stored in Tasks.FileList as
''' entries that each end in "|", and the destination goes in ProgramPath. The PDF options go in
''' a TaskOptions row that shares the same TaskID, and afterwards frmTaskRunWhen can be asked to
''' set the run timing.
''' </summary>
Public Class frmTaskPDFMerge
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' AddTask and EditTask set this flag before showing the dialog and only cmdOK clears it, so
    ''' unless the user confirms with OK, both skip every write.
    ''' </summary>
    Private UserCancel As Boolean = False

    Private Sub cmdAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFiles.Click
        
        
    End Sub

    ''' <summary>
    ''' Entries are removed only from the list on screen; nothing reaches the database until AddTask
    ''' or EditTask saves after the dialog closes.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim lsv As ListViewItem

        For Each lsv In lsvFiles.SelectedItems
            lsv.Remove()
        Next
    End Sub

    ''' <summary>
    ''' The button also carries DialogResult.Cancel, but the callers decide whether to save from
    ''' UserCancel, not from the dialog result.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order: name, then at least one file, then destination. The first failure shows
    ''' an error icon, focuses the related control and keeps the form open. Clearing UserCancel
    ''' before closing is what tells the caller to save.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtName.Text = "" Then
            ep.SetError(txtName, "Please provide a name for this task")
            txtName.Focus()
            Exit Sub
        ElseIf lsvFiles.Items.Count = 0 Then
            ep.SetError(lsvFiles, "Please select the file(s) to copy")
            ' Focus goes to the add button because entries can only be added through its menu, not
            ' typed into the list.
            cmdAddFiles.Focus()
            Exit Sub
        ElseIf txtPath.Text = "" Then
            ep.SetError(txtPath, "Please specify the merged PDF file name")
            txtPath.Focus()
            Exit Sub
        Else
            UserCancel = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The designer sets OverwritePrompt to False, so picking an existing file gives no warning
    ''' here. A cancelled dialog does not clear FileName, so only an empty name leaves txtPath
    ''' untouched.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        With sfd
            .AddExtension = True
            .DefaultExt = "pdf"
            .ShowDialog()
            If .FileName.Length = 0 Then
                Exit Sub
            Else
                txtPath.Text = .FileName
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows the dialog first and saves only if it was not cancelled. It inserts one Tasks row and
    ''' one TaskOptions row, both keyed by the new ID nID.
    ''' </summary>
    Public Function AddTask(Optional ByVal ScheduleID As Int32 = 99999, Optional ByVal ShowAfter As Boolean = True)
        UserCancel = True
        Me.ShowDialog()

        If UserCancel = True Then Exit Function

        Dim oData As New clsMarsData
        Dim oTask As New clsMarsTask
        Dim nID As Int32 = oData._CreateDataID()
        Dim lsv As ListViewItem
        Dim FList As String

        'get the File list ready
        For Each lsv In lsvFiles.Items
            ' Every entry, the last one included, gets a trailing "|". For example, a.pdf and
            ' C:\In\*.pdf become "a.pdf|C:\In\*.pdf|". The OK checks ensure the list is never
            ' empty here.
            FList &= lsv.Text & "|"
        Next

        Dim TaskCols As String = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,ReplaceFiles,OrderID"

        ' Single quotes are doubled for the SQL literal, so Q1's becomes Q1''s. Convert.ToInt32
        ' stores the checkbox as 1 or 0, and OrderID comes from GetOrderID for this schedule.
        Dim TaskVals As String = nID & "," & _
               ScheduleID & ",'MergePDF','" & _
               txtName.Text.Replace("'", "''") & "','" & _
               txtPath.Text.Replace("'", "''") & _
               "','" & FList.Replace("'", "''") & "'," & _
               Convert.ToInt32(chkReplace.Checked) & "," & _
               oTask.GetOrderID(ScheduleID)
        oData._WriteData("INSERT INTO Tasks (" & TaskCols & ") VALUES (" & _
        TaskVals & ")", True, False)

        'write to task options if any
        TaskCols = "OptionID,TaskID,PDFPassword,PDFWaterMark,UserPassword,CanPrint,CanCopy,CanEdit,CanNotes,CanFill,CanAccess,CanAssemble,CanPrintFull,PDFSecurity,InfoTitle,InfoAuthor,InfoSubject,InfoKeyWords,InfoCreated,InfoProducer"

        ' A second _CreateDataID call gives the options row its own OptionID, while the TaskID
        ' column links it back to nID. Both passwords are encrypted with _EncryptDBValue before
        ' quoting, and the date goes through ConDateTime.
        Dim sVals As String = oData._CreateDataID & "," & nID & ",'" & _
        MarsCommon.SQLPrepare(MarsCommon._EncryptDBValue(Me.txtOwnerPassword.Text)) & "','" & _
        MarsCommon.SQLPrepare(Me.txtWatermark.Text) & "','" & _
        MarsCommon.SQLPrepare(MarsCommon._EncryptDBValue(Me.txtUserPassword.Text)) & "'," & _
        Convert.ToInt32(Me.chkPrint.Checked) & "," & _
        Convert.ToInt32(Me.chkCopy.Checked) & "," & _
        Convert.ToInt32(Me.chkEdit.Checked) & "," & _
        Convert.ToInt32(Me.chkNotes.Checked) & "," & _
        Convert.ToInt32(Me.chkFill.Checked) & "," & _
        Convert.ToInt32(Me.chkAccess.Checked) & "," & _
        Convert.ToInt32(Me.chkAssemble.Checked) & "," & _
        Convert.ToInt32(Me.chkFullRes.Checked) & "," & _
        Convert.ToInt32(Me.chkPDFSecurity.Checked) & "," & _
        "'" & MarsCommon.SQLPrepare(Me.txtInfoTitle.Text) & "','" & _
        MarsCommon.SQLPrepare(Me.txtInfoAuthor.Text) & "','" & _
        MarsCommon.SQLPrepare(Me.txtInfoSubject.Text) & "','" & _
        MarsCommon.SQLPrepare(Me.txtInfoKeywords.Text) & "','" & _
        MarsCommon.ConDateTime(txtInfoCreated.Value) & "','" & _
        MarsCommon.SQLPrepare(Me.txtInfoProducer.Text) & "'"


        oData._WriteData("INSERT INTO TaskOptions (" & TaskCols & ") VALUES (" & _
        sVals & ")", True, False)

        ' The run-timing form is created either way, but it is only used when ShowAfter is True.
        ' Here it receives the new ID nID, as EditTask passes the task's own ID.
        Dim oWhen As New frmTaskRunWhen

        If ShowAfter = True Then
            oWhen.SetTaskRunWhen(nID)
        End If
    End Function

    ''' <summary>
    ''' Loads the stored values into the controls before showing the dialog, so the user edits a
    ''' prefilled form. On OK it updates both rows by TaskID. No TaskOptions row is inserted here,
    ''' so the options UPDATE only changes a row that already exists.
    ''' </summary>
    Public Sub EditTask(ByVal nTaskID As Int32, Optional ByVal ShowAfter As Boolean = True)
        Dim oData As New clsMarsData
        Dim SQL As String = "SELECT * FROM Tasks WHERE TaskID = " & nTaskID
        Dim oRs As ADODB.Recordset
        Dim lsv As ListViewItem
        Dim Flist As String

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing = False AndAlso oRs.EOF = False Then
            txtName.Text = oRs("taskname").Value
            Flist = oRs("filelist").Value


            ' Splits on the same "|" separator that AddTask appends after every entry.
            Dim files() As String = Flist.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim s As String

            For Each s In files
                Me.lsvFiles.Items.Add(s)
            Next

            txtPath.Text = oRs("programpath").Value
            chkReplace.Checked = oRs("replacefiles").Value
        End If

        If oRs Is Nothing = False Then oRs.Close()

        'get options if any
        Try
            ' The empty Catch means that a missing column, a null flag or a failed conversion
            ' stops filling at that field. Later controls then keep their designer defaults, and
            ' the dialog still opens.
            oRs = oData._GetData("SELECT * FROM TaskOptions WHERE TaskID = " & nTaskID, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs Is Nothing = False Then
                If oRs.EOF = False Then
                    With Me
                        ' IsNull turns a database null into "" before _DecryptDBValue reverses the
                        ' encryption applied on save.
                        .txtOwnerPassword.Text = _DecryptDBValue(IsNull(oRs("pdfpassword").Value, ""))
                        .txtWatermark.Text = IsNull(oRs("pdfwatermark").Value, "")
                        .txtUserPassword.Text = _DecryptDBValue(IsNull(oRs("userpassword").Value, ""))
                        .chkPrint.Checked = Convert.ToBoolean(oRs("canprint").Value)
                        .chkCopy.Checked = Convert.ToBoolean(oRs("cancopy").Value)
                        .chkEdit.Checked = Convert.ToBoolean(oRs("canedit").Value)
                        .chkNotes.Checked = Convert.ToBoolean(oRs("cannotes").Value)
                        .chkFill.Checked = Convert.ToBoolean(oRs("canfill").Value)
                        .chkAccess.Checked = Convert.ToBoolean(oRs("canaccess").Value)
                        .chkFullRes.Checked = Convert.ToBoolean(oRs("canprintfull").Value)
                        ' Setting this checkbox raises CheckedChanged, which enables or disables
                        ' GroupBox2 to match the stored setting.
                        .chkPDFSecurity.Checked = Convert.ToBoolean(oRs("PDFsecurity").Value)
                        .txtInfoTitle.Text = IsNull(oRs("infotitle").Value, "")
                        .txtInfoAuthor.Text = IsNull(oRs("infoauthor").Value, "")
                        .txtInfoSubject.Text = IsNull(oRs("infosubject").Value, "")
                        .txtInfoKeywords.Text = IsNull(oRs("infokeywords").Value, "")
                        ' The date has its own Try, so a null or unreadable value falls back to
                        ' the current time instead of abandoning the rest of the load.
                        Try
                            .txtInfoCreated.Value = Convert.ToDateTime(oRs("infocreated").Value)
                        Catch ex As Exception
                            .txtInfoCreated.Value = Now
                        End Try

                        .txtInfoProducer.Text = IsNull(oRs("infoproducer").Value, "")
                        .chkAssemble.Checked = Convert.ToBoolean(oRs("canassemble").Value)
                    End With

                End If
            End If
        Catch : End Try

        If oRs Is Nothing = False AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()

        UserCancel = True
        Me.ShowDialog()

        If UserCancel = True Then Exit Sub

        'build up filelist
        FList = ""

        For Each lsv In lsvFiles.Items
            FList &= lsv.Text & "|"
        Next

        ' Uses the same quoting and "|"-terminated list format as AddTask, so both paths store
        ' identical forms.
        SQL = "TaskName = '" & txtName.Text.Replace("'", "''") & "'," & _
            "ProgramPath = '" & txtPath.Text.Replace("'", "''") & _
            "',Filelist = '" & FList.Replace("'", "''") & "'," & _
            "ReplaceFiles = " & Convert.ToInt32(Me.chkReplace.Checked)


        SQL = "UPDATE Tasks SET " & SQL & " WHERE TaskID = " & nTaskID

        oData._WriteData(SQL, True, False)

        SQL = "PDFPassword = '" & MarsCommon.SQLPrepare(MarsCommon._EncryptDBValue(Me.txtOwnerPassword.Text)) & "'," & _
        "PDFWaterMark = '" & MarsCommon.SQLPrepare(Me.txtWatermark.Text) & "'," & _
        "UserPassword = '" & MarsCommon.SQLPrepare(MarsCommon._EncryptDBValue(Me.txtUserPassword.Text)) & "'," & _
        "CanPrint = " & Convert.ToInt32(Me.chkPrint.Checked) & "," & _
        "CanCopy = " & Convert.ToInt32(Me.chkCopy.Checked) & "," & _
        "CanEdit = " & Convert.ToInt32(Me.chkEdit.Checked) & "," & _
        "CanNotes = " & Convert.ToInt32(Me.chkNotes.Checked) & "," & _
        "CanFill = " & Convert.ToInt32(Me.chkFill.Checked) & "," & _
        "CanAccess = " & Convert.ToInt32(Me.chkAccess.Checked) & "," & _
        "CanAssemble = " & Convert.ToInt32(Me.chkAssemble.Checked) & "," & _
        "CanPrintFull = " & Convert.ToInt32(Me.chkFullRes.Checked) & "," & _
        "PDFSecurity = " & Convert.ToInt32(Me.chkPDFSecurity.Checked) & "," & _
        "InfoTitle = '" & MarsCommon.SQLPrepare(Me.txtInfoTitle.Text) & "'," & _
        "InfoAuthor = '" & MarsCommon.SQLPrepare(Me.txtInfoAuthor.Text) & "'," & _
        "InfoSubject = '" & MarsCommon.SQLPrepare(Me.txtInfoSubject.Text) & "'," & _
        "InfoKeyWords = '" & MarsCommon.SQLPrepare(Me.txtInfoKeywords.Text) & "'," & _
        "InfoCreated = '" & MarsCommon.ConDateTime(Me.txtInfoCreated.Value) & "'," & _
        "InfoProducer = '" & MarsCommon.SQLPrepare(Me.txtInfoProducer.Text) & "'"

        SQL = "UPDATE TaskOptions SET " & SQL & " WHERE TaskID = " & nTaskID

        oData._WriteData(SQL, True, False)

        Dim oWhen As New frmTaskRunWhen

        If ShowAfter = True Then
            oWhen.SetTaskRunWhen(nTaskID)
        End If
    End Sub

    ''' <summary>
    ''' Adding entries goes through this menu. A left-button release opens it at the click point,
    ''' offering either files or a folder.
    ''' </summary>
    Private Sub cmdAddFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdAddFiles.MouseUp
        If e.Button <> MouseButtons.Left Then Exit Sub

        mnuAdder.Show(cmdAddFiles, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' Each chosen path is passed through _CreateUNC before it is added. Afterwards the list's
    ''' error icon from the OK checks is cleared.
    ''' </summary>
    Private Sub mnuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile.Click
        Dim lsv As ListViewItem
        Dim sFile As String
        Dim files() As String

        With ofd
            .Multiselect = True
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
        End With

        files = ofd.FileNames

        For Each sFile In files
            ' Empty names are skipped, so they never become blank list entries.
            If sFile.Length > 0 Then
                sFile = _CreateUNC(sFile)

                lsv = lsvFiles.Items.Add(sFile)
                lsv.ImageIndex = 0
            End If
        Next

        ep.SetError(lsvFiles, "")

    End Sub

    ''' <summary>
    ''' A folder becomes a single wildcard entry, so C:\Reports is stored as C:\Reports\*.pdf.
    ''' Unlike picked files, it does not go through _CreateUNC.
    ''' </summary>
    Private Sub mnuFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolder.Click
        Dim lsv As ListViewItem
        Dim sPath As String

        With fbg
            If .ShowDialog() <> DialogResult.OK Then Exit Sub

            If .SelectedPath.Length = 0 Then
                Exit Sub
            Else
                sPath = .SelectedPath
            End If

            ' The backslash is added only when it is missing, so a root folder C:\ gives C:\*.pdf
            ' rather than C:\\*.pdf.
            If sPath.EndsWith("\") = False Then sPath &= "\"

            lsv = lsvFiles.Items.Add(sPath & "*.pdf")
            lsv.ImageIndex = 0
        End With
    End Sub

    Private Sub frmTaskPDFMerge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

  
    ''' <summary>
    ''' GroupBox2 starts disabled in the designer. This handler keeps the passwords, permissions and
    ''' watermark editable only while the box is checked, including when EditTask loads the value.
    ''' </summary>
    Private Sub chkPDFSecurity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPDFSecurity.CheckedChanged
        Me.GroupBox2.Enabled = Me.chkPDFSecurity.Checked
    End Sub
End Class
