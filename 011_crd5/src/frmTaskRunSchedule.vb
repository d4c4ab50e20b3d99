''' <summary>
''' Runs another schedule: its kind (Report, Package or Automation) in Subject and its ID in
''' PauseInt. The schedule is picked by name from those of the kind chosen.
''' </summary>
Public Class frmTaskRunSchedule
    Inherits frmTaskEdit

    Dim WithEvents cmbType As ComboBox
    Dim WithEvents cmbSchedule As ComboBox
    Dim WithEvents txtID As NumericUpDown
    ''' <summary>
    ''' The ID of each schedule listed, in the order of cmbSchedule's items.
    ''' </summary>
    Dim nIDs As New ArrayList

    Public Sub New()
        MyBase.New()

        TaskType = "RunSchedule"
        Me.Text = "Execute Schedule"
        cmbType = _AddCombo("Schedule type", "Subject", New String() {"Report", "Package", "Automation"})
        cmbSchedule = New ComboBox
        cmbSchedule.DropDownStyle = ComboBoxStyle.DropDownList
        cmbSchedule.Width = 456
        _AddField("Schedule", "", cmbSchedule)
        txtID = _AddNumber("Schedule ID", "PauseInt", 0, Integer.MaxValue, 0)
    End Sub

    ''' <summary>
    ''' Lists the single report, package or automation schedules by name and picks the one whose ID
    ''' is shown.
    ''' </summary>
    Private Sub _ListSchedules() Handles cmbType.SelectedIndexChanged, MyBase.Load
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset

        cmbSchedule.Items.Clear()
        nIDs.Clear()

        Select Case cmbType.Text
            Case "Package"
                oRs = oData._GetData("SELECT PackID, PackageName FROM PackageAttr ORDER BY PackageName")
            Case "Automation"
                oRs = oData._GetData("SELECT AutoID, AutoName FROM AutomationAttr ORDER BY AutoName")
            Case Else
                oRs = oData._GetData("SELECT ReportID, ReportTitle FROM ReportAttr WHERE PackID = 0 ORDER BY ReportTitle")
        End Select

        If oRs Is Nothing Then Return

        Do While oRs.EOF = False
            nIDs.Add(CInt(oRs(0).Value))
            cmbSchedule.Items.Add(IsNull(oRs(1).Value, ""))
            oRs.MoveNext()
        Loop

        oRs.Close()

        cmbSchedule.SelectedIndex = nIDs.IndexOf(CInt(txtID.Value))
    End Sub

    Private Sub cmbSchedule_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSchedule.SelectedIndexChanged
        If cmbSchedule.SelectedIndex >= 0 Then txtID.Value = nIDs(cmbSchedule.SelectedIndex)
    End Sub

    Private Sub txtID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.ValueChanged
        cmbSchedule.SelectedIndex = nIDs.IndexOf(CInt(txtID.Value))
    End Sub

End Class
