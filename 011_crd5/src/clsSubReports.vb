Imports crd5.MarsGlobal
Public Class clsSubReports
    ''' <summary>
    ''' Walks every section of the report in order and, inside each, every report object, collecting
    ''' the name of each subreport object in the order met. The array grows by one slot per hit
    ''' through ReDim Preserve, so duplicate names are kept. For example, two subreports in the
    ''' second section and one in the fifth give a three-element array in that order. When the
    ''' report holds no subreport objects the array is never dimensioned and Nothing is returned
    ''' rather than an empty array, so callers must test for Nothing before reading its length.
    ''' </summary>
    Public Function _GetSubReports(ByVal oCrystal As CRAXDRT.Report) As String()
        Dim oSecs As CRAXDRT.Sections
        Dim oSec As CRAXDRT.Section
        Dim oObjs As CRAXDRT.ReportObjects
        Dim oSub As CRAXDRT.SubreportObject
        Dim oRpt As CRAXDRT.Report
        Dim i, j As Integer
        Dim FiledName As String
        Dim sReportName As String
        Dim lValueCount As Integer
        Dim SubCount As Integer, SubIndex As Integer
        Dim SubNames() As String

        SubCount = 0
        SubIndex = 0

        oSecs = oCrystal.Sections

        ' Called before the scan starts; the scan itself never calls AppStatus again in this
        ' method.
        AppStatus(True)

        ' Crystal collections here are 1-based, so both loops run from 1 to Count inclusive.
        For i = 1 To oSecs.Count
            oSec = oSecs.Item(i)

            oObjs = oSec.ReportObjects

            For j = 1 To oObjs.Count
                If oObjs.Item(j).Kind = CRAXDRT.CRObjectKind.crSubreportObject Then
                    ReDim Preserve SubNames(SubIndex)

                    SubNames(SubIndex) = oObjs.Item(j).subreportname

                    SubIndex = SubIndex + 1
                End If
            Next
        Next

        Return SubNames

    End Function

    ''' <summary>
    ''' Uses the same section-and-object scan as _GetSubReports but stops at the first subreport
    ''' object found. _SetSubParameters calls it as its first step, to skip all database work for
    ''' reports without subreports.
    ''' </summary>
    Public Function _HasSubReports(ByVal oCrystal As CRAXDRT.Report) As Boolean
        ' Any exception raised while reading sections or objects is absorbed and reported as
        ' False, so a report that cannot be inspected is treated as having no subreports.
        Try
            Dim oSecs As CRAXDRT.Sections
            Dim oSec As CRAXDRT.Section
            Dim oObjs As CRAXDRT.ReportObjects
            Dim i As Integer, j As Integer
            Dim SubCount As Integer = 0

            oSecs = oCrystal.Sections

            AppStatus(True)

            For i = 1 To oSecs.Count
                oSec = oSecs.Item(i)

                oObjs = oSec.ReportObjects

                For j = 1 To oObjs.Count
                    If oObjs.Item(j).Kind = CRAXDRT.CRObjectKind.crSubreportObject Then
                        Return True
                    End If
                Next

            Next

            Return False
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the subreport whose name equals SubName, fills a frmParameters dialog with its
    ''' parameter names, values and types, and hands the dialog to _SetSubParameters on that form.
    ''' Values come from stored SubReportParameters rows for this subreport and nReportID when any
    ''' exist, otherwise from the subreport's own current values. When the caller omits nReportID,
    ''' rows are read and written under 99999. The name comparison is exact and case-sensitive in
    ''' VB, unlike the LIKE used in the SQL below.
    ''' </summary>
    Public Sub _SaveSubReportParameters(ByVal oRpt As CRAXDRT.Report, ByVal sReport As String, _
    ByVal SubName As String, Optional ByVal nReportID As Integer = 99999)
        Dim oSecs As CRAXDRT.Sections
        Dim oSec As CRAXDRT.Section
        Dim oObjs As CRAXDRT.ReportObjects
        Dim oSub As CRAXDRT.SubreportObject
        Dim oSubRpt As CRAXDRT.Report
        Dim sReportName As String
        Dim i As Integer, j As Integer, n As Integer
        Dim lValueCount As Integer = 0
        Dim oData As New clsMarsData
        Dim sSQL As String
        Dim oRs As ADODB.Recordset

        oSecs = oRpt.Sections

        AppStatus(True)

        For i = 1 To oSecs.Count
            oSec = oSecs.Item(i)

            oObjs = oSec.ReportObjects

            For j = 1 To oObjs.Count
                If oObjs.Item(j).Kind = CRAXDRT.CRObjectKind.crSubreportObject Then
                    sReportName = oObjs.Item(j).subreportname

                    ' Only the one named subreport is processed; every other subreport object is
                    ' passed over, but the scan still runs to the end of all sections.
                    If sReportName = SubName Then
                        ' oRpt is reassigned to the opened subreport, so the parameter counts, the
                        ' dialog's report and the field lookups below all refer to the subreport
                        ' rather than the main report.
                        oSubRpt = oRpt.OpenSubreport(oObjs.Item(j).SubReportName)
                        oRpt = oSubRpt

                        AppStatus(False)

                        ' A subreport with no parameter fields opens no dialog and writes nothing.
                        If oRpt.ParameterFields.Count > 0 Then
                            Dim oSetParam As New frmParameters

                            oSetParam.oRpt = oRpt

                            ' The four arrays are zero-based and sized to the parameter count, so
                            ' slot k describes Crystal parameter k+1. For example, three
                            ' parameters give slots 0 to 2.
                            ReDim oSetParam.sParName(oRpt.ParameterFields.Count - 1)
                            ReDim oSetParam.sParValue(oRpt.ParameterFields.Count - 1)
                            ReDim oSetParam.sParType(oRpt.ParameterFields.Count - 1)
                            ReDim oSetParam.sParValue2(oRpt.ParameterFields.Count - 1)

                            oSetParam.Text = "Set Parameters [" & oObjs.Item(j).SubReportName & "]"

                            ' Stored rows are matched by subreport name through LIKE and by report
                            ' ID, and sorted by SubParID. The rows are paired with parameters
                            ' purely by position, so that order must match the order of the
                            ' subreport's ParameterFields.
                            sSQL = "SELECT * FROM SubReportParameters WHERE SubName  LIKE '" & _
                            SQLPrepare(sReportName) & "' AND ReportID =" & nReportID & _
                            " ORDER BY  SubParID"

                            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                            ' No stored rows: seed the dialog from the subreport's own parameter
                            ' definitions, with every type slot set to 0.
                            If oRs.EOF Then
                                For Each oParam As CRAXDRT.ParameterFieldDefinition In oRpt.ParameterFields
                                    oSetParam.sParName(lValueCount) = oParam.ParameterFieldName

                                    Try
                                        ' A parameter with no current value leaves its value slots
                                        ' as they were after the ReDim.
                                        If oParam.Value IsNot Nothing Then
                                            If oParam.DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                                oSetParam.sParValue(lValueCount) = oParam.Value
                                            Else
                                                ' For a range parameter the lower bound goes into
                                                ' sParValue and the upper bound into sParValue2, the
                                                ' same two-slot layout the stored-row branch
                                                ' produces.
                                                oSetParam.sParValue(lValueCount) = oParam.MinimumValue

                                                oSetParam.sParValue2(lValueCount) = oParam.MaximumValue
                                            End If
                                        End If

                                    Catch
                                        ' If reading the value throws, only the second value slot
                                        ' is cleared. The name and the type 0 are still recorded,
                                        ' and the loop moves on to the next parameter.
                                        oSetParam.sParValue2(lValueCount) = ""
                                    End Try

                                    oSetParam.sParType(lValueCount) = 0

                                    lValueCount += 1
                                Next
                            Else
                                Try
                                    ' Stored rows exist: each row fills the next slot, and the
                                    ' loop ends when the recordset runs out or the counter passes
                                    ' the parameter count.
                                    Do While oRs.EOF = False And lValueCount <= oRpt.ParameterFields.Count

                                        oSetParam.sParName(lValueCount) = oRs("parname").Value

                                        ' ParameterFields is 1-based while the arrays are
                                        ' zero-based, hence the +1 when checking whether the
                                        ' matching parameter is discrete or a range.
                                        If oRpt.ParameterFields.Item(lValueCount + 1).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                            oSetParam.sParValue(lValueCount) = oRs("parvalue").Value
                                        Else
                                            ' A range is stored as one string with the lower and
                                            ' upper bounds joined by "|". For example, "5|20" puts
                                            ' "5" in sParValue and "20" in sParValue2.
                                            oSetParam.sParValue(lValueCount) = oRs("parvalue").Value.Split("|")(0)

                                            oSetParam.sParValue2(lValueCount) = oRs("parvalue").Value.Split("|")(1)
                                        End If

                                        ' The stored partype is carried through unchanged.
                                        ' _SetSubParameters reads it as the range-inclusion code.
                                        oSetParam.sParType(lValueCount) = oRs("partype").Value

                                        oRs.MoveNext()

                                        lValueCount += 1
                                    Loop
                                Catch ex As Exception
                                    Console.WriteLine(ex.Message)
                                End Try
                            End If

                            ' The recordset is closed on both branches before the dialog runs.
                            oRs.Close()

                            ' The form is driven with the subreport name and report ID; its
                            ' returned array is not read here.
                            Dim sValue() As String = oSetParam._SetSubParameters(sReportName, nReportID, "")
                        End If
                    End If

                End If
            Next
        Next

        AppStatus(False)

        ' After the scan, the report at path sReport is opened again through oApp and assigned to
        ' the local oRpt.
        oRpt = oApp.OpenReport(sReport)

    End Sub

    ''' <summary>
    ''' Applies the stored SubReportParameters rows for ReportID to every subreport of oRpt as
    ''' current values or ranges, so the report runs without prompting for them. It returns True
    ''' when there are no subreports or no stored rows at all, and True on success. It returns False
    ''' after recording the error in the global error fields.
    ''' </summary>
    Public Function _SetSubParameters(ByVal oRpt As CRAXDRT.Report, _
    ByVal ReportID As Integer) As Boolean
        Dim oRs As New ADODB.Recordset
        Try
            Dim oSecs As CRAXDRT.Sections
            Dim oSec As CRAXDRT.Section
            Dim oObjs As CRAXDRT.ReportObjects
            Dim oSub As CRAXDRT.SubreportObject
            Dim oSubRpt As CRAXDRT.Report
            Dim sReportName As String
            Dim i As Integer, j As Integer, n As Integer
            Dim lValueCount As Integer
            Dim oData As clsMarsData
            Dim sSQL As String
            Dim sParvalue(2) As String
            Dim sParValueType As CRAXDRT.CRFieldValueType


            ' The first early exit avoids querying the database for reports without subreports.
            If _HasSubReports(oRpt) = False Then Return True

            ' This query only tests whether any stored row exists for the report. The recordset is
            ' closed on both outcomes, and the real per-subreport query follows.
            sSQL = "SELECT * FROM SubReportParameters WHERE Reportid = " & ReportID

            oData = New clsMarsData
            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs.EOF = True Then
                oRs.Close()
                Return True
            Else
                oRs.Close()
            End If

            oSecs = oRpt.Sections

            For i = 1 To oSecs.Count
                oSec = oSecs.Item(i)

                oObjs = oSec.ReportObjects

                For j = 1 To oObjs.Count
                    If oObjs.Item(j).Kind = CRAXDRT.CRObjectKind.crSubreportObject Then
                        ' Every subreport object is opened and queried separately, so a subreport
                        ' placed in the report more than once receives the stored values each
                        ' time.
                        oSubRpt = oRpt.OpenSubreport(oObjs.Item(j).SubReportName)

                        sSQL = "SELECT * FROM SubReportParameters WHERE ReportID = " _
                        & ReportID & " AND SubName LIKE '" _
                        & SQLPrepare(oObjs.Item(j).SubReportName) & "'" & _
                        " ORDER BY SubParID"


                        oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        Dim kk As Integer = 0

                        ' Rows ordered by SubParID are paired with parameters by position. kk is
                        ' incremented first so that Item(kk) stays 1-based, and the loop ends when
                        ' either rows or parameters run out. For example, three rows for a
                        ' two-parameter subreport apply the first two rows and ignore the third.
                        Do While oRs.EOF = False And kk < oSubRpt.ParameterFields.Count
                            Dim ptype As Integer

                            kk = kk + 1

                            ' ptype is the inclusion code saved with the row. It only matters for
                            ' range parameters below.
                            ptype = IsNull(oRs("ParType").Value, 0)

                            ' A discrete parameter takes the whole stored string. A range
                            ' parameter takes words 1 and 2 of the "|"-delimited value, so "5|20"
                            ' gives 5 as the lower bound and 20 as the upper bound.
                            If oSubRpt.ParameterFields.Item(kk).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                sParvalue(1) = oRs("ParValue").Value
                            Else
                                sParvalue(1) = GetDelimitedWord(oRs("ParValue").Value, 1, "|")
                                sParvalue(2) = GetDelimitedWord(oRs("ParValue").Value, 2, "|")
                            End If

                            ' The stored text is converted according to the parameter's value
                            ' type: strings as they are, dates through CDate, numbers through CDbl
                            ' and booleans through CBool. A value type not listed adds nothing,
                            ' but its row is still consumed.
                            Select Case oSubRpt.ParameterFields.Item(kk).ValueType
                                Case CRAXDRT.CRFieldValueType.crStringField
                                    If oSubRpt.ParameterFields.Item(kk).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                        ' A single-value discrete parameter receives the whole
                                        ' string as one current value.
                                        If oSubRpt.ParameterFields.Item(kk).EnableMultipleValues = False Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentValue(sParvalue(1))
                                        Else
                                            ' A multi-value discrete parameter stores its values
                                            ' joined by "|". Empty pieces are skipped, so "A|B|"
                                            ' adds "A" and "B" only.
                                            For Each s As String In sParvalue(1).Split("|")
                                                If s.Length > 0 Then
                                                    oSubRpt.ParameterFields.Item(kk).AddCurrentValue(s)
                                                End If
                                            Next
                                        End If

                                    Else
                                        ' The inclusion code selects the range flags. 111 includes
                                        ' both bounds, 100 includes neither, 110 includes the
                                        ' lower bound with no upper bound, and 101 includes the
                                        ' upper bound with no lower bound. Any other code adds no
                                        ' range for this parameter.
                                        If ptype = 111 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue)
                                        ElseIf ptype = 100 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerValue)
                                        ElseIf ptype = 110 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                        ElseIf ptype = 101 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                                        End If
                                    End If
                                ' crDateTimeField is handled alongside crDateField, so both go
                                ' through CDate. A stored string that CDate cannot read throws and
                                ' ends the whole method through the Catch.
                                Case CRAXDRT.CRFieldValueType.crDateField, CRAXDRT.CRFieldValueType.crDateTimeField
                                    If oSubRpt.ParameterFields.Item(kk).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                        If oSubRpt.ParameterFields.Item(kk).EnableMultipleValues = False Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentValue(CDate(sParvalue(1)))
                                        Else
                                            For Each s As String In sParvalue(1).Split("|")
                                                If s.Length > 0 Then
                                                    oSubRpt.ParameterFields.Item(kk).AddCurrentValue(CDate(s))
                                                End If
                                            Next
                                        End If
                                    Else
                                        If ptype = 111 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDate(sParvalue(1)), CDate(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue)
                                        ElseIf ptype = 100 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDate(sParvalue(1)), CDate(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerValue)
                                        ElseIf ptype = 110 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDate(sParvalue(1)), CDate(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                        ElseIf ptype = 101 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDate(sParvalue(1)), CDate(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                                        End If
                                    End If
                                ' CDbl follows the current culture's number format, so stored
                                ' numbers must be written in that format or the conversion throws.
                                Case CRAXDRT.CRFieldValueType.crNumberField
                                    If oSubRpt.ParameterFields.Item(kk).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                        If oSubRpt.ParameterFields.Item(kk).EnableMultipleValues = False Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentValue(CDbl(sParvalue(1)))
                                        Else
                                            For Each s As String In sParvalue(1).Split("|")
                                                If s.Length > 0 Then
                                                    oSubRpt.ParameterFields.Item(kk).AddCurrentValue(CDbl(s))
                                                End If
                                            Next
                                        End If
                                    Else
                                        If ptype = 111 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDbl(sParvalue(1)), CDbl(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue)
                                        ElseIf ptype = 100 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDbl(sParvalue(1)), CDbl(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerValue)
                                        ElseIf ptype = 110 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDbl(sParvalue(1)), CDbl(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                        ElseIf ptype = 101 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CDbl(sParvalue(1)), CDbl(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                                        End If
                                    End If
                                Case CRAXDRT.CRFieldValueType.crBooleanField
                                    If oSubRpt.ParameterFields.Item(kk).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                        If oSubRpt.ParameterFields.Item(kk).EnableMultipleValues = False Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentValue(CBool(sParvalue(1)))
                                        Else
                                            For Each s As String In sParvalue(1).Split("|")
                                                If s.Length > 0 Then
                                                    oSubRpt.ParameterFields.Item(kk).AddCurrentValue(CBool(s))
                                                End If
                                            Next

                                        End If
                                    Else
                                        If ptype = 111 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CBool(sParvalue(1)), CBool(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue)
                                        ElseIf ptype = 100 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CBool(sParvalue(1)), CBool(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerValue)
                                        ElseIf ptype = 110 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CBool(sParvalue(1)), CBool(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                        ElseIf ptype = 101 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(CBool(sParvalue(1)), CBool(sParvalue(2)), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                                        End If
                                    End If
                                ' crUnknownField follows the same path as the string case, passing
                                ' the stored text through without conversion.
                                Case CRAXDRT.CRFieldValueType.crUnknownField
                                    If oSubRpt.ParameterFields.Item(kk).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                        If oSubRpt.ParameterFields.Item(kk).EnableMultipleValues = False Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentValue(sParvalue(1))
                                        Else
                                            For Each s As String In sParvalue(1).Split("|")
                                                If s.Length > 0 Then
                                                    oSubRpt.ParameterFields.Item(kk).AddCurrentValue(s)
                                                End If
                                            Next

                                        End If
                                    Else
                                        If ptype = 111 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue)
                                        ElseIf ptype = 100 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeNotIncludeUpperLowerValue)
                                        ElseIf ptype = 110 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeIncludeLowerValue Or CRAXDRT.CRRangeInfo.crRangeNoUpperBound)
                                        ElseIf ptype = 101 Then
                                            oSubRpt.ParameterFields.Item(kk).AddCurrentRange(sParvalue(1), sParvalue(2), CRAXDRT.CRRangeInfo.crRangeIncludeUpperValue Or CRAXDRT.CRRangeInfo.crRangeNoLowerBound)
                                        End If
                                    End If
                            End Select


                            ' Advancing happens after the value is applied, so a row whose
                            ' parameter type matches no Case is still skipped rather than retried.
                            oRs.MoveNext()
                        Loop

                        oRs.Close()
                    End If

                Next
            Next

            ' The COM references are released before returning.
            oRs = Nothing
            oSecs = Nothing
            oSec = Nothing
            oObjs = Nothing
            oSub = Nothing
            oSubRpt = Nothing

            Return True
        Catch ex As Exception
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            ' Error number 9 is treated as success: its message is written to the console and True
            ' is returned. Any other error stores the message, number, method name and a line
            ' taken from the stack trace in the global error fields, and returns False.
            If Err.Number = 9 Then
                Console.WriteLine(ex.Message)
                Return True
            Else
                gErrorDesc = ex.Message
                gErrorNumber = Err.Number
                gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
                gErrorLine = _GetLineNumber(ex.StackTrace)

                Return False
            End If
        End Try

    End Function
    ''' <summary>
    ''' For each subreport, applies one SubReportLogin row to the connection properties of every
    ''' table, then applies each SubReportTable row to its named table. Because the per-table rows
    ''' run second, they override the blanket login for those tables. Stored passwords are decrypted
    ''' through _DecryptDBValue before use. Any uncaught failure returns False and fills the global
    ''' error fields.
    ''' </summary>
    Public Function _SetSubReportLogin(ByVal oRpt As CRAXDRT.Report, ByVal nReportID As Integer) As Boolean
        Dim oSecs As CRAXDRT.Sections
        Dim oSec As CRAXDRT.Section
        Dim oObjs As CRAXDRT.ReportObjects
        Dim oSub As CRAXDRT.SubreportObject
        Dim oSubRpt As CRAXDRT.Report
        Dim sReportName As String
        Dim i As Integer, j As Integer, n As Integer
        Dim oData As New clsMarsData
        Dim sSQL, sUser, sPassword, sServer, sDatabase As String
        Dim oRs As ADODB.Recordset
        Dim lCount As Integer

