''' <summary>
''' Sets when a custom task runs in its schedule: before the report is made, after it, or both
''' (RunWhen BEFORE, AFTER, BOTH), and for the after runs whether after its delivery or after its
''' production (AfterType Delivery, Production). These are the values ProcessTasks filters on.
''' </summary>
Public Class frmTaskRunWhen

    ''' <summary>
    ''' Shows the task's setting, After and Delivery for a task that has none yet, and writes the
    ''' one chosen when the dialog closes. A task ID of 0 means the task added last: task IDs come
    ''' from _CreateDataID, which counts up with the time, so that is the highest one.
    ''' </summary>
    Public Sub SetTaskRunWhen(ByVal nTaskID As Integer)
        Dim oRs As ADODB.Recordset

        If nTaskID = 0 Then
            oRs = _RunParams(Nothing, "SELECT MAX(TaskID) FROM Tasks")

            If oRs.EOF = False Then nTaskID = IsNull(oRs(0).Value, 0)

            oRs.Close()
        End If

        oRs = _RunParams(Nothing, "SELECT RunWhen, AfterType FROM Tasks WHERE TaskID = ?", nTaskID)

        If oRs.EOF = False Then
            Select Case CStr(IsNull(oRs("runwhen").Value, "")).ToUpper
                Case "BEFORE"
                    optBefore.Checked = True
                Case "BOTH"
                    optBoth.Checked = True
            End Select

            optProduction.Checked = CStr(IsNull(oRs("aftertype").Value, "")).ToLower = "production"
        End If

        oRs.Close()

        Me.ShowDialog()

        Dim sRunWhen As String = "AFTER"

        If optBefore.Checked Then
            sRunWhen = "BEFORE"
        ElseIf optBoth.Checked Then
            sRunWhen = "BOTH"
        End If

        _WriteParams("UPDATE Tasks SET RunWhen = ?, AfterType = ? WHERE TaskID = ?", _
        sRunWhen, IIf(optProduction.Checked, "Production", "Delivery"), nTaskID)
    End Sub

    Private Sub optBefore_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBefore.CheckedChanged
        GroupBox2.Enabled = Not optBefore.Checked
    End Sub

    Private Sub frmTaskRunWhen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
