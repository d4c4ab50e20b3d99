Imports System.io

Public Class clsMarsEvent
    ''' <summary>
    ''' Shared by every method here for reading and writing the schedule database, and for
    ''' loading and saving the XML cache files through _GetXML and _CreateXML.
    ''' </summary>
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Copies the event whose ID is held in gClipboard(1) under a name the user types. It
    ''' duplicates the EventAttr row and the EventSchedule links with a new ID, then opens the
    ''' property form on the copy. An empty name ends the copy with nothing written; a taken
    ''' name offers Retry, which asks again, or Cancel, which returns.
    ''' </summary>
    Public Sub PasteSchedule()
        ' The copy's EventID is fixed here and reused for the EventAttr insert, the
        ' EventSchedule rows and the property form.
        Dim nNewID As Long = oData._CreateDataID
        Dim sCols As String
        Dim SQL As String
        Dim nEventID As Integer
        Dim oRs As ADODB.Recordset
        Dim sEventName As String
        Dim sEventType As String
        Dim sNewName As String
        Dim oProp As frmEventProp

        ' Name and type of the source event: the name seeds the default copy name and locates
        ' its cache folder, and the type decides whether that cache is copied. If no row is
        ' found, both stay unset.
        oRs = oData._GetData("SELECT EventName,EventType FROM EventAttr WHERE EventID =" & gClipboard(1))

        If oRs Is Nothing = False Then
            If oRs.EOF = False Then
                sEventName = oRs(0).Value
                sEventType = oRs(1).Value
            End If

            oRs.Close()
        End If

