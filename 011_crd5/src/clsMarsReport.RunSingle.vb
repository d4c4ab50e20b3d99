Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class clsMarsReport


    ''' <summary>
    ''' Exports one packaged report and returns the path that _ProcessReport gives back. It returns
    ''' "{error}" when an exception is caught, and an empty string when the query fails or finds no
    ''' row. When the SystemEnvironment registry value is set, the stored cache path is replaced by
    ''' the same file name under sAppPath\Cache. Report-wide logins are applied before per-table
    ''' logins, so the table-specific values win.
    ''' </summary>
    Public Function _RunSingle(ByVal nReportID As Integer, _
    ByVal nDestinationID As Integer, _
    ByVal sPackageName As String, _
    ByVal nPackID As Integer, Optional ByVal ToPrinter As Boolean = False, _
    Optional ByVal sPackageDateStamp As String = "", Optional ByVal MergePDF As Boolean = False, _
    Optional ByVal sFormat As String = "", Optional ByVal ToFax As Boolean = False, _
    Optional ByVal MergeXL As Boolean = False) As String
        Dim SQL As String
        Dim oRsReport As ADODB.Recordset
        Dim oParse As New clsMarsParser
        Dim reportpath As String
        Dim output As String = ""
        Dim datestamp As String
        Dim attachname As String
        Dim scheduler As New clsMarsScheduler
        Dim oRpt As CRAXDRT.Report

        ' Set before any work, so the recorded start time also covers query and open failures.
        ScheduleStart = Now

10:     Dim sCluster As String = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "SystemEnvironment", "")

20:     SQL = "SELECT * FROM ReportAttr r INNER JOIN PackagedReportAttr p ON r.ReportID = p.ReportID " & _
        "WHERE p.ReportID = " & nReportID & " AND p.PackID =" & nPackID

30:     oRsReport = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

40:     Try
50:         If oRsReport Is Nothing Then Return String.Empty

60:         If oRsReport.EOF = False Then
70:             reportpath = IsNull(oRsReport("CachePath").Value, "")
80:             attachname = IsNull(oRsReport("ReportName").Value, "")
90:             If sFormat.Length = 0 Then sFormat = IsNull(oRsReport("OutputFormat").Value, "")
100:            Dim sWhere As String = oParse._ParseString(IsNull(oRsReport("selectionformula").Value, ""))
                ' Illegal file-name characters are stripped from the parsed custom name. Without a
                ' custom name, the text after the first colon of ReportTitle is used: "Package:
                ' Sales" gives " Sales", with its leading space. A title with no colon throws
                ' here, and the outer handler turns that into an "{error}" result.
                Dim sCustom As String

110:            If IsNull(oRsReport("CustomName").Value, "") <> "" Then
120:                sCustom = oParse._ParseString(oRsReport("CustomName").Value)
130:                sCustom = sCustom.Replace(":", "").Replace("\", "").Replace("/", "").Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("*", "")
                Else
150:                sCustom = CStr(oRsReport("ReportTitle").Value).Split(New Char() {":"c}, 2)(1)
160:                sCustom = sCustom.Replace(":", "").Replace("\", "").Replace("/", "").Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("*", "")
                End If
180:            Dim customext As String = IsNull(oRsReport("customext").Value, "")
190:            customext = oParse._ParseString(customext)

200:            If sCluster = "" Then
210:                oRpt = oApp.OpenReport(reportpath)
                Else
230:                reportpath = sAppPath & "\Cache\" & ExtractFileName(reportpath)
240:                oRpt = oApp.OpenReport(reportpath)
                End If

260:            If IsNull(oRsReport("UseLogin").Value, "") = "-1" Or IsNull(oRsReport("UseLogin").Value, "") = "1" Then
270:                Dim rptUser As String = IsNull(oRsReport("RptUserID").Value, "")

280:                Dim rptPassword As String = _DecryptDBValue(IsNull(oRsReport("RptPassword").Value, ""))
290:                Dim sServer As String = IsNull(oRsReport("RptServer").Value, "")
300:                Dim rptDatabase As String = IsNull(oRsReport("RptDatabase").Value, "")

310:                _SetReportLogin(oRpt, rptUser, rptPassword, sServer, rptDatabase)


                End If


381:            _SetTableLogin(oRpt, nReportID)

390:            oRpt.EnableParameterPrompting = False
400:            oRpt.DisplayProgressDialog = False

                ' The saved-data flag falls back to False when the field is missing or cannot
                ' convert. A package date-stamp format replaces the report's own
                ' AppendDateTime/DateTimeFormat setting. Any failure while reading those fields
                ' gives an empty stamp rather than aborting the export.
                Dim bSavedData As Boolean

4101:           Try
4201:               bSavedData = oRsReport("usesaveddata").Value
                Catch ex As Exception
440:                bSavedData = False
                End Try

                ' The stored parameter values are set on the report before it is exported.
450:            If bSavedData = False Then
                    ClearPar(oRpt)
460:                If _SetReportParameters(oRpt, nReportID) = False Then Return "{error}"
                End If

470:            If sPackageDateStamp.Length = 0 Then

480:                Try

490:                    If CBool(Convert.ToInt32(oRsReport("AppendDateTime").Value)) Then
500:                        datestamp = IsNull(oRsReport("DateTimeFormat").Value, "")

510:                        datestamp = Now.ToString(datestamp)
                        Else
530:                        datestamp = ""
                        End If
                    Catch
560:                    datestamp = ""
                    End Try
                Else
590:                datestamp = Now.ToString(sPackageDateStamp)
                End If

610:            If ToPrinter = True Then
                    ' Printer and fax delivery override both the passed and the stored format. Fax
                    ' is checked second, so when both flags are True the TIFF format is used.
                    sFormat = "Crystal Reports (*.rpt)"
                End If

620:            If ToFax = True Then
                    sFormat = "TIFF Fax (*.tif)"
                End If

630:            oUI._BusyProgress(50, "Exporting report..", False)

680:            output = _ProcessReport(sFormat, oRpt, _
                datestamp, nReportID, _
                sTempPath & sCustom, sCustom, sPackageName, 0, customext, _
                sWhere, _
                bSavedData, False, _
                MergePDF, _
                nPackID)

                ' Workbook protection is applied only to unmerged output. It matches any format
                ' whose lowercased name contains "excel", such as "Microsoft Excel (*.xls)".
                ' Errors are passed to the outer handler, so a failed password step gives an
                ' "{error}" result.
                If MergeXL = False Then
                    Try
690:                    If sFormat.ToLower.IndexOf("excel") > -1 Then
700:                        Dim xl As New ExcelMan.clsExcelMan

710:                        Dim oRs As ADODB.Recordset = oData._GetData("SELECT ProtectExcel,ExcelPassword FROM ReportOptions WHERE ReportID =" & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

720:                        If oRs.EOF = False Then
730:                            If IsNull(oRs("protectexcel").Value, "0") = "1" Then
740:                                If xl._SetWorkBookPassword(output, _DecryptDBValue(oRs("excelpassword").Value)) = False Then
                                    oRs.Close()
                                    Throw New Exception("The workbook " & output & " could not be password protected")
                                End If
                                End If
                            End If

                            ' Closed only inside the Excel branch, after the ProtectExcel value
                            ' (stored as "1") has been checked.
                            oRs.Close()
                        End If
                    Catch
                        Throw
                    End Try

                End If

            End If

800:        oRpt = Nothing

            ' An empty path also counts as failure. The history text then carries whatever
            ' gErrorDesc and gErrorNumber hold at this point.
            If output.Length > 0 And output <> "{error}" Then
810:            scheduler._SetScheduleHistory(True, attachname, nReportID, nPackID, 0)
            Else
                scheduler._SetScheduleHistory(False, attachname & " " & gErrorDesc & " (" & gErrorNumber & ")", nReportID, nPackID, 0)
            End If

        Catch ex As Exception
            gErrorDesc = "Package Name: " & sPackageName & ": " & attachname & " - " & ex.Message
            gErrorNumber = Err.Number
            gErrorSource = "clsMarsReport._RunSingle"
            ' Erl returns the most recent numeric line label reached before the exception. For
            ' example, 240 means OpenReport failed on the rebuilt cache path, which is why the
            ' statements carry labels.
            gErrorLine = Erl()

            ' Messages are matched case-insensitively by substring to attach a user-facing
            ' suggestion. Other errors leave gErrorSuggest as it was.
            If ex.Message.ToLower.IndexOf("invalid tlv record") > -1 Then
                gErrorSuggest = "The error is caused by one of the following: " & vbCrLf & _
                "1. The report definition is corrupt in the rpt file" & vbCrLf & _
                "2. The report was written with a Crystal version below version 8.5" & vbCrLf & _
                "3. You are trying to open a report created in a version above 8.5 using Crystal 8.5 runtimes"
            ElseIf ex.Message.ToLower.IndexOf("file not found") > -1 Then
                gErrorSuggest = "CRD cannot find the cached report file. Please refresh the schedule and try again."
            End If

            ' Sentinel that callers and the history check above treat as failure, as distinct from
            ' the empty string.
            output = "{error}"


            oRpt = Nothing

            ' Failures from the catch are still written to schedule history, using the composed
            ' package/report description.
            scheduler._SetScheduleHistory(False, gErrorDesc & " (" & gErrorNumber & ")", nReportID, nPackID, 0)
        Finally
            If oRsReport IsNot Nothing AndAlso oRsReport.State = ADODB.ObjectStateEnum.adStateOpen Then oRsReport.Close()
        End Try

        Return output

    End Function

    ''' <summary>
    ''' Runs one report once per key value. The key is either a fixed value from DynamicAttr or each
    ''' first-column value of a query on a separate connection. It returns False if any key fails or
    ''' the query is empty. The result of every key run feeds sDynamicError and the global error
    ''' fields.
    ''' </summary>
    Public Function _RunDynamicSchedule(ByVal nReportID As Integer, Optional ByVal ShowFinish As Boolean = False) As Boolean
        Dim oRs As ADODB.Recordset
        Dim oRs2 As New ADODB.Recordset
        Dim oCn As New ADODB.Connection
        Dim sConString As String
        Dim nCount As Integer = 1
        Dim sql As String
        Dim nTotal As Integer
        Dim bResult As Boolean
        Dim bSingle As Boolean
        Dim sReportTitle As String = ""

        bResult = True

        Try
            ' The title is used only to prefix the "no values" error. Lookup failures are ignored
            ' and leave it empty.
            oRs = oData._GetData("SELECT ReportTitle FROM ReportAttr WHERE ReportID =" & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs.EOF = False Then
                sReportTitle = oRs(0).Value
            End If

            oRs.Close()
        Catch : End Try

        Try
            sql = "SELECT * FROM DynamicAttr WHERE ReportID =" & nReportID

            oRs = oData._GetData(sql, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' A failed DynamicAttr query returns False at once and sets no error globals.
            If oRs Is Nothing Then Return False

            If oRs.EOF = False Then
                sKeyParameter = oRs("keyparameter").Value

                sql = oRs("query").Value
                sConString = oRs("constring").Value

                ' "_" or an empty value for either the query or the connection string selects a
                ' single run using the stored keycolumn value.
                If sql = "_" Or sConString = "_" Or sql.Length = 0 Or sConString.Length = 0 Then
                    sKeyValue = oRs("keycolumn").Value

                    gKeyValue = sKeyValue

                    bResult = _RunSingleSchedule(nReportID, False, False, "", "")
                Else
                    ' The stored string holds three "|"-separated parts: the connection string,
                    ' user ID and password, passed to Connection.Open in that order. Fewer than
                    ' three parts throws, and the catch below reports it.
                    oCn.Open(sConString.Split("|")(0), sConString.Split("|")(1), sConString.Split("|")(2))

                    oRs2.Open(sql, oCn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                    ' A static cursor is used so that RecordCount gives the total shown in the
                    ' "Report n of m" progress text.
                    nTotal = oRs2.RecordCount()

                    oRs2.Close()

                    oRs2.Open(sql, oCn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                    If oRs2.EOF = False Then
                        Do While oRs2.EOF = False
                            oUI._BusyProgress(25, "Report " & nCount & " of " & nTotal, False)
                            ' Pauses half a second before every key run, so N keys add N/2 seconds
                            ' in total.
                            System.Threading.Thread.Sleep(500)

                            ' Only the first column of each row is used as the key value.
                            sKeyValue = oRs2(0).Value

                            gKeyValue = sKeyValue

                            bSingle = _RunSingleSchedule(nReportID, False, False, "", "")

                            ' A failed key does not stop the loop. The remaining keys still run,
                            ' and the overall result stays False.
                            If bSingle = False Then
                                bResult = False

                                ' Appends the global error details left by the failed single run,
                                ' followed by a separator line for each key.
                                sDynamicError &= _
                                "Key Value: " & sKeyValue & vbCrLf & _
                                "Error Description: " & gErrorDesc & vbCrLf & _
                                "Error Number: " & gErrorNumber & vbCrLf & _
                                "Error Source: " & gErrorSource & vbCrLf & _
                                "Line Number: " & gErrorLine & vbCrLf & _
                                "+++++++++++++++++++++++++++++++++++++++++++++++++++++" & vbCrLf

                            End If

                            oRs2.MoveNext()
                            nCount += 1
                        Loop
                    Else
                        ' An empty key query counts as failure with error number -101, and no
                        ' single run is made.
                        bResult = False
                        gErrorDesc = sReportTitle & ": The query for the key parameter did not return any values"
                        gErrorNumber = -101
                        gErrorSource = "clsMarsReport._RunDynamicSchedule"

                    End If

                    oRs2.Close()

                End If
            End If

            Return bResult
        Catch ex As Exception
            ' After the catch no Return is reached, so the function yields the Boolean default,
            ' False.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)
        Finally
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            If oRs2.State = ADODB.ObjectStateEnum.adStateOpen Then oRs2.Close()
            If oCn.State = ADODB.ObjectStateEnum.adStateOpen Then oCn.Close()
        End Try

    End Function
    ''' <summary>
    ''' Overrides connection properties for each table listed in ReportTable. A listed table is
    ''' matched by exact name against the report's 1-based table collection, and names with no match
    ''' are skipped. Any exception is passed to the caller and ends processing of the remaining
    ''' rows.
    ''' </summary>
    Public Function _SetTableLogin(ByVal oRpt As CRAXDRT.Report, ByVal nReportID As Integer)
        Try
            Dim SQL2 As String
            Dim oRs2 As ADODB.Recordset
            Dim oTable As CRAXDRT.DatabaseTable
            Dim nTable As Integer
            Dim server As String
            Dim database As String
            Dim pass As String
            Dim user As String
            Dim table As String


            SQL2 = "SELECT * FROM ReportTable WHERE ReportID =" & nReportID


            oRs2 = oData._GetData(SQL2, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs2 Is Nothing = False Then
                Do While oRs2.EOF = False
                    ' Reset on every row, because 0 is the marker for a table name not found in
                    ' the report.
                    nTable = 0
                    table = oRs2("tablename").Value
                    user = oRs2("rptuserid").Value
                    pass = _DecryptDBValue(oRs2("rptpassword").Value)
                    server = oRs2("rptserver").Value
                    database = oRs2("rptdatabase").Value

                    'check if the report has this table
                    For I As Integer = 1 To oRpt.Database.Tables.Count
                        If oRpt.Database.Tables.Item(I).Name = table Then
                            nTable = I
                            Exit For
                        End If
                    Next

                    If nTable = 0 Then
                        GoTo skip_table
                    End If

                    oTable = oRpt.Database.Tables(nTable)

                    With oTable.ConnectionProperties
                        Try
                            .Item("user id").Value = user
                        Catch ex As Exception
                            ' VB error 9 (subscript out of range) means the property key is
                            ' absent, so it is added instead. Other errors are ignored.
                            If Err.Number = 9 Then
                                .Add("User ID", user)
                            End If
                        End Try

                        Try
                            .Item("password").Value = pass
                        Catch ex As Exception
                            If Err.Number = 9 Then
                                .Add("password", pass)
                            End If
                        End Try

                        Try
                            ' Empty server or database values leave the report's existing setting
                            ' in place. A failure on either assignment is ignored.
                            If server.Length > 0 Then
                                .Item("data source").Value = server
                            End If

                            If database.Length > 0 Then
                                .Item("initial catalog").Value = database
                            End If
                        Catch : End Try
                    End With
' Jump target for unmatched tables, so that the recordset still advances and the loop cannot
' repeat the same row.
skip_table:
                    oRs2.MoveNext()
                Loop

                oRs2.Close()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies one login to every table in the report. Each property is updated when present and
    ''' added on error 9. Server and catalog change only when non-empty, and every failure,
    ''' including one on the whole loop, is silently ignored.
    ''' </summary>
    Public Function _SetReportLogin(ByRef oRpt As CRAXDRT.Report, ByVal sUserID As String, ByVal sPassword As String, ByVal sxServer As String, ByVal sDatabase As String)
        Try
            Dim x As Integer

            ' The table collection is 1-based, so a report with three tables is visited at indexes
            ' 1, 2 and 3.
            For x = 1 To oRpt.Database.Tables.Count
                With oRpt.Database.Tables(x).ConnectionProperties
                    Try
                        .Item("user id").Value = sUserID
                    Catch ex As Exception
                        If Err.Number = 9 Then .Add("User ID", sUserID)
                    End Try

                    Try
                        .Item("password").Value = sPassword
                    Catch ex As Exception
                        If Err.Number = 9 Then .Add("password", sPassword)
                    End Try

                    Try
                        ' Both are in one Try, so a failure setting the server also skips the
                        ' catalog for that table.
                        If sxServer.Length > 0 Then .Item("data source").Value = sxServer
                        If sDatabase.Length > 0 Then .Item("initial catalog").Value = sDatabase

                    Catch : End Try

                End With
            Next
        Catch : End Try

    End Function

End Class
