''' <summary>
''' The shared editor of the custom tasks that keep their settings in the generic columns of their
''' Tasks row. An editor sets TaskType and adds its fields in its constructor, one field for each
''' column that clsMarsTask.ProcessTasks reads back for that type (a field with no column only
''' helps to fill the others). AddTask inserts the row and EditTask shows it again and updates it,
''' as frmTaskZip does for its own columns, and both then open frmTaskRunWhen when asked to.
''' </summary>
Public Class frmTaskEdit
    Inherits crd5.frmTaskMaster

    ''' <summary>
    ''' The value written to the TaskType column; ProcessTasks and ucTasks compare it in lower case.
    ''' </summary>
    Protected TaskType As String

    Protected Enum PathKind As Integer
        OpenFile = 0
        SaveFile = 1
        Folder = 2
    End Enum

    ''' <summary>
    ''' The columns and the controls that hold them, in the order the fields were added.
    ''' </summary>
    Dim sCols As New ArrayList
    Dim oFields As New ArrayList
    ''' <summary>
    ''' The controls that OK will not pass while they are empty.
    ''' </summary>
    Dim oNeeded As New ArrayList
    ''' <summary>
    ''' Where the next field goes.
    ''' </summary>
    Dim nTop As Integer = 56

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Fields"
    ''' <summary>
    ''' Places a field under the previous one, with its label above it, and binds it to sCol.
    ''' </summary>
    Protected Function _AddField(ByVal sLabel As String, ByVal sCol As String, ByVal oCtl As Control, Optional ByVal bNeeded As Boolean = True) As Control
        If sLabel.Length > 0 Then
            Dim oLabel As New Label

            oLabel.Text = sLabel
            oLabel.SetBounds(8, nTop, 456, 16)
            Me.Controls.Add(oLabel)
            nTop += 16
        End If

        oCtl.Location = New Point(8, nTop)
        oCtl.AccessibleName = sLabel
        Me.Controls.Add(oCtl)
        nTop += oCtl.Height + 8

        If sCol.Length > 0 Then
            sCols.Add(sCol)
            oFields.Add(oCtl)
        End If

        If bNeeded = True Then oNeeded.Add(oCtl)

        Return oCtl
    End Function

    Protected Function _AddText(ByVal sLabel As String, ByVal sCol As String, Optional ByVal nLines As Integer = 1, Optional ByVal bNeeded As Boolean = True) As TextBox
        Dim oText As New TextBox

        oText.ForeColor = Color.Blue
        oText.Multiline = nLines > 1
        oText.AcceptsReturn = oText.Multiline
        If oText.Multiline Then oText.ScrollBars = ScrollBars.Vertical
        oText.Size = New Size(456, IIf(nLines > 1, nLines * 16, 21))

        Return _AddField(sLabel, sCol, oText, bNeeded)
    End Function

    ''' <summary>
    ''' A path with a browse button. A folder is kept with a trailing backslash, because the tasks
    ''' join file and folder names straight onto it.
    ''' </summary>
    Protected Function _AddPath(ByVal sLabel As String, ByVal sCol As String, ByVal nKind As PathKind, Optional ByVal bNeeded As Boolean = True) As TextBox
        Dim oText As TextBox = _AddText(sLabel, sCol, 1, bNeeded)
        Dim cmdBrowse As New Button

        oText.Width = 416
        oText.Tag = nKind
        cmdBrowse.Text = "..."
        cmdBrowse.Tag = oText
        cmdBrowse.SetBounds(424, oText.Top, 40, 21)
        AddHandler cmdBrowse.Click, AddressOf cmdBrowse_Click
        Me.Controls.Add(cmdBrowse)

        Return oText
    End Function

    ''' <summary>
    ''' A list of files kept as one string, each entry followed by sSep, e.g. "C:\a.txt|C:\b.txt|".
    ''' </summary>
    Protected Function _AddFiles(ByVal sLabel As String, ByVal sCol As String, Optional ByVal sSep As String = "|", Optional ByVal bNeeded As Boolean = True) As ListView
        Dim lsvFiles As New ListView
        Dim cmdAdd As New Button
        Dim cmdRemove As New Button

        lsvFiles.View = View.Details
        lsvFiles.HeaderStyle = ColumnHeaderStyle.None
        lsvFiles.Columns.Add("Files", 392, HorizontalAlignment.Left)
        lsvFiles.ForeColor = Color.Blue
        lsvFiles.Size = New Size(416, 96)
        lsvFiles.Tag = sSep
        _AddField(sLabel, sCol, lsvFiles, bNeeded)

        cmdAdd.Text = "Add"
        cmdRemove.Text = "Del"
        cmdAdd.Tag = lsvFiles
        cmdRemove.Tag = lsvFiles
        cmdAdd.SetBounds(424, lsvFiles.Top, 40, 23)
        cmdRemove.SetBounds(424, lsvFiles.Top + 32, 40, 23)
        AddHandler cmdAdd.Click, AddressOf cmdAddFiles_Click
        AddHandler cmdRemove.Click, AddressOf cmdRemove_Click
        Me.Controls.Add(cmdAdd)
        Me.Controls.Add(cmdRemove)

        Return lsvFiles
    End Function

    ''' <summary>
    ''' A yes/no setting, kept as 1 or 0.
    ''' </summary>
    Protected Function _AddCheck(ByVal sText As String, ByVal sCol As String) As CheckBox
        Dim oCheck As New CheckBox

        oCheck.Text = sText
        oCheck.Size = New Size(456, 20)

        Return _AddField("", sCol, oCheck, False)
    End Function

    ''' <summary>
    ''' A list of choices; the first is picked until something else is. With bList False the text
    ''' may also be typed.
    ''' </summary>
    Protected Function _AddCombo(ByVal sLabel As String, ByVal sCol As String, ByVal sItems() As String, Optional ByVal bList As Boolean = True) As ComboBox
        Dim oCombo As New ComboBox

        oCombo.DropDownStyle = IIf(bList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
        oCombo.ForeColor = Color.Blue
        oCombo.Width = 456
        If sItems Is Nothing = False Then oCombo.Items.AddRange(sItems)
        If oCombo.Items.Count > 0 Then oCombo.SelectedIndex = 0

        Return _AddField(sLabel, sCol, oCombo, sCol.Length > 0)
    End Function

    Protected Function _AddNumber(ByVal sLabel As String, ByVal sCol As String, ByVal nMin As Integer, ByVal nMax As Integer, ByVal nValue As Integer) As NumericUpDown
        Dim oNumber As New NumericUpDown

        oNumber.Minimum = nMin
        oNumber.Maximum = nMax
        oNumber.Value = nValue
        oNumber.ForeColor = Color.Blue
        oNumber.Width = 96

        Return _AddField(sLabel, sCol, oNumber, False)
    End Function

    ''' <summary>
    ''' A database reached through an ODBC data source, kept as "DSN|user|password|", the form
    ''' clsMarsTask.ExecuteQuery opens.
    ''' </summary>
    Protected Function _AddDSN(ByVal sCol As String) As ucDSN
        Return _AddField("Database", sCol, New ucDSN)
    End Function

    ''' <summary>
    ''' A registry key picked in the browser or typed, e.g. "HKEY_CURRENT_USER\Software\X".
    ''' </summary>
    Protected Function _AddKey(ByVal sLabel As String, ByVal sCol As String) As ucRegistryBrowser
        Return _AddField(sLabel, sCol, New ucRegistryBrowser)
    End Function

    Private Function _GetValue(ByVal oCtl As Control) As Object
        If TypeOf oCtl Is CheckBox Then
            Return Convert.ToInt32(CType(oCtl, CheckBox).Checked)
        ElseIf TypeOf oCtl Is NumericUpDown Then
            Return CInt(CType(oCtl, NumericUpDown).Value)
        ElseIf TypeOf oCtl Is ListView Then
            Dim sFiles As String = ""

            For Each oItem As ListViewItem In CType(oCtl, ListView).Items
                sFiles &= oItem.Text & oCtl.Tag
            Next

            Return sFiles
        ElseIf TypeOf oCtl Is ucDSN Then
            With CType(oCtl, ucDSN)
                Return .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|"
            End With
        ElseIf TypeOf oCtl Is ucRegistryBrowser Then
            Return CType(oCtl, ucRegistryBrowser).lblPath.Text
        ElseIf PathKind.Folder.Equals(oCtl.Tag) And oCtl.Text.Length > 0 And oCtl.Text.EndsWith("\") = False And oCtl.Text.EndsWith("/") = False Then
            Return oCtl.Text & "\"
        End If

        Return oCtl.Text
    End Function

    Private Sub _SetValue(ByVal oCtl As Control, ByVal oValue As Object)
        Dim sValue As String = CStr(IsNull(oValue, ""))

        If TypeOf oCtl Is CheckBox Then
            CType(oCtl, CheckBox).Checked = Val(sValue) <> 0
        ElseIf TypeOf oCtl Is NumericUpDown Then
            With CType(oCtl, NumericUpDown)
                .Value = Math.Min(.Maximum, Math.Max(.Minimum, CDec(Val(sValue))))
            End With
        ElseIf TypeOf oCtl Is ListView Then
            For Each sFile As String In sValue.Split(CStr(oCtl.Tag))
                If sFile.Length > 0 Then CType(oCtl, ListView).Items.Add(sFile)
            Next
        ElseIf TypeOf oCtl Is ucDSN Then
            With CType(oCtl, ucDSN)
                .cmbDSN.Text = GetDelimitedWord(sValue, 1, "|")
                .txtUserID.Text = GetDelimitedWord(sValue, 2, "|")
                .txtPassword.Text = GetDelimitedWord(sValue, 3, "|")
            End With
        ElseIf TypeOf oCtl Is ucRegistryBrowser Then
            CType(oCtl, ucRegistryBrowser).lblPath.Text = sValue
        Else
            oCtl.Text = sValue
        End If
    End Sub

    Private Function _IsEmpty(ByVal oCtl As Control) As Boolean
        If TypeOf oCtl Is ListView Then
            Return CType(oCtl, ListView).Items.Count = 0
        ElseIf TypeOf oCtl Is ucDSN Then
            Return CType(oCtl, ucDSN)._Validate = False
        End If

        Return CStr(_GetValue(oCtl)).Length = 0
    End Function
#End Region

    ''' <summary>
    ''' The type written with the row; an editor whose type follows its fields works it out here.
    ''' </summary>
    Protected Overridable Function _TaskType() As String
        Return TaskType
    End Function

    ''' <summary>
    ''' Called with the stored row before its columns fill the fields.
    ''' </summary>
    Protected Overridable Sub _LoadTask(ByVal oRs As ADODB.Recordset)
    End Sub

    ''' <summary>
    ''' The buttons go under the lowest field, as the form has scaled them to its font.
    ''' </summary>
    Private Sub frmTaskEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nBottom As Integer = 0

        For Each oCtl As Control In Me.Controls
            If oCtl Is cmdOK = False And oCtl Is cmdCancel = False Then nBottom = Math.Max(nBottom, oCtl.Bottom)
        Next

        cmdOK.Top = nBottom + 12
        cmdCancel.Top = nBottom + 12
        Me.ClientSize = New Size(Me.ClientSize.Width, cmdOK.Bottom + 8)

        FormatForWinXP(Me)
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oText As TextBox = CType(sender, Button).Tag

        Select Case CType(oText.Tag, PathKind)
            Case PathKind.Folder
                If fbd.ShowDialog() = DialogResult.OK Then oText.Text = fbd.SelectedPath
            Case PathKind.SaveFile
                If sfd.ShowDialog() = DialogResult.OK Then oText.Text = sfd.FileName
            Case Else
                ofd.Multiselect = False
                If ofd.ShowDialog() = DialogResult.OK Then oText.Text = _CreateUNC(ofd.FileName)
        End Select

        ep.SetError(oText, "")
    End Sub

    Private Sub cmdAddFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lsvFiles As ListView = CType(sender, Button).Tag

        ofd.Multiselect = True
        If ofd.ShowDialog() <> DialogResult.OK Then Return

        For Each sFile As String In ofd.FileNames
            lsvFiles.Items.Add(_CreateUNC(sFile))
        Next

        ep.SetError(lsvFiles, "")
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For Each oItem As ListViewItem In CType(CType(sender, Button).Tag, ListView).SelectedItems
            oItem.Remove()
        Next
    End Sub

    ''' <summary>
    ''' Closes the dialog as accepted only when the name and every needed field are filled in; the
    ''' first one missing is marked and focused.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtName.Text.Length = 0 Then
            ep.SetError(txtName, "Please enter the name of the task")
            txtName.Focus()
            Return
        End If

        For Each oCtl As Control In oNeeded
            If _IsEmpty(oCtl) Then
                If TypeOf oCtl Is ucDSN = False Then ep.SetError(oCtl, "Please provide the " & oCtl.AccessibleName.ToLower)
                oCtl.Focus()
                Return
            End If

            ep.SetError(oCtl, "")
        Next

        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Shows the form modally and, unless it is cancelled, inserts one Tasks row of the editor's
    ''' type holding its fields' columns, at the end of the schedule's order.
    ''' </summary>
    Public Function AddTask(Optional ByVal ScheduleID As Integer = 99999, Optional ByVal ShowAfter As Boolean = True)
        If ShowDialog() <> DialogResult.OK Then Exit Function

        Dim oData As New clsMarsData
        Dim oTasks As New clsMarsTask
        Dim nID As Integer = oData._CreateDataID
        Dim oVals As New ArrayList
        Dim SQL As String = "INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,OrderID"

        oVals.AddRange(New Object() {nID, ScheduleID, _TaskType(), txtName.Text, oTasks.GetOrderID(ScheduleID)})

        For i As Integer = 0 To sCols.Count - 1
            SQL &= "," & sCols(i)
            oVals.Add(_GetValue(oFields(i)))
        Next

        SQL &= ") VALUES (?" & New String(","c, oVals.Count - 1).Replace(",", ",?") & ")"

        If _WriteParams(SQL, oVals.ToArray) = False Then Exit Function

        Dim oRunWhen As New frmTaskRunWhen

        If ShowAfter = True Then
            oRunWhen.SetTaskRunWhen(nID)
        End If
    End Function

    ''' <summary>
    ''' Fills the fields from the stored row, shows the dialog and, unless it is cancelled, writes
    ''' the name, the type and the fields' columns back.
    ''' </summary>
    Public Sub EditTask(ByVal nTaskID As Integer, Optional ByVal ShowAfter As Boolean = True)
        Dim oRs As ADODB.Recordset
        Dim oVals As New ArrayList
        Dim SQL As String = "UPDATE Tasks SET TaskType = ?, TaskName = ?"

        oRs = _RunParams(Nothing, "SELECT * FROM Tasks WHERE TaskID = ?", nTaskID)

        If oRs Is Nothing = False Then
            If oRs.EOF = False Then
                txtName.Text = IsNull(oRs("taskname").Value, "")

                _LoadTask(oRs)

                For i As Integer = 0 To sCols.Count - 1
                    _SetValue(oFields(i), oRs(sCols(i)).Value)
                Next
            End If

            oRs.Close()
        End If

        If ShowDialog() <> DialogResult.OK Then Exit Sub

        oVals.Add(_TaskType())
        oVals.Add(txtName.Text)

        For i As Integer = 0 To sCols.Count - 1
            SQL &= ", " & sCols(i) & " = ?"
            oVals.Add(_GetValue(oFields(i)))
        Next

        oVals.Add(nTaskID)

        If _WriteParams(SQL & " WHERE TaskID = ?", oVals.ToArray) = False Then Exit Sub

        Dim oRunWhen As New frmTaskRunWhen

        If ShowAfter = True Then
            oRunWhen.SetTaskRunWhen(nTaskID)
        End If
    End Sub

End Class