10:
        ' The numeric labels inside this block feed Erl() in the Catch, so gErrorLine names the
        ' last label passed before the failure.
        Try
20:         oSecs = oRpt.Sections

30:
            For i = 1 To oSecs.Count
40:             oSec = oSecs.Item(i)

50:             oObjs = oSec.ReportObjects

60:
                For j = 1 To oObjs.Count
70:
                    ' Each subreport object is opened by name and looked up in SubReportLogin by
                    ' that name and the report ID.
                    If oObjs.Item(j).Kind = CRAXDRT.CRObjectKind.crSubreportObject Then
80:                     sReportName = oObjs.Item(j).SubReportName

90:                     oSubRpt = oRpt.OpenSubreport(sReportName)

100:                    sSQL = "SELECT * FROM SubReportLogin WHERE ReportID =" & nReportID _
                        & " AND SubName = '" & SQLPrepare(sReportName) & "'"

110:                    oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
120:
                        ' With no login row, the tables keep their existing connection properties,
                        ' but the per-table pass below still runs.
                        If oRs.EOF = False Then
170:                        sUser = IsNull(oRs("RptUserID").Value, "")
180:                        sPassword = _DecryptDBValue(IsNull(oRs("RptPassword").Value, ""))
190:                        sServer = IsNull(oRs("RptServer").Value, "")
200:                        sDatabase = IsNull(oRs("RptDatabase").Value, "")

