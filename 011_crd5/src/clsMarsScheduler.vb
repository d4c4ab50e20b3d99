Imports Microsoft.Win32

Public Class clsMarsScheduler
    ''' <summary>
    ''' Each scheduler instance owns one data, report and messaging helper, and most methods share
    ''' them. Some methods declare their own local copy instead: oData in _GetNextRun, and oReport
    ''' in _ScheduleDeferred and _RefreshSchedules.
    ''' </summary>
    Dim oData As clsMarsData = New clsMarsData
    Dim oReport As clsMarsReport = New clsMarsReport
    Dim oMsg As clsMarsMessaging = New clsMarsMessaging

    ''' <summary>
    ''' Chooses which of the ReportID, PackID and AutoID columns a method keys on in ScheduleAttr,
    ''' ThreadManager and ScheduleHistory.
    ''' </summary>
    Enum enScheduleType As Integer
        REPORT = 0
        PACKAGE = 1
        AUTOMATION = 2
    End Enum

    ''' <summary>
    ''' Only the first positive argument is used, checked in the order report, package, automation,
    ''' so passing both a report and a package ID searches by report. The result is 0 when no row
    ''' matches, because reading a field of an empty recordset throws and the Catch supplies 0.
    ''' </summary>
    Public Function GetScheduleID(Optional ByVal nReportID As Integer = 0, Optional ByVal nPackID As Integer = 0, Optional ByVal nAutoID As Integer = 0)
        Dim SQL As String
        Dim oRs As ADODB.Recordset

        If nReportID > 0 Then
            SQL = "SELECT ScheduleID FROM ScheduleAttr WHERE ReportID = " & nReportID
        ElseIf nPackID > 0 Then
            SQL = "SELECT ScheduleID FROM ScheduleAttr WHERE PackID = " & nPackID
        ElseIf nAutoID > 0 Then
            SQL = "SELECT ScheduleID FROM ScheduleAttr WHERE AutoID = " & nAutoID
        End If

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Dim nResult As Integer

        Try
            nResult = oRs("scheduleid").Value
        Catch
            nResult = 0
        End Try

        oData._DisposeRecordset(oRs)

        Return nResult
    End Function

    ''' <summary>
    ''' Runs one schedule for one object to completion. It registers the object in ThreadManager,
    ''' reads its ScheduleAttr row, runs it, writes the following NextRun, records history for
    ''' reports and packages, and finally deletes the ThreadManager row. _Schedule checks
    ''' ThreadManager through _IsDuplicate before launching a worker for an ID, so the row inserted
    ''' here keeps a second launch for the same object from starting while this one is in progress.
    ''' </summary>
    Public Sub _ScheduleThread(ByVal nID As Integer, ByVal oType As enScheduleType)
        Dim CalendarName As String = ""
        ' This marks the start of the run; _SetScheduleHistory writes ScheduleStart into the
        ' StartDate column, so it has to be set before anything runs.
        MarsGlobal.ScheduleStart = Now

        Dim Frequency As String
        Dim StartDate As Date
        Dim StartTime As Date
        Dim nInterval As Double
        Dim nScheduleID As Integer
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim bResult As Boolean
        Dim sUntil As String

        ' The ThreadManager row carries the ID in the column for its type and 0 in the other two,
        ' which is the shape the DELETE at the end of this method removes.
        If oType = enScheduleType.REPORT Then
            nScheduleID = GetScheduleID(nID)

            SQL = "INSERT INTO ThreadManager (ReportID,PackID,AutoID) VALUES (" & _
            nID & ",0,0)"
        ElseIf oType = enScheduleType.PACKAGE Then
            nScheduleID = GetScheduleID(0, nID)

            SQL = "INSERT INTO ThreadManager (ReportID,PackID,AutoID) VALUES (0," & _
            nID & ",0)"
        ElseIf oType = enScheduleType.AUTOMATION Then
            nScheduleID = GetScheduleID(0, 0, nID)
            SQL = "INSERT INTO ThreadManager (ReportID,PackID,AutoID) VALUES (0,0," & _
            nID & ")"
        End If

        oData._WriteData(SQL, True, True)

        SQL = "SELECT * FROM ScheduleAttr WHERE ScheduleID =" & nScheduleID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' When the query fails outright, the method returns before running anything.
        If oRs Is Nothing Then
            oData._WriteData("DELETE FROM ThreadManager WHERE " & IIf(oType = enScheduleType.REPORT, "ReportID", IIf(oType = enScheduleType.PACKAGE, "PackID", "AutoID")) & " =" & nID, True, True)
            Exit Sub
        End If

        If oRs.EOF = False Then
            Frequency = oRs("Frequency").Value
            StartDate = oRs("StartDate").Value
            StartTime = oRs("StartTime").Value
            CalendarName = IsNull(oRs("calendarname").Value, "")

            Try
                ' The interval is read as hours, since _GetNextRun multiplies it by 60 to get
                ' minutes; a null or unreadable value becomes 0.
                nInterval = oRs("repeatinterval").Value
            Catch
                nInterval = 0
            End Try

            Try
                ' RepeatUntil is normalised to a time string by ConTime; if that fails the raw
                ' value is kept, because _GetNextRun only appends it to today's date.
                sUntil = ConTime(oRs("RepeatUntil").Value)
            Catch
                sUntil = oRs("RepeatUntil").Value
            End Try
        End If

        'execute the task
        If oType = enScheduleType.AUTOMATION Then
            'run scheduled tasks
            Dim oTask As New clsMarsTask
            ' Automation schedules go to the task processor with the schedule ID and get no
            ' TaskManager row.
            bResult = oTask.ProcessTasks(nScheduleID, "NONE", clsMarsTask.enAfterType.DELIVERY)
        ElseIf oType = enScheduleType.PACKAGE Then
            ' The TaskManager row brackets the run so the package shows as executing on this
            ' machine; _TaskManager skips the add when a row for the pair already exists.
            _TaskManager("Add", 0, nID, False)

            bResult = oReport._RunPackageSchedule(nID, False, "", 0)

            _TaskManager("Remove", 0, nID, False)

        ElseIf oType = enScheduleType.REPORT Then
            ' The report is marked in TaskManager for the duration of the run and unmarked after
            ' it, whatever the outcome.
            _TaskManager("Add", nID, 0, False)

            SQL = "SELECT Dynamic,Bursting FROM ReportAttr WHERE ReportID =" & nID

            Dim oRes As ADODB.Recordset = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Dynamic takes precedence over bursting, and a report with neither flag runs as a
            ' single schedule. If the flags cannot be read, for instance when ReportAttr has no
            ' row and the field access throws, the report also runs as a single schedule.
            Try
                If IsNull(oRes.Fields("dynamic").Value, 0) = 1 Then
                    'run dynamic
                    bResult = oReport._RunDynamicSchedule(nID, False)
                ElseIf IsNull(oRes.Fields("bursting").Value, 0) = "1" Then
                    bResult = oReport._RunBurstingSchedule(nID, False)
                Else
                    bResult = oReport._RunSingleSchedule(nID, False, False, "", "")
                End If
            Catch ex As Exception
                bResult = oReport._RunSingleSchedule(nID, False, False, "", "")
            End Try

            oRes.Close()

            _TaskManager("Remove", nID, 0, False)
        End If

        'update the schedule's nextrun
        Dim nextPlusOne As Date

        ' The next run is computed whether or not the run succeeded, so a failed schedule still
        ' moves forward instead of matching _Schedule's NextRun <= now query again. Repeat is read
        ' from the schedule row still open in oRs.
        nextPlusOne = _GetNextRun(nScheduleID, Frequency, StartDate, _
        StartTime, Convert.ToBoolean(oRs("Repeat").Value), nInterval, _
        sUntil, CalendarName)

        oRs.Close()

        ' The update is keyed on ScheduleID, so it touches only this schedule's row.
        SQL = "UPDATE ScheduleAttr SET NextRun = '" & ConDateTime(nextPlusOne) & "' WHERE ScheduleID =" & nScheduleID

        oData._WriteData(SQL, True, True)

        ' Failure history takes its text from gErrorDesc and gErrorNumber, so it shows whatever
        ' error the run last left in those globals. Automation runs write no history here.
        If oType = enScheduleType.REPORT Then
            If bResult = True Then
                _SetScheduleHistory(True, "", nID)
            Else
                _SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nID)
            End If

            oData._WriteData("DELETE FROM ThreadManager WHERE ReportID =" & nID, True, True)
        ElseIf oType = enScheduleType.PACKAGE Then
            If bResult = True Then
                _SetScheduleHistory(True, "", 0, nID)
            Else
                _SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", 0, nID)
            End If

            oData._WriteData("DELETE FROM ThreadManager WHERE PackID =" & nID, True, True)
        ElseIf oType = enScheduleType.AUTOMATION Then
            oData._WriteData("DELETE FROM ThreadManager WHERE AutoID =" & nID, True, True)
        End If
    End Sub

    ''' <summary>
    ''' Housekeeping run after each scheduling pass: the email queue, an optional backup, an
    ''' optional data refresh, events, then deferred deliveries. All steps share one Try, so an
    ''' exception in an earlier step skips the later ones for this pass.
    ''' </summary>
    Public Sub _OtherScheduleProcesses()
        Dim oUI As New clsMarsUI
        Dim oEvent As New clsMarsEvent
        Dim sVal As Boolean

        Try
            Dim sServer As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "NONE")

            'process email queue
            If MailType <> gMailType.MAPI Then
                oMsg.ProcessEmailQueue()
            Else
                If sServer <> "WindowsNT" Then
                    oMsg.ProcessEmailQueue()
                End If
            End If

            'insert system backup     
            Try
                ' The registry flag defaults to 0, which converts to False; a stored value that
                ' does not convert also counts as off.
                sVal = Convert.ToBoolean(oUI._ReadRegistry(Registry.LocalMachine, sKey, "AutoBackUp", 0))
            Catch
                sVal = False
            End Try

            If sVal = True Then
                _RunSystemBackup()
            End If

            Try
                ' Same rule as the backup flag: a missing or unconvertible AutoRefresh value
                ' leaves refreshing off.
                sVal = Convert.ToBoolean(oUI._ReadRegistry(Registry.LocalMachine, sKey, "AutoRefresh", 0))
            Catch
                sVal = False
            End Try

            If sVal = True Then
                _RefreshSchedules()
            End If

            oEvent.RunEvents(0)

            ' Deferred deliveries are handled last, after events have run.
            _ScheduleDeferred()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one pass over due schedules. Outside a cluster it takes rows whose NextRun has passed,
    ''' whose EndDate is still ahead and whose Status is 1, oldest NextRun first. In a cluster it
    ''' hands off to _ScheduleForCluster. _OtherScheduleProcesses follows in both cases.
    ''' </summary>
    Public Sub _Schedule(Optional ByVal InCluster As Boolean = False)
        Dim ePackID As Integer
        Dim nReportID As Integer

        Try
            Dim nAutoID As Integer
            Dim oUI As New clsMarsUI
            Dim CalendarName As String = ""
            Dim Frequency As String
            Dim StartDate As Date
            Dim StartTime As Date
            Dim sWhere As String
            Dim nInterval As Double
            Dim nScheduleID As Integer
            Dim SQL, sTask As String
            Dim oRs As ADODB.Recordset
            Dim bResult As Boolean
            Dim sUntil As String
            Dim Multi As Boolean
            ' One Process object is reused for every worker launch; each Start uses the file name
            ' and arguments set just before it.
            Dim Proc As System.Diagnostics.Process = New System.Diagnostics.Process

            ' Multi comes from the CRDThreading registry value. When on, each due item goes to a
            ' new crd5.exe process, started with "!xp ", "!xs " or "!xa " plus the ID, unless
            ' ThreadManager already holds that ID. Before each item the loop waits, pumping
            ' DoEvents, until fewer than four crd5 processes exist, and it pauses with _Delay(5)
            ' after a launch. In this mode the loop writes no NextRun or history. When off, the
            ' item runs in process and its NextRun and history are written here. The SQL date
            ' function follows gConType.
            Multi = False
170:        Try
180:            Multi = Convert.ToBoolean(oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDThreading", 0))
190:        Catch ex As Exception
200:            Multi = False
210:        End Try

330:        If InCluster = False Then
340:            If gConType = "DAT" Then
350:                sTask = "SELECT * FROM ScheduleAttr WHERE NextRun <= Now() AND EndDate > Now() AND Status = 1 ORDER BY NextRun"
360:            Else
370:                sTask = "SELECT * FROM ScheduleAttr WHERE NextRun <= GetDate() AND EndDate > GetDate() AND Status = 1 ORDER BY NextRun"
380:            End If

390:            oRs = oData._GetData(sTask, ADODB.CursorTypeEnum.adOpenForwardOnly)

400:            If Not oRs Is Nothing Then
410:                Do While oRs.EOF = False
420:                    If Multi = True Then
430:                        Do
440:                            Application.DoEvents()
450:                        Loop While System.Diagnostics.Process.GetProcessesByName("crd5").Length >= 4
460:                    End If

470:                    gErrorDesc = String.Empty
                        bResult = False

                        'get all the basic schedule info
480:                    nScheduleID = oRs("scheduleid").Value
490:                    ePackID = IsNull(oRs("PackID").Value, 0)
500:                    nReportID = IsNull(oRs("ReportID").Value, 0)
510:                    nAutoID = IsNull(oRs("autoid").Value, 0)
520:                    Frequency = oRs("Frequency").Value
530:                    StartDate = oRs("StartDate").Value
540:                    StartTime = oRs("StartTime").Value
550:                    CalendarName = IsNull(oRs("calendarname").Value, "")

560:                    Try
570:                        nInterval = oRs("repeatinterval").Value
580:                    Catch
590:                        nInterval = 0
600:                    End Try

610:                    Try
620:                        sUntil = ConTime(oRs("RepeatUntil").Value)
630:                    Catch
640:                        sUntil = oRs("RepeatUntil").Value
650:                    End Try

660:                    sWhere = " WHERE PackID = " & ePackID & " AND ReportID = " & nReportID

                        'execute the task

670:                    ScheduleStart = Now

680:                    Try
690:                        If ePackID > 0 Then
700:                            If Multi = False Then
710:                                _TaskManager("Add", 0, ePackID)

720:                                bResult = oReport._RunPackageSchedule(ePackID, False, "", 0)

730:                                _TaskManager("Remove", 0, ePackID)
740:                            Else
750:                                If oData._IsDuplicate("ThreadManager", "PackID", ePackID, False) = False Then
760:                                    With Proc
770:                                        .StartInfo.Arguments = "!xp " & ePackID
780:                                        .StartInfo.FileName = sAppPath & "crd5.exe"
790:                                        .Start()
800:                                    End With

810:                                    _Delay(5)
820:                                End If
830:                            End If
840:                        ElseIf nReportID > 0 Then
850:                            If Multi = True Then
860:                                If oData._IsDuplicate("ThreadManager", "ReportID", nReportID, False) = False Then
870:                                    With Proc
880:                                        .StartInfo.Arguments = "!xs " & nReportID
890:                                        .StartInfo.FileName = sAppPath & "crd5.exe"
900:                                        .Start()
910:                                    End With

920:                                    _Delay(5)
930:                                End If
940:                            Else
950:                                _TaskManager("Add", nReportID)

960:                                SQL = "SELECT Dynamic,Bursting FROM ReportAttr WHERE ReportID =" & nReportID

970:                                Dim oRes As ADODB.Recordset = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

980:                                Try
990:                                    If IsNull(oRes.Fields("dynamic").Value, 0) = "1" Then
                                            'run dynamic
1000:                                       bResult = oReport._RunDynamicSchedule(nReportID, False)
1010:                                   ElseIf IsNull(oRes.Fields("bursting").Value, 0) = "1" Then
1020:                                       bResult = oReport._RunBurstingSchedule(nReportID, False)
1030:                                   Else
1040:                                       bResult = oReport._RunSingleSchedule(nReportID, False, False, "", "")
1050:                                   End If
1060:                               Catch ex As Exception
                                        ' Any failure reading the Dynamic/Bursting flags is
                                        ' written to the console, and the report falls back to a
                                        ' single-schedule run.
                                        Console.WriteLine(ex.ToString())
1070:                                   bResult = oReport._RunSingleSchedule(nReportID, False, False, "", "")
1080:                               End Try

1090:                               oRes.Close()
1100:
1110:                               _TaskManager("Remove", nReportID)
1120:                           End If
1130:                       ElseIf nAutoID > 0 Then
1140:                           If Multi = True Then
1150:                               If oData._IsDuplicate("ThreadManager", "AutoID", nAutoID, False) = False Then
1160:                                   With Proc
1170:                                       .StartInfo.Arguments = "!xa " & nAutoID
1180:                                       .StartInfo.FileName = sAppPath & "crd5.exe"
1190:                                       .Start()
1200:                                   End With

1210:                                   _Delay(5)
1220:                               End If
1230:                           Else
1240:                               Dim oTask As New clsMarsTask
1250:                               bResult = oTask.ProcessTasks(nScheduleID, "NONE", clsMarsTask.enAfterType.DELIVERY)
1260:                           End If
1270:                       End If
1280:                   Catch ex As Exception
1290:                       gErrorDesc = ex.Message & "; " & gErrorDesc
1300:                       gErrorNumber = Err.Number
1310:                       gErrorLine = Erl()
                            ' The exception message is put in front of any error text the run
                            ' already set, and the source is recorded for the _ErrorHandle call
                            ' that follows the history write. The row's NextRun update still
                            ' happens, and the loop goes on with the next row.
                            gErrorSource = "_Schedule"
1320:                   End Try

1330:                   If Multi = False Then
                            'update the schedule's nextrun
1340:                       Dim nextPlusOne As Date

1350:                       nextPlusOne = _GetNextRun(nScheduleID, Frequency, StartDate, _
                            StartTime, Convert.ToBoolean(oRs("Repeat").Value), nInterval, _
                            sUntil, CalendarName)

1360:                       SQL = "UPDATE ScheduleAttr SET NextRun = '" & ConDateTime(nextPlusOne) & "' WHERE ScheduleID =" & nScheduleID

1370:                       If oData._WriteData(SQL, True, True) = False Then
1371:                           _ErrorHandle("Fatal Scheduler Error: Could not update schedule's next runtime for  Schedule: " & nScheduleID, -214768951, "clsMarsScheduler._Schedule", 1371, "", False)
                            End If

1380:                       If bResult = True Then
1390:                           _SetScheduleHistory(True, , nReportID, ePackID, nAutoID)
                            Else
1400:                           _SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nReportID, ePackID, nAutoID)
1410:                           _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest, False)
                            End If
                        End If

1420:                   oRs.MoveNext()
1430:               Loop
                End If
1440:       Else
1450:           _ScheduleForCluster()
            End If

1460:       _OtherScheduleProcesses()
        Catch ex As Exception
            ' An exception escaping the loop would leave the current object's TaskManager row in
            ' place, so it is removed here for the package or report ID last read; failures of
            ' this cleanup are ignored. The pass ends at this point: later due rows and
            ' _OtherScheduleProcesses wait for the next call.
            Try
                If ePackID > 0 Then
                    _TaskManager("Remove", 0, ePackID)
                ElseIf nReportID > 0 Then
                    _TaskManager("Remove", nReportID)
                End If
            Catch
            End Try

            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorLine = Erl()

            _ErrorHandle(gErrorDesc, gErrorNumber, Reflection.MethodInfo.GetCurrentMethod.Name, Erl(), "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Runs work queued for this machine in TaskManager, meaning rows whose PCName equals the
    ''' machine name. Each row's report/package pair is matched to its ScheduleAttr row, run in
    ''' process with a processing status, removed from TaskManager, given a new NextRun and logged
    ''' to history. Only ReportID and PackID are read: a positive PackID runs the package, otherwise
    ''' a positive ReportID runs the report.
    ''' </summary>
    Public Sub _ScheduleForCluster()
        Dim SQL As String
        Dim oRs, nRs As ADODB.Recordset
        Dim ePackID As Integer
        Dim nReportID As Integer
        Dim oUI As New clsMarsUI
        Dim Frequency As String
        Dim StartDate As Date
        Dim StartTime As Date
        Dim sWhere As String
        Dim nInterval As Double
        Dim nScheduleID As Integer
        Dim sUntil As String
        Dim bResult As Boolean

        ' SQLPrepare escapes the machine name for the string literal.
        SQL = "SELECT * FROM TaskManager WHERE PCName = '" & SQLPrepare(Environment.MachineName) & "'"

        'schedule tasb manager tasks
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            Do While oRs.EOF = False

                nReportID = oRs("reportid").Value
                ePackID = oRs("packid").Value

                SQL = "SELECT * FROM ScheduleAttr WHERE ReportID =" & nReportID & _
                " AND PackID =" & ePackID

                nRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If nRs.EOF = False Then
                    nScheduleID = nRs("scheduleid").Value
                    Frequency = nRs("Frequency").Value
                    StartDate = nRs("StartDate").Value
                    StartTime = nRs("StartTime").Value

                    Try
                        nInterval = nRs("repeatinterval").Value
                    Catch
                        nInterval = 0
                    End Try

                    ' Unlike the other paths, RepeatUntil is passed on as stored, without ConTime.
                    sUntil = nRs("RepeatUntil").Value

                    ' The NextRun update is keyed on the PackID/ReportID pair rather than on
                    ' ScheduleID, so every ScheduleAttr row with that pair receives the same
                    ' NextRun.
                    sWhere = " WHERE PackID = " & ePackID & " AND ReportID = " & nReportID

                    'execute the task

                    ScheduleStart = Now
                    bResult = False

                    If ePackID > 0 Then
                        ' The status text replaces 'Executing...', which shows on the row while
                        ' the package runs.
                        oData._WriteData("UPDATE TaskManager SET Status = 'Processing....' WHERE PackID =" & ePackID, False, False)

                        bResult = oReport._RunPackageSchedule(ePackID, False, "", 0)

                        ' The TaskManager row is removed after the run, whether it succeeded or
                        ' failed.
                        _TaskManager("Remove", 0, ePackID)
                    ElseIf nReportID > 0 Then

                        oData._WriteData("UPDATE TaskManager SET Status = 'Processing...' WHERE ReportID =" & nReportID, False, False)

                        Dim oRes As ADODB.Recordset

                        oRes = oData._GetData("SELECT Dynamic,Bursting FROM ReportAttr WHERE ReportID =" & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        If Not oRes Is Nothing Then
                            If oRes.EOF = False Then
                                ' Fields are read by position, in the order of the SELECT: 0 is
                                ' Dynamic and 1 is Bursting. When ReportAttr has no row for the
                                ' report, nothing is run.
                                If IsNull(oRes.Fields(0).Value, 0) = "1" Then
                                    'run dynamic
                                    bResult = oReport._RunDynamicSchedule(nReportID, False)
                                ElseIf IsNull(oRes.Fields(1).Value, 0) = "1" Then
                                    bResult = oReport._RunBurstingSchedule(nReportID, False)
                                Else
                                    bResult = oReport._RunSingleSchedule(nReportID, False, False, "", "")
                                End If
                            End If

                            oRes.Close()
                        End If

                        _TaskManager("Remove", nReportID)
                    End If

                    'update the schedule's nextrun
                    Dim nextPlusOne As Date

                    ' No calendar name is passed, so CalendarName takes its default for CUSTOM
                    ' schedules on this path.
                    nextPlusOne = _GetNextRun(nScheduleID, Frequency, StartDate, _
                    StartTime, Convert.ToBoolean(nRs("Repeat").Value), nInterval, _
                    sUntil)

                    SQL = "UPDATE ScheduleAttr SET NextRun = '" & ConDateTime(nextPlusOne) & "' " & sWhere

                    oData._WriteData(SQL, True, False)

                    If bResult = True Then
                        _SetScheduleHistory(True, "", nReportID, ePackID)
                    Else
                        _SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", nReportID, ePackID)
                    End If
                End If

                nRs.Close()

                oRs.MoveNext()
            Loop
            oRs.Close()
        Catch ex As Exception
            ' An error ends the whole cluster pass; later TaskManager rows wait for the next call.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Delivers deferred items whose DueDate has passed. Each DeferDeliveryAttr row is joined to
    ''' its destination to find the owning report. On a successful delivery, the after-delivery
    ''' tasks of that report's schedule run and a success history row is written; otherwise the
    ''' error globals are logged. Any exception ends the loop silently, leaving the remaining rows
    ''' for a later call.
    ''' </summary>
    Public Function _ScheduleDeferred()
        Dim oReport As New clsMarsReport

        Dim SQL As String
        Dim oRs As ADODB.Recordset

        ' DueDate is compared against now rendered by ConDateTime as a string literal.
        SQL = "SELECT d.DeferID, x.ReportID FROM DeferDeliveryAttr d INNER JOIN DestinationAttr x ON d.DestinationID = x.DestinationID WHERE DueDate <= '" & _
        ConDateTime(Date.Now) & "'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            Do While oRs.EOF = False
                If oReport._DeliverDefered(oRs("deferid").Value) = True Then
                    Dim oTask As New clsMarsTask

                    Dim nScheduleID As Integer

                    nScheduleID = GetScheduleID(oRs("reportid").Value)

                    ' The task processor is called with the AFTERDEL run time, so only the
                    ' schedule's after-delivery tasks are involved here.
                    oTask.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.AFTERDEL)

                    ' ScheduleStart is not reset in this method, so these history rows carry the
                    ' start time last set by a scheduled run.
                    _SetScheduleHistory(True, "Deferred delivery peformed successfully", oRs("reportid").Value)
                Else
                    _SetScheduleHistory(False, gErrorDesc & " [" & gErrorNumber & "]", oRs("reportid").Value)
                End If

                oRs.MoveNext()
            Loop
        Catch ex As Exception

        Finally
            If Not oRs Is Nothing Then oRs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the next run as one value: the date part comes from NextDate and the time part from
    ''' conDestTime, so any time held in NextDate is dropped. A repeating schedule whose next slot
    ''' still falls before RepeatUntil today stays on today. Otherwise the date comes from the
    ''' frequency rules, with ScheduleOptions supplying daily, weekly and monthly refinements.
    ''' ForceTomorrow turns off the repeat branch and the same-day choice of DAILY without options
    ''' and of WEEK-DAILY.
    ''' </summary>
    Public Function _GetNextRun(ByVal nScheduleID As Integer, ByVal sFrequency As String, _
    ByVal StartDate As Date, ByVal StartTime As Date, IsRepeat As Boolean, ByVal Repeat As Double, ByVal sUntil As String, _
    Optional ByVal CalendarName As String = "", Optional ByVal ForceTomorrow As Boolean = False) As Date

        'find the next run date. If the next run date is < than now
        'then the next run is now + interval
        Dim oData As New clsMarsData
        ' ContineousRun stays False unless the repeat branch finds a later slot today; when True
        ' the frequency rules are bypassed entirely.
        Dim ContineousRun As Boolean

        Dim sWhere As String
        Dim NextDate As Date
        Dim conDestTime As String

        'etermine what the repeat should be.

        conDestTime = ConTime(StartTime)

        NextDate = Date.Now.Date

        If IsRepeat = True Then
            If ForceTomorrow = True Then
                ContineousRun = False
            Else
                ' Example: StartTime 09:00, Repeat 0.5, RepeatUntil 17:00, now 10:10. Now plus 30
                ' minutes is 10:40, which is not after 17:00, so the loop steps 09:00, 09:30,
                ' 10:00, 10:30 and stops at the first slot after now: today at 10:30. At 16:40 the
                ' check gives 17:10, later than 17:00, so a plain daily schedule falls through to
                ' tomorrow at 09:00.
                Dim newNext As Date = Date.Now.AddMinutes(Convert.ToDouble(Repeat) * 60)
                Dim sNow As Date = Date.Now

                If Repeat > 0 AndAlso newNext <= Convert.ToDateTime(sNow.Date & " " & sUntil) Then
                    Do Until Convert.ToDateTime(Date.Now.Date & " " & conDestTime) > Date.Now
                        conDestTime = ConTime(Convert.ToDateTime(Date.Now.Date & " " & conDestTime).AddMinutes(Convert.ToDouble(Repeat * 60)))
                    Loop

                    ContineousRun = True
                Else
                    ContineousRun = False
                End If
            End If
        End If


        If ContineousRun = False Then
            Select Case UCase(sFrequency)
                ' Without an options row, the result is today if the start time is still ahead and
                ' ForceTomorrow is off, else tomorrow. With an options row the date is ncount days
                ' from now, so ncount 3 on a Monday gives Thursday. A failed query or an
                ' unreadable ncount gives tomorrow.
                Case "DAILY"
                    sWhere = "SELECT * FROM ScheduleOptions WHERE ScheduleID = " & _
                    nScheduleID & " AND ScheduleType = 'Daily'"

                    Dim Result As ADODB.Recordset = oData._GetData(sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If Result Is Nothing Then
                        NextDate = Date.Now.Date.AddDays(1)
                    ElseIf Result.EOF Then
                        Dim tempDate As Date = CDate(ConDate(Now.Date) & " " & conDestTime)

                        If tempDate > Now And ForceTomorrow = False Then
                            NextDate = Now.Date
                        Else
                            NextDate = Date.Now.Date.AddDays(1)
                        End If
                    Else
                        Try
                            NextDate = Date.Now.AddDays(Result("ncount").Value)
                        Catch
                            NextDate = Date.Now.Date.AddDays(1)
                        End Try
                    End If

                    If Not Result Is Nothing Then Result.Close()
                ' Without options, StartDate moves forward in whole weeks until it passes today,
                ' keeping its weekday. A StartDate 16 days ago gives 9 days ago, 2 days ago, then
                ' 5 days ahead.
                Case "WEEKLY"
                    sWhere = "SELECT * FROM ScheduleOptions WHERE ScheduleID = " & _
                    nScheduleID & " AND ScheduleType = 'Weekly'"

                    Dim Result As ADODB.Recordset = oData._GetData(sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If Result Is Nothing Then
                        NextDate = StartDate.AddDays(7)

                        Do While NextDate <= Date.Now.Date
                            NextDate = NextDate.AddDays(7)
                        Loop
                    ElseIf Result.EOF = True Then
                        NextDate = StartDate.AddDays(7)

                        Do While NextDate <= Date.Now.Date
                            NextDate = NextDate.AddDays(7)
                        Loop
                    Else
                        ' The monthsin column carries the pipe-separated weekday list that
                        ' _GetNextRunForWeekly reads, and ncount the number of weeks to jump.
                        NextDate = _GetNextRunForWeekly(StartDate, Result("ncount").Value, Result("monthsin").Value)
                    End If

                    If Not Result Is Nothing Then Result.Close()


                ' Without options, whole months are added to StartDate until it passes today. Each
                ' step adds to the previous result, so a start on the 31st that lands in a 30-day
                ' month carries on from the 30th.
                Case "MONTHLY"
                    sWhere = "SELECT * FROM ScheduleOptions WHERE ScheduleID = " & _
                    nScheduleID & " AND ScheduleType = 'Monthly'"

                    Dim Result As ADODB.Recordset = oData._GetData(sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If Result Is Nothing Then
                        NextDate = StartDate.AddMonths(1)

                        Do While NextDate <= Date.Now.Date
                            NextDate = NextDate.AddMonths(1)
                        Loop
                    ElseIf Result.EOF Then
                        NextDate = StartDate.AddMonths(1)

                        Do While NextDate <= Date.Now.Date
                            NextDate = NextDate.AddMonths(1)
                        Loop

                        Result.Close()
                    Else
                        ' _GetNextMonth picks the month from monthsin, then _GetNthDayOfMonth
                        ' picks the day within it from weekno and dayno.
                        Dim nextMonth As Date = _GetNextMonth(Result("monthsin").Value)

                        NextDate = _GetNthDayOfMonth(nextMonth, Result("weekno").Value, Result("dayno").Value)

                        Result.Close()
                    End If
                Case "WEEK-DAILY", "WEEKDAYS"
                    ' The result is today while today's start time is still ahead and
                    ' ForceTomorrow is off. Otherwise the search starts tomorrow and skips
                    ' Saturday and Sunday, so a Friday evening gives Monday.
                    Dim tempDate As Date = CDate(ConDate(Now.Date) & " " & conDestTime)

                    If tempDate > Now And ForceTomorrow = False Then
                        NextDate = Now.Date
                    Else
                        NextDate = Date.Now.Date.AddDays(1)

                        Do While NextDate.DayOfWeek = DayOfWeek.Saturday Or NextDate.DayOfWeek = DayOfWeek.Sunday
                            NextDate = NextDate.AddDays(1)
                        Loop
                    End If
                ' Starts from tomorrow and moves to the first Saturday or Sunday. Thursday gives
                ' Saturday, Saturday gives Sunday, and Sunday gives the next Saturday.
                Case "WEEKENDS"
                    NextDate = Date.Now.AddDays(1)
                    Do While NextDate.DayOfWeek <> DayOfWeek.Saturday And NextDate.DayOfWeek <> DayOfWeek.Sunday
                        NextDate = NextDate.AddDays(1)
                    Loop
                ' Keeps StartDate's month and day, adding whole years until the date passes today.
                Case "YEARLY"
                    NextDate = StartDate.AddYears(1)

                    Do While NextDate <= Date.Now.Date
                        NextDate = NextDate.AddYears(1)
                    Loop
                ' Takes the calendar's next date after today. If that date at the schedule time is
                ' already past, the result is tomorrow. That happens when the calendar has run out
                ' and the day after its last entry lies behind now.
                Case "CUSTOM"
                    NextDate = _GetCustomNextRunDate(CalendarName)

                    If Convert.ToDateTime(ConDate(NextDate) & " " & conDestTime) < Now() Then
                        NextDate = Now.AddDays(1)
                    End If
                ' Frequencies not listed run tomorrow.
                Case Else
                    NextDate = Date.Now.AddDays(1)
            End Select
        End If

        Return Convert.ToDateTime(ConDate(NextDate) & " " & conDestTime)

    End Function

    ''' <summary>
    ''' Appends one ScheduleHistory row. It gets a new ID from _CreateDataID, now as EntryDate, and
    ''' Success stored as 1 or 0, which _DrawScheduleHistory tests against 1. The message is escaped
    ''' with SQLPrepare, and the current ScheduleStart goes in as StartDate. Callers normally set
    ''' only the ID for the object's type, leaving the others at 0.
    ''' </summary>
    Public Sub _SetScheduleHistory(ByVal Success As Boolean, _
    Optional ByVal sErrMsg As String = "", Optional ByVal nReportID As Integer = 0, Optional ByVal nPackID As Integer = 0, Optional ByVal nAutoID As Integer = 0)

        Dim SQL As String
        Dim SQLParam As String
        Dim SQLValues As String

        SQLParam = "HistoryID,ReportID,PackID,AutoID,EntryDate,Success,ErrMsg,StartDate"

        SQLValues = oData._CreateDataID() & "," & nReportID & "," & _
        nPackID & "," & nAutoID & ", '" & ConDateTime(Date.Now) & "'," & _
        Convert.ToInt32(Success) & ",'" & SQLPrepare(sErrMsg) & "','" & _
        ConDateTime(ScheduleStart) & "'"

        SQL = "INSERT INTO ScheduleHistory (" & _
        SQLParam & ") VALUES (" & SQLValues & ")"

        oData._WriteData(SQL, False, False)
    End Sub

    ''' <summary>
    ''' Marks an object as executing on this machine ("Add") or clears the mark ("Remove") in
    ''' TaskManager, keyed on the ReportID/PackID pair. Add is skipped when any row for the pair
    ''' exists, whichever machine wrote it; if the existence check itself fails, the insert goes
    ''' ahead. Remove deletes rows for the pair whatever their machine. With Log set, a failure
    ''' entry saying the user cancelled is also written, whatever the action.
    ''' </summary>
    Public Sub _TaskManager(ByVal AddOrRemove As String, Optional ByVal nReportID As Integer = 0, Optional ByVal nPackID As Integer = 0, Optional ByVal Log As Boolean = False)
        Dim SQL As String
        Dim SQLParam As String
        Dim SQLValues As String

        Select Case AddOrRemove
            Case "Add"
                Dim oRs As ADODB.Recordset

                oRs = oData._GetData("SELECT * FROM TaskManager WHERE ReportID =" & nReportID & " AND PackID =" & nPackID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Try
                    If oRs.EOF = False Then
                        oRs.Close()
                        Exit Sub
                    End If
                    oRs.Close()
                Catch

                End Try

                SQLParam = "MonitorID,ReportID, PackID,EntryDate,PCName,Status"

                SQLValues = oData._CreateDataID() & "," & nReportID & "," & nPackID _
                & ", '" & ConDateTime(Date.Now) & "','" & Environment.MachineName & _
                "','Executing...'"

                SQL = "INSERT INTO TaskManager (" & SQLParam & ") VALUES (" & _
                SQLValues & ")"

                oData._WriteData(SQL, True, False)
            Case "Remove"
                SQL = "DELETE FROM TaskManager WHERE ReportID = " & nReportID & " AND PackID = " & nPackID

                oData._WriteData(SQL, True, False)
        End Select

        If Log = True Then
            _SetScheduleHistory(False, "User cancelled schedule execution", nReportID, nPackID)
        End If
    End Sub

    ''' <summary>
    ''' Fills the tree with schedules grouped by frequency. Top-level nodes are the distinct
    ''' Frequency values (image 1). Under each sits one node per object, tagged with its ID (image
    ''' 0). That node holds a "Recurring" child showing NextRun (image 4) and one child per history
    ''' entry, tagged "History", with image 2 for success and 3 for failure. Each history node has a
    ''' start-time child (image 5). nID 0 lists every object of the type, and Filter limits the list
    ''' to Status 1.
    ''' </summary>
    Public Sub _DrawScheduleHistory(ByVal oTree As System.Windows.Forms.TreeView, _
    ByVal sType As enScheduleType, _
    Optional ByVal nID As Integer = 0, Optional ByVal SortOrder As String = " ASC ", Optional ByVal Filter As Boolean = False)
        Dim oRs As ADODB.Recordset

        Try
            Dim nTreeNode As System.Windows.Forms.TreeNode
            Dim pNode As System.Windows.Forms.TreeNode
            Dim Node As System.Windows.Forms.TreeNode
            Dim oNode As System.Windows.Forms.TreeNode
            Dim SQL As String
            Dim sCol1 As String
            Dim sCriteria As String
            Dim sWhere As String
            Dim sExtra As String
            Dim ID As Integer

            Select Case sType
                Case enScheduleType.REPORT
                    sCol1 = "ReportID"
                    sExtra = "ReportAttr"
                    sWhere = " AND R.ReportID = " & nID
                Case enScheduleType.PACKAGE
                    sCol1 = "PackID"
                    sExtra = "PackageAttr"
                    sWhere = " AND R.PackID = " & nID
                Case enScheduleType.AUTOMATION
                    sCol1 = "AutoID"
                    sExtra = "AutomationAttr"
                    sWhere = " AND R.AutoID = " & nID
            End Select

            ' With nID 0 the per-object clause is dropped, leaving only the optional Status
            ' filter; with an ID both apply.
            If nID = 0 Then
                sCriteria = " WHERE " & sCol1 & " <> 0"

                If Filter = False Then sWhere = String.Empty Else sWhere = " AND Status = 1"
            Else
                sCriteria = " WHERE " & sCol1 & " = " & nID
                If Filter = True Then sWhere &= " AND Status = 1"
            End If


            SQL = "SELECT DISTINCT(Frequency) FROM ScheduleAttr " & sCriteria

            If Filter = True Then SQL &= " AND Status =1"

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            oTree.BeginUpdate()

            oTree.Nodes.Clear()

            If Not oRs Is Nothing AndAlso oRs.EOF = False Then
                Do While oRs.EOF = False
                    'get the next parent node
                    Node = oTree.Nodes.Add(oRs("frequency").Value)
                    Node.ImageIndex = 1
                    Node.SelectedImageIndex = 1
                    Node.Tag = String.Empty

                    Select Case sType
                        Case enScheduleType.REPORT
                            ' Only reports with PackID 0 are listed, so reports that belong to a
                            ' package are left out of the report view.
                            SQL = "SELECT ReportTitle, R.ReportID, NextRun FROM ReportAttr R INNER JOIN ScheduleAttr S ON R.ReportID = S.ReportID WHERE R.PackID = 0 AND Frequency = '" & SQLPrepare(Node.Text) & "'" & sWhere
                        Case enScheduleType.PACKAGE
                            SQL = "SELECT PackageName, R.PackID, NextRun FROM PackageAttr R INNER JOIN ScheduleAttr S ON R.PackID = S.PackID WHERE Frequency = '" & SQLPrepare(Node.Text) & "'" & sWhere
                        Case enScheduleType.AUTOMATION
                            SQL = "SELECT AutoName, R.AutoID, NextRun FROM AutomationAttr R INNER JOIN ScheduleAttr S ON R.AutoID = S.AutoID WHERE Frequency = '" & SQLPrepare(Node.Text) & "'" & sWhere
                    End Select

                    Dim oRes As ADODB.Recordset = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    Do While oRes.EOF = False
                        oNode = Node.Nodes.Add(oRes.Fields(0).Value)

                        ID = oRes.Fields(1).Value

                        oNode.ImageIndex = 0
                        oNode.SelectedImageIndex = 0
                        oNode.Tag = ID

                        nTreeNode = oNode.Nodes.Add("Recurring " & oRes.Fields(2).Value)
                        nTreeNode.ImageIndex = 4
                        nTreeNode.SelectedImageIndex = 4

                        'get the history
                        SQL = "SELECT * FROM ScheduleHistory WHERE " & sCol1 & "=" & ID & " ORDER BY EntryDate " & SortOrder

                        ' SortOrder is inserted verbatim after ORDER BY EntryDate, so callers pass
                        ' the direction keyword, such as " ASC " or " DESC ".
                        Dim oHistory As ADODB.Recordset = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        Do While oHistory.EOF = False
                            If oHistory.Fields("success").Value = 1 Then
                                pNode = oNode.Nodes.Add(oHistory.Fields("entrydate").Value & " - Success: " & IsNull(oHistory.Fields("errmsg").Value, ""))
                                pNode.ImageIndex = 2
                                pNode.SelectedImageIndex = 2
                            Else
                                pNode = oNode.Nodes.Add(oHistory.Fields("entrydate").Value & " - " & oHistory.Fields("errmsg").Value)
                                pNode.ImageIndex = 3
                                pNode.SelectedImageIndex = 3
                            End If

                            nTreeNode = pNode.Nodes.Add("Schedule Initiated @ " & IsNull(oHistory.Fields("startdate").Value, ""))
                            nTreeNode.ImageIndex = 5
                            nTreeNode.SelectedImageIndex = 5

                            pNode.Tag = "History"
                            oHistory.MoveNext()
                        Loop

                        oHistory.Close()

                        oRes.MoveNext()
                    Loop

                    oRes.Close()

                    oRs.MoveNext()
                Loop

                oRs.Close()
            End If

            ' Only top-level nodes are visited, and their Tag is an empty string, so every
            ' frequency group is expanded while the object nodes beneath stay collapsed.
            For Each Node In oTree.Nodes
                If Node.Tag <> "History" Then
                    Node.Expand()
                End If
            Next

            oTree.EndUpdate()

        Catch ex As Exception
            oTree.EndUpdate()
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first date in the named calendar strictly after today. When the calendar has no
    ''' later date, the result is _GetCustomEndDate's day after the calendar's last date. If the
    ''' query fails, the function ends without a value.
    ''' </summary>
    Public Function _GetCustomNextRunDate(ByVal CalendarName As String) As String
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT TOP 1 CalendarDate FROM CalendarAttr WHERE CalendarName = '" & _
        SQLPrepare(CalendarName) & "' AND CalendarDate > '" & ConDate(Now.Date) & "' ORDER BY CalendarDate"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing Then Exit Function

        If oRs.EOF = False Then
            Return oRs.Fields(0).Value
        Else
            Return _GetCustomEndDate(CalendarName)
        End If
    End Function

    ''' <summary>
    ''' Runs the system backup configured in backup.xml in the application folder, once its nextrun
    ''' has passed. After backing up, it prunes subfolders of the backup location older than keepfor
    ''' units of the frequency (5 when unset). It then advances nextrun by repeatevery units and
    ''' saves the settings back. Nothing happens when the file is absent.
    ''' </summary>
    Public Sub _RunSystemBackup()
        Dim oRs As New ADODB.Recordset
        Dim oParser As clsMarsParser
        Dim sFile As String = sAppPath & "backup.xml"
        Dim location As String
        Dim keepFor As Integer
        Dim nextRun As Date

        oParser = New clsMarsParser

        If IO.File.Exists(sFile) = True Then
            oRs = oData._GetXML(sFile)

            Try
                Dim uncHelper As New GetUNC.clsUNC
                Dim sFrequency As String
                Dim nEvery As Integer

                sFrequency = oRs("frequency").Value
                nEvery = oRs("repeatevery").Value
                location = oRs("backuppath").Value
                nextRun = oRs("nextrun").Value

                Try
                    keepFor = oRs("keepfor").Value
                Catch
                    keepFor = 5
                End Try

                ' A mapped drive letter is turned into its UNC path before the backup and the
                ' pruning use it.
                location = uncHelper.GetUncFullPathFromMappedDrive(location)

                If nextRun < Now Then
                    'run backup

                    Dim oBack As clsSystemTools = New clsSystemTools

                    oBack._BackupSystem(location, False)

                    'delete older backups
                    Try
                        ' Every subdirectory of the location is a pruning candidate, judged by its
                        ' creation time. An error stops pruning quietly and does not prevent the
                        ' nextrun update.
                        Dim folders() As String = IO.Directory.GetDirectories(location)
                        Dim folder As String
                        Dim dtCreate As Date

                        For Each folder In folders
                            dtCreate = IO.Directory.GetCreationTime(folder)

                            ' Daily keeps keepFor days and weekly keeps keepFor*7 days, so keepFor
                            ' 5 gives 35. Monthly and yearly use DateDiff, which counts calendar
                            ' boundaries crossed: a folder made on the 31st of one month counts as
                            ' two months old on the 1st of the month after next.
                            Select Case sFrequency.ToLower
                                Case "daily"
                                    If DateDiff(DateInterval.Day, dtCreate, Date.Now.Date) > keepFor Then
                                        IO.Directory.Delete(folder, True)
                                    End If
                                Case "weekly"
                                    If DateDiff(DateInterval.Day, dtCreate, Date.Now.Date) > (keepFor * 7) Then
                                        IO.Directory.Delete(folder, True)
                                    End If
                                Case "monthly"
                                    If DateDiff(DateInterval.Month, dtCreate, Date.Now.Date) > keepFor Then
                                        IO.Directory.Delete(folder, True)
                                    End If
                                Case "yearly"
                                    If DateDiff(DateInterval.Year, dtCreate, Date.Now.Date) > keepFor Then
                                        IO.Directory.Delete(folder, True)
                                    End If
                            End Select

                        Next

                    Catch : End Try


                    ' nextRun advances from its stored value, not from now, and only once per
                    ' backup. A backup overdue by several intervals therefore runs again on
                    ' following passes until nextRun passes now. Any other frequency leaves
                    ' nextRun unchanged.
                    Select Case sFrequency.ToLower
                        Case "daily"
                            nextRun = nextRun.AddDays(nEvery)
                        Case "weekly"
                            nextRun = nextRun.AddDays(nEvery * 7)
                        Case "monthly"
                            nextRun = nextRun.AddMonths(nEvery)
                        Case "yearly"
                            nextRun = nextRun.AddYears(nEvery)
                    End Select

                    ' The updated recordset is written back over backup.xml, which is how the new
                    ' nextrun persists between passes.
                    oRs.Fields("nextrun").Value = nextRun
                    oRs.Update()

                    oData._CreateXML(oRs, sFile)
                End If
            Catch ex As Exception
                _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the day after the calendar's latest date as a ConDate string, or tomorrow when the
    ''' query returns no row.
    ''' </summary>
    Public Function _GetCustomEndDate(ByVal CalendarName As String) As String
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT MAX(CalendarDate) FROM CalendarAttr WHERE CalendarName = '" & _
        SQLPrepare(CalendarName) & "'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing Then Exit Function

        If oRs.EOF = False Then
            Dim maxDate As Date

            maxDate = oRs.Fields(0).Value

            maxDate = maxDate.AddDays(1)

            Return ConDate(maxDate)
        Else
            Return ConDate(Now.Date.AddDays(1))
        End If
    End Function

    ''' <summary>
    ''' Picks the first month number in the pipe-separated list that is strictly greater than nMonth
    ''' (the current month when 0) and returns the 1st of it this year. When none is greater, the
    ''' first listed month in the following year is used. With "1|4|7|10", May gives the 1st of
    ''' July, and October or later gives the 1st of January next year. The list is expected in
    ''' ascending order because the first match wins; entries that are not numbers count as 0 and
    ''' are passed over.
    ''' </summary>
    Public Function _GetNextMonth(ByVal sMonths As String, Optional ByVal nMonth As Integer = 0) As Date
        Dim oResult As Integer
        Dim sItems() As String
        Dim I As Integer
        Dim oMonth As Integer
        Dim oYear As Integer

        sItems = sMonths.Split("|")

        If nMonth = 0 Then nMonth = Now.Month

        For I = 0 To sItems.GetUpperBound(0)
            Try
                oMonth = CInt(sItems(I))
            Catch
                oMonth = 0
            End Try

            If oMonth > nMonth Then
                oResult = CInt(sItems(I))
                oYear = Now.Year
                Exit For
            End If
        Next

        If oResult = 0 Then
            oResult = sItems(0)
            oYear = Now.Year + 1
        End If

        Return CDate(CStr(oYear) & "-" & CStr(oResult) & "-" & "01")
    End Function

    ''' <summary>
    ''' Finds the nth occurrence of weekday nDay (0 Sunday to 6 Saturday, as DayOfWeek) between
    ''' StartDate and the end of its month. n is clamped to the number of occurrences, so a
    ''' fifth-week request gives the last one. In a 31-day month starting on a Monday, Fridays fall
    ''' on the 5th, 12th, 19th and 26th, so n 5 becomes 4 and the result is the 26th. nDay 7 means a
    ''' day number rather than a weekday.
    ''' </summary>
    Public Function _GetNthDayOfMonth(ByVal StartDate As Date, ByVal n As Integer, ByVal nDay As Integer) As Date
        Dim nextDate As Date = StartDate
        Dim oResult As Integer

        If nDay = 7 Then 'special case
            Select Case n
                Case 5
                    ' Adding a month and then subtracting the new day number lands on the last day
                    ' of StartDate's month. From the 1st of a leap-year February, the 1st of March
                    ' minus 1 day gives the 29th.
                    nextDate = nextDate.AddMonths(1)
                    nextDate = nextDate.AddDays(-nextDate.Day)

                    Return nextDate
                Case Else
                    ' Here n is used directly as the day of the month, so n 2 gives the 2nd.
                    Return New Date(nextDate.Year, nextDate.Month, n)
            End Select
        End If


        ' This first pass only counts matching weekdays. Counting begins at StartDate, which
        ' _GetNextMonth sets to the 1st.
        Do While nextDate.Month = StartDate.Month
            If nextDate.DayOfWeek = nDay Then oResult += 1

            nextDate = nextDate.AddDays(1)
        Loop

        If n > oResult Then n = oResult

        'not every month has a 5th or 4th day so check here
        nextDate = StartDate
        oResult = 0

        Do While nextDate.Month = StartDate.Month
            If nextDate.DayOfWeek = nDay Then
                oResult += 1
                If oResult = n Then Exit Do
            End If

            nextDate = nextDate.AddDays(1)
        Loop

        Return nextDate
    End Function

    ''' <summary>
    ''' Returns the next run for a weekly schedule from a pipe-separated weekday list (0 Sunday to 6
    ''' Saturday). If a listed day comes later this week, that date is returned. Otherwise the
    ''' result is the first listed day in the week nCount weeks ahead: jump nCount weeks, go back to
    ''' that week's Sunday, then forward to the day. On a Friday with "1|3|" and nCount 2, no entry
    ''' exceeds 5, so it jumps 14 days, steps back five to Sunday and forward one to Monday, ten
    ''' days from today.
    ''' </summary>
    Public Function _GetNextRunForWeekly(ByVal StartDate As Date, ByVal nCount As Integer, ByVal sDays As String) As Date

        Dim TodayInt As Integer = Now.DayOfWeek
        Dim nResult As Integer
        Dim NextWeekInt As Integer = 0

        ' A trailing pipe would leave an empty last entry, so it is removed before splitting.
        If sDays.EndsWith("|") Then sDays = sDays.Substring(0, sDays.Length - 1)

        Dim sValues() As String
        Dim sTemp As String
        Dim bLikeDate As Boolean

        Dim NextDate As Date

        sValues = sDays.Split("|")

        'determine the next run
        For Each sTemp In sValues
            Try
                nResult = CInt(sTemp)
            Catch ex As Exception
                nResult = 0
            End Try

            If nResult > TodayInt Then
                NextWeekInt = nResult
                Exit For
            End If
        Next

        ' NextWeekInt 0 means nothing later this week. A listed Sunday (0) is never greater than
        ' today's number, so it is only reached through this wrap.
        If NextWeekInt = 0 Then
            NextWeekInt = CInt(sValues(0))
            bLikeDate = True
        End If

        'find out if the next date should be for next week or this week
        'in ISO week starts from monday so if for eg. the report should run
        'on sunday the next run will be monday of next week

        If bLikeDate Then
            'find the 1st Sunday
            NextDate = Now.AddDays(7 * nCount)


            Do Until NextDate.DayOfWeek = DayOfWeek.Sunday
                NextDate = NextDate.AddDays(-1)
            Loop

            Do Until NextDate.DayOfWeek = NextWeekInt
                NextDate = NextDate.AddDays(1)
            Loop

        Else
            'find out the next day
            NextDate = Now.Date
            Do Until NextDate.DayOfWeek = NextWeekInt
                NextDate = NextDate.AddDays(1)
            Loop
        End If

        Return NextDate

    End Function

    ''' <summary>
    ''' Returns the first listed weekday after today's. When none is later, it returns the next date
    ''' on the first listed weekday, which is today if today is that day. Parsing stops at the first
    ''' entry that is not a number. With "1|3", Monday gives Wednesday and Wednesday gives the
    ''' following Monday.
    ''' </summary>
    Public Function _GetNextWeek(ByVal sDays As String) As Date
        'gets the next day in the sDays that follows after the day
        '{today] or tomorrow, as the case may be

        Dim nextDate As Date
        Dim N As Integer
        Dim nDay As Integer = 0

        nextDate = Now.Date

        If sDays.EndsWith("|") Then sDays = sDays.Substring(0, sDays.Length - 1)

        Dim nResult As Integer
        Dim sValues() As String

        sValues = sDays.Split("|")

        'find out the values after today

        For N = 0 To sValues.GetUpperBound(0)
            Try
                nResult = CInt(sValues(N))
            Catch ex As Exception
                nResult = 0

                Exit For
            End Try

            If nResult > nextDate.DayOfWeek Then
                nDay = nResult
                Exit For
            End If
        Next

        If nDay = 0 Then
            nDay = CInt(sValues(0))
        End If

        If nextDate.DayOfWeek <> nDay Then
            Do While nextDate.DayOfWeek <> nDay
                nextDate = nextDate.AddDays(1)
            Loop
        End If

        Return nextDate

    End Function

    ''' <summary>
    ''' Removes every history row for one object type, keyed on the matching ID column being
    ''' positive, then waits with _Delay(2).
    ''' </summary>
    Public Sub _DeleteAllHistory(ByVal oType As enScheduleType)
        Dim SQL As String

        Select Case oType
            Case enScheduleType.AUTOMATION
                SQL = "DELETE FROM ScheduleHistory WHERE AutoID > 0"
            Case enScheduleType.PACKAGE
                SQL = "DELETE FROM ScheduleHistory WHERE PackID > 0"
            Case enScheduleType.REPORT
                SQL = "DELETE FROM ScheduleHistory WHERE ReportID > 0"
        End Select

        oData._WriteData(SQL, False, False)
        _Delay(2)
    End Sub

    ''' <summary>
    ''' Refreshes the data of objects whose RefresherAttr NextRun has passed, choosing the SQL date
    ''' function by gConType as _Schedule does. Each row then gets LastRun set to now and a new
    ''' NextRun. Any exception ends the loop silently, leaving the remaining rows for a later call.
    ''' </summary>
    Public Sub _RefreshSchedules()
        Dim oInTime As Date
        Dim ObjectID As Integer
        Dim RepeatEvery As Integer
        Dim oReport As New clsMarsReport
        Dim oRs As ADODB.Recordset
        Dim refID As Integer
        Dim Frequency As String
        Dim ObjectName As String
        Dim SQL As String
        Dim StartTime As String

        Try
            If gConType = "DAT" Then
                SQL = "SELECT * FROM RefresherAttr WHERE NextRun <= Now()"
            Else
                SQL = "SELECT * FROM RefresherAttr WHERE NextRun <= GetDate()"
            End If

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Do While oRs.EOF = False

                Dim ObjectType As String = oRs("objecttype").Value

                ObjectID = oRs("objectid").Value

                refID = oRs("refreshid").Value

                Frequency = oRs("frequency").Value

                RepeatEvery = oRs("repeatevery").Value

                StartTime = oRs("starttime").Value

                ObjectName = oRs("objectname").Value

                ' ObjectType is compared in lower case. Types other than report, package, folder
                ' and desktop refresh nothing, but their NextRun is still moved.
                Select Case ObjectType.ToLower
                    Case "report"
                        'refresh the report's data
                        oReport._RefreshReport(ObjectID, "")
                    Case "package"
                        oReport._RefreshPackage(ObjectID)
                    Case "folder", "desktop"
                        'refresh the report's inside the folder
                        'as well as nested folders
                        If ObjectName.ToLower = "desktop" Then
                            ' An object named desktop covers every report with PackID 0 and,
                            ' below, every package. Otherwise only reports and packages whose
                            ' Parent is the folder's ID are refreshed.
                            SQL = "SELECT * FROM ReportAttr WHERE PackID =0"
                        Else
                            SQL = "SELECT ReportID FROM ReportAttr WHERE Parent = " & ObjectID
                        End If

                        Dim rRs As ADODB.Recordset = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        Do While rRs.EOF = False
                            oReport._RefreshReport(rRs(0).Value, "")

                            rRs.MoveNext()
                        Loop

                        rRs.Close()

                        If ObjectName.ToLower = "desktop" Then
                            SQL = "SELECT * FROM PackageAttr"
                        Else
                            SQL = "SELECT PackID FROM PackageAttr WHERE Parent =" & ObjectID
                        End If

                        rRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        Do While rRs.EOF = False
                            oReport._RefreshPackage(rRs(0).Value)

                            rRs.MoveNext()
                        Loop

                        rRs.Close()
                End Select

                ' The new NextRun counts from today's date at StartTime, not from the old NextRun.
                ' Weekly with RepeatEvery 2 and StartTime 06:00 gives 14 days from today at 06:00.
                Select Case Frequency
                    Case "Daily"
                        oInTime = Date.Now.Date.AddDays(RepeatEvery)
                    Case "Weekly"
                        oInTime = Date.Now.Date.AddDays(RepeatEvery * 7)
                    Case "Monthly"
                        oInTime = Date.Now.Date.AddMonths(RepeatEvery)
                    Case "Yearly"
                        oInTime = Date.Now.Date.AddYears(RepeatEvery)
                End Select

                oInTime = CDate(ConDate(oInTime) & " " & StartTime)

                SQL = "UPDATE RefresherAttr SET LastRun = '" & ConDateTime(Date.Now) & "', " & _
                "NextRun ='" & ConDateTime(oInTime) & "' WHERE RefreshID = " & refID

                oData._WriteData(SQL, False, False)

                oRs.MoveNext()

            Loop

            oRs.Close()
        Catch ex As Exception
        End Try

    End Sub
End Class
