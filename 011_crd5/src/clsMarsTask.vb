Imports System.IO
Imports DZACTXLib


Public Class clsMarsTask
    ''' <summary>
    ''' oData serves DeleteTask, MoveTask, GetOrderID and the TaskOptions lookup in MergePDFs.
    ''' ProcessTasks opens its own clsMarsData for the task list, so that reader is separate from
    ''' this instance.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Every action sets the busy display to 75 with its own caption before it starts. ProcessTasks
    ''' and FTPUpload put the display back to 0 and "Ready" when they finish.
    ''' </summary>
    Dim oUI As New clsMarsUI
    ''' <summary>
    ''' This client is declared WithEvents, so its FileTransferStatus events reach
    ''' oFtp_FileTransferStatus. Only FTPUpload assigns it. The other FTP methods use local clients,
    ''' so they raise no progress here.
    ''' </summary>
    Friend WithEvents oFtp As Xceed.Ftp.FtpClient
    ''' <summary>
    ''' ThreadFile passes the current file path from FTPUpload to FTPUploadThread, because the
    ''' thread start routine takes no arguments. It has to be set before each thread starts.
    ''' </summary>
    Dim ThreadFile As String
    ''' <summary>
    ''' FTPUploadThread stores any exception from its transfer here, so FTPUpload can raise it on
    ''' the calling thread.
    ''' </summary>
    Dim ThreadError As Exception

    ''' <summary>
    ''' MoveTask uses this to choose the neighbour to swap with. Up swaps with OrderID - 1 and Down
    ''' swaps with OrderID + 1.
    ''' </summary>
    Public Enum TaskDirection As Integer
        Up = 1
        Down = 2
    End Enum

    ''' <summary>
    ''' This selects the AfterType column value, 'Delivery' or 'Production', in the filter that
    ''' ProcessTasks builds.
    ''' </summary>
    Public Enum enAfterType As Integer
        DELIVERY = 0
        PRODUCTION = 1
    End Enum

    ''' <summary>
    ''' This names the point in a schedule's run that TaskPreProcessor is called for.
    ''' TaskPreProcessor has no branch for BOTH or NONE, so passing either one runs nothing.
    ''' </summary>
    Public Enum enRunTime As Integer
        BEFORE = 0
        AFTERDEL = 1
        AFTERPROD = 2
        BOTH = 3
        NONE = 4
    End Enum

#Region "Executions"
    ''' <summary>
    ''' Maps a run point to a sequence of ProcessTasks calls. Before the run, every BOTH task of
    ''' either type runs first, then the BEFORE tasks. After delivery or production, the AFTER tasks
    ''' of that type run, then the BOTH tasks of that type. So a BOTH task runs once before and once
    ''' after. Each result is discarded, so a failed group does not stop the next group.
    ''' </summary>
    Public Function TaskPreProcessor(ByVal nScheduleID As Integer, ByVal oRunTime As enRunTime)
        Select Case oRunTime
            Case enRunTime.BEFORE
                ProcessTasks(nScheduleID, "BOTH", enAfterType.DELIVERY)
                ProcessTasks(nScheduleID, "BOTH", enAfterType.PRODUCTION)
                ' ProcessTasks ignores the after type for "BEFORE", so DELIVERY here has no effect
                ' on which tasks are chosen.
                ProcessTasks(nScheduleID, "BEFORE", enAfterType.DELIVERY)
            Case enRunTime.AFTERDEL
                ProcessTasks(nScheduleID, "AFTER", enAfterType.DELIVERY)
                ProcessTasks(nScheduleID, "BOTH", enAfterType.DELIVERY)
            Case enRunTime.AFTERPROD
                ProcessTasks(nScheduleID, "AFTER", enAfterType.PRODUCTION)
                ProcessTasks(nScheduleID, "BOTH", enAfterType.PRODUCTION)
        End Select
    End Function

    ''' <summary>
    ''' Removes the task row and any TaskOptions rows keyed by the same TaskID. OrderID values of
    ''' the remaining tasks are left as they are.
    ''' </summary>
    Public Function DeleteTask(ByVal nTaskID As Integer)
        Dim SQL As String

        SQL = "DELETE FROM Tasks WHERE TaskID = " & nTaskID
        oData._WriteData(SQL, True, False)

        SQL = "DELETE FROM TaskOptions WHERE TaskID = " & nTaskID
        oData._WriteData(SQL, True, False)
    End Function

    ''' <summary>
    ''' Swaps a task's OrderID with the neighbouring task of the same schedule in three writes. The
    ''' neighbour is parked at 99999 so that two rows never carry the target number at once.
    ''' Example: a task at 3 moving up. The row at 2 becomes 99999, the task becomes 2, then the
    ''' 99999 row becomes 3.
    ''' </summary>
    Public Function MoveTask(ByVal ScheduleID As Integer, ByVal nTaskID As Integer, ByVal oDirection As TaskDirection)
        Dim nOrderID As Integer
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT OrderID FROM Tasks WHERE TaskID = " & nTaskID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Assumes the TaskID exists. The first row's OrderID is read with no EOF check.
        nOrderID = CInt(oRs("orderid").Value)
        oRs.Close()

        Select Case oDirection
            Case TaskDirection.Up
                ' OrderID 1 is the first position, so there is no task above it.
                If nOrderID = 1 Then Exit Function

                oData._WriteData("UPDATE Tasks SET OrderID = 99999 WHERE OrderID = " & (nOrderID - 1) & " AND ScheduleID = " & ScheduleID, True, False)
                oData._WriteData("UPDATE Tasks SET OrderID = " & (nOrderID - 1) & " WHERE TaskID = " & nTaskID, True, False)
                oData._WriteData("UPDATE Tasks SET OrderID = " & nOrderID & " WHERE OrderID = 99999", True, False)
            Case TaskDirection.Down
                ' GetOrderID returns the highest OrderID + 1, so subtracting 1 gives the last
                ' position. Example: OrderIDs 1..4 give 5 - 1 = 4, and the task at 4 cannot move
                ' down.
                If nOrderID = GetOrderID(ScheduleID) - 1 Then Exit Function

                oData._WriteData("UPDATE Tasks SET OrderID = 99999 WHERE OrderID = " & (nOrderID + 1) & " AND ScheduleID = " & ScheduleID, True, False)
                oData._WriteData("UPDATE Tasks SET OrderID = " & (nOrderID + 1) & " WHERE TaskID = " & nTaskID, True, False)
                oData._WriteData("UPDATE Tasks SET OrderID = " & nOrderID & " WHERE OrderID = 99999", True, False)
        End Select
    End Function

    ''' <summary>
    ''' Returns the next free position for a schedule: its highest OrderID plus 1. A schedule with
    ''' no tasks, or a failed query, gives 1. Example: existing OrderIDs 1, 2, 3 give 4.
    ''' </summary>
    Public Function GetOrderID(ByVal ScheduleID As Integer) As Integer
        Dim nOrderID As Integer
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT MAX(OrderID) FROM Tasks WHERE ScheduleID =" & ScheduleID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If Not oRs Is Nothing Then
            If Not oRs.EOF Then
                ' MAX over no rows returns one row holding NULL rather than an empty recordset.
                ' This null check is therefore the usual path for a schedule with no tasks.
                If MarsCommon.IsNull(oRs(0).Value, "") <> "" Then
                    nOrderID = CInt(oRs(0).Value)
                Else
                    nOrderID = 0
                End If
            Else
                nOrderID = 0
            End If
            oRs.Close()
        Else
            nOrderID = 0
        End If

        nOrderID += 1

        Return nOrderID
    End Function

    ''' <summary>
    ''' Builds a WHERE filter from the run time and after type, then reads the schedule's matching
    ''' Tasks rows in OrderID order. Each row is dispatched on its tasktype to the matching action.
    ''' Unknown types are skipped. The first exception stops all remaining tasks, fills the global
    ''' error fields with the step and task name, and returns False. Otherwise the result is True.
    ''' </summary>
    Public Function ProcessTasks(ByVal nScheduleID As Integer, Optional ByVal sRunTime As String = "AFTER", Optional ByVal oAfterType As enAfterType = enAfterType.DELIVERY) As Boolean
        Dim sStep As String
        Dim sTaskName As String
        Dim oRs As ADODB.Recordset = Nothing

        ' Cleared so that only a suggestion set by an action during this run, such as the one in
        ' CopyFiles, reaches the error handler.
        gErrorSuggest = String.Empty

        Try
            Dim oDB As New clsMarsData
            Dim SQL As String
            Dim sType As String
            Dim sWhere As String
            Dim sBcc As String
            Dim sCc As String
            Dim sMsg As String
            Dim oMsg As clsMarsMessaging
            Dim oParse As clsMarsParser
            Dim sSendTo As String
            Dim sProgramPath As String
            Dim sSubject As String
            Dim oProc As Process
            Dim nID As Integer
            Dim sObject As String

            sWhere = " WHERE ScheduleID = " & nScheduleID

            ' Values other than the three named filters, including "NONE", leave only the
            ' ScheduleID condition. In that case every task of the schedule runs, whatever its
            ' RunWhen.
            Select Case sRunTime
                Case "AFTER"
                    Select Case oAfterType
                        Case enAfterType.DELIVERY
                            sWhere &= " AND RunWhen = 'AFTER' AND AfterType = 'Delivery'"
                        Case enAfterType.PRODUCTION
                            sWhere &= " AND RunWhen = 'AFTER' AND AfterType = 'Production'"
                    End Select
                Case "BOTH"
                    Select Case oAfterType
                        Case enAfterType.DELIVERY
                            sWhere &= " AND RunWhen = 'BOTH' AND AfterType = 'Delivery'"
                        Case enAfterType.PRODUCTION
                            sWhere &= " AND RunWhen = 'BOTH' AND AfterType = 'Production'"
                    End Select
                Case "BEFORE"
                    ' BEFORE tasks are not split by AfterType, so all of them run together.
                    sWhere &= " AND RunWhen = 'BEFORE'"
                Case "NONE"
                    sWhere &= ""
            End Select

            ' Ordering by OrderID runs the actions in the sequence that MoveTask maintains.
            SQL = "SELECT * FROM Tasks " & sWhere & " ORDER BY OrderID"

            oRs = oDB._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                Do While Not oRs.EOF
                    sType = CStr(oRs("tasktype").Value)
                    sTaskName = CStr(oRs("taskname").Value)

                    ' The type is compared in lower case. The generic columns change meaning per
                    ' type. For example, programpath is the copy destination for copyfile, the
                    ' source file for renamefile and the zip file for unzipfile.
                    Select Case sType.ToLower
                        Case "mergepdf"
                            sStep = "Merge PDF"
                            oUI._BusyProgress(75, "Custom actions: Merge PDF Files...", False)
                            ' The TaskID is passed so that MergePDFs can find this task's
                            ' TaskOptions row for document info and security settings.
                            MergePDFs(CInt(oRs("taskid").Value), CStr(oRs("programpath").Value), CStr(oRs("filelist").Value), CInt(oRs("replacefiles").Value))
                        Case "copyfile"
                            sStep = "Copy File"
                            oUI._BusyProgress(75, "Custom actions: Copy File...", False)
                            CopyFiles(CStr(oRs("programpath").Value), CStr(oRs("filelist").Value), CInt(oRs("replacefiles").Value))
                        Case "deletefile"
                            sStep = "Delete File"
                            oUI._BusyProgress(75, "Custom actions: Delete File...", False)
                            DeleteFiles(CStr(oRs("filelist").Value))
                        Case "sendmail"
                            sStep = "Send Mail"
                            oUI._BusyProgress(75, "Custom actions: Send Mail...", False)

                            oMsg = New clsMarsMessaging
                            oParse = New clsMarsParser

                            ' Recipient fields go through ResolveEmailAddress. Subject and body go
                            ' through the parser, so any placeholders are expanded at run time.
                            ' filelist supplies the attachments.
                            sSendTo = oMsg.ResolveEmailAddress(CStr(oRs("sendto").Value))
                            sSubject = CStr(oRs("subject").Value)
                            sSubject = oParse._ParseString(sSubject)
                            sMsg = CStr(oRs("msg").Value)
                            sMsg = oParse._ParseString(sMsg)
                            sCc = oMsg.ResolveEmailAddress(CStr(oRs("cc").Value))
                            sBcc = oMsg.ResolveEmailAddress(CStr(oRs("bcc").Value))
                            sProgramPath = CStr(oRs("programpath").Value)

                            ' If MailType is none of MAPI, SMTP or CRDMAIL, this action sends
                            ' nothing and raises no error.
                            If MailType = gMailType.MAPI Then
                                oMsg.SendMAPI(sSendTo, sSubject, sMsg, "Single", "", 0, CStr(oRs("filelist").Value), sCc, sBcc, False, "", "", True, "")
                            ElseIf MailType = gMailType.SMTP Or MailType = gMailType.CRDMAIL Then
                                oMsg.SendSMTP(sSendTo, sSubject, sMsg, "Single", "", 0, CStr(oRs("filelist").Value), sCc, sBcc, "", False, "", True, True, sProgramPath, "Default", "")
                            End If
                        Case "createfolder"
                            sStep = "Create Folder"
                            oUI._BusyProgress(75, "Custom actions: Create Folder...", False)
                            CreateFolder(CStr(oRs("programpath").Value))
                        Case "movefolder"
                            sStep = "Move Folder"
                            oUI._BusyProgress(75, "Custom actions: Move Folder...", False)
                            MoveFolder(CStr(oRs("programpath").Value), CStr(oRs("filelist").Value))
                        Case "pause"
                            sStep = "Pause"
                            oUI._BusyProgress(75, "Custom actions: Pause...", False)
                            ' pauseint holds the delay passed to _Delay. For runschedule the same
                            ' column holds the ID of the schedule to run.
                            _Delay(CDbl(oRs("pauseint").Value))
                        Case "print"
                            sStep = "Print File"
                            oUI._BusyProgress(75, "Custom actions: Print File...", False)
                            PrintFiles(CStr(oRs("filelist").Value), CStr(oRs("printername").Value))
                        Case "program"
                            sStep = "Run Program"
                            oUI._BusyProgress(75, "Custom actions: Run Program...", False)
                            RunProgram(CStr(oRs("programpath").Value), CStr(oRs("programparameters").Value), CStr(oRs("windowstyle").Value))
                        Case "renamefile"
                            sStep = "Rename File"
                            oUI._BusyProgress(75, "Custom actions: Rename File...", False)
                            RenameFile(CStr(oRs("programpath").Value), CStr(oRs("filelist").Value), CInt(oRs("replacefiles").Value))
                        Case "webbrowse"
                            sStep = "Web Browse"
                            ' Starts whatever programpath holds through Process.Start without
                            ' waiting for it. The shell decides which application opens it.
                            oProc = New Process
                            oUI._BusyProgress(75, "Custom actions: Web Browse...", False)
                            oProc.StartInfo.FileName = CStr(oRs("programpath").Value)
                            oProc.Start()
                        Case "writefile"
                            sStep = "Write to File"
                            oUI._BusyProgress(75, "Custom actions: Write to File...", False)
                            WriteText(CStr(oRs("msg").Value), CStr(oRs("programpath").Value), CInt(oRs("replacefiles").Value))
                        Case "sqlscript"
                            sStep = "Execute SQL Script"
                            oUI._BusyProgress(75, "Custom actions: Execute SQL Script...", False)
                            ExecuteFromFile(CStr(oRs("programpath").Value), CStr(oRs("programparameters").Value))
                        Case "sqlproc"
                            sStep = "Execute SQL Procedure"
                            oUI._BusyProgress(75, "Custom actions: Execute SQL Proc...", False)
                            ' Column mapping for this call: printername becomes the procedure
                            ' name, programpath the parameter text, and programparameters the
                            ' connection string.
                            ExecuteProc(CStr(oRs("printername").Value), CStr(oRs("programpath").Value), CStr(oRs("programparameters").Value))
                        Case "dbupdate", "dbinsert", "dbdelete", "dbcreatetable", "dbdeletetable", "dbmodifytable_add", "dbmodifytable_drop"
                            sStep = "DB Modify"
                            oUI._BusyProgress(75, "Custom actions: Execute Query...", False)
                            ' All the database modify types share one path: the command text is in
                            ' msg and the connection string is in programparameters.
                            ExecuteQuery(CStr(oRs("msg").Value), CStr(oRs("programparameters").Value))
                        Case "ftpupload"
                            sStep = "FTP Upload"
                            oUI._BusyProgress(75, "Custom actions: Upload file...", False)
                            FTPUpload(CStr(oRs("ftpserver").Value), CInt(oRs("ftpport").Value), CStr(oRs("ftpuser").Value), CStr(oRs("ftppassword").Value), CStr(oRs("ftpdirectory").Value), CStr(oRs("filelist").Value))
                        Case "ftpdownload"
                            sStep = "FTP Download"
                            oUI._BusyProgress(75, "Custom actions: Download File...", False)
                            ' Only this FTP action uses replacefiles, converting it to Boolean to
                            ' decide whether an existing local file is overwritten.
                            FTPDownload(CStr(oRs("ftpserver").Value), CInt(oRs("ftpport").Value), CStr(oRs("ftpuser").Value), CStr(oRs("ftppassword").Value), CStr(oRs("ftpdirectory").Value), CStr(oRs("filelist").Value), CStr(oRs("programpath").Value), Convert.ToBoolean(oRs("replacefiles").Value))
                        Case "ftpdeletefile"
                            sStep = "FTP Delete File"
                            oUI._BusyProgress(75, "Custom actions: Delete File (FTP)...", False)
                            FTPDeleteFile(CStr(oRs("ftpserver").Value), CInt(oRs("ftpport").Value), CStr(oRs("ftpuser").Value), CStr(oRs("ftppassword").Value), CStr(oRs("ftpdirectory").Value), CStr(oRs("filelist").Value))
                        Case "ftpcreatedirectory"
                            sStep = "FTP Create Directory"
                            oUI._BusyProgress(75, "Custom actions: Create Directory (FTP)...", False)
                            FTPCreateDirectory(CStr(oRs("ftpserver").Value), CInt(oRs("ftpport").Value), CStr(oRs("ftpuser").Value), CStr(oRs("ftppassword").Value), CStr(oRs("ftpdirectory").Value), CStr(oRs("programpath").Value))
                        Case "ftpdeletedirectory"
                            sStep = "FTP Delete Directory"
                            oUI._BusyProgress(75, "Custom actions: Delete Directory (FTP)...", False)
                            FTPDeleteDirectory(CStr(oRs("ftpserver").Value), CInt(oRs("ftpport").Value), CStr(oRs("ftpuser").Value), CStr(oRs("ftppassword").Value), CStr(oRs("ftpdirectory").Value), CStr(oRs("filelist").Value))
                        Case "registrycreatekey"
                            sStep = "Create Registry Key"
                            oUI._BusyProgress(75, "Custom actions: Create Key...", False)
                            CreateRegistryKey(CStr(oRs("programpath").Value), CStr(oRs("filelist").Value))
                        Case "registrydeletekey"
                            sStep = "Delete Registry Key"
                            oUI._BusyProgress(75, "Custom actions: Delete Key...", False)
                            DeleteRegistryKey(CStr(oRs("programpath").Value))
                        Case "registrysetkey"
                            sStep = "Set Registry Key"
                            oUI._BusyProgress(75, "Custom actions: Set Key Value...", False)
                            ' The filelist value is passed as an Object without conversion, so
                            ' _SaveRegistry receives whatever type the column holds.
                            SetRegistryKey(CStr(oRs("programpath").Value), CStr(oRs("programparameters").Value), oRs("filelist").Value)
                        Case "runschedule"
                            sStep = "Execute Schedule"
                            oUI._BusyProgress(75, "Custom actions: Run schedule...", False)
                            sObject = CStr(oRs("subject").Value)
                            nID = CInt(oRs("pauseint").Value)
                            ' subject names the kind of schedule to run and pauseint holds its ID.
                            RunSchedule(sObject, nID)
                        Case "zipfiles"
                            sStep = "Zip File"
                            oUI._BusyProgress(75, "Custom action: Zipping files...", False)
                            _ZipFiles(CStr(oRs("programpath").Value), CStr(oRs("filelist").Value))
                        Case "unzipfile"
                            sStep = "Unzip File"
                            oUI._BusyProgress(75, "Custom action: Unzipping files...", False)
                            _UnzipFiles(CStr(oRs("programpath").Value), CStr(oRs("filelist").Value))
                    End Select

                    oRs.MoveNext()
                Loop
            End If

            oUI._BusyProgress(0, "Ready", True)

            oRs.Close()

            Return True
        Catch ex As Exception
            ' sStep and sTaskName hold the values from the last action started, so the message
            ' names the action that threw.
            gErrorDesc = "Task Execution: " & sStep & "[" & sTaskName & "] - " & ex.Message
            gErrorNumber = Err.Number
            gErrorSource = Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = MarsCommon._GetLineNumber(ex.StackTrace)

            ' gErrorSuggest is passed on, so a hint set by the failing action appears with the
            ' error.
            _ErrorHandle(gErrorDesc, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, MarsCommon._GetLineNumber(ex.StackTrace), gErrorSuggest, False)

            If Not oRs Is Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()

            Return False
        End Try
    End Function
#End Region

#Region "Custom Tasks"
    ''' <summary>
    ''' Runs another report, automation or package schedule in-line by ID. Any other object name, in
    ''' any letter case, is ignored.
    ''' </summary>
    Private Sub RunSchedule(ByVal sObject As String, ByVal nID As Int32)
        Dim oReport As New clsMarsReport
        Dim oAuto As clsMarsAutoSchedule

        Select Case sObject.ToLower
            Case "report"
                oReport._RunSingleSchedule(nID, False, False, "", "")
            Case "automation"
                oAuto = New clsMarsAutoSchedule
                oAuto.ExecuteAutomationSchedule(nID)
            Case "package"
                oReport._RunPackageSchedule(nID, False, "", 0)
        End Select
    End Sub

    ''' <summary>
    ''' Takes the hive from the first path segment and lower-cases the rest. Example:
    ''' "HKEY_CURRENT_USER\Software\X" gives hive CurrentUser and subpath "software\x". Registry
    ''' names are case-insensitive, so lower-casing does not change the target. Roots other than the
    ''' two hives are silently ignored.
    ''' </summary>
    Private Sub SetRegistryKey(ByVal sPath As String, ByVal sKey As String, ByVal sVal As Object)
        Dim oRegistry As New clsMarsUI
        Dim sRoot As String = sPath.Split("\")(0).ToLower
        Dim sSubPath As String

        Select Case sRoot
            Case "hkey_local_machine"
                sSubPath = sPath.ToLower
                sSubPath = sSubPath.Replace("hkey_local_machine\", String.Empty)

                oRegistry._SaveRegistry(Microsoft.Win32.Registry.LocalMachine, sSubPath, sKey, sVal)
            Case "hkey_current_user"
                sSubPath = sPath.ToLower
                sSubPath = sSubPath.Replace("hkey_current_user\", String.Empty)

                oRegistry._SaveRegistry(Microsoft.Win32.Registry.CurrentUser, sSubPath, sKey, sVal)

        End Select

    End Sub

    ''' <summary>
    ''' Any root other than HKEY_LOCAL_MACHINE is treated as HKEY_CURRENT_USER. The parent path is
    ''' opened writable and must already exist. If it does not, OpenSubKey returns Nothing and the
    ''' next call throws, which ProcessTasks reports as a failed step.
    ''' </summary>
    Private Sub CreateRegistryKey(ByVal sPath As String, ByVal sKey As String)
        Dim oRegistry As Microsoft.Win32.RegistryKey

        If sPath.Split("\")(0).ToLower = "hkey_local_machine" Then
            sPath = sPath.ToLower
            sPath = sPath.Replace("hkey_local_machine\", String.Empty)

            oRegistry = Microsoft.Win32.Registry.LocalMachine
            oRegistry = oRegistry.OpenSubKey(sPath, True)

            oRegistry.CreateSubKey(sKey)

            oRegistry.Close()

        Else
            sPath = sPath.ToLower
            sPath = sPath.Replace("hkey_current_user\", String.Empty)

            oRegistry = Microsoft.Win32.Registry.CurrentUser
            oRegistry = oRegistry.OpenSubKey(sPath, True)

            oRegistry.CreateSubKey(sKey)

            oRegistry.Close()
        End If

    End Sub

    ''' <summary>
    ''' The same root rule as CreateRegistryKey applies. RegistryKey.DeleteSubKey throws if the key
    ''' still has subkeys or does not exist, and ProcessTasks turns that into a failed step.
    ''' </summary>
    Private Sub DeleteRegistryKey(ByVal sPath As String)
        Dim oRegistry As Microsoft.Win32.RegistryKey

        If sPath.Split("\")(0).ToLower = "hkey_local_machine" Then
            sPath = sPath.ToLower
            sPath = sPath.Replace("hkey_local_machine\", String.Empty)

            oRegistry = Microsoft.Win32.Registry.LocalMachine
            oRegistry.DeleteSubKey(sPath)

            oRegistry.Close()

        Else
            sPath = sPath.ToLower
            sPath = sPath.Replace("hkey_current_user\", String.Empty)

            oRegistry = Microsoft.Win32.Registry.CurrentUser
            oRegistry.DeleteSubKey(sPath)

            oRegistry.Close()
        End If
    End Sub


    ''' <summary>
    ''' Only the procedure name is parsed for placeholders. The parameter text is appended after one
    ''' space as stored. Example: "sp_Clean" and "5, 'x'" give "sp_Clean 5, 'x'".
    ''' </summary>
    Private Sub ExecuteProc(ByVal sProc As String, ByVal sParameters As String, ByVal sConn As String)
        Dim oParse As New clsMarsParser
        Dim SQL As String

        sProc = oParse._ParseString(sProc)

        SQL = sProc & " " & sParameters

        ExecuteQuery(SQL, sConn)
    End Sub

    ''' <summary>
    ''' The whole file is sent as one command. An empty file is skipped without opening a
    ''' connection.
    ''' </summary>
    Private Sub ExecuteFromFile(ByVal sPath As String, ByVal sConn As String)
        Dim SQL As String

        SQL = MarsCommon.ReadTextFromFile(sPath)

        If SQL.Length = 0 Then Return

        ExecuteQuery(SQL, sConn)
    End Sub

    ''' <summary>
    ''' sConn is a "|"-delimited string. Fields 1, 2 and 3 become the three arguments of ADO
    ''' Connection.Open: connection string, user ID and password. The connection is opened and
    ''' closed around the single command.
    ''' </summary>
    Private Sub ExecuteQuery(ByVal sCommand As String, ByVal sConn As String)

        Dim cn As New ADODB.Connection
        Dim sProv As String = MarsCommon.GetDelimitedWord(sConn, 1, "|")
        Dim sDB As String = MarsCommon.GetDelimitedWord(sConn, 2, "|")
        Dim sPath As String = MarsCommon.GetDelimitedWord(sConn, 3, "|")

        cn.Open(sProv, sDB, sPath)
        Try
            cn.Execute(sCommand)
        Finally
            cn.Close()
        End Try
        cn = Nothing

    End Sub

    ''' <summary>
    ''' A nonzero replace flag deletes an existing target first, because File.Move fails when the
    ''' target exists. With the flag at zero, an existing target makes the rename a silent no-op.
    ''' </summary>
    Private Sub RenameFile(ByVal sOriginal As String, ByVal sNew As String, ByVal nReplace As Integer)
        If Convert.ToBoolean(nReplace) = True Then
            If File.Exists(sNew) = True Then
                File.Delete(sNew)
            End If
        ElseIf File.Exists(sNew) = True Then
            Return
        End If

        File.Move(sOriginal, sNew)
    End Sub


    ''' <summary>
    ''' Starts the program without waiting for it to exit. An unrecognised window style leaves
    ''' oStyle at its default value 0, which is ProcessWindowStyle.Normal.
    ''' </summary>
    Private Sub RunProgram(ByVal sPath As String, ByVal sArgs As String, ByVal sWindowStyle As String)
        Dim oProc As New Process
        Dim oStyle As ProcessWindowStyle

        oProc.StartInfo.FileName = sPath
        oProc.StartInfo.Arguments = sArgs

        Select Case sWindowStyle.ToLower
            Case "normal"
                oStyle = ProcessWindowStyle.Normal
            Case "maximized"
                oStyle = ProcessWindowStyle.Maximized
            Case "minimized"
                oStyle = ProcessWindowStyle.Minimized
            Case "hidden"
                oStyle = ProcessWindowStyle.Hidden
        End Select

        oProc.StartInfo.WindowStyle = oStyle

        oProc.Start()

    End Sub

    ''' <summary>
    ''' Gathers the PDFs named in the "|"-separated list, expanding any "folder\*.pdf" entry. The
    ''' merge only happens with two or more files, so a single file leaves the destination
    ''' untouched. With replace 0 an existing destination means nothing is done. With replace 1 the
    ''' destination is deleted first.
    ''' </summary>
    Private Sub MergePDFs(ByVal nTaskID As Integer, ByVal sDestination As String, ByVal sFileList As String, ByVal nReplace As Integer)
        Dim FileCount As Integer = 0
        Dim tmpFiles() As String

        If nReplace = 0 And File.Exists(sDestination) = True Then
            Return
        ElseIf nReplace = 1 And File.Exists(sDestination) = True Then
            File.Delete(sDestination)
        End If

        For Each it As String In sFileList.Split("|")
            If it.Length > 0 Then
                If it.EndsWith("*.pdf") Then
                    ' Example: "C:\Reports\*.pdf" lists "C:\Reports\" without recursing into
                    ' subfolders. EndsWith is case-sensitive, so ".PDF" files are not picked up.
                    For Each s As String In Directory.GetFiles(it.Replace("*.pdf", String.Empty))
                        If s.EndsWith(".pdf") Then
                            ' The array grows one slot per file and stays Nothing if no entry was
                            ' added. The check below relies on this.
                            ReDim Preserve tmpFiles(FileCount)
                            tmpFiles(FileCount) = s
                            FileCount += 1
                        End If
                    Next
                Else
                    ReDim Preserve tmpFiles(FileCount)
                    tmpFiles(FileCount) = it
                    FileCount += 1
                End If

            End If
        Next

        If tmpFiles Is Nothing Then Exit Sub

        If tmpFiles.Length > 1 Then
            Dim oPDF As New clsMarsPDF
            ' The merge result is a separate file named after the destination's file name. It is
            ' copied over the destination with overwrite on.
            Dim sMergefile As String = oPDF._MergePDF(tmpFiles, MarsCommon.ExtractFileName(sDestination))

            File.Copy(sMergefile, sDestination, True)

            'delete temp files
            Try
                ' Any error while clearing the Output folder is swallowed, so it cannot fail the
                ' merge.
                Dim Delfiles() As String = Directory.GetFiles(sAppPath & "Output")
                For Each s As String In Delfiles
                    If s.StartsWith("{") Then
                        File.Delete(s)
                    End If
                Next
            Catch : End Try

            Dim bEncrypt As Boolean = False
            Try
                'embedd info
                Dim oRs As ADODB.Recordset
                ' The TaskOptions row for this task holds document info and security settings. Any
                ' failure in this block is ignored and the merged file stays as copied, unless
                ' encryption was requested and did not complete.
                oRs = oData._GetData("SELECT * FROM TaskOptions WHERE TaskID = " & nTaskID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If Not oRs.EOF Then
                    Dim oParse As New clsMarsParser
                    Dim sTitle As String
                    Dim sSubject As String
                    Dim sAuthor As String
                    Dim sPassword As String
                    Dim sUser As String
                    Dim sKeys As String
                    Dim sProd As String
                    Dim sDate As Date


                    ' Document info has its own try block, so a bad info value does not prevent
                    ' encryption below.
                    Try
                        sTitle = oParse._ParseString(oRs("infotitle").Value)
                        sAuthor = oParse._ParseString(oRs("infoauthor").Value)
                        sSubject = oParse._ParseString(oRs("infosubject").Value)
                        sKeys = oParse._ParseString(oRs("infokeywords").Value)
                        sProd = oParse._ParseString(oRs("infoproducer").Value)
                        sDate = oRs("infocreated").Value


                        oPDF._SetPDFSummary(sTitle, sAuthor, sSubject, sKeys, sDate, sProd, sDestination)
                    Catch : End Try

                    ' A pdfsecurity value of 1 turns on encryption. The eight permission flags are
                    ' combined by _CreatePermissions, and both passwords are parsed before use.
                    If IsNull(oRs("pdfsecurity").Value, "") = 1 Then
                        bEncrypt = True
                        Dim nPerm As Integer = CInt(oPDF._CreatePermissions(oRs("canprint").Value, oRs("cancopy").Value, oRs("canedit").Value, oRs("cannotes").Value, oRs("canfill").Value, oRs("canaccess").Value, oRs("canassemble").Value, oRs("canprintfull").Value))

                        sPassword = IsNull(oRs("pdfpassword").Value, "")
                        sUser = IsNull(oRs("userpassword").Value, "")

                        sDestination = oPDF._EncryptPDF(sDestination, oParse._ParseString(sPassword), oParse._ParseString(sUser), nPerm)
                        bEncrypt = False
                    End If

                End If

                oRs.Close()

            Catch
                If bEncrypt Then Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies each non-empty "|" entry into the destination folder, keeping its file name. Example:
    ''' "C:\Out" and "C:\a\r.pdf|" give "C:\Out\r.pdf". With replace off, File.Copy throws on an
    ''' existing target, which stops the remaining copies and fails the task run.
    ''' </summary>
    Private Sub CopyFiles(ByVal sDestination As String, ByVal sFile As String, ByVal nReplace As Integer)
        Dim sNewName As String
        Dim sFiles() As String = sFile.Split("|")
        Dim sCopy As String
        Dim bReplace As Boolean

        ' The suggestion is set before copying so that, if a copy throws, ProcessTasks passes it
        ' to the error handler.
        gErrorSuggest = "Please make sure that the file being copied exists " & _
        "and that you have access rights to the original file as " & _
        "well the destination folder and drive"

        sFile = ""

        bReplace = Convert.ToBoolean(nReplace)

        ' A trailing backslash is added only when missing, so "C:\Out" and "C:\Out\" both give
        ' "C:\Out\".
        If sDestination.Substring(sDestination.Length - 1, 1) <> "\" Then sDestination = sDestination & "\"

        For Each s As String In sFiles
            sFile = s

            If sFile.Length > 0 Then

                sNewName = sDestination & MarsCommon.ExtractFileName(sFile)

                File.Copy(sFile, sNewName, bReplace)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes every non-empty "|" entry. File.Delete raises no error for a file that does not
    ''' exist.
    ''' </summary>
    Private Sub DeleteFiles(ByVal sFile As String)

        Dim sFiles() As String = sFile.Split("|")
        sFile = ""

        For Each s As String In sFiles
            sFile = s

            If sFile.Length > 0 Then File.Delete(sFile)
        Next
    End Sub

    Private Sub CreateFolder(ByVal sPath As String)
        ' Directory.CreateDirectory also creates any missing parent folders.
        If Directory.Exists(sPath) = False Then Directory.CreateDirectory(sPath)
    End Sub

    ''' <summary>
    ''' Moves a folder under the destination, keeping its name. The source must end with a
    ''' backslash, because the name is taken from the second-to-last segment. Example:
    ''' "C:\Data\Jan\" splits to {"C:", "Data", "Jan", ""}, giving "Jan", and the target is
    ''' sDestination &amp; "Jan".
    ''' </summary>
    Private Sub MoveFolder(ByVal sOriginal As String, ByVal sDestination As String)
        Dim FolderName As String
        Dim nStart As Integer = sOriginal.Split("\").GetUpperBound(0)

        FolderName = sOriginal.Split("\")(nStart - 1)

        Directory.Move(sOriginal, sDestination & FolderName)

    End Sub

    ''' <summary>
    ''' The "Print" verb prints through the default printer, so the chosen printer is made the
    ''' default while the files are handed to their applications. The original default is restored
    ''' afterwards.
    ''' </summary>
    Private Sub PrintFiles(ByVal sFile As String, ByVal sPrinter As String)
        Dim oPrint As New clsPrinters
        Dim strCurrentDefault As String
        Dim sFiles() As String

        strCurrentDefault = oPrint.GetDefaultPrinter
        oPrint.SetDefaultPrinter(sPrinter)

        sFiles = sFile.Split("|")

        sFile = String.Empty

        ' The original default is put back even when a file fails to start.
        Try
            For Each s As String In sFiles
                sFile = s

                If sFile.Length > 0 Then
                    Dim oProc As New Process

                    oProc.StartInfo.FileName = sFile
                    oProc.StartInfo.Verb = "Print"
                    oProc.StartInfo.CreateNoWindow = True
                    oProc.Start()

                End If
            Next
        Finally
            oPrint.SetDefaultPrinter(strCurrentDefault)
        End Try
    End Sub

    ''' <summary>
    ''' The text is parsed for placeholders first. The fourth argument passed to SaveTextToFile is
    ''' the inverse of the replace flag. If that call throws, it is retried once with False.
    ''' </summary>
    Private Sub WriteText(ByVal strData As String, ByVal FullPath As String, ByVal nReplace As Integer)
        Dim oParse As New clsMarsParser
        strData = oParse._ParseString(strData)

        Try
            Dim bReplace As Boolean

            bReplace = False

            If nReplace <> 0 Then bReplace = True

            MarsCommon.SaveTextToFile(strData, FullPath, "", Not bReplace)
        Catch ex As Exception
            MarsCommon.SaveTextToFile(strData, FullPath, "", False)
        End Try

    End Sub

    Private Sub FTPDeleteDirectory(ByVal sServer As String, ByVal nPort As Integer, ByVal sUser As String, ByVal sPassword As String, ByVal sDirectory As String, ByVal sKillDirectory As String)
        Dim oFtp As Xceed.Ftp.FtpClient

        ' Each FTP action opens its own connection, changes to sDirectory and disconnects when
        ' done.
        oFtp = ConnectFTPServer(sServer, nPort, sUser, sPassword, sDirectory)

        If oFtp Is Nothing Then Return

        Try
            oFtp.DeleteFolder(sKillDirectory, True)
        Finally
            oFtp.Disconnect()
        End Try
    End Sub

    Private Sub FTPCreateDirectory(ByVal sServer As String, ByVal nPort As Integer, ByVal sUser As String, ByVal sPassword As String, ByVal sDirectory As String, ByVal sNewDirectory As String)
        Dim oFtp As Xceed.Ftp.FtpClient

        oFtp = ConnectFTPServer(sServer, nPort, sUser, sPassword, sDirectory)

        If oFtp Is Nothing Then Return

        Try
            oFtp.CreateFolder(sNewDirectory)
        Finally
            oFtp.Disconnect()
        End Try
    End Sub

    Private Sub FTPDeleteFile(ByVal sServer As String, ByVal nPort As Integer, ByVal sUser As String, ByVal sPassword As String, ByVal sDirectory As String, ByVal sFile As String)
        Dim oFtp As Xceed.Ftp.FtpClient

        oFtp = ConnectFTPServer(sServer, nPort, sUser, sPassword, sDirectory)

        If oFtp Is Nothing Then Return

        Try
            oFtp.DeleteFile(sFile)
        Finally
            oFtp.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' sLocalDir is joined to the file name directly, so it must end with a path separator. An
    ''' existing local file with Overwrite off skips the download without connecting.
    ''' </summary>
    Private Sub FTPDownload(ByVal sServer As String, ByVal nPort As Integer, ByVal sUser As String, ByVal sPassword As String, ByVal sDirectory As String, ByVal sFile As String, ByVal sLocalDir As String, ByVal Overwrite As Boolean)
        Dim oFtp As Xceed.Ftp.FtpClient

        If File.Exists(sLocalDir & sFile) = True Then
            If Overwrite = True Then
                File.Delete(sLocalDir & sFile)
            Else
                Return
            End If
        End If

        oFtp = ConnectFTPServer(sServer, nPort, sUser, sPassword, sDirectory)
        If oFtp Is Nothing Then Return

        Try
            oFtp.ReceiveFile(sFile, sLocalDir & sFile)
        Finally
            oFtp.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' All files share one connection. Each non-empty "|" entry is sent on a worker thread while
    ''' this thread pumps messages, which lets the transfer events update the progress display. Each
    ''' thread is waited on before the next one starts, so the uploads run one at a time.
    ''' </summary>
    Public Sub FTPUpload(ByVal sServer As String, ByVal nPort As Integer, ByVal sUser As String, ByVal sPassword As String, ByVal sDirectory As String, ByVal sFile As String)
        Dim sFiles() As String = sFile.Split("|")
        Dim thdUpload As Threading.Thread

        oFtp = ConnectFTPServer(sServer, nPort, sUser, sPassword, sDirectory)
        sFile = String.Empty

        If oFtp Is Nothing Then Return

        ThreadError = Nothing

        Try
            For Each s As String In sFiles
                sFile = s
                Application.DoEvents()
                ' ThreadFile must hold the path before the thread starts, because FTPUploadThread
                ' reads it rather than a parameter.
                ThreadFile = sFile

                If sFile.Length > 0 Then
                    thdUpload = New Threading.Thread(AddressOf FTPUploadThread)
                    thdUpload.Name = "FTP Uploader"
                    thdUpload.Start()
                End If

                ' This loop keeps the window responsive until the current upload thread ends.
                Do Until thdUpload Is Nothing OrElse thdUpload.IsAlive = False
                    Application.DoEvents()
                Loop

                If Not ThreadError Is Nothing Then Throw ThreadError
            Next
        Finally
            oFtp.Disconnect()
        End Try

        oUI._BusyProgress(0, "Ready", True)
    End Sub

    ''' <summary>
    ''' Uploads ThreadFile through the shared class-level client set up by FTPUpload.
    ''' </summary>
    Sub FTPUploadThread()
        Try
            oFtp.SendFile(ThreadFile)
        Catch ex As Exception
            ThreadError = ex
        End Try
    End Sub

    ''' <summary>
    ''' Connects, logs in and optionally changes folder. A directory of Nothing skips the change,
    ''' but an empty string is still passed to ChangeCurrentFolder.
    ''' </summary>
    Private Function ConnectFTPServer(ByVal sServer As String, ByVal nPort As Integer, ByVal sUser As String, ByVal sPassword As String, Optional ByVal sDirectory As String = Nothing) As Xceed.Ftp.FtpClient
        Dim oFtp As New Xceed.Ftp.FtpClient

        oFtp.Connect(sServer, nPort)
        Try
            oFtp.Login(sUser, sPassword)

            If sDirectory Is Nothing = False Then oFtp.ChangeCurrentFolder(sDirectory)
        Catch
            oFtp.Disconnect()
            Throw
        End Try

        Return oFtp
    End Function
#End Region

#Region "Zip"
    ''' <summary>
    ''' Deletes any existing archive first, so the result holds only the listed files. Each
    ''' non-empty "|" entry is quoted and space-separated for ItemList. Example: "C:\a
    ''' b.txt|C:\c.txt" gives "C:\a b.txt" "C:\c.txt" with a trailing space. Folder names are not
    ''' stored, the originals are kept, and compression is set to 9. The output path is returned.
    ''' </summary>
    Public Function _ZipFiles(ByVal sOutput As String, ByVal sFileList As String) As String

        Dim oZip As New DZACTXLib.dzactxctrl
        Dim sFiles As String

        If File.Exists(sOutput) Then File.Delete(sOutput)

        For Each s As String In sFileList.Split("|")
            If s.Length > 0 Then
                sFiles = sFiles & """" & s & """" & " "
            End If
        Next

        With oZip
            .QuietFlag = True
            .ItemList = sFiles
            .NoDirectoryEntriesFlag = True
            .NoDirectoryNamesFlag = True
            .DeleteOriginalFlag = False
            .ZIPFile = sOutput
            .CompressionFactor = CType(9, CompFactor)
            .ActionDZ = [DZACTION].DZ_ACTION_ADD
        End With

        oZip = Nothing

        Return sOutput

    End Function

    ''' <summary>
    ''' Extracts every entry ("*.*") of the zip into sDirectory. ProcessTasks passes programpath as
    ''' the zip file and filelist as the destination folder.
    ''' </summary>
    Public Function _UnzipFiles(ByVal sZip As String, ByVal sDirectory As String)
        Dim oZip As New CDUnZipNET

        oZip.AllQuiet = True
        oZip.ZIPFile = sZip
        oZip.Filespec = "*.*"
        oZip.Destination = sDirectory
        oZip.RecurseFlag = True
        oZip.NoDirectoryItemsFlag = True
        oZip.ActionDZ = CDUnZipNET.DUZACTION.DZ_ACTION_EXTRACT

    End Function
#End Region

#Region "FTP events"
    ''' <summary>
    ''' Only the class-level client assigned in FTPUpload raises this event. The overall percentage
    ''' is shown both as the progress value and in the caption.
    ''' </summary>
    Private Sub oFtp_FileTransferStatus(ByVal sender As Object, ByVal e As Xceed.Ftp.FileTransferStatusEventArgs) Handles oFtp.FileTransferStatus

        oUI._BusyProgress(e.AllBytesPercent, "Uploading files..." & e.AllBytesPercent & "%", False)

    End Sub
#End Region

End Class