210:
                            ' Every table of the subreport receives the same user, password,
                            ' server and database.
                            For lCount = 1 To oSubRpt.Database.Tables.Count
230:
                                With oSubRpt.Database.Tables.Item(lCount).ConnectionProperties
240:
                                    ' If the property key does not exist, reading Item raises
                                    ' error 9 and the key is added with the value instead. Any
                                    ' other error on this property is ignored.
                                    Try
241:                                    .Item("User ID").Value = sUser
242:
                                    Catch ex As Exception
243:
                                        If Err.Number = 9 Then
244:                                        .Add("User ID", sUser)
245:
                                        End If
246:
                                    End Try

247:
                                    Try
250:                                    .Item("Password").Value = sPassword
251:
                                    Catch ex As Exception
252:
                                        If Err.Number = 9 Then
253:                                        .Add("Password", sPassword)
254:
                                        End If
255:
                                    End Try

260:

                                    Try
                                        ' Server and database are written only when non-empty, so
                                        ' a blank stored value keeps the table's current setting.
                                        ' Failures here are ignored.
                                        If sServer.Length > 0 Then .Item("data source").Value = sServer
                                        If sDatabase.Length > 0 Then .Item("initial catalog").Value = sDatabase
                                    Catch : End Try


360:
                                End With
370:
                            Next
