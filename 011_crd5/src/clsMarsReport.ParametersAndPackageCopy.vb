Imports crd5.MarsGlobal
Imports Microsoft.Win32
Imports crd5.clsMarsScheduler.enScheduleType
Imports System.IO

Partial Public Class clsMarsReport
#Region "Report"
    ''' <summary>
    ''' Fills oRpt's parameter fields from the ReportParameter rows for nReportID and returns True
    ''' on success. On any exception it records the message, number, line and method name in the
    ''' global error fields and returns False, so callers must read those globals rather than catch
    ''' an exception. Rows are matched to fields by position in ParID order, not by name.
    ''' </summary>
    Public Function _SetReportParameters(ByVal oRpt As CRAXDRT.Report, ByVal nReportID As Integer) As Boolean
        Dim SQL As String

        Dim I As Integer = 0

        Dim oParse As New clsMarsParser

        Dim oDyn As New clsMarsDynamic

        Dim oRsTimeValue As ADODB.Recordset = New ADODB.Recordset

        Dim ParValue As String
        Dim ParType As Integer

        Dim ParName As String

        ' Slots 1 and 2 hold either the discrete value or the lower and upper range bounds; slot 0
        ' is never used.
        Dim arr(2) As String

        Dim oRs As ADODB.Recordset = Nothing

        Try
            SQL = "SELECT * FROM ReportParameter WHERE ReportID = " & _
            nReportID & " ORDER BY ParID"

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Stops at whichever runs out first, the stored rows or the report's parameter fields,
            ' so extra rows are ignored and extra fields get no value from here.
            Do While oRs.EOF = False And I < oRpt.ParameterFields.Count
                ParName = oRs.Fields("parname").Value

                ' Incremented before use because the Crystal ParameterFields collection is indexed
                ' from 1, so the first row maps to Item(1).
                I += 1

                ' A blank stored name falls back to the report's own field name at the same
                ' position, so the key and global override checks still have a name to match.
                If ParName.Length = 0 Then ParName = oRpt.ParameterFields.Item(I).ParameterFieldName

                ParValue = oRs.Fields("parvalue").Value
                ParType = oRs.Fields("partype").Value

                ' The key value replaces the stored value before any other substitution, so it can
                ' itself contain data-item, parser or dynamic markers.
                If ParName = sKeyParameter Then ParValue = sKeyValue

                ' Values starting with the data-item marker are resolved through frmDataItems
                ' before parsing.
                If ParValue.StartsWith("<[d]") = True Then
                    Dim oDataItems As New frmDataItems
                    ParValue = oDataItems._GetDataItemValue(ParValue)
                End If

                ' Parsing runs after the data-item lookup and before the dynamic check, so a
                ' marker produced by either earlier step is still processed.
                ParValue = oParse._ParseString(ParValue)

                '/// generate a dynamic value if required
                If ParValue.IndexOf("<[x]") > -1 Then
                    ' Any occurrence of the dynamic marker, not only a prefix, makes the whole
                    ' value be rebuilt from the report's dynamic settings and the key value.
                    ParValue = oDyn._CreateDynamicString(ParValue, nReportID, sKeyParameter, sKeyValue)
                End If
                '/// 

                'we check if the General Settings has assigned a value to it first
                'if it has then we take priority over it

                Try
                    ' Global overrides are applied last, so they win over every earlier step.
                    ' Names match without regard to case, and with duplicate names the last
                    ' matching entry wins. Any error here, such as a values array shorter than the
                    ' names array, is swallowed and leaves the value as it was.
                    If MarsGlobal.gParNames IsNot Nothing Then

                        For c As Integer = 0 To gParNames.GetUpperBound(0)
                            If gParNames(c).ToLower = ParName.ToLower Then
                                ParValue = gParValues(c)
                            End If
                        Next
                    End If

                Catch : End Try

                ParType = MarsCommon.IsNull(oRs.Fields("ParType").Value, "")

                ' Discrete fields take the whole value, while range fields split it on the pipe,
                ' so "10|20" gives a lower bound of "10" and an upper bound of "20".
                If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                    arr(1) = ParValue
                Else
                    arr(1) = GetDelimitedWord(ParValue, 1, "|")
                    arr(2) = GetDelimitedWord(ParValue, 2, "|")
                End If

                ' Each value type converts the strings with the matching cast before adding them.
                ' A string that will not convert raises an exception, so the method returns False
                ' with the earlier fields already set.
                Select Case oRpt.ParameterFields.Item(I).ValueType
                    Case CRAXDRT.CRFieldValueType.crStringField

                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            If oRpt.ParameterFields.Item(I).EnableMultipleValues = False Then
                                oRpt.ParameterFields.Item(I).AddCurrentValue(arr(1))
                            Else
                                ' Multi-value fields take one current value per pipe-separated
                                ' piece; "a||b|" adds "a" and "b" because empty pieces are
                                ' skipped.
                                For Each s As String In arr(1).Split("|"c)
                                    If s.Length > 0 Then
                                        oRpt.ParameterFields.Item(I).AddCurrentValue(s)
                                    End If
                                Next
                            End If
                        Else

                            ' The stored type code picks the bound flags: 111 includes both
                            ' bounds, 100 excludes both, 110 includes the lower with no upper
                            ' bound, and 101 includes the upper with no lower bound. Any other
                            ' code adds no range.
                            Select Case ParType
                                Case 111
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                Case 100
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerBound)
                                Case 110
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                Case 101
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                            End Select
                        End If

                    ' Date and date-time fields share one branch, and both CDate and
                    ' Convert.ToDateTime parse the text using the current culture.
                    Case CRAXDRT.CRFieldValueType.crDateField, CRAXDRT.CRFieldValueType.crDateTimeField

                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            If oRpt.ParameterFields.Item(I).EnableMultipleValues = False Then
                                oRpt.ParameterFields.Item(I).AddCurrentValue(CDate(arr(1)))
                            Else
                                For Each s As String In arr(1).Split("|"c)
                                    If s.Length > 0 Then
                                        oRpt.ParameterFields.Item(I).AddCurrentValue(Convert.ToDateTime(s))
                                    End If
                                Next
                            End If
                        Else
                            Select Case ParType
                                Case 111
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDate(arr(1)), CDate(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                Case 100
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDate(arr(1)), CDate(arr(2)), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerBound)
                                Case 110
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDate(arr(1)), CDate(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                Case 101
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDate(arr(1)), CDate(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                            End Select
                        End If


                    ' Numbers are always added as Double, whatever the precision of the report
                    ' field.
                    Case CRAXDRT.CRFieldValueType.crNumberField
                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            If oRpt.ParameterFields.Item(I).EnableMultipleValues = False Then
                                oRpt.ParameterFields.Item(I).AddCurrentValue(CDbl(arr(1)))
                            Else
                                For Each s As String In arr(1).Split("|"c)
                                    If s.Length > 0 Then
                                        oRpt.ParameterFields.Item(I).AddCurrentValue(Convert.ToDouble(s))
                                    End If
                                Next
                            End If
                        Else
                            Select Case ParType
                                Case 111
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDbl(arr(1)), CDbl(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                Case 100
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDbl(arr(1)), CDbl(arr(2)), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerBound)
                                Case 110
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDbl(arr(1)), CDbl(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                Case 101
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CDbl(arr(1)), CDbl(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                            End Select
                        End If

                    ' The single-value path uses CBool, which also accepts numeric text such as
                    ' "0". The multi-value path uses Convert.ToBoolean, which accepts only true or
                    ' false text.
                    Case CRAXDRT.CRFieldValueType.crBooleanField
                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            If oRpt.ParameterFields.Item(I).EnableMultipleValues = False Then
                                oRpt.ParameterFields.Item(I).AddCurrentValue(CBool(arr(1)))
                            Else
                                For Each s As String In arr(1).Split("|"c)
                                    If s.Length > 0 Then
                                        oRpt.ParameterFields.Item(I).AddCurrentValue(Convert.ToBoolean(s))
                                    End If
                                Next
                            End If
                        Else
                            Select Case ParType
                                Case 111
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CBool(arr(1)), CBool(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                Case 100
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CBool(arr(1)), CBool(arr(2)), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerBound)
                                Case 110
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CBool(arr(1)), CBool(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                Case 101
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(CBool(arr(1)), CBool(arr(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                            End Select
                        End If

                    ' Memo fields are passed as plain strings, the same way as string fields.
                    Case CRAXDRT.CRFieldValueType.crPersistentMemoField
                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            If oRpt.ParameterFields.Item(I).EnableMultipleValues = False Then
                                oRpt.ParameterFields.Item(I).AddCurrentValue(arr(1))
                            Else
                                For Each s As String In arr(1).Split("|"c)
                                    If s.Length > 0 Then
                                        oRpt.ParameterFields.Item(I).AddCurrentValue(s)
                                    End If
                                Next
                            End If
                        Else
                            Select Case ParType
                                Case 111
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                Case 100
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerBound)
                                Case 110
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                Case 101
                                    oRpt.ParameterFields.Item(I).AddCurrentRange(arr(1), arr(2), CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                            End Select
                        End If
                End Select

                oRs.MoveNext()
            Loop

            oRs.Close()

            Return True
        Catch ex As Exception
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorLine = _GetLineNumber(ex.StackTrace)
            gErrorSource = Reflection.MethodBase.GetCurrentMethod.Name

            ' For this one error number, an extra suggestion about reports saved with data is
            ' stored alongside the other error globals.
            If Err.Number = -2147189553 Then gErrorSuggest = "The report appears to have been saved 'With Data' or you are attempting to 'Use saved data' when the report has not been saved with data.For 'With Data' reports, you cannot enter parameter values as the report must run with the data embedded in it.To enter partameter values and have CRD repopulate the report with fresh data each time, save the report again without data and uncheck the option in CRD to 'use saved data'."

            If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies package nPackID under parent nParent after asking whether to include its reports and
    ''' prompting for a unique new name. Returns the new PackID, or 0 when the user cancels,
    ''' declines to retry a duplicate name, or any step fails. The copy runs in order: package row,
    ''' schedule, destinations, custom tasks, then optionally the reports. A failure at any point
    ''' jumps to a cleanup that deletes rows tied to the new package and schedule IDs.
    ''' </summary>
    Public Function _CopyPackage(ByVal nPackID As Integer, ByVal nParent As Integer) As Integer

        Dim WhereClause As String
        Dim IncludeReports As Boolean

        ' Shared filter for the package row, the schedule row and the list of packaged reports.
        WhereClause = " WHERE PackID = " & nPackID

        ' This question is asked before the name prompt, so the answer is collected even if the
        ' user then cancels.
        If MessageBox.Show("Copy the reports in the package as well? ", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            IncludeReports = True
        Else
            IncludeReports = False
        End If

        Dim NewPackID As Long
        Dim NewScheduleID As Long


        Dim sName As String
        Dim oRs As ADODB.Recordset = Nothing

        Try
            ' Loops only to re-prompt after a duplicate name when the user chooses Retry; Abort
            ' and Ignore both end the copy.
            Do
                'get the name of the package to be copied
                sName = InputBox("Please enter the new package name", Application.ProductName, "", -1, -1)

                ' An empty name, which is also what InputBox returns on Cancel, abandons the copy
                ' with 0.
                If sName.Length = 0 Then
                    Return 0
                End If

                If oData._IsDuplicate("PackageAttr", "PackageName", sName, True) = True Then
                    Dim res As DialogResult = MessageBox.Show("A package with that name already exists in the system", Application.ProductName, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Exclamation)

                    If res = DialogResult.Retry Then
                        Continue Do
                    Else
                        Return 0
                    End If
                End If

                Exit Do
            Loop

            oUI._BusyProgress(20, "Copying package attributes", False)

            ' A returned ID of 0 counts as failure, because comparing with Nothing tests for the
            ' type's default, which is zero.
            NewPackID = oData._CopyRow("PackageAttr", nPackID, WhereClause, "PackID", "PackageName", sName, 0, 0, 0, 0, 0, 0, "", nParent)

            If NewPackID = Nothing Then GoTo FailedPackageCopy

            oUI._BusyProgress(40, "Copying package schedule details", False)

            ' The schedule row is found through the old package filter and attached to NewPackID.
            ' Its new ID is needed both for the task copies and for the task cleanup.
            NewScheduleID = oData._CopyRow("ScheduleAttr", 0, WhereClause, "ScheduleID", "", "", 0, NewPackID, 0, 0, 0, 0, "", 0)

            If NewScheduleID = Nothing Then GoTo FailedPackageCopy

            oUI._BusyProgress(60, "Copying destination attributes", False)

            ' Each destination row is copied individually by its own ID, so a package with several
            ' destinations gets all of them.
            oRs = oData._GetData("SELECT DestinationID FROM DestinationAttr WHERE PackID = " & nPackID, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Do While oRs.EOF = False
                Dim NewDestID As Integer

                NewDestID = oData._CopyRow("DestinationAttr", oRs.Fields(0).Value, " WHERE DestinationID = " & oRs.Fields(0).Value, "DestinationID", "", "", 0, NewPackID, 0, 0, 0, 0, "", 0)

                If NewDestID = Nothing Then GoTo FailedPackageCopy

                oRs.MoveNext()
            Loop

            oRs.Close()

            oUI._BusyProgress(80, "Copying custom tasks", False)

            ' Tasks belong to the schedule, so the old schedule is found through the package and
            ' each copied task is pointed at NewScheduleID.
            oRs = oData._GetData("SELECT TaskID FROM Tasks WHERE ScheduleID =(SELECT ScheduleID FROM ScheduleAttr WHERE PackID = " & nPackID & ")", ADODB.CursorTypeEnum.adOpenForwardOnly)

            Do While oRs.EOF = False
                Dim newTask As Integer

                newTask = oData._CopyRow("Tasks", oRs.Fields(0).Value, " WHERE TaskID =" & oRs.Fields(0).Value, "TaskID", "", "", 0, NewPackID, 0, 0, NewScheduleID, 0, "", 0)

                If newTask = Nothing Then GoTo FailedPackageCopy

                oRs.MoveNext()
            Loop

            oRs.Close()

            If IncludeReports = True Then
                Dim count As Integer = 1

                oUI._BusyProgress(90, "Copying packaged reports", False)

                ' Each report is copied with _CopyReport and then moved into the new package.
                oRs = oData._GetData("SELECT ReportID FROM ReportAttr" & WhereClause, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If oRs IsNot Nothing Then

                    Do While oRs.EOF = False
                        Dim ReportID As Integer = oRs.Fields(0).Value
                        Dim newReportID As Integer

                        newReportID = _CopyReport(ReportID, 0, True)

                        _Delay(1)

                        ' A report whose copy returns 0 or less is skipped rather than failing the
                        ' package, and it does not advance the numbering.
                        If newReportID > 0 Then
                            Dim oTitle As ADODB.Recordset = oData._GetData("SELECT ReportTitle FROM ReportAttr WHERE ReportID =" & newReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)
                            Dim orgName As String = oTitle.Fields(0).Value

                            oTitle.Close()
                            oTitle = Nothing

                            ' Prefixes each copied title with its running number so the copies
                            ' stay distinct; for example, the second copied report titled Sales
                            ' becomes "2:Sales". SQLPrepare escapes the title for the SQL literal.
                            If oData._WriteData("UPDATE ReportAttr SET PackID = " & NewPackID & _
                            ",ReportTitle = '" & count & ":" & SQLPrepare(orgName) & "' " & _
                                                     " WHERE ReportID = " & newReportID, True, False) = False Then GoTo FailedPackageCopy

                            ' The package-specific attributes of the original report are copied
                            ' and linked to both the new report and the new package.
                            Dim newpackagedreport As Integer = oData._CopyRow("PackagedReportAttr", ReportID, " WHERE ReportID =" & ReportID, "AttrID", "", "", newReportID, NewPackID, 0, 0, 0, 0, "", 0)


                            If newpackagedreport = Nothing Then GoTo FailedPackageCopy

                            count += 1
                        End If

                        oRs.MoveNext()
                    Loop

                    oRs.Close()
                End If
            End If


        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            GoTo FailedPackageCopy
        End Try


        ' Reached only when every step succeeded; the Ready call closes the busy display before
        ' the new ID is returned.
        oUI._BusyProgress(100, "Cleaning up", False)
        oUI._BusyProgress(0, "Ready", True)

        Return NewPackID

' Cleanup entry for any failure, including exceptions caught above; the deletes run in order and
' their results are not checked.
FailedPackageCopy:

        If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()

        With oData
            If NewPackID <> 0 Then
                ._WriteData("DELETE FROM PackageAttr WHERE PackID = " & NewPackID, True, False)
                ._WriteData("DELETE FROM ScheduleAttr WHERE PackID = " & NewPackID, True, False)
                ._WriteData("DELETE FROM DestinationAttr WHERE PackID = " & NewPackID, True, False)
                ._WriteData("DELETE FROM ReportAttr WHERE PackID = " & NewPackID, True, False)
                ._WriteData("DELETE FROM PackagedReportAttr WHERE PackID = " & NewPackID, True, False)
            End If
            ' Tasks are removed by schedule ID because they are linked to the schedule, not the
            ' package.
            If NewScheduleID <> 0 Then ._WriteData("DELETE FROM Tasks WHERE ScheduleID = " & NewScheduleID, True, False)
        End With


        oUI._BusyProgress(0, "Ready", True)
        Return 0
    End Function


    ''' <summary>
    ''' Re-caches the report file for nReportID and updates its ReportAttr row with the new cache
    ''' path, the refresh time and, unless disabled, the current selection formula. Returns True
    ''' only when the row exists, the source file exists and the update succeeds. Otherwise it
    ''' returns False, and any exception is recorded in the global error fields.
    ''' </summary>
    Public Function _RefreshReport(ByVal nReportID As Integer, Optional ByVal sPath As String = "") As Boolean
        Dim oRs As ADODB.Recordset
        Dim SQL As String = "SELECT ReportTitle, DatabasePath,CachePath FROM ReportAttr WHERE ReportID = " & nReportID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Dim sOld As String
        Dim sNew As String
        Dim sFormula As String

        Try
            If oRs.EOF = False Then
                Dim sDBPath As String

                ' A non-empty sPath replaces the stored database path as the source, for example
                ' when the report file has moved.
                If sPath.Length = 0 Then
                    sDBPath = oRs.Fields("databasepath").Value
                Else
                    sDBPath = sPath
                End If
                '//ensure that the original report still exists
                If IO.File.Exists(sDBPath) = False Then
                    ' Throwing here routes the missing-file message into the global error
                    ' description, so callers can show which report could not be found.
                    Throw New Exception("The original report for '" & oRs.Fields("ReportTitle").Value & "' (" & sDBPath & ") could not be located. Your schedule has not been refreshed")
                End If

                ' The old cache path is kept so that file can be removed once the row points at
                ' the new copy.
                sOld = oRs.Fields("cachepath").Value

                ' If caching throws, the update never runs and the row keeps its old cache path.
                sNew = _CacheReport(sDBPath)

                'only use a report object if we want to load the selection formula
                If CBool(oUI._ReadRegistry(Registry.LocalMachine, sKey, "IgnoreSel", 0)) = False Then
                    ' The report is opened only to read its record selection formula. When the
                    ' IgnoreSel registry value is set to true, the formula column is left as it
                    ' was.
                    Dim oRpt As CRAXDRT.Report = oApp.OpenReport(sDBPath)

                    sFormula = oRpt.RecordSelectionFormula

                    oRpt = Nothing

                    ' A missing formula is stored as an empty string so the SQL literal is always
                    ' well formed.
                    If sFormula Is Nothing Then sFormula = ""

                    SQL = "UPDATE ReportAttr SET CachePath = '" & SQLPrepare(sNew) & _
                   "', LastRefreshed = '" & ConDateTime(Date.Now) & _
                   "',SelectionFormula = '" & SQLPrepare(sFormula) & "'" & _
                   " WHERE ReportID = " & nReportID
                Else
                    SQL = "UPDATE ReportAttr SET CachePath = '" & SQLPrepare(sNew) & _
                   "', LastRefreshed = '" & ConDateTime(Date.Now) & "'" & _
                   " WHERE ReportID = " & nReportID

                End If

                ' The old cache file is deleted only after the database write succeeds. A failed
                ' delete is ignored, so the refresh still reports success.
                If oData._WriteData(SQL, True, False) = True Then
                    Try
                        IO.File.Delete(sOld)
                    Catch : End Try

                    Return True
                End If
            End If
        Catch ex As Exception
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Return False
        Finally
            If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()
        End Try
    End Function

#End Region
End Class
