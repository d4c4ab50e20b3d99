''' <summary>
''' When a new schedule runs: its frequency (or custom calendar), start and end dates, the time it
''' runs at, an optional repeat every so many hours until a set time, and whether it is enabled.
''' The wizards save these as the ScheduleAttr columns.
''' </summary>
Public Class ucScheduleSet

    ''' <summary>
    ''' The Frequency column value of the chosen option, as clsMarsScheduler reads it.
    ''' </summary>
    Public ReadOnly Property sFrequency() As String
        Get
            If optWeekly.Checked Then Return "Weekly"
            If optWeekDaily.Checked Then Return "Week-Daily"
            If optMonthly.Checked Then Return "Monthly"
            If optYearly.Checked Then Return "Yearly"
            If optCustom.Checked Then Return "Custom"

            Return "Daily"
        End Get
    End Property

    Private Sub ucScheduleSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode = False Then _ListCalendars()
    End Sub

    ''' <summary>
    ''' Fills the calendar list from CalendarAttr, with "[New...]" last to add one. The typed text
    ''' is kept.
    ''' </summary>
    Private Sub _ListCalendars()
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim sText As String = cmbCustom.Text

        cmbCustom.Items.Clear()

        oRs = oData._GetData("SELECT DISTINCT CalendarName FROM CalendarAttr ORDER BY CalendarName")

        If oRs IsNot Nothing Then
            Do While oRs.EOF = False
                cmbCustom.Items.Add(IsNull(oRs(0).Value, ""))
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        cmbCustom.Items.Add("[New...]")
        cmbCustom.Text = sText
    End Sub

    Private Sub cmbCustom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCustom.SelectedIndexChanged
        If cmbCustom.Text <> "[New...]" Then Return

        Dim oCalendar As New frmAddCalendar

        cmbCustom.Text = String.Empty
        oCalendar.ShowDialog()

        _ListCalendars()
    End Sub

    Private Sub optCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCustom.CheckedChanged
        cmbCustom.Enabled = optCustom.Checked
    End Sub

    Private Sub chkNoEnd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoEnd.CheckedChanged
        EndDate.Enabled = Not chkNoEnd.Checked
    End Sub

    Private Sub chkRepeat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepeat.CheckedChanged
        cmbRpt.Enabled = chkRepeat.Checked
        RepeatUntil.Enabled = chkRepeat.Checked
    End Sub

End Class
