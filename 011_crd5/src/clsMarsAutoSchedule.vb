Imports System.Runtime.InteropServices
''' <summary>
''' Copies an automation job together with its timing row and its tasks, and runs an automation
''' job's tasks while recording the outcome in the schedule history.
''' </summary>
Public Class clsMarsAutoSchedule
    ''' <summary>
    ''' Copies the automation whose AutoID is nClipboard into a new job, then opens the new job's
    ''' properties; returns the new AutoID, vbEmpty when no name is entered, or Nothing when a write
    ''' fails or an error is trapped.
    ''' </summary>
    Public Function CopyAuto(ByVal nClipboard As Integer, ByVal nParent As Integer) As Object
        Dim nAutoID As Integer
        Dim oRs As ADODB.Recordset
        Dim oData As New clsMarsData
        Dim sCols As String
        Dim SQL As String
        Dim nSchedID As Integer
        Dim nName As String
        Dim conTemp As ADODB.Connection
        Dim sCrit As String
        Dim sVals As String
        Dim bHTML As Boolean
        Dim bResult As Boolean
        Dim sSpecial As String
        Dim oUI As clsMarsUI = New clsMarsUI
        Dim sTempDB As String
        Dim sTempDSN As String
        ' The source filter is shared by the AutomationAttr and ScheduleAttr copies, since both
        ' tables are keyed by AutoID.
        Dim sCond As String = " WHERE AutoID = " & nClipboard
        Dim oScheduler As clsMarsScheduler

        On Error GoTo ErrHandler

        nAutoID = oData._CreateDataID

        'get the automation package name
        nName = InputBox("Please enter a name for the schedule", Application.ProductName)

        ' InputBox returns an empty string on Cancel as well, so cancelling stops the copy before
        ' anything is written.
        If nName = "" Then Return vbEmpty


        oUI._BusyProgress(30, "Copying schedule attributes...")

        sCols = "AutoID," & _
        "AutoName," & _
        "Parent," & _
        "Owner"

        ' The new ID, name and owner are literals, but Parent is left as a column name, so the
        ' copy lands in the same folder as the source row.
        sVals = nAutoID & ",'" & _
        SQLPrepare(nName) & "', " & _
        "Parent, '" & _
        SQLPrepare(gUser) & "'"

        ' With nClipboard 12, nAutoID 500 and name X this becomes INSERT INTO AutomationAttr
        ' (AutoID,AutoName,Parent,Owner) SELECT 500,'X', Parent, '<user>' FROM AutomationAttr
        ' WHERE AutoID = 12.
        SQL = "INSERT INTO AutomationAttr (" & sCols & ") SELECT " & sVals & " FROM AutomationAttr " & sCond

        bResult = oData._WriteData(SQL)

        If bResult = False Then Exit Function

        oUI._BusyProgress(55, "Copying schedule data...")

        'copy the schedule attributes
        sCols = "ScheduleID," & _
        "Frequency," & _
        "StartDate," & _
        "EndDate," & _
        "NextRun," & _
        "StartTime," & _
        "Repeat," & _
        "RepeatInterval," & _
        "RepeatUntil," & _
        "Status," & _
        "AutoID"

        nSchedID = oData._CreateDataID

        ' Only the ScheduleID and the AutoID link are replaced; frequency, dates, NextRun and
        ' Status are taken over unchanged from the source schedule.
        sVals = nSchedID & "," & _
        "Frequency," & _
        "StartDate," & _
        "EndDate," & _
        "NextRun," & _
        "StartTime," & _
        "Repeat," & _
        "RepeatInterval," & _
        "RepeatUntil," & _
        "Status," & _
        nAutoID


        SQL = "INSERT INTO ScheduleAttr (" & sCols & ") SELECT " & sVals & " FROM ScheduleAttr " & sCond

        bResult = oData._WriteData(SQL)

        If bResult = False Then Exit Function

        oScheduler = New clsMarsScheduler

        ' Tasks hang off a ScheduleID rather than an AutoID, so the source job's schedule must be
        ' looked up to find which task rows to copy.
        Dim nSource As Integer = oScheduler.GetScheduleID(nAutoID:=nClipboard)

        sCols = "TaskID,ScheduleID,TaskType,TaskName,ProgramPath,ProgramParameters," & _
        "WindowStyle,PrinterName,FileList,PauseInt,ReplaceFiles,Msg,SendTo,CC," & _
        "Bcc,Subject,OrderID,FTPServer,FTPPort,FTPUser,FTPPassword," & _
        "FTPDirectory,RunWhen,AfterType"

        ' Each copied task row is attached to the new schedule nSchedID, while its TaskID comes
        ' from an ID created here. Tasks are copied one row at a time so that each copy gets its
        ' own new TaskID.
        oRs = oData._GetData("SELECT TaskID FROM Tasks WHERE ScheduleID = " & nSource, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While oRs.EOF = False
            sVals = oData._CreateDataID & "," & _
            nSchedID & "," & _
            "TaskType,TaskName," & _
            "ProgramPath,ProgramParameters," & _
            "WindowStyle," & _
            "PrinterName,FileList,PauseInt,ReplaceFiles,Msg,SendTo,CC," & _
            "Bcc,Subject,OrderID,FTPServer,FTPPort,FTPUser,FTPPassword," & _
            "FTPDirectory,RunWhen,AfterType"

            SQL = "INSERT INTO Tasks (" & sCols & ") SELECT " & sVals & " FROM Tasks" & " WHERE TaskID = " & oRs(0).Value

            bResult = oData._WriteData(SQL)

            If bResult = False Then Exit Function

            oRs.MoveNext()
        Loop

        oRs.Close()


        Dim oProp As New frmAutoProp

        oUI._BusyProgress(99, "Loading new schedule properties...")

        oUI._BusyProgress(0)

        oProp.EditSchedule(nAutoID)

        ' The view is redrawn so that the new job appears in the current window.
        oUI._RefreshView(oWindow(nWindowCurrent))

        Return nAutoID
' Trapped errors are stored in the shared gError fields for a caller to report, and the function
' then ends returning Nothing.
ErrHandler:
        gErrorDesc = Err.Description
        gErrorNumber = Err.Number
        gErrorSource = "clsMarsAutoSchedule._CopyAuto"
        gErrorLine = Erl()


    End Function

    Public Sub ExecuteAutomationSchedule(ByVal nID As Integer)
        Dim oTask As New clsMarsTask
        Dim oSched As New clsMarsScheduler

        ' The start time goes into the shared ScheduleStart before any task runs.
        ScheduleStart = Now

        Dim nSchedule As Integer = oSched.GetScheduleID(0, 0, nID)

        ' The job's tasks run as delivery-type tasks, and the boolean result decides which history
        ' entry is written.
        If oTask.ProcessTasks(nSchedule, "NONE", clsMarsTask.enAfterType.DELIVERY) = True Then
            oSched._SetScheduleHistory(True, "", 0, 0, nID)
        Else
            ' A failing task leaves its details in the shared gError fields, so those fields
            ' supply both the history text and the error report.
            oSched._SetScheduleHistory(False, gErrorDesc, 0, 0, nID)
            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
        End If
    End Sub


End Class
