''' <summary>
''' Creates or changes a custom calendar: a name and the dates on which schedules with the
''' "Custom" frequency run. The dates are CalendarAttr rows in the yyyy-MM-dd form that
''' clsMarsScheduler compares and reads.
''' </summary>
Public Class frmAddCalendar
    Dim ep As New ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmAddCalendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset

        FormatForWinXP(Me)

        oRs = oData._GetData("SELECT DISTINCT CalendarName FROM CalendarAttr ORDER BY CalendarName")

        If oRs Is Nothing Then Return

        Do While oRs.EOF = False
            cmbName.Items.Add(IsNull(oRs(0).Value, ""))
            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    ''' <summary>
    ''' Picking an existing calendar shows its dates, so it can be changed.
    ''' </summary>
    Private Sub cmbName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbName.SelectedIndexChanged
        Dim oRs As ADODB.Recordset

        lstDates.Items.Clear()

        oRs = _RunParams(Nothing, "SELECT CalendarDate FROM CalendarAttr WHERE CalendarName = ?", cmbName.Text)

        Do While oRs.EOF = False
            lstDates.Items.Add(ConDate(oRs(0).Value))
            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim sDate As String = ConDate(MonthCalendar1.SelectionStart)

        If lstDates.Items.Contains(sDate) = False Then lstDates.Items.Add(sDate)

        ep.SetError(lstDates, String.Empty)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lstDates.SelectedIndex > -1 Then lstDates.Items.RemoveAt(lstDates.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Replaces the calendar's dates with the listed ones; all rows of one calendar share its ID.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim oData As New clsMarsData

        If cmbName.Text.Length = 0 Then
            ep.SetError(cmbName, "Please enter the name of the calendar")
            cmbName.Focus()
            Return
        ElseIf lstDates.Items.Count = 0 Then
            ep.SetError(lstDates, "Please add the calendar's dates")
            Return
        End If

        Dim nID As Integer = oData._CreateDataID

        _WriteParams("DELETE FROM CalendarAttr WHERE CalendarName = ?", cmbName.Text)

        For Each sDate As String In lstDates.Items
            _WriteParams("INSERT INTO CalendarAttr (CalendarID,CalendarName,CalendarDate) VALUES (?,?,?)", _
            nID, cmbName.Text, sDate)
        Next

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbName.TextChanged
        ep.SetError(cmbName, String.Empty)
    End Sub

End Class
