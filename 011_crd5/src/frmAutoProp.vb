''' <summary>
''' Edits an automation schedule: its name and folder, its timetable and its custom tasks.
''' </summary>
Public Class frmAutoProp
    ''' <summary>
    ''' Validation marks set in cmdOK_Click stay on their control until something clears them; only
    ''' txtName clears its mark, as soon as its text changes.
    ''' </summary>
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' EditSchedule sets this before the dialog is shown, and cmdOK_Click uses it to pick the
    ''' AutomationAttr row to update.
    ''' </summary>
    Dim nAutoID As Integer
    ''' <summary>
    ''' Stays 0 when the automation has no ScheduleAttr row; it is passed to both user controls and
    ''' keys the ScheduleAttr update in cmdOK_Click.
    ''' </summary>
    Dim nScheduleID As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAutoProp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Fills every control first and shows the dialog modally only at the end, so the caller waits
    ''' until the form closes; a load error is reported and the dialog still opens with whatever was
    ''' filled.
    ''' </summary>
    Public Sub EditSchedule(ByVal nID As Integer)
        Dim oRs As ADODB.Recordset

        nAutoID = nID

        Try
            oRs = _RunParams(Nothing, "SELECT a.AutoName, a.Parent, f.FolderName FROM AutomationAttr a " & _
            "LEFT JOIN Folders f ON a.Parent = f.FolderID WHERE a.AutoID = ?", nID)

            ' With no AutomationAttr row, Return leaves the sub before ShowDialog, so no form
            ' appears.
            If oRs.EOF = True Then Return

            txtName.Text = oRs(0).Value
            ' The Tag keeps the folder ID that cmdOK_Click writes back with CInt. The LEFT JOIN
            ' keeps the row when the folder is missing, and then the name shows empty.
            txtFolder.Tag = oRs(1).Value
            txtFolder.Text = IsNull(oRs(2).Value, "")
            Me.Text = "Automation Schedule Properties - " & txtName.Text

            oRs.Close()

            oRs = _RunParams(Nothing, "SELECT * FROM ScheduleAttr WHERE AutoID = ?", nID)

            If oRs.EOF = False Then
                ' Only the first ScheduleAttr row is read.
                nScheduleID = oRs("scheduleid").Value

                With ucUpdate
                    ' The stored frequency is matched in lower case; a value not listed here
                    ' leaves the option the control already had.
                    Select Case CStr(IsNull(oRs("frequency").Value, "")).ToLower
                        Case "daily"
                            .optDaily.Checked = True
                        Case "weekly"
                            .optWeekly.Checked = True
                        Case "week-daily"
                            .optWeekDaily.Checked = True
                        Case "monthly"
                            .optMonthly.Checked = True
                        Case "yearly"
                            .optYearly.Checked = True
                        Case "custom"
                            .optCustom.Checked = True
                            .cmbCustom.Text = IsNull(oRs("calendarname").Value, "")
                    End Select

                    ' Any nonzero status counts as enabled.
                    .chkStatus.Checked = (IsNull(oRs("status").Value, 0) <> 0)
                    .ScheduleID = nScheduleID

                    ' An end date 1000 years ahead marks a schedule with no end.
                    If CDate(oRs("enddate").Value).Year >= 3004 Then
                        .EndDate.Enabled = False
                        .chkNoEnd.Checked = True
                    End If

                    .NextRun.Value = oRs("nextrun").Value
                    .EndDate.Value = oRs("enddate").Value
                    ' The stored start time has no date, so today's date is put in front to give
                    ' the picker a full value; on save only its time part is kept.
                    .RunAt.Value = Convert.ToDateTime(Date.Now.Date & " " & oRs("starttime").Value)
                    .NextRunTime.Value = oRs("nextrun").Value
                    .chkRepeat.Checked = Convert.ToBoolean(oRs("repeat").Value)
                    .cmbRpt.Text = IsNull(oRs("repeatinterval").Value, 0)
                    .RepeatUntil.Value = Convert.ToDateTime(Date.Now.Date & " " & ConTime(oRs("repeatuntil").Value))
                    .StartDate.Value = ConDate(oRs("startdate").Value)
                End With

                txtDesc.Text = IsNull(oRs("description").Value, "")
                txtKeyWord.Text = IsNull(oRs("keyword").Value, "")
            End If

            oRs.Close()

            ' These must be set before LoadTasks, which loads the tasks of ScheduleID.
            UcTasks.ShowAfterType = False
            UcTasks.oAuto = True
            UcTasks.ScheduleID = nScheduleID
            UcTasks.LoadTasks()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmAutoProp.EditSchedule", _GetLineNumber(ex.StackTrace))
        End Try

        Me.ShowDialog()
    End Sub

    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oFolders As New frmFolders
        Dim sTemp(1) As String

        sTemp = oFolders._GetFolder("Please select the folder")

        If sTemp(0) = "" Or sTemp(0) = "Desktop" Then Exit Sub

        txtFolder.Text = sTemp(0)
        txtFolder.Tag = sTemp(1)
    End Sub

    ''' <summary>
    ''' Each failed check switches to the tab that holds the field and returns, leaving the dialog
    ''' open with nothing saved.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim nInterval As Double = 0

        If txtName.Text.Length = 0 Then
            tabProp.SelectedTab = tbGeneral
            ep.SetError(txtName, "Please enter the name of the schedule")
            txtName.Focus()
            Return
        End If

        With ucUpdate
            If .chkRepeat.Checked = True Then
                If .cmbRpt.Text = "" Then
                    tabProp.SelectedTab = tbSchedule
                    ep.SetError(.cmbRpt, "Please set the repeat interval")
                    Return
                ElseIf ConTime(.RepeatUntil.Value) < ConTime(.RunAt.Value) Then
                    tabProp.SelectedTab = tbSchedule
                    ep.SetError(.RepeatUntil, "The 'repeat until' time cannot be before the execution time")
                    Return
                End If

                nInterval = CType(.cmbRpt.Text, Double)
            End If

            ' EditSchedule reads an end year of 3004 or later as no end; any current year from
            ' 2004 on, plus 1000, passes that test.
            If .chkNoEnd.Checked = True Then .EndDate.Value = New Date(Now.Year + 1000, Now.Month, Now.Day)

            ' The Tag holds the folder ID set by EditSchedule or cmdLoc_Click.
            _WriteParams("UPDATE AutomationAttr SET AutoName = ?, Parent = ? WHERE AutoID = ?", _
            txtName.Text, CInt(txtFolder.Tag), nAutoID)

            ' NextRun joins the date of the NextRun picker to the time of RunAt.
            _WriteParams("UPDATE ScheduleAttr SET Frequency = ?, EndDate = ?, NextRun = ?, StartTime = ?, " & _
            "StartDate = ?, Repeat = ?, RepeatInterval = ?, Status = ?, RepeatUntil = ?, Description = ?, " & _
            "KeyWord = ?, CalendarName = ? WHERE ScheduleID = ?", _
            .sFrequency, ConDateTime(.EndDate.Value), ConDate(.NextRun.Value) & " " & ConTime(.RunAt.Value), _
            ConTime(.RunAt.Value), ConDateTime(.StartDate.Value), Convert.ToInt32(.chkRepeat.Checked), nInterval, _
            Convert.ToInt32(.chkStatus.Checked), ConTime(.RepeatUntil.Value), txtDesc.Text, txtKeyWord.Text, _
            .cmbCustom.Text, nScheduleID)
        End With

        ' The form closes before the refresh, and an error during the refresh is caught and
        ' ignored.
        Me.Close()

        Try
            Dim oUI As New clsMarsUI

            oUI._RefreshView(oWindow(nWindowCurrent))
        Catch : End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ep.SetError(txtName, String.Empty)
    End Sub

End Class