380:
                        End If

390:                    oRs.Close()

                        '//process foreign tables
391:
                        ' The per-table rows are keyed by an exact SubReportName match rather than
                        ' LIKE.
                        Dim sForeignTable As String

                        sSQL = "SELECT * FROM SubReportTable WHERE ReportID = " & nReportID & _
                        " AND SubReportName = '" & SQLPrepare(sReportName) & "'"

392:                    oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

393:
                        ' Each row names one table and carries its own credentials. These are
                        ' applied on top of whatever the login pass set.
                        If oRs IsNot Nothing Then
394:
395:
                            With oRs
396:
                                Do While .EOF = False
397:                                sForeignTable = .Fields("tablename").Value
398:                                sUser = IsNull(.Fields("RptUserID").Value, "")
399:                                sPassword = _DecryptDBValue(IsNull(.Fields("RptPassword").Value, ""))
400:                                sServer = IsNull(.Fields("RptServer").Value, "")
401:                                sDatabase = IsNull(.Fields("RptDatabase").Value, "")

402:
                                    ' The search stops at the first table whose Name equals the
                                    ' stored table name, leaving n pointing at that table.
                                    For n = 1 To oSubRpt.Database.Tables.Count
403:
                                        If oSubRpt.Database.Tables.Item(n).Name = sForeignTable Then