' Retry after a duplicate name jumps back here to prompt again.
Label1:
        sNewName = InputBox("Please enter the new event-based schedule name", Application.ProductName, _
        "Copy of " & sEventName)

        ' InputBox returns an empty string on Cancel as well as on a blank entry, so both end
        ' the copy with nothing written.
        If sNewName.Length = 0 Then

        ElseIf oData._IsDuplicate("EventAttr", "EventName", sNewName) = True Then
            If MessageBox.Show("An event-based schedule with this name already exists.", Application.ProductName, _
            MessageBoxButtons.RetryCancel) = Windows.Forms.DialogResult.Retry Then
                GoTo Label1
            Else
                Return
            End If
        Else
            ' The column list and the value list line up one to one. Unquoted names in the
            ' SELECT copy the source row's own values, while EventID, EventName and Owner are
            ' replaced by the new ID, the escaped new name and the current user.
            sCols = "EventID,EventName,Parent,EventType,FireWhen,FilePath,ModDateTime,Search1," & _
            "Search2,PopServer,PopUserID,PopPassword,Status,Owner,PopRemove"

            Dim vals As String = nNewID & ",'" & SQLPrepare(sNewName) & "',Parent,EventType,FireWhen,FilePath,ModDateTime,Search1," & _
                        "Search2,PopServer,PopUserID,PopPassword,Status,'" & SQLPrepare(gUser) & "',PopRemove"

            ' INSERT ... SELECT against the source row copies it in one statement, so stored
            ' search settings and mail credentials never pass through this code.
            SQL = "INSERT INTO EventAttr(" & sCols & ") SELECT " & vals & " FROM EventAttr " & _
                "WHERE EventID =" & gClipboard(1)

            ' Schedule links and cached data are copied only when the event row was written.
            If oData._WriteData(SQL) = True Then
                sCols = "ID,EventID,ScheduleID,ScheduleType"
                ' Each linked schedule row is duplicated with the same ScheduleID and
                ' ScheduleType but pointing at the new EventID, so the copy fires the same
                ' reports, packages or automation schedules. Rows are copied one at a time so
                ' that each copy gets its own new ID.
                oRs = oData._GetData("SELECT ID FROM EventSchedule WHERE EventID = " & gClipboard(1), ADODB.CursorTypeEnum.adOpenForwardOnly)

                Do While oRs.EOF = False
                    vals = oData._CreateDataID & "," & nNewID & ",ScheduleID,ScheduleType"

                    SQL = "INSERT INTO EventSchedule (" & sCols & ") SELECT " & vals & " FROM EventSchedule WHERE ID = " & oRs(0).Value

                    oData._WriteData(SQL)

                    oRs.MoveNext()
                Loop

                oRs.Close()

                ' HasDataChanged reads its baseline from Cached Data\<name>\data.xml, so the
                ' copy is given the source's baseline under the new name. Without it, the
                ' first check would find no cache and return False.
                If sEventType.ToLower = "database record has changed" Then
                    If Directory.Exists(sAppPath & "Cached Data\" & sEventName) = True Then
                        Dim sDest As String = sAppPath & "Cached Data\" & sNewName

                        Try
                            Directory.CreateDirectory(sDest)
                            ' Any failure here, such as an existing target file, is ignored,
                            ' and the copy is kept without a baseline.
                            File.Copy(sAppPath & "Cached Data\" & sEventName & "\data.xml", sDest & "\data.xml")
                        Catch : End Try
                    End If
                End If
            End If

            ' The rows are already written when the form opens, and its Cancel button is
            ' hidden.
            oProp = New frmEventProp

            oProp.txtName.Text = sNewName

            oProp.cmdCancel.Visible = False

            oProp.EditSchedule(nNewID)

        End If
    End Sub
    ''' <summary>
    ''' Checks each event and, when its condition matches, runs its linked schedules, its
    ''' after-tasks and its history entry. EventID 0 checks every row with Status 1; any other
    ''' value checks that one event whatever its Status. An exception anywhere in the loop ends
    ''' the pass at that event and prints the message to the console.
    ''' </summary>
    Public Function RunEvents(Optional ByVal EventID As Integer = 0) As Object
        Dim oParse As New clsMarsParser
        Dim oRs, oReport, oTest As ADODB.Recordset
        Dim bSuccess As Boolean
        Dim sEventType, sMailBox, dStartText As String
        Dim sSearch1, sSearch2, sSearch3, sFile, sName As String
        Dim bFireWhen As Boolean
        Dim bContinue As Boolean
        Dim sWindow, sProcess As String
        Dim sServer, sUserID, sPassword, sSubject, sBodyContains As String
        Dim oODBC As ADODB.Connection
        Dim sFolder As String
        Dim bRemove As Boolean
        Dim oFileDate As Date
        Dim oRS2 As ADODB.Recordset
        Dim nTime As Date
        Dim sExistsPath As String
        Dim SQL As String
        Dim checksumExists As Boolean
        Dim newValue As Object

        If EventID = 0 Then
            SQL = "SELECT * FROM EventAttr WHERE Status = 1"
        Else
            SQL = "SELECT * FROM EventAttr WHERE EventID =" & EventID
        End If

        oRs = oData._GetData(SQL)

        Try

            While oRs.EOF = False
                ' Reset per event so a match on one row never carries over to the next.
                bContinue = False

                sEventType = oRs("eventtype").Value
                EventID = oRs("eventid").Value
                ' gScheduleName is global and holds the current event name for
                ' ExecuteSchedule, the history text and the cache paths below.
                gScheduleName = oRs("eventname").Value

                ' FireWhen picks the polarity: a condition matches when the observed result
                ' equals it. A missing or unconvertible value defaults to True, the positive
                ' sense.
                Try
                    bFireWhen = Convert.ToBoolean(oRs("firewhen").Value)
                Catch ex As Exception
                    bFireWhen = True
                End Try

                Select Case sEventType.ToLower
                    ' Example: with FireWhen True the event matches while the file exists;
                    ' with FireWhen False it matches only while the file is absent.
                    Case "file exists"
                        sFile = oParse._ParseString(oRs("filepath").Value)

                        If File.Exists(sFile) = bFireWhen Then
                            bContinue = True
                        Else
                            bContinue = False
                        End If
                    Case "file has been modified"
                        sFile = oRs("filepath").Value
                        ' ModDateTime is the write time stored at the last match; a difference
                        ' from the file's current write time counts as the change.
                        oFileDate = oRs("moddatetime").Value
                        nTime = File.GetLastWriteTime(sFile)
                        'need to convert both dates into strings, otherwise date comparison fails
                        oFileDate = CDate(ConDate(oFileDate) & " " & ConTime(oFileDate))
                        ' Both values go through the same ConDate and ConTime text, so the two
                        ' sides are compared at whatever precision that text form keeps.
                        nTime = CDate(ConDate(nTime) & " " & ConTime(nTime))

                        ' With FireWhen True, a match is a differing time; with False, it is
                        ' an unchanged one. On a match the new time is saved so the next pass
                        ' compares against it; the schedules run once, below.
                        If ((nTime <> oFileDate) = bFireWhen) = True Then
                            bContinue = True

                            oData._WriteData("UPDATE EventAttr SET ModDateTime = '" & nTime & _
                            "' WHERE EventID =" & EventID)
                        Else
                            bContinue = False
                        End If

                    ' Search1 holds the connection string, user and password separated by
                    ' pipes; Search2 holds the query; FilePath names the column compared
                    ' against the cached copy of the last result.
                    Case "database record exists"
                        sSearch1 = oRs("search1").Value
                        sSearch3 = oRs("search2").Value

                        Dim sConn As String
                        Dim sUser As String
                        Dim sConnPassword As String

                        'parse out the search string
                        sConn = sSearch1.Split("|")(0)
                        ' A Search1 with fewer than two pipes makes these indexes fail, which
                        ' ends the whole pass through the outer handler.
                        sUser = sSearch1.Split("|")(1)
                        sConnPassword = sSearch1.Split("|")(2)

                        ' An empty column name skips the row-by-row comparison below.
                        sSearch2 = IsNull(oRs("filepath").Value) 'the field to search for

                        oODBC = New ADODB.Connection
                        oRS2 = New ADODB.Recordset

                        oODBC.Open(sConn, sUser, sConnPassword)
                        ' Static read-only cursor: the same recordset is walked for the
                        ' comparison and afterwards written out as the new cache.
                        oRS2.Open(sSearch3, oODBC, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                        Dim sDCPath As String

                        ' Characters not allowed in folder names are stripped from the event
                        ' name, so "Sales/Q1?" becomes folder dbe_SalesQ1. Two events whose
                        ' names differ only in those characters share one cache.
                        sDCPath = sAppPath & "\Cached Data\dbe_" & gScheduleName.Replace("\", "").Replace _
                        ("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")

                        sDCPath = sDCPath & "\datacache.xml"

                        ' The comparison runs row by row only when a previous result is cached
                        ' and a column is named; otherwise it falls back to whether the query
                        ' returns any rows.
                        If File.Exists(sDCPath) And sSearch2.Length > 0 Then
                            oTest = oData._GetXML(sDCPath)

                            While oRS2.EOF = False
                                ' Clearing the filter first makes each test run against the
                                ' whole cache, not against the previous row's match.
                                oTest.Filter = ""

                                ' For the listed field type codes the value is compared as
                                ' quoted text; all other types are compared unquoted.
                                If oRS2(sSearch2).Type = 129 Or oRS2(sSearch2).Type = 7 Or oRS2(sSearch2).Type = 133 Or oRS2(sSearch2).Type = 201 Or oRS2(sSearch2).Type = 203 Or _
                            oRS2(sSearch2).Type = 200 Or oRS2(sSearch2).Type = 202 Or oRS2(sSearch2).Type = 130 Then
                                    oTest.Filter = sSearch2 & "='" & SQLPrepare(oRS2(sSearch2).Value) & "'"
                                Else
                                    oTest.Filter = sSearch2 & "=" & SQLPrepare(oRS2(sSearch2).Value)
                                End If

                                ' EOF after filtering means the live value is not in the
                                ' cache. FireWhen True matches on the first new value;
                                ' FireWhen False matches on the first value already cached.
                                ' Example: the cache holds 1 and 2 and the live rows are 1, 2
                                ' and 3, so True matches at 3 and False at 1.
                                If oTest.EOF = bFireWhen Then
                                    bContinue = True
                                    Exit While
                                End If

                                oRS2.MoveNext()
                            End While
                        Else
                            'fetch data and cache it
                            If oRS2.EOF = Not bFireWhen Then
                                ' Without a usable cache, FireWhen True matches when the query
                                ' returns at least one row, and False matches when it returns
                                ' none.
                                bContinue = True
                            Else
                                bContinue = False
                            End If
                        End If

                        ' The current result replaces the cache whether or not the event
                        ' matched, so the next pass compares against this one.
                        oData._CreateXML(oRS2, sDCPath)
                    Case "database record has changed"
                        'we need the connection (search1)
                        'the query (search2)
                        'and the key column (filepath)

                        sSearch1 = oRs("search1").Value 'hold the connection
                        ' Search1 and Search2 mean the same as for the record-exists event.
                        ' FilePath is the key column, and PopRemove decides whether keys
                        ' missing from the baseline count as changes.
                        sSearch3 = oRs("search2").Value 'hold the query

                        ' HasDataChanged returns False both for no change and for any error,
                        ' leaving the error in the globals. So FireWhen False also matches
                        ' when the baseline is missing or the query fails.
                        newValue = HasDataChanged(oRs("eventname").Value, _
                        sSearch3, sSearch1, oRs("filepath").Value, Convert.ToBoolean _
                        (oRs("popremove").Value))

                        If newValue Is Nothing = False Then

                            If newValue = bFireWhen Then bContinue = True _
                            Else bContinue = False
                        End If
                    Case "window is present"
                        ' Matches a case-insensitive substring of any main window title,
                        ' passing over processes with an empty title. The loop stops at the
                        ' first titled process whose match result equals FireWhen, so with
                        ' False it matches as soon as any titled window lacks the text.
                        sWindow = oRs("search1").Value
                        Dim myProcess As Process

                        For Each myProcess In Process.GetProcesses

                            If myProcess.MainWindowTitle.Length > 0 Then
                                If (myProcess.MainWindowTitle.ToLower.IndexOf(sWindow.ToLower) > -1) = bFireWhen = True Then
                                    bContinue = True
                                    Exit For
                                Else
                                    bContinue = False
                                End If
                            End If
                        Next
                    Case "process exists"
                        ' Same test as the window case but on process names; for example, the
                        ' text "report" matches a process named ReportServer.
                        sProcess = oRs("search1").Value
                        Dim myProcess As Process

                        For Each myProcess In Process.GetProcesses
                            If myProcess.ProcessName.Length > 0 Then
                                If myProcess.ProcessName.ToLower.IndexOf(sProcess.ToLower) > -1 = bFireWhen = True Then
                                    bContinue = True
                                    Exit For
                                Else
                                    bContinue = False
                                End If
                            End If
                        Next
                    Case "unread email is present"
                        Dim oMsg As New clsMarsMessaging
                        Dim bResult As Boolean

                        sServer = oRs("popserver").Value
                        sUserID = oRs("popuserid").Value
                        sPassword = oRs("poppassword").Value
                        ' Subject and body text are passed as filters to
                        ' DownloadMessageToMemoryStream. PopRemove, which defaults to False
                        ' when unreadable, is passed as its removal flag.
                        sSubject = oRs("search1").Value
                        sBodyContains = oRs("search2").Value
                        Try
                            bRemove = Convert.ToBoolean(oRs("popremove").Value)
                        Catch ex As Exception
                            bRemove = False
                        End Try

                        bResult = oMsg.DownloadMessageToMemoryStream(sServer, sUserID, sPassword, _
                        bRemove, sSubject, sBodyContains)

                        ' FireWhen True matches when the call returns True; FireWhen False
                        ' matches when it returns False.
                        If bResult = bFireWhen Then
                            bContinue = True
                        Else
                            bContinue = False
                        End If
                End Select

                ' Only matched events run their schedules and write history.
                If bContinue = True Then

                    ' For a modified file, the freshly read write time is stored again after
                    ' the run, so the next pass starts from it.
                    If sEventType = "file has been modified" Then
                        bSuccess = ExecuteSchedule(gScheduleName, EventID)
                        oData._WriteData("UPDATE EventAttr SET ModDateTime = '" & nTime & _
                                         "' WHERE EventID =" & EventID)

                    Else
                        bSuccess = ExecuteSchedule(gScheduleName, EventID)
                    End If

                    ' Takes the success path when the schedules returned True or when either
                    ' error global is empty or zero: after-delivery tasks run and a success
                    ' row is saved. Otherwise the error text and number go into the history
                    ' row.
                    If bSuccess = True Or gErrorDesc.Length = 0 Or gErrorNumber = 0 Then
                        'process any after tasks
                        Dim oTask As New clsMarsTask

                        ' After-delivery tasks are looked up by the event ID, so they run once
                        ' per firing, not once per linked schedule.
                        oTask.ProcessTasks(EventID, "AFTER", clsMarsTask.enAfterType.DELIVERY)

                        SaveEventHistory(EventID, bSuccess)
                    Else
                        SaveEventHistory(EventID, bSuccess, gErrorDesc & " [" & gErrorNumber & "]")
                    End If

                End If

                oRs.MoveNext()
            End While

            oRs.Close()
        Catch ex As Exception
            ' Any failure ends the whole pass; later events wait for the next call.
            Console.WriteLine(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Runs every schedule linked to event nID in EventSchedule and writes a history entry to
    ''' each schedule naming the event. Returns the result of the last schedule run, or False
    ''' when none are linked. When anything throws, it sets the error globals, skips the
    ''' remaining schedules and returns False.
    ''' </summary>
    Private Function ExecuteSchedule(ByVal sEvent As String, ByVal nID As Integer) As Boolean
        Dim oRs As ADODB.Recordset
        Dim nScheduleID As Integer
        Dim oSchedule As New clsMarsReport
        Dim sScheduleType As String
        Dim bSuccess As Boolean
        Dim oAuto As New clsMarsAutoSchedule
        Dim SQL As String
        Dim _Scheduler As New clsMarsScheduler
        Dim oRes As ADODB.Recordset
        Dim optimizeReport As Integer

        SQL = "SELECT * FROM EventSchedule WHERE EventID =" & nID

        oRs = oData._GetData(SQL)

        Try

            ' Schedules run in the order the rows come back, and bSuccess is overwritten by
            ' each one.
            While oRs.EOF = False
                sScheduleType = oRs("scheduletype").Value
                nScheduleID = oRs("scheduleid").Value

                Select Case sScheduleType.ToLower
                    Case "report"
                        ' ScheduleStart is set before each report or package run; automation
                        ' leaves it untouched.
                        ScheduleStart = Now

                        SQL = "SELECT Dynamic FROM ReportAttr WHERE ReportID =" & nScheduleID

                        oRes = oData._GetData(SQL)

                        ' Dynamic 0 runs the plain schedule, and any other value runs the
                        ' dynamic one. A missing ReportAttr row makes this read throw, ending
                        ' the loop.
                        If oRes(0).Value = 0 Then
                            bSuccess = oSchedule._RunSingleSchedule(nScheduleID)
                        Else
                            bSuccess = oSchedule._RunDynamicSchedule(nScheduleID)
                        End If

                        If bSuccess = True Then
                            ' The schedule ID is passed in a different argument position per
                            ' kind: third for reports, fourth for packages, fifth for
                            ' automation.
                            _Scheduler._SetScheduleHistory(True, "Schedule fired by Event-Based Schedule: " & _
                            sEvent, nScheduleID)
                        Else
                            ' Failure text appends the global error description and number;
                            ' for an event named Daily Sales this gives the fixed text ending
                            ' in "Daily Sales", a new line, then for example "Timeout [5]".
                            _Scheduler._SetScheduleHistory(False, "Schedule fired by Event-Based Schedule: " & _
                        sEvent & vbCrLf & gErrorDesc & " [" & gErrorNumber & "]", nScheduleID)
                        End If

                    Case "package"
                        ScheduleStart = Now

                        bSuccess = oSchedule._RunPackageSchedule(nScheduleID)

                        If bSuccess = True Then
                            _Scheduler._SetScheduleHistory(True, "Schedule fired by Event-Based Schedule: " & _
                            sEvent, , nScheduleID)
                        Else
                            _Scheduler._SetScheduleHistory(False, "Schedule fired by Event-Based Schedule: " & _
                        sEvent & vbCrLf & gErrorDesc & " [" & gErrorNumber & "]", , nScheduleID)
                        End If

                    Case "automation"
                        ' Automation runs are always counted as successful here; the result of
                        ' ExecuteAutomationSchedule is not read.
                        bSuccess = True

                        oAuto.ExecuteAutomationSchedule(nScheduleID)
                        optimizeReport = _Scheduler.GetScheduleID(0, 0, nScheduleID)

                        If bSuccess = True Then
                            _Scheduler._SetScheduleHistory(True, _
                                       "Schedule fired by Event-Based Schedule: " & sEvent, , , nScheduleID)
                        Else
                            _Scheduler._SetScheduleHistory(False, _
                                    "Schedule fired by Event-Based Schedule: " & sEvent & vbCrLf & gErrorDesc & " [" & _
                                    gErrorNumber & "]", , , nScheduleID)
                        End If
                End Select

                oRs.MoveNext()
            End While

            Return bSuccess
        Catch ex As Exception
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Appends one EventHistory row: a new history ID, the event, the current time as
    ''' ConDateTime text, Status as 1 for True and 0 for False, and the escaped message, which
    ''' is empty on success.
    ''' </summary>
    Public Sub SaveEventHistory(ByVal nID As Integer, ByVal Status As Boolean, Optional ByVal sMsg As String = "")
        Dim Cols As String = "HistoryID,EventID,LastFired,Status,ErrMsg"
        Dim Vals As String
        Dim SQL As String

        ' Example: Status False with message "Timeout [5]" ends the values with ,0,'Timeout
        ' [5]'.
        Vals = oData._CreateDataID & "," & nID & ",'" & ConDateTime(Date.Now) & "'," & Convert.ToInt32(Status) & _
        ",'" & SQLPrepare(sMsg) & "'"

        SQL = "INSERT INTO EventHistory (" & Cols & ") VALUES (" & Vals & ")"

        oData._WriteData(SQL)
    End Sub
    ''' <summary>
    ''' Fills the tree by event type, then event name, then one node per history row ordered by
    ''' LastFired. nID above 0 limits the tree to that event, and Filter limits it to rows with
    ''' Status 1. Failures are swallowed, so a partly built tree can remain.
    ''' </summary>
    Public Sub DrawEventHistory(ByVal oTree As TreeView, Optional ByVal nID As Integer = 0, Optional ByVal SortOrder As String = "ASC", Optional ByVal Filter As Boolean = False)
        Dim oRs As ADODB.Recordset
        Dim oRs2 As ADODB.Recordset
        Dim sCrit As String
        Dim oRs3 As ADODB.Recordset
        Dim SQL As String

        ' Anything but DESC becomes ASC, so only those two words are ever appended to the
        ' ORDER BY.
        If UCase(SortOrder) <> "DESC" Then SortOrder = "ASC"

        sCrit = String.Empty

        oTree.Nodes.Clear()

        If nID > 0 Then
            sCrit = " WHERE EventID =" & nID
        End If

        SQL = "SELECT DISTINCT EventType FROM EventAttr " & sCrit

        oRs3 = oData._GetData(SQL)

        Try
            While oRs3.EOF = False
                ' One query per distinct type collects its events, narrowed by the same ID
                ' and, if requested, by Status 1.
                SQL = "SELECT * FROM EventAttr WHERE EventType = '" & oRs3(0).Value & "'"

                If nID > 0 Then
                    SQL &= " AND EventID =" & nID
                End If

                If Filter = True Then
                    SQL &= " AND Status = 1"
                End If

                Dim oNode As New TreeNode

                oNode.Text = oRs3(0).Value
                oNode.ImageIndex = 3
                oNode.SelectedImageIndex = 3

                oRs = oData._GetData(SQL)

                Try
                    While oRs.EOF = False
                        Dim oNode1 As New TreeNode

                        oNode1.Text = oRs("eventname").Value
                        oNode1.ImageIndex = 0
                        oNode1.SelectedImageIndex = 0

                        oNode.Nodes.Add(oNode1)

                        ' History for each event is read in the chosen order and placed under
                        ' that event's node.
                        SQL = "SELECT * FROM EventHistory WHERE EventID =" & oRs("eventid").Value & " ORDER BY LastFired " & SortOrder

                        oRs2 = oData._GetData(SQL)

                        Try
                            While oRs2.EOF = False
                                Dim oNode2 As New TreeNode

                                ' Status 1 shows as success; any other value shows as failed,
                                ' with the stored message appended.
                                If oRs2("status").Value = 1 Then
                                    oNode2.Text = "Last Fired: " & oRs2("lastfired").Value & "[Success]"
                                    oNode2.ImageIndex = 1
                                    oNode2.SelectedImageIndex = 1
                                Else
                                    oNode2.Text = "Last Fired: " & oRs2("lastfired").Value & " [Failed - " & _
                                    oRs2("errmsg").Value & "]"
                                    oNode2.ImageIndex = 2
                                    oNode2.SelectedImageIndex = 2
                                End If

                                oNode1.Nodes.Add(oNode2)

                                oRs2.MoveNext()
                            End While

                            oRs2.Close()
                        Catch ex As Exception

                        End Try

                        oRs.MoveNext()
                    End While

                    oRs.Close()
                Catch : End Try

                ' The type node is added even when its event query failed, leaving it empty.
                oTree.Nodes.Add(oNode)

                oRs3.MoveNext()
            End While

            oRs3.Close()
            ' Expands the first type node; with no types this throws, and the handler ignores
            ' it.
            oTree.Nodes(0).Expand()
        Catch : End Try


    End Sub
    ''' <summary>
    ''' Compares a live query result with the baseline in Cached Data\&lt;name&gt;\data.xml,
    ''' keyed by sKeyColumn and using a hash of each row's other columns. Returns True at the
    ''' first changed row, or at the first new key when IncludeNewData is set, after rebuilding
    ''' the baseline through CacheData. Only rows in the live result are visited, so a key
    ''' present only in the baseline does not count.
    ''' </summary>
    Public Function HasDataChanged(ByVal sName As String, ByVal sQuery As String, ByVal sCon As String, ByVal sKeyColumn As String, ByVal IncludeNewData As Boolean) As Boolean
        Dim ID As String
        Dim SQl As String
        Dim hashValue As Long
        Dim sPath As String
        Dim oODBC As ADODB.Connection
        Dim oRs As ADODB.Recordset
        Dim oCache As ADODB.Recordset
        Dim i As Int32
        Dim sColVal As String

        Try
            'get the previously cached data for the query

            '//make sure the path exists
            sPath = sAppPath & "Cached Data\"

            If Directory.Exists(sPath) = False Then
                Throw New Exception("Could not load cached data for this schedule (" & sName & ")")
            End If

            ' Uses the same stripping of \ / ? | * : as CacheData, so both methods resolve the
            ' same folder; the two must stay in step.
            sPath &= sName.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")

            If Directory.Exists(sPath) = False Then
                Throw New Exception("Could not load cached data for this schedule (" & sName & ")")
            End If

            '//make sure that the data exists
            If File.Exists(sPath & "\data.xml") = False Then
                Throw New Exception("Could not load cached data for this schedule (" & sName & ")")
            End If

            '//load the cached data
            oCache = New ADODB.Recordset
            oCache = oData._GetXML(sPath & "\data.xml")

            'get the data from the database
            oRs = New ADODB.Recordset
            oODBC = New ADODB.Connection

            ' sCon holds the connection string, user and password separated by pipes, as
            ' stored in Search1.
            oODBC.Open(sCon.Split("|")(0), sCon.Split("|")(1), sCon.Split("|")(2))
            oRs.Open(sQuery, oODBC, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, _
            ADODB.ExecuteOptionEnum.adAsyncFetchNonBlocking)

            While oRs.EOF = False
                sColVal = String.Empty

                ' The key value as text; baseline rows are matched on it as a string.
                ID = IsNull(oRs(sKeyColumn).Value)

                'iterate all the fields in the recordset
                For i = 0 To oRs.Fields.Count - 1
                    'get the key column value and each value of the remaining columns

                    If oRs(i).Name <> sKeyColumn Then
                        Try
                            ' Example: with key ID and a row of ID=7, Name="A", Qty=3, sColVal
                            ' becomes "A|3|". A column whose value can't be read is left out
                            ' rather than failing the row. This recipe must match CacheData's
                            ' exactly, or every row looks changed.
                            sColVal &= IsNull(oRs(i).Value) & "|"
                        Catch : End Try
                    End If
                Next

                'get the has value
                hashValue = sColVal.GetHashCode


                'check if the corresponding record is found in the cached recordset
                '//get the cached record
                oCache.Filter = "IDColumn = '" & SQLPrepare(ID) & "'"

                ' No baseline row for this key means a new record, which counts only when
                ' IncludeNewData is True.
                If oCache.EOF = True Then
                    If IncludeNewData = True Then
                        HasDataChanged = True 'we have a new record
                    End If
                Else
                    ' A different hash for the same key means at least one non-key column
                    ' changed.
                    If oCache("HashValue").Value <> hashValue Then
                        HasDataChanged = True 'we have a changed record
                    End If
                End If

                If HasDataChanged = True Then
                    'close the recordset
                    '//update the cache
                    oRs.Close()
                    oODBC.Close()
                    ' The baseline is rebuilt from a fresh query before returning, so the same
                    ' change does not fire again on the next pass; its result is not checked.
                    CacheData(sName, sQuery, sCon, sKeyColumn)

                    'return true
                    HasDataChanged = True
                    Exit Function
                End If

                oRs.MoveNext()
            End While

            oRs.Close()
            oODBC.Close()

        Catch ex As Exception
            ' Missing folders or files are thrown above and land here, so the caller sees
            ' False with the reason in the error globals.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Return False
        End Try

        'close the recordset
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds the change baseline read by HasDataChanged. It runs the query, stores one row
    ''' per record holding its key text and the hash of the other columns, and writes the set to
    ''' Cached Data\&lt;name&gt;\data.xml. Errors go to _ErrorHandle and return False.
    ''' </summary>
    Public Function CacheData(ByVal sName As String, ByVal sQuery As String, ByVal sCon As String, ByVal sKeyColumn As String) As Boolean
        Dim ID As String
        Dim SQl As String
        Dim hashValue As Long
        Dim sPath As String
        Dim oODBC As ADODB.Connection
        Dim oRs As ADODB.Recordset
        Dim oCache As ADODB.Recordset
        Dim i As Int32
        Dim sColVal As String

        Try
            'get the data from the database
            oRs = New ADODB.Recordset
            oODBC = New ADODB.Connection
            oCache = New ADODB.Recordset


            oODBC.Open(sCon.Split("|")(0), sCon.Split("|")(1), sCon.Split("|")(2))
            oRs.Open(sQuery, oODBC, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, _
            ADODB.ExecuteOptionEnum.adAsyncFetchNonBlocking)

            ' An in-memory recordset holding only the two fields HasDataChanged filters and
            ' compares; IDColumn is defined 255 characters wide.
            oCache.Fields.Append("IDColumn", ADODB.DataTypeEnum.adVarChar, 255)
            oCache.Fields.Append("HashValue", ADODB.DataTypeEnum.adInteger)
            oCache.Open()

            While oRs.EOF = False
                sColVal = String.Empty

                ID = IsNull(oRs(sKeyColumn).Value)

                'iterate all the fields in the recordset
                For i = 0 To oRs.Fields.Count - 1
                    'get the key column value and each value of the remaining columns

                    If oRs(i).Name <> sKeyColumn Then
                        Try
                            ' Same hash recipe as HasDataChanged, so hashes from both sides
                            ' are comparable.
                            sColVal &= IsNull(oRs(i).Value) & "|"
                        Catch : End Try
                    End If
                Next

                'get the has value
                hashValue = sColVal.GetHashCode


                With oCache
                    .AddNew()
                    ' Key text and row hash, one baseline row per query row.
                    .Fields(0).Value = ID
                    .Fields(1).Value = hashValue
                    .Update()

                End With

                oRs.MoveNext()
            End While

            'close the recordset
            oRs.Close()

            'delete the old cache files if any
            '//make sure the path exists
            sPath = sAppPath & "Cached Data\"

            ' Folders are created here, unlike HasDataChanged, which treats a missing folder
            ' as an error.
            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If

            sPath &= sName.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")

            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If

            oData._CreateXML(oCache, sPath & "\data.xml")

            oODBC.Close()

            oODBC = Nothing

            Return True
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodBase.GetCurrentMethod.Name, _
                        _GetLineNumber(ex.StackTrace))

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Saves the full query result, not hashes, to Cached Data\dbe_&lt;name&gt;\datacache.xml,
    ''' the snapshot the record-exists event compares against. There is no handler here, so a
    ''' bad connection string or query throws to the caller.
    ''' </summary>
    Public Sub CacheData(ByVal sName As String, ByVal sQuery As String, ByVal sCon As String)
        Dim SQL As String
        Dim oODBC As ADODB.Connection
        Dim oRs As New ADODB.Recordset
        Dim sPath As String

        oODBC = New ADODB.Connection


        oODBC.Open(sCon.Split("|")(0), sCon.Split("|")(1), sCon.Split("|")(2))
        oRs.Open(sQuery, oODBC, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, _
        ADODB.ExecuteOptionEnum.adAsyncFetchNonBlocking)

        'delete the old cache files if any
        '//make sure the path exists
        sPath = sAppPath & "Cached Data\"

        If Directory.Exists(sPath) = False Then
            Directory.CreateDirectory(sPath)
        End If

        ' The dbe_ prefix keeps this snapshot apart from the hash baseline folder of an event
        ' with the same name.
        sPath &= "dbe_" & sName.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")

        If Directory.Exists(sPath) = False Then
            Directory.CreateDirectory(sPath)
        End If

        oData._CreateXML(oRs, sPath & "\datacache.xml")

        oODBC.Close()

        oODBC = Nothing
    End Sub
End Class
