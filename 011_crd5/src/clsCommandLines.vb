Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
''' <summary>
''' Turns semicolon-separated name=value switches from the process command line into work for the
''' scheduler. _Single and _Package run a saved schedule, and _CreateSingleSchedule writes a new
''' one.
''' </summary>
Public Class clsCommandLines
    ''' <summary>
    ''' The ParType stored with a discrete parameter value: one value, or values joined by "|".
    ''' </summary>
    Public Enum ParameterTypes As Integer
        SingleValue = 0
        MultiValue = 1
    End Enum

    ''' <summary>
    ''' Shared by _Single and _Package for their lookups. _CreateSingleSchedule declares its own
    ''' local oData, which hides this field inside that method.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Runs the schedules for _Single and _Package. In _CreateSingleSchedule the name oReport
    ''' instead refers to a local CRAXDRT.Report.
    ''' </summary>
    Dim oReport As New clsMarsReport

    ''' <summary>
    ''' Runs the single-report schedule whose ReportTitle matches the schedulename switch. It can
    ''' override recipients through sendto and pass parameters through the shared
    ''' gParNames/gParValues arrays. It ends the application on every path except the edition check.
    ''' </summary>
    Public Sub _Single()
        Dim nParNo As Integer = 0
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sReportName As String
        Dim bSuccess As Boolean
        Dim sSendTo As String = ""
        Dim sValues As String() '= ReportName,senttoavlue;repeat,value;files,value;databases,value
        Dim sString As String
        Dim sSwitches As String()
        Dim sParValues() As String
        Dim sShowMsg As String = "no"

        ' Index 0 of GetCommandLineArgs is the executable, so only the arguments after it are
        ' joined, each followed by a space.
        For I As Integer = 1 To Environment.GetCommandLineArgs.GetUpperBound(0)
            sString &= Environment.GetCommandLineArgs(I) & " "
        Next

        ' Only the leading "-s" switch is removed. Trim drops the trailing space added by the
        ' loop.
        sString = sString.Trim
        If sString.StartsWith("-s") Then sString = sString.Substring(2).Trim

        sSwitches = sString.Split(";")

        ' This split by "=" is used only for its length. For "schedulename=Sales;showmsg=yes" it
        ' gives three pieces while the split by ";" gives two, so sValues and sParValues get three
        ' slots.
        sValues = sString.Split("=")

        ReDim sParValues(sValues.GetUpperBound(0))

        'basically it doesnt matter the order the switches are entered in, this part corrects that

        For I As Integer = 0 To sSwitches.GetUpperBound(0)
            sSwitches(I) = GetDelimitedWord(sString, I + 1, ";")
            sValues(I) = GetDelimitedWord(sSwitches(I), 1, "=")
            sParValues(I) = GetDelimitedWord(sSwitches(I), 2, "=")
        Next

        ' Keys are compared in lower case, so the order and case of switches do not matter.
        ' Unknown keys and leftover slots fall through the Select untouched.
        For I As Integer = 0 To sValues.GetUpperBound(0)
            Select Case sValues(I).ToLower
                Case "schedulename"
                    sReportName = sParValues(I)
                Case "sendto"
                    sSendTo = sParValues(I)
                Case "showmsg"
                    sShowMsg = sParValues(I)
                Case "parameter"
                    ' Each parameter switch grows the global arrays by one, so nParNo ends as the
                    ' parameter count. The arrays are left filled for the run that follows.
                    ReDim Preserve gParNames(nParNo)
                    ReDim Preserve gParValues(nParNo)

                    ' "parameter=Region:West" stores name "Region" and value "West". Text after a
                    ' second colon is dropped. A value with no colon is stored with an empty
                    ' value.
                    gParNames(nParNo) = sParValues(I).Split(":")(0)
                    gParValues(nParNo) = (sParValues(I) & ":").Split(":")(1)

                    nParNo += 1

            End Select
        Next

        ' A recipient override is only allowed at ENTERPRISEPRO or above. Below that, the method
        ' returns after _NeedUpgrade and skips Application.Exit.
        If sSendTo IsNot Nothing Then
            If sSendTo.Length > 0 Then
                If gnEdition < MarsGlobal.gEdition.ENTERPRISEPRO Then
                    _NeedUpgrade(MarsGlobal.gEdition.ENTERPRISEPRO)
                    Return
                End If
            End If
        End If

        ' LIKE is used, so any wildcard in the name also matches. Only the first row returned is
        ' run.
        SQL = "SELECT ReportID FROM ReportAttr " & _
        "WHERE ReportTitle LIKE '" & SQLPrepare(sReportName) & "'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                ' bSuccess stays False when no schedule matches. The error path below then reports
                ' whatever the global error fields hold.
                bSuccess = oReport._RunSingleSchedule(oRs("reportid").Value, False, False, "", sSendTo)
            End If

            oRs.Close()
        Catch ex As Exception
            ' gVisible is set True before the error is handled only when showmsg is yes. Otherwise
            ' the error is handled with gVisible unchanged.
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            If sShowMsg = "yes" Then gVisible = True
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

        ' The value is compared exactly, so "Yes" or "YES" counts as no. Failure is reported
        ' through _ErrorHandle either way, and success only shows a box when showmsg is yes.
        If sShowMsg = "yes" Then
            If bSuccess = True Then
                MessageBox.Show("Report execution succeeded", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                gVisible = True
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
            End If
        Else
            If bSuccess = False Then
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
            End If
        End If

        ' Reached after success, failure or a caught exception alike. Only the edition return
        ' above leaves without exiting.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs the package whose PackageName matches schedulename, with the same switch parsing and
    ''' sendto edition rule as _Single. Unlike _Single it takes no parameters and does not call
    ''' Application.Exit.
    ''' </summary>
    Public Sub _Package()
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim sendTo As String = ""
        Dim sPacName As String
        Dim sValues As String() '= ReportName,senttoavlue;repeat,value;files,value;databases,value
        Dim sParts As String() 'for one report -ReportName,reportvalue
        Dim sString As String
        Dim sSwitches As String()
        Dim sShowMsg As String = "no"

        For I As Integer = 1 To Environment.GetCommandLineArgs.GetUpperBound(0)
            sString &= Environment.GetCommandLineArgs(I) & " "
        Next

        ' Only the leading "-p" switch is removed. The parsing that follows works the same way as
        ' in _Single.
        sString = sString.Trim
        If sString.StartsWith("-p") Then sString = sString.Substring(2).Trim

        sSwitches = sString.Split(";")

        sValues = sString.Split("=")

        ReDim sParts(sValues.GetUpperBound(0))

        'basically it doesnt matter the order the switches are entered in, this part corrects that

        For I As Integer = 0 To sSwitches.GetUpperBound(0)
            sSwitches(I) = GetDelimitedWord(sString, I + 1, ";")
            sValues(I) = GetDelimitedWord(sSwitches(I), 1, "=")
            sParts(I) = GetDelimitedWord(sSwitches(I), 2, "=")
        Next

        For I As Integer = 0 To sValues.GetUpperBound(0)
            Select Case sValues(I).ToLower
                Case "schedulename"
                    sPacName = sParts(I)
                Case "sendto"
                    sendTo = sParts(I)
                Case "showmsg"
                    sShowMsg = sParts(I)
            End Select
        Next

        ' With a non-empty sendto below ENTERPRISEPRO, the method returns before any database
        ' lookup.
        If sendTo IsNot Nothing Then
            If sendTo.Length > 0 Then
                If gnEdition < MarsGlobal.gEdition.ENTERPRISEPRO Then
                    _NeedUpgrade(MarsGlobal.gEdition.ENTERPRISEPRO)
                    Return
                End If
            End If
        End If

        SQL = "SELECT * FROM PackageAttr WHERE PackageName LIKE '" & SQLPrepare(sPacName) & "'"

        Dim bSuccess As Boolean

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                ' The package ID is read from the packid column of the first matching row. The
                ' last argument passed is 0.
                bSuccess = oReport._RunPackageSchedule(oRs("packid").Value, False, sendTo, 0)

            End If

            oRs.Close()
        Catch ex As Exception
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            ' Both branches make the same _ErrorHandle call. They differ only in setting gVisible
            ' True first when showmsg is yes.
            If sShowMsg = "yes" Then
                gVisible = True
                _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Else
                _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            End If
        End Try

        ' Here gVisible is set True before the success message as well. In _Single it is set only
        ' on failure.
        If sShowMsg = "yes" Then
            gVisible = True
            If bSuccess = True Then
                MessageBox.Show("Package executed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
            End If
        Else
            If bSuccess = False Then
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a new single-report schedule from command-line switches. It inserts rows into
    ''' ReportAttr, ScheduleAttr, ReportParameter and DestinationAttr, and also reassigns rows in
    ''' ScheduleOptions and DestinationAttr that carry the ID 99999. It requires ENTERPRISEPROPLUS.
    ''' </summary>
    Public Sub _CreateSingleSchedule()
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim SQLCols As String
        Dim SQLVals As String
        Dim description As String
        Dim password As String
        Dim userName As String
        Dim frequency As String
        Dim nextTime As String
        Dim destination As String
        Dim destinationName As String
        Dim subject As String
        Dim sendTo As String
        Dim cc As String
        Dim bcc As String
        Dim extras As String
        Dim mailFormat As String
        Dim outputPath As String
        Dim ftpServer As String
        Dim ftpUser As String
        Dim ftpPassword As String
        Dim ftpPath As String
        Dim format As String
        Dim folderName As String
        Dim attachCompress As Integer
        Dim attachEmbed As Integer
        Dim repeat As Integer
        Dim RepeatInt As Integer
        Dim RepeatUntil As String
        Dim Status As Integer
        Dim message As String
        Dim keyWord As String
        Dim startDate As DateTime
        Dim endDate As DateTime
        Dim sServer As String
        Dim userId As String
        Dim reportPassword As String
        Dim nLogin As Integer
        Dim nSaved As Integer
        Dim nParNo As Integer
        Dim sParam() As String
        Dim sParamValues() As Object
        Dim sParValues() As String
        Dim sString As String
        Dim sSwitches As String()
        Dim sValues As String() '= ReportName,reportvalue;repeat,value;files,value;databases,value
        Dim sdestination As String

        ' The edition check runs before any parsing or writing.
        If gnEdition < MarsGlobal.gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(MarsGlobal.gEdition.ENTERPRISEPROPLUS)
            Exit Sub
        End If

        Try
            Dim oMarsReport As New clsMarsReport
            Dim oData As New clsMarsData
            ' This ID is used as the ReportID in every table written below, and the rollback
            ' deletes use it too.
            Dim nNewReportID As Integer = oData._CreateDataID
            Dim nNewDestID As Integer
            Dim nFolderID As Integer
            Dim oReport As CRAXDRT.Report
            Dim sPath As String
            Dim sSchedule As String

            SQLCols = "ReportID,DatabasePath,ReportName,Parent,ReportTitle,Retry,AssumeFail,CheckBlank,SelectionFormula,Owner,RptUserID,RptPassword,RptServer,RptDatabase,UseLogin,UseSavedData,CachePath,LastRefreshed,AutoRefresh,Bursting,ExcelBurst,BurstGroup"

            ' These are the defaults when a switch is absent: no repeat, Status 1, no login, no
            ' saved data, no parameters.
            repeat = 0
            Status = 1
            nLogin = 0
            nSaved = 0
            nParNo = 0

            ReDim sParam(nParNo)
            ReDim sParamValues(nParNo)

            For I As Integer = 1 To Environment.GetCommandLineArgs.GetUpperBound(0)
                sString &= Environment.GetCommandLineArgs(I) & " "
            Next

            ' Only the leading "-x" switch is removed. The split and GetDelimitedWord pass below
            ' then works as in _Single.
            sString = sString.Trim
            If sString.StartsWith("-x") Then sString = sString.Substring(2).Trim

            sSwitches = sString.Split(";")

            sValues = sString.Split("=")

            ReDim sParValues(sValues.GetUpperBound(0))

            For I As Integer = 0 To sSwitches.GetUpperBound(0)
                sSwitches(I) = GetDelimitedWord(sString, I + 1, ";")
                sValues(I) = GetDelimitedWord(sSwitches(I), 1, "=")
                sParValues(I) = GetDelimitedWord(sSwitches(I), 2, "=")
            Next

            For I As Integer = 0 To sValues.GetUpperBound(0)
                Select Case sValues(I).ToLower
                    Case "schedulename"
                        sSchedule = sParValues(I)
                    Case "reportpath"
                        sPath = sParValues(I)
                    Case "foldername"
                        folderName = sParValues(I)
                    Case "crduser"
                        userName = sParValues(I)
                    Case "crdpassword"
                        password = sParValues(I)
                    Case "userid"
                        userId = sParValues(I)
                    Case "password"
                        reportPassword = sParValues(I)
                    Case "frequency"
                        frequency = sParValues(I)
                    Case "runat"
                        nextTime = sParValues(I)
                    Case "description"
                        description = sParValues(I)
                    Case "keyword"
                        keyWord = sParValues(I)
                    Case "startdate"
                        ' The values are strings assigned to Date and Integer variables, so they
                        ' are converted implicitly. A value that cannot convert throws, which
                        ' jumps to the Catch with nothing written yet.
                        startDate = sParValues(I)
                    Case "enddate"
                        endDate = sParValues(I)
                    Case "repeat"
                        repeat = sParValues(I)
                    Case "repeatinterval"
                        RepeatInt = sParValues(I)
                    Case "repeatuntil"
                        RepeatUntil = sParValues(I)
                    Case "status"
                        Status = sParValues(I)
                    Case "uselogin"
                        nLogin = sParValues(I)
                    Case "usesaveddata"
                        nSaved = sParValues(I)
                    Case "destination"
                        destination = sParValues(I)
                    Case "destinationname"
                        destinationName = sParValues(I)
                    ' The recipient key is "sendto". The older spelling "sento" is also accepted.
                    Case "sendto", "sento"
                        sendTo = sParValues(I)
                    Case "cc"
                        cc = sParValues(I)
                    Case "bcc"
                        bcc = sParValues(I)
                    Case "subject"
                        subject = sParValues(I)
                    Case "message"
                        message = sParValues(I)
                    Case "extras"
                        extras = sParValues(I)
                    Case "mailformat"
                        mailFormat = sParValues(I)
                    Case "smtpserver"
                        sServer = sParValues(I)
                    Case "outputpath"
                        outputPath = sParValues(I)
                    Case "ftpserver"
                        ftpServer = sParValues(I)
                    Case "ftpusername"
                        ftpUser = sParValues(I)
                    Case "ftppassword"
                        ftpPassword = sParValues(I)
                    Case "ftppath"
                        ftpPath = sParValues(I)
                    Case "format"
                        format = sParValues(I)
                    Case "zip"
                        attachCompress = sParValues(I)
                    Case "embed"
                        attachEmbed = sParValues(I)
                    ' Parameters collect into local sParam/sParamValues, not the globals used by
                    ' _Single. The same colon split applies, and a value with no colon throws.
                    Case "parameter"
                        ReDim Preserve sParam(nParNo)
                        ReDim Preserve sParamValues(nParNo)

                        sParam(nParNo) = sParValues(I).Split(":")(0)
                        sParamValues(nParNo) = sParValues(I).Split(":")(1)

                        nParNo += 1
                End Select
            Next

            ' When no folder matches, nFolderID keeps its default of 0 and the report gets Parent
            ' 0.
            oRs = oData._GetData("SELECT FolderID FROM Folders WHERE FolderName LIKE '" & SQLPrepare(folderName) & "'", ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs.EOF = False Then
                nFolderID = oRs(0).Value
            End If

            oRs.Close()

            '--open the report to get information from the report
            '--to avoid errors, we will just rely on the info from the command line
            oReport = oApp.OpenReport(sPath)

            'insert into the new tables
            SQLVals = nNewReportID & ",'" & SQLPrepare(sPath) & "','" & _
            SQLPrepare(sSchedule) & "'," & nFolderID & ",'" & SQLPrepare(sSchedule) & "'," & _
            0 & "," & 0 & "," & 0 & _
            ",'" & SQLPrepare(oReport.RecordSelectionFormula) & "'" & _
            ",'" & gUser & "','" & SQLPrepare(userId) & "','" & SQLPrepare(_EncryptDBValue(reportPassword)) & _
            "','',''," & nLogin & "," & nSaved & _
            ",'" & SQLPrepare(oMarsReport._CacheReport(sPath)) & "', '" & ConDateTime(Date.Now) & "'," & 0 & ",0," & 0 & ",''"

            ' The values follow SQLCols in order: the path in DatabasePath, the schedule name in
            ' both ReportName and ReportTitle, and the folder in Parent. The selection formula
            ' comes from the opened report, the owner from gUser, and the report password is
            ' encrypted. The cache path comes from _CacheReport, and LastRefreshed is now.
            ' ReportTitle is the column _Single searches by schedulename.
            SQL = "INSERT INTO ReportAttr(" & SQLCols & ") VALUES (" & SQLVals & ")"

            Dim bAns As Boolean = oData._WriteData(SQL, True, False)

            ' If the ReportAttr insert fails, nothing else has been written, so the method simply
            ' returns.
            If bAns = False Then Return

            Dim nScheduleID As Integer = oData._CreateDataID

            'schedule attributes
            SQL = "INSERT INTO ScheduleAttr(ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,ReportID,Description,KeyWord,CalendarName) VALUES(" & _
            nScheduleID & ",'" & SQLPrepare(frequency) & _
            "','" & ConDateTime(startDate) & "','" & _
            ConDateTime(endDate) & "','" & ConDate(startDate) & " " & ConTime(CDate(nextTime)) & _
            "','" & SQLPrepare(nextTime) & "'," & _
            repeat & ",'" & RepeatInt & "','" & SQLPrepare(RepeatUntil) & _
            "'," & Status & "," & nNewReportID & ",'" & SQLPrepare(description) & "','" & SQLPrepare(keyWord) & "','')"

            ' NextRun joins the date part of startdate with the time part of runat, while
            ' StartTime stores the runat text as given. RepeatInterval is written as quoted text,
            ' and CalendarName is empty.
            bAns = oData._WriteData(SQL, True, False)

            ' On failure only the ReportAttr row is removed, since it is the only row written so
            ' far.
            If bAns = False Then
                oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & nNewReportID & " AND PackID = 0", True, False)
                Return
            End If

            ' This moves ScheduleOptions rows with ScheduleID 99999 to the new schedule. Its
            ' result is not checked.
            oData._WriteData("UPDATE ScheduleOptions SET ScheduleID = " & nScheduleID & " WHERE ScheduleID = 99999", True, False)


            '--update destination to indicate it's ours
            SQL = "UPDATE DestinationAttr SET " & _
            "ReportID =" & nNewReportID & ",PackID = 0 " & _
            "WHERE ReportID = 99999"

            ' This claims DestinationAttr rows with ReportID 99999 for the new report, with PackID
            ' 0.
            bAns = oData._WriteData(SQL, True, False)

            ' On failure the ScheduleAttr and ReportAttr rows are deleted in that order. The
            ' ScheduleOptions update is not undone.
            If bAns = False Then
                oData._WriteData("DELETE FROM ScheduleAttr WHERE ReportID = " & nNewReportID & " AND PackID = 0", True, False)
                oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & nNewReportID & " AND PackID = 0", True, False)
                Return
            End If

            SQLCols = "ParID,ReportID,ParName,ParValue,ParType"

            ' Clears any parameter rows already stored for this report ID before inserting, so the
            ' table holds only this command line's parameters.
            oData._WriteData("DELETE FROM ReportParameter WHERE ReportID=" & nNewReportID, True, False)

            For i As Integer = 0 To nParNo - 1
                Dim nType As Integer

                ' A "|" in the value marks it multi-value. For example, "Region:West|East" is
                ' stored as MultiValue with the value "West|East".
                If sParamValues(i).IndexOf("|") > -1 Then
                    nType = ParameterTypes.MultiValue
                Else
                    nType = ParameterTypes.SingleValue
                End If

                ' Each row's ParID is a fresh _CreateDataID plus the loop index. The result of
                ' each insert is not checked, and no rollback covers these rows.
                SQLVals = oData._CreateDataID + i & "," & nNewReportID & ",'" & SQLPrepare(sParam(i)) & _
                "','" & SQLPrepare(sParamValues(i)) & _
                "'," & nType

                SQL = "INSERT INTO ReportParameter (" & SQLCols & ") VALUES(" & SQLVals & ")"

                oData._WriteData(SQL, True, False)
            Next

            ' This ID leads the value list for the new DestinationAttr row.
            nNewDestID = oData._CreateDataID

            ' Without a destination switch, no destination row is inserted here. Destinations
            ' claimed from ReportID 99999 above stay with the schedule.
            If String.IsNullOrEmpty(destination) Then Return
            sdestination = destination.ToLower

            ' The destination row's own columns lead, before those of its type.
            SQLCols = "DestinationID,DestinationType,DestinationName,"

            Select Case sdestination
                Case "email"
                    SQLCols &= "SendTo,CC,Bcc,Subject,Message,Extras,MailFormat,SMTPServer,"
                    ' The values begin with the new destination ID, the literal type 'Email' and
                    ' destinationName, followed by the recipient, copy, subject, body, extras,
                    ' format and SMTP fields.
                    SQLVals = nNewDestID & ",'Email','" & SQLPrepare(destinationName) & "','" & SQLPrepare(sendTo) & _
                        "','" & SQLPrepare(cc) & "','" & SQLPrepare(bcc) & _
                        "','" & SQLPrepare(subject) & _
                        "','" & SQLPrepare(message) & "','" & SQLPrepare(extras) & _
                        "','" & SQLPrepare(mailFormat) & "','" & SQLPrepare(sServer) & "'"
                ' For disk, the type-specific value is only outputPath.
                Case "disk"
                    SQLCols &= "OutputPath,"
                    SQLVals = nNewDestID & ",'Disk','" & SQLPrepare(destinationName) & "','" & SQLPrepare(outputPath) & "'"
                Case "printer"
                    SQLCols &= "Printername,Copies,"
                    SQLVals = nNewDestID & ",'Printer','" & SQLPrepare(destinationName) & "','',1"
                ' The FTP password is stored as passed, not run through _EncryptDBValue as the
                ' report password is.
                Case "ftp"
                    SQLCols &= "FTPServer,FTPUserName,FTPPassword,FTPPath,"
                    SQLVals = nNewDestID & ",'FTP','" & SQLPrepare(destinationName) & "','" & _
                        SQLPrepare(ftpServer) & "','" & SQLPrepare(ftpUser) & _
                        "','" & SQLPrepare(ftpPassword) & "','" & SQLPrepare(ftpPath) & "'"
                ' For fax, the value order is recipient, subject, cc, bcc, then message, which
                ' matches the column order appended above.
                Case "fax"
                    SQLCols &= "SendTo,Subject,Cc,Bcc,Message,"
                    SQLVals = nNewDestID & ",'Fax','" & SQLPrepare(destinationName) & "','" & _
                        SQLPrepare(sendTo) & "','" & SQLPrepare(subject) & _
                        "','" & SQLPrepare(cc) & "','" & SQLPrepare(bcc) & _
                        "','" & SQLPrepare(message) & "'"

            End Select

            ' These common columns are appended after the type-specific ones for every destination
            ' type.
            SQLCols &= "ReportID,PackID,OutputFormat,Customext,AppendDateTime,DateTimeFormat,CustomName,IncludeAttach,Compress,Embed,HTMLSplit,DeferDelivery,DeferBy"
            ' The common values are the new ReportID, PackID 0, the format switch, the zip and
            ' embed flags, and zero or empty for the other options. Zip and embed default to 0
            ' when absent.
            SQLVals &= "," & nNewReportID & "," & _
            0 & ",'" & SQLPrepare(format) & _
            "',''," & 0 & ",'',''," & 0 & "," & attachCompress & _
            "," & attachEmbed & _
            "," & 0 & "," & 0 & ",''"

            SQL = "INSERT INTO DestinationAttr (" & SQLCols & ") VALUES(" & SQLVals & ")"

            ' The final insert's result is not checked, and no earlier rows are removed if it
            ' fails.
            oData._WriteData(SQL, True, False)


        Catch ex As Exception
            ' Any exception in parsing, the report open or the writes is reported here. Rows
            ' written before the failure stay in place.
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

    End Sub

End Class
