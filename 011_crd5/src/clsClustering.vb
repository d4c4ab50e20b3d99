Imports Microsoft.Win32
Public Class clsClustering
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Points this machine at the primary's data and runs its schedule. The primary's path comes
    ''' from the ClusterMaster registry value. The main connection is closed, sCon is rebuilt, and
    ''' the connection is reopened, so sCon must be set before reopening. sAppPath is changed before
    ''' the scheduler starts, and any failure goes to _ErrorHandle.
    ''' </summary>
    Public Sub _ObeyCluster()
        Try
            Dim oUI As New clsMarsUI
            Dim sPath As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ClusterMaster", "")

            If sPath.Length = 0 Then
                Throw New Exception("Could not find master's system path. Please setup the master again")
            End If
            
            oData._CloseMainDataConnection()

            ' A trailing backslash is needed because the data file name is appended directly; for
            ' example, C:\Data becomes C:\Data\crdlive.dat.
            If sPath.EndsWith("\") = False Then
                sPath = sPath & "\"
            End If

            If gConType = "DAT" Then
                sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "crdlive.dat;Persist Security Info=False"
            Else
                ' Setups that do not use the file take their connection string from the ConString
                ' registry value instead of the master path.
                sCon = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ConString", "")
            End If

            oData._OpenMainDataConnection()

            sAppPath = sPath

            Dim oSch As New clsMarsScheduler

            oSch._Schedule(True)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod().Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The master's pass: every due report or package schedule not yet queued in TaskManager is
    ''' queued for the live slaves in turn (the slave runs it through _ScheduleForCluster), due
    ''' automation schedules run here, and stale queued work is handed on by _CheckCluster. With
    ''' no live slave the master runs the pass itself.
    ''' </summary>
    Public Sub _RunCluster()
        Try
            Dim oRs As ADODB.Recordset
            Dim SQL As String
            Dim slave() As String
            Dim counter, nNext As Integer
            Dim nReportID, nPackID, nAutoID As Integer
            Dim oSch As New clsMarsScheduler

            oRs = oData._GetData("SELECT SlaveName, SlavePath FROM Slaves WHERE SlavePath <> '' AND SlavePath IS NOT NULL")

            Do While oRs.EOF = False
                If _SlaveAlive(IsNull(oRs("slavepath").Value, "")) = True Then
                    ReDim Preserve slave(counter)
                    slave(counter) = oRs("slavename").Value
                    counter += 1
                End If

                oRs.MoveNext()
            Loop

            oRs.Close()

            If counter = 0 Then
                oSch._Schedule(False)
                Exit Sub
            End If

            If gConType = "DAT" Then
                SQL = "SELECT * FROM ScheduleAttr WHERE NextRun <= Now() AND EndDate > Now() AND Status = 1 ORDER BY NextRun"
            Else
                SQL = "SELECT * FROM ScheduleAttr WHERE NextRun <= GetDate() AND EndDate > GetDate() AND Status = 1 ORDER BY NextRun"
            End If

            oRs = oData._GetData(SQL)

            Do While oRs.EOF = False
                nReportID = IsNull(oRs("ReportID").Value, 0)
                nPackID = IsNull(oRs("PackID").Value, 0)
                nAutoID = IsNull(oRs("AutoID").Value, 0)

                If nReportID = 0 And nPackID = 0 Then
                    If nAutoID > 0 Then oSch._ScheduleThread(nAutoID, clsMarsScheduler.enScheduleType.AUTOMATION)
                ElseIf oData._IsDuplicate("TaskManager", IIf(nPackID > 0, "PackID", "ReportID"), IIf(nPackID > 0, nPackID, nReportID)) = False Then
                    _WriteParams("INSERT INTO TaskManager (MonitorID,ReportID,PackID,EntryDate,PCName,Status) VALUES (?,?,?,?,?,'Pending')", _
                    oData._CreateDataID, nReportID, nPackID, ConDateTime(Date.Now), slave(nNext))

                    nNext = (nNext + 1) Mod counter
                End If

                oRs.MoveNext()
            Loop

            oRs.Close()

            _CheckCluster()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod().Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Treats a slave as live if the crdlive.dat file in the given folder can be opened and one
    ''' ReportAttr row read; any failure returns False. The folder parameter is rebuilt into a full
    ''' connection string.
    ''' </summary>
    Function _SlaveAlive(ByVal sCon As String) As Boolean
        On Error GoTo ErrHandler
        Dim oRs As New ADODB.Recordset
        Dim SQL As String


        SQL = "SELECT TOP 1 * FROM ReportAttr"

        sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sCon & "\crdlive.dat;Persist Security Info=False"

        oRs.Open(SQL, sCon, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        oRs.Close()
        oRs = Nothing

        Return True

ErrHandler:
        Return False
    End Function

    ''' <summary>
    ''' Hands stale tasks to a live slave. It first collects the live slaves in table order. Then,
    ''' for each unlocked TaskManager row older than SlaveTimeout seconds (default 25), it picks the
    ''' next live slave after the one holding the task, wrapping to the first when the holder is
    ''' last. It rewrites PCName and EntryDate, matching by ReportID or else by PackID. All errors
    ''' are swallowed.
    ''' </summary>
    Sub _CheckCluster()
        Dim oRs As ADODB.Recordset = Nothing
        Try
            Dim oData As New clsMarsData
            Dim SQL As String
            Dim slaveid As String
            Dim index, counter, index2, newindex As Integer
            Dim sReportID, slave(), slavepath(), sPackID As String

            Dim s As String

            ' The DATEDIFF unit is quoted for the data file and left bare for the other connection
            ' type.
            If gConType = "DAT" Then
                s = "'s'"
            Else
                s = "s"
            End If

            SQL = "SELECT SlaveName, SlavePath FROM Slaves " & _
            "WHERE SlavePath <> ''" & _
            " AND SlavePath IS NOT NULL"

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Do While oRs.EOF = False
                If _SlaveAlive(IsNull(oRs("slavepath").Value, "")) = True Then
                    ReDim Preserve slave(counter)
                    ReDim Preserve slavepath(counter)
                    slave(counter) = oRs("slavename").Value
                    slavepath(counter) = oRs("slavepath").Value
                    counter += 1
                End If

                oRs.MoveNext()
            Loop

            oRs.Close()

            Dim oUI As New clsMarsUI
            Dim llSlaveTimeOut As Integer = oUI._ReadRegistry(Registry.LocalMachine, sKey, "SlaveTimeout", 25)
            SQL = "SELECT * FROM TaskManager WHERE (Status <> 'Locked' OR Status IS NULL) AND DATEDIFF(" & s & ",EntryDate,'" & ConDateTime(Date.Now) & "') > " & llSlaveTimeOut

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                Do While oRs.EOF = False
                    slaveid = oRs("pcname").Value

                    Try
                        sReportID = oRs("reportid").Value
                    Catch
                        sReportID = 0
                    End Try

                    Try
                        sPackID = oRs("packid").Value
                    Catch
                        sPackID = 0
                    End Try

                    'lets find out if a slave is the current one!
                    index2 = -1

                    For index = 0 To slave.GetUpperBound(0)
                        If slave(index) = slaveid Then
                            index2 = index
                            Exit For
                        End If
                    Next

                    ' Example: with slaves A, B and C and a task held by C, index2 is 2, which
                    ' equals the upper bound, so the task goes to A.
                    If index2 >= slave.GetUpperBound(0) Then 'its the last slave in the list!
                        newindex = 0
                    Else
                        For index = index2 + 1 To slave.GetUpperBound(0)
                            If _SlaveAlive(slavepath(index)) = True Then
                                newindex = index
                                Exit For
                            End If
                        Next
                    End If

                    ' Rows with a positive ReportID are matched by ReportID; PackID is used only
                    ' when ReportID is missing or zero, and rows with neither are left unchanged.
                    If sReportID > 0 Then
                        oData._WriteData("UPDATE TaskManager SET EntryDate = '" & ConDateTime(Date.Now) & "'," & _
                        "PCName = '" & SQLPrepare(slave(newindex)) & "'" & _
                        " WHERE ReportID = " & sReportID, True, False)
                    ElseIf sPackID > 0 Then
                        oData._WriteData("UPDATE TaskManager SET EntryDate = '" & ConDateTime(Date.Now) & "'," & _
                        "PCName = '" & SQLPrepare(slave(newindex)) & "'" & _
                        " WHERE PackID = " & sPackID, True, False)
                    End If


                    oRs.MoveNext()
                Loop
            End If

            oRs.Close()

            oRs = Nothing
        Catch
            If Not oRs Is Nothing AndAlso (oRs.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then
                oRs.Close()
            End If
        End Try

    End Sub
End Class