404:
                                            Exit For
                                        End If
406:
                                    Next

407:
                                    ' The same add-if-missing handling used in the login pass is
                                    ' applied to this one table only.
                                    If n <= oSubRpt.Database.Tables.Count Then
                                    With oSubRpt.Database.Tables.Item(n).ConnectionProperties
408:
                                        Try
409:                                        .Item("User ID").Value = sUser
410:
                                        Catch ex As Exception
411:
                                            If Err.Number = 9 Then
412:                                            .Add("User ID", sUser)
413:
                                            End If
414:
                                        End Try

415:
                                        Try
416:                                        .Item("Password").Value = sPassword
417:
                                        Catch ex As Exception
418:
                                            If Err.Number = 9 Then
419:                                            .Add("Password", sPassword)
420:
                                            End If
421:
                                        End Try

423:

                                        Try

424:

                                            ' As in the login pass, an empty stored server or
                                            ' database leaves the table's current value in place.
                                            If sServer.Length > 0 Then
                                                .Item("data source").Value = sServer
                                            End If

426:

                                            If sDatabase.Length > 0 Then .Item("initial catalog").Value = sDatabase

427:
                                        Catch : End Try

428:
                                    End With
                                    End If

429:                                .MoveNext()
430:
                                Loop

431:                            .Close()
432:
                            End With
                        End If

440:
                    End If

500:
                Next

510:
            Next

520:        Return True
        Catch ex As Exception
540:        gErrorDesc = ex.Message
550:        gErrorNumber = Err.Number
560:        gErrorLine = Erl()
570:        gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
580:        Return False
        End Try
    End Function
End Class
