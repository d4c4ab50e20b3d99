Public Class frmTaskZip
    Inherits crd5.frmTaskMaster
    ''' <summary>
    ''' Set before each ShowDialog and cleared only by a valid OK. AddTask and EditTask read it
    ''' after ShowDialog returns, and skip all database writes when it is True.
    ''' </summary>
    Dim UserCancel As Boolean

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub cmdAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFiles.Click
		Dim oItem As ListViewItem
        Dim sFile As String

        ' Only OK adds files: a cancelled picker keeps FileNames from the previous pick.
        With ofd
            .Multiselect = True
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
        End With

        Dim fs As String() = ofd.FileNames

        For Each sFile In fs
            ' Each path passes through _CreateUNC first, and the item text is exactly what gets
            ' saved to FileList.
            oItem = lsvFiles.Items.Add(_CreateUNC(sFile))

            oItem.ImageIndex = 0
        Next

        ' Clears the error that cmdOK_Click sets when the list is empty.
        ep.SetError(Me.lsvFiles, "")
    End Sub

	Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
		Dim oItem As ListViewItem

		For Each oItem In lsvFiles.SelectedItems
			oItem.Remove()
		Next
	End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        With sfd
            .CheckPathExists = True
            .OverwritePrompt = True
            .Title = "Select the destination zip file"
            .ShowDialog()

            ' An empty FileName leaves txtPath holding its earlier value.
            If .FileName.Length = 0 Then Exit Sub
            txtPath.Text = .FileName
        End With
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, marking that control through the
    ''' ErrorProvider. Only when all three pass does Close run, which lets ShowDialog return to
    ''' AddTask or EditTask.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtName.Text = "" Then
            ep.SetError(Me.txtName, "Please enter the name of the task")
            txtName.Focus()
            Exit Sub
        ElseIf lsvFiles.Items.Count = 0 Then
            ep.SetError(Me.lsvFiles, "Please add the files to delete")
            cmdAddFiles.Focus()
            Exit Sub
        ElseIf txtPath.Text.Length = 0 Then
            ep.SetError(Me.txtPath, "Please select the zip file")
            txtPath.Focus()
            Exit Sub
        Else
            UserCancel = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the form modally, then inserts one Tasks row with TaskType 'ZipFiles'. TaskID comes
    ''' from _CreateDataID and OrderID from GetOrderID for the same ScheduleID.
    ''' </summary>
    Public Function AddTask(Optional ByVal ScheduleID As Integer = 99999, Optional ByVal ShowAfter As Boolean = True)

        UserCancel = True
        ShowDialog()

        If UserCancel = True Then Exit Function

        Dim oData As New clsMarsData
        Dim SQL As String
        Dim sCols As String
        Dim sVals As String
        Dim oTasks As New clsMarsTask
        Dim sFiles As String

        Dim oItem As ListViewItem

        ' Every path gets a trailing pipe, so two files C:\a.txt and C:\b.txt become
        ' "C:\a.txt|C:\b.txt|".
        For Each oItem In lsvFiles.Items
            sFiles &= oItem.Text & "|"
        Next


        sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,OrderID"

        ' Single quotes in text values are doubled to keep the SQL literal intact, so it's becomes
        ' it''s. The numeric values are concatenated unquoted.
        Dim nNewID As Integer = oData._CreateDataID
        sVals = nNewID & "," & _
        ScheduleID & ",'ZipFiles','" & txtName.Text.Replace("'", "''") & "','" & _
        txtPath.Text.Replace("'", "''") & "','" & _
        sFiles.Replace("'", "''") & "'," & _
        oTasks.GetOrderID(ScheduleID)

        SQL = "INSERT INTO Tasks (" & sCols & ") VALUES (" & sVals & ")"

        oData._WriteData(SQL, True, False)

        Dim oRunWhen As New frmTaskRunWhen

        ' Opens the run-when settings with SetTaskRunWhen, passing the new task's ID.
        If ShowAfter = True Then
            oRunWhen.SetTaskRunWhen(nNewID)
        End If

    End Function

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True

	End Sub

	''' <summary>
	''' Loads the task row into the controls, shows the dialog, then writes the name, path and
	''' pipe-joined file list back with an UPDATE in the same format AddTask uses.
	''' </summary>
	Public Sub EditTask(ByVal nTaskID As Integer, Optional ByVal ShowAfter As Boolean = True)
		Dim oDs As New clsMarsData
		Dim SQL As String
		Dim oItem As ListViewItem
        Dim oRs As ADODB.Recordset
        Dim sFiles As String
        Dim sf As String
		
        SQL = "SELECT * FROM Tasks WHERE TaskID = " & nTaskID

        oRs = oDs._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' When no row matches, the controls stay empty and the dialog opens blank.
        If oRs Is Nothing = False AndAlso oRs.EOF = False Then
            Me.txtName.Text = oRs.Fields("taskname").Value
            sf = oRs.Fields("filelist").Value

            For Each sFiles In sf.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                lsvFiles.Items.Add(sFiles)
            Next

            Me.txtPath.Text = oRs.Fields("programpath").Value
        End If

        If oRs Is Nothing = False Then oRs.Close()

        UserCancel = True
        Me.ShowDialog()

        If Me.UserCancel = True Then Exit Sub

        ' sFiles held the last split value, so it is reset before the list is rebuilt from the
        ' current items.
        sFiles = ""

        For Each oItem In lsvFiles.Items
            sFiles &= oItem.Text & "|"
        Next

        SQL = "TaskName = '" & txtName.Text.Replace("'", "''") & "'," & _
            "ProgramPath = '" & txtPath.Text.Replace("'", "''") & _
            "'," & "Filelist = '" & sFiles.Replace("'", "''") & "'"

        SQL = "UPDATE Tasks SET " & SQL & " WHERE TaskID = " & nTaskID

        oDs._WriteData(SQL, True, False)

        Dim oRunWhen As New frmTaskRunWhen

        If ShowAfter = True Then
            ' Passes the edited task's ID so its run-when settings are opened.
            oRunWhen.SetTaskRunWhen(nTaskID)
        End If

    End Sub

   
End Class
