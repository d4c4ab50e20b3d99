''' <summary>
''' Creates an automation schedule: a job with no report that runs its custom tasks on a timetable.
''' Step 1 names it and picks its folder, step 2 sets the timetable and step 3 the tasks. The
''' timetable options and tasks are written under the placeholder schedule 99999 until Finish
''' gives them the new schedule's ID, as in the other wizards.
''' </summary>
Public Class frmAutoScheduleWizard
    ''' <summary>
    ''' Runs from 1 to 3. It selects the visible panel and indexes Steps directly.
    ''' </summary>
    Dim nStep As Integer = 1
    Dim ErrProv As New ErrorProvider
    ''' <summary>
    ''' Entry 0 is empty so that the step number can be used as the index.
    ''' </summary>
    Private ReadOnly Steps() As String = {"", "Step 1: General", "Step 2: Schedule Setup", "Step 3: Custom Tasks"}

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAutoScheduleWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        ' Defaults are an interval of 0 and an end date 100 years ahead.
        UcSet.cmbRpt.Text = 0
        UcSet.EndDate.Value = Date.Now.AddYears(100)

        UcTasks.ShowAfterType = False
        UcTasks.oAuto = True

        ' The folder is filled in only when both the global parent ID and its name are set.
        If gParentID > 0 And gParent.Length > 0 Then
            txtFolder.Text = gParent
            txtFolder.Tag = gParentID
        End If

        ShowStep()
    End Sub

    ''' <summary>
    ''' Exactly one panel is visible. At step 2, for example, Back and Next are enabled and Finish
    ''' is not, because Finish is enabled only at step 3.
    ''' </summary>
    Private Sub ShowStep()
        Step1.Visible = (nStep = 1)
        Step2.Visible = (nStep = 2)
        Step3.Visible = (nStep = 3)
        lblStep.Text = Steps(nStep)
        cmdBack.Enabled = nStep > 1
        cmdNext.Enabled = nStep < 3
        cmdFinish.Enabled = nStep = 3
    End Sub

    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oBrowse As New frmFolders
        Dim sFolder(1) As String

        sFolder = oBrowse._GetFolder("Please select the folder")

        If sFolder(0) = "" Or sFolder(0) = "Desktop" Then Exit Sub

        txtFolder.Text = sFolder(0)
        txtFolder.Tag = sFolder(1)
        ErrProv.SetError(cmdLoc, String.Empty)
    End Sub

    ''' <summary>
    ''' Checks only the current step, in order, and stops at the first failure with no step change.
    ''' Step 3 never gets here because Next is disabled there.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim oData As New clsMarsData

        Select Case nStep
            Case 1
                If txtName.Text = "" Then
                    ErrProv.SetError(txtName, "Please provide a name for this schedule")
                    txtName.Focus()
                    Exit Sub
                ElseIf txtFolder.Text = "" Then
                    ErrProv.SetError(cmdLoc, "Please select the destination folder")
                    cmdLoc.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("AutomationAttr", "AutoName", txtName.Text, True) = True Then
                    ErrProv.SetError(txtName, "An automation schedule already exist with this name")
                    txtName.Focus()
                    Exit Sub
                End If
            Case 2
                If UcSet.StartDate.Value > UcSet.EndDate.Value Then
                    ErrProv.SetError(UcSet.StartDate, "Please select a valid date range")
                    UcSet.StartDate.Focus()
                    Exit Sub
                ElseIf UcSet.chkRepeat.Checked = True And UcSet.cmbRpt.Text = "" Then
                    ErrProv.SetError(UcSet.cmbRpt, "Please set the repeat interval")
                    UcSet.cmbRpt.Focus()
                    Exit Sub
                ElseIf UcSet.chkRepeat.Checked = True And UcSet.RepeatUntil.Value < UcSet.RunAt.Value Then
                    ErrProv.SetError(UcSet.RepeatUntil, "The 'repeat until' time cannot be before the execution time")
                    UcSet.RepeatUntil.Focus()
                    Exit Sub
                ElseIf UcSet.optCustom.Checked = True And (UcSet.cmbCustom.Text.Length = 0 Or _
                UcSet.cmbCustom.Text = "[New...]") Then
                    ' "[New...]" is a list entry, not a calendar name, so it is rejected like an
                    ' empty name.
                    ErrProv.SetError(UcSet.cmbCustom, "Please select a valid calendar")
                    UcSet.cmbCustom.Focus()
                    Exit Sub
                End If
        End Select

        ' Every mark is removed before the step moves on, including marks on other steps.
        ErrProv.Clear()
        nStep += 1
        ShowStep()
    End Sub

    ''' <summary>
    ''' Going back skips validation, and the values already entered stay in place.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        nStep -= 1
        ShowStep()
    End Sub

    ''' <summary>
    ''' Writes the AutomationAttr row, then its ScheduleAttr row, then moves the timetable options
    ''' and tasks written under 99999 to the new schedule.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Dim oData As New clsMarsData
        Dim oUI As New clsMarsUI
        Dim nAutoID As Integer
        Dim nScheduleID As Integer
        Dim nInterval As Double = 0

        ' Disabled so a second click cannot write a second schedule; each failure path enables it
        ' again.
        cmdFinish.Enabled = False

        oUI._BusyProgress(30, "Saving schedule data...", False)

        nAutoID = oData._CreateDataID

        ' If this insert fails, nothing has been written yet, so re-enabling Finish allows a clean
        ' retry.
        If _WriteParams("INSERT INTO AutomationAttr (AutoID,AutoName,Parent,Owner) VALUES (?,?,?,?)", _
        nAutoID, txtName.Text, CInt(txtFolder.Tag), gUser) = False Then
            cmdFinish.Enabled = True
            Return
        End If

        nScheduleID = oData._CreateDataID

        With UcSet
            ' As in frmAutoProp, an end date 1000 years ahead is read back there as no end.
            If .chkNoEnd.Checked = True Then .EndDate.Value = Now.AddYears(1000)
            ' The interval is saved only when repeat is on; otherwise it stays 0.
            If .chkRepeat.Checked = True Then nInterval = CType(.cmbRpt.Text, Double)

            ' NextRun joins the start date with the RunAt time.
            If _WriteParams("INSERT INTO ScheduleAttr (ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime," & _
            "Repeat,RepeatInterval,RepeatUntil,Status,ReportID,PackID,AutoID,Description,KeyWord,CalendarName) " & _
            "VALUES (?,?,?,?,?,?,?,?,?,?,0,0,?,?,?,?)", _
            nScheduleID, .sFrequency, ConDateTime(.StartDate.Value), ConDateTime(.EndDate.Value), _
            ConDate(.StartDate.Value) & " " & ConTime(.RunAt.Value), ConTime(.RunAt.Value), _
            Convert.ToInt32(.chkRepeat.Checked), nInterval, ConTime(.RepeatUntil.Value), _
            Convert.ToInt32(.chkStatus.Checked), nAutoID, txtDesc.Text, txtKeyWord.Text, .cmbCustom.Text) = False Then
                ' The AutomationAttr row just inserted is removed again so that no automation is
                ' left without a timetable; rows under 99999 remain for the next attempt.
                _WriteParams("DELETE FROM AutomationAttr WHERE AutoID = ?", nAutoID)
                cmdFinish.Enabled = True
                Return
            End If
        End With

        oUI._BusyProgress(70, "Saving custom tasks...", False)

        ' Only after both rows exist are the placeholder rows moved to the real ID, so a failed
        ' save leaves them under 99999.
        _WriteParams("UPDATE ScheduleOptions SET ScheduleID = ? WHERE ScheduleID = 99999", nScheduleID)

        _WriteParams("UPDATE Tasks SET ScheduleID = ? WHERE ScheduleID = 99999", nScheduleID)

        ' Users who are not administrators get a view of the new schedule assigned to them.
        If gRole.ToLower <> "administrator" Then
            Dim oUser As New clsMarsUsers

            ' The view is keyed by the automation ID, not the schedule ID.
            oUser._AssignView(nAutoID, gUser, clsMarsUsers.enViewType.ViewAutomation)
        End If

        oUI._BusyProgress(100, "Ready", True)

        Me.Close()

        Try
            ' The refresh runs after closing, and any error from it is caught and ignored.
            oUI._RefreshView(oWindow(nWindowCurrent))
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Cancelling clears the rows written under the placeholder schedule.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim oData As New clsMarsData

        oData._CleanDB()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears only the name's mark; the folder mark is cleared when a folder is picked.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ErrProv.SetError(txtName, String.Empty)
    End Sub

End Class
