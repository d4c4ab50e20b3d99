' Runs one schedule on demand for the report, package or automation id placed beforehand in the
' public x fields, so those fields must be set before a Sub runs. Each Sub stores the schedule
' kind and id in the shared gsID array and runs the schedule through clsMarsReport or
' clsMarsAutoSchedule. The report and package Subs also stamp ScheduleStart, record success or the
' global error text through _SetScheduleHistory, report it by message box or _ErrorHandle, and
' reset the busy indicator to Ready.
Imports System.Data.OleDb

Public Class clsMarsThreading
    ''' <summary>
    ''' Also used by PackageScheduleThread: when nonzero, it is passed along to the package run.
    ''' </summary>
    Public xReportID As Int32 = 0
    Public xPackID As Int32 = 0
    Public xAutoID As Int32 = 0
    Dim oUI As New clsMarsUI

    Sub AutoScheduleThread()
        Dim oAuto As New clsMarsAutoSchedule

        gsID(0) = "Automation"
        gsID(1) = xAutoID

        oAuto.ExecuteAutomationSchedule(xAutoID)

        ' The result of ExecuteAutomationSchedule is not checked, so this message appears whenever
        ' the call returns without throwing; no history is written here.
        MessageBox.Show("Schedule executed successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Sub BurstingScheduleThread()
        Dim oSchedule As New clsMarsScheduler
        Dim oReport As New clsMarsReport()
        Dim gScheduleID As Integer = 0
        gsID(0) = "Report"
        gsID(1) = xReportID

        ScheduleStart = Now

        If oReport._RunBurstingSchedule(xReportID) = True Then

            gScheduleID = oSchedule.GetScheduleID(xReportID)

            oSchedule._SetScheduleHistory(True, "", xReportID)

            MessageBox.Show("Schedule executed successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' The history text joins the global error description and number, e.g. "Timeout" and 5
            ' give "Timeout [5]".
            oSchedule._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", xReportID)

            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest)
        End If

        oUI._BusyProgress(0, "Ready")

    End Sub

    Sub DynamicScheduleThread()
        Dim oSchedule As New clsMarsScheduler
        Dim oReport As New clsMarsReport()
        Dim gScheduleID As Integer = 0
        gsID(0) = "Report"
        gsID(1) = xReportID

        ScheduleStart = Now

        Dim dynamicSuccess As Boolean = oReport._RunDynamicSchedule(xReportID)

        ' Per-key errors are listed even when the run as a whole succeeded, and they appear before
        ' the success or failure message.
        If oReport.sDynamicError.Length > 0 Then

            Dim oError As New frmCustomMsg

            oError._ShowMsg("The following key values returned errors:" & vbCrLf & vbCrLf & _
            oReport.sDynamicError, "Dynamic Schedule Results")

        End If

        If dynamicSuccess = True Then

            gScheduleID = oSchedule.GetScheduleID(xReportID)

            oSchedule._SetScheduleHistory(True, "", xReportID)

            MessageBox.Show("Schedule executed successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            oSchedule._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", xReportID)

            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest)
        End If

        oUI._BusyProgress(0, "Ready")

    End Sub

    Sub SingleScheduleThread()
        Dim oSchedule As New clsMarsScheduler
        Dim oReport As New clsMarsReport()
        Dim gScheduleID As Integer = 0

        gsID(0) = "Report"
        gsID(1) = xReportID
        ScheduleStart = Now

        If oReport._RunSingleSchedule(xReportID) = True Then

            gScheduleID = oSchedule.GetScheduleID(xReportID)

            oSchedule._SetScheduleHistory(True, "", xReportID)

            MessageBox.Show("Schedule executed successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            oSchedule._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", xReportID)

            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest)
        End If

        oUI._BusyProgress(0, "Ready")
    End Sub

    Sub PackageScheduleThread()
        Dim oSchedule As New clsMarsScheduler
        Dim oReport As New clsMarsReport()
        Dim gScheduleID As Integer = 0

        gsID(0) = "Package"
        gsID(1) = xPackID
        ScheduleStart = Now

        Dim success As Boolean

        ' With xReportID 0 the whole package runs; otherwise the report id goes in the fourth
        ' argument.
        If xReportID = 0 Then
            success = oReport._RunPackageSchedule(xPackID)
        Else
            success = oReport._RunPackageSchedule(xPackID, , , xReportID)
        End If

        If success = True Then

            ' The package id goes in the second argument, leaving the report slot empty, as in the
            ' two history calls below.
            gScheduleID = oSchedule.GetScheduleID(, xPackID)

            oSchedule._SetScheduleHistory(True, "", , xPackID)

            MessageBox.Show("Schedule executed successfully!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            oSchedule._SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", , xPackID)
            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest)
        End If

        oUI._BusyProgress(0, "Ready")
    End Sub

    ''' <summary>
    ''' Only opens the report for viewing; gsID, history and the busy indicator are not touched.
    ''' </summary>
    Sub PreviewReport()
        Dim oReport As New clsMarsReport
        oReport._ViewReport(xReportID)
    End Sub
End Class
