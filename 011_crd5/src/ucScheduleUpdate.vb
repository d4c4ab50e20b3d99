''' <summary>
''' The schedule settings of an existing schedule: those of ucScheduleSet and the date and time of
''' its next run. Choosing another frequency works the next run out again by the scheduler's rules.
''' </summary>
Public Class ucScheduleUpdate

    ''' <summary>
    ''' The schedule shown, whose ScheduleOptions the next-run rules read.
    ''' </summary>
    Public ScheduleID As Integer

    Private Sub _Frequency_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDaily.Click, _
    optWeekly.Click, optWeekDaily.Click, optMonthly.Click, optYearly.Click, optCustom.Click
        Dim oSchedule As New clsMarsScheduler

        NextRun.Value = oSchedule._GetNextRun(ScheduleID, sFrequency, StartDate.Value, RunAt.Value, chkRepeat.Checked, _
        cmbRpt.Value, ConTime(RepeatUntil.Value), cmbCustom.Text)
    End Sub

    ''' <summary>
    ''' The next run is saved at the RunAt time, so the time shown follows it.
    ''' </summary>
    Private Sub RunAt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunAt.ValueChanged
        If NextRunTime IsNot Nothing Then NextRunTime.Value = RunAt.Value
    End Sub

End Class
