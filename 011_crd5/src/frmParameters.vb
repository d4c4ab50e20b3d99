''' <summary>
''' Dialog that edits one value set per report parameter. The caller fills the parallel arrays and
''' oRpt, then calls _SetParameters or _SetSubParameters. Either method shows the form modally,
''' applies the edited values to oRpt through _SaveParameters, rewrites the stored rows and returns
''' sParValue.
''' </summary>
Public Class frmParameters

	''' <summary>
	''' Builds the controls. The arrays and oRpt are not touched here, so they must be assigned
	''' before the dialog is shown or any parameter is selected.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

    Public sParName() As String
    Public sParValue() As String
    ''' <summary>
    ''' Upper bound of a range parameter. Each save appends it to sParValue as "low|high".
    ''' </summary>
    Public sParValue2() As String
    ''' <summary>
    ''' Code for how the value was applied, set by _SaveParameters. It is 0 for discrete values; for
    ''' ranges it is 111 (both bounds included), 100 (neither), 110 (lower only) or 101 (upper
    ''' only). It is also stored in the ListView item Tag and written unquoted into the ParType
    ''' column.
    ''' </summary>
    Public sParType() As String
    ''' <summary>
    ''' Chooses the picker used by cmdDB and mnuDatabase: the dynamic-query dialog when True,
    ''' frmDataItems when False.
    ''' </summary>
    Public isDynamic As Boolean = False
    ''' <summary>
    ''' Performs the DELETE and INSERT writes after the dialog closes. Some handlers declare a local
    ''' named oData that hides this field.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Set by cmdCancel_Click, or when the dialog closes without OK. The OK path leaves it False,
    ''' and that is what lets the Set methods go on to save.
    ''' </summary>
    Dim UserCancel As Boolean
    ''' <summary>
    ''' Report ID from the last _SetParameters or _SetSubParameters call. It is passed to the
    ''' dynamic-query picker.
    ''' </summary>
    Dim nID As Integer
    ''' <summary>
    ''' Set by lsvParameters_SelectedIndexChanged and read later in that same handler to decide
    ''' whether to reload txtValue2.
    ''' </summary>
    Dim IsRange As Boolean
    ''' <summary>
    ''' Report whose ParameterFields define each parameter's kind, type and defaults. Every
    ''' selection, drop-down and save reads it, so it must be set before the dialog opens.
    ''' </summary>
    Public oRpt As CRAXDRT.Report

    Private Sub frmParameters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        'select the first parameter
        Try
            ' Selecting the first parameter raises lsvParameters_SelectedIndexChanged, which loads
            ' the value boxes. An empty list makes Items(0) throw, and the empty Catch absorbs
            ' that; the column resize is skipped as well.
            If lsvParameters.SelectedItems.Count = 0 Then lsvParameters.Items(0).Selected = True
            lsvParameters.Columns(0).Width = lsvParameters.Width - 10
        Catch : End Try

        '//Ensure that only auto-filled fields have a disabled combo text box
        If txtValue.Text.StartsWith("[") And txtValue.Text.EndsWith("]") Then
            ' A value wrapped in square brackets is an auto-filled key value. The box and the
            ' insert button are locked so it cannot be edited here; _SaveParameters also leaves
            ' such values out.
            txtValue.Enabled = False
            Me.cmdInsert.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Applies every value array entry to the matching report parameter, converting text according
    ''' to the field's ValueType. Discrete parameters get AddCurrentValue and range parameters get
    ''' AddCurrentRange. Returns False after reporting the first conversion or COM failure, so the
    ''' caller writes nothing.
    ''' </summary>
    Private Function _SaveParameters(ByVal oRpt As CRAXDRT.Report) As Boolean
        Dim oReport As New clsMarsReport
        Dim oParse As New clsMarsParser
        Dim I As Integer
        Dim J As Integer

        ' Runs before any value is added, so the report parameters are given only the values added
        ' by the loop below.
        oReport.ClearPar(oRpt)

        Try
            ' Walks the report's fields from 1 to Count and reads array entry I - 1. Each array
            ' must have at least Count entries, or the index error falls into the Catch below.
            For I = 1 To oRpt.ParameterFields.Count

                J = 0

                With oRpt.ParameterFields
                    ' Overwrites the stored name with the report's own field name, so the names
                    ' saved later follow the report.
                    sParName(I - 1) = oRpt.ParameterFields.Item(I).ParameterFieldName

                    '//Ensure tha auto-filled fields are not changed
                    If Me.sParValue(I - 1).StartsWith("[") And sParValue(I - 1).EndsWith("]") Then Continue For

                    ' The five value types repeat the same pattern and differ only in the Convert
                    ' call. An OLE field passes the parsed text through unchanged. A value that
                    ' does not convert, such as "abc" for a number field, throws and ends the
                    ' whole save.
                    Select Case .Item(I).ValueType
                        Case CRAXDRT.CRFieldValueType.crStringField
                            If .Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                If .Item(I).EnableMultipleValues = False Then
                                    .Item(I).AddCurrentValue(oParse._ParseString(sParValue(I - 1)))
                                Else
                                    ' Multi-value entries are pipe-joined with a trailing pipe.
                                    ' For example, "A|B|" splits into "A", "B" and "". The empty
                                    ' piece is skipped, so two values are added.
                                    Dim sVals() As String = sParValue(I - 1).Split("|")

                                    For Each sVal As String In sVals
                                        If sVal.Length > 0 Then
                                            .Item(I).AddCurrentValue(oParse._ParseString(sVal))
                                        End If
                                    Next
                                End If
                            Else
                                ' Both include boxes belong to the form, not to one parameter. The
                                ' state at the time of saving therefore applies to every range
                                ' parameter in the report. The four branches cover every
                                ' combination of the two boxes, so J is always set for a range.
                                If chkLBoundInc.Checked = True And chkUBoundInc.Checked = True Then
                                    'both bounds inlcuded
                                    J = 111
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = False Then
                                    'no bounds included
                                    J = 100
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeExcludeBothBounds)
                                ElseIf chkLBoundInc.Checked = True And chkUBoundInc.Checked = False Then
                                    'Lower bound only is incldued
                                    J = 110
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeExcludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = True Then
                                    'upper bound only is included
                                    J = 101
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeExcludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                End If
                            End If
                        Case CRAXDRT.CRFieldValueType.crDateTimeField, CRAXDRT.CRFieldValueType.crTimeField
                            If .Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                If .Item(I).EnableMultipleValues = False Then
                                    .Item(I).AddCurrentValue(Convert.ToDateTime(oParse._ParseString(sParValue(I - 1))))
                                Else
                                    Dim sVals() As String = sParValue(I - 1).Split("|")

                                    For Each sVal As String In sVals
                                        If sVal.Length > 0 Then
                                            .Item(I).AddCurrentValue(Convert.ToDateTime(oParse._ParseString(sVal)))
                                        End If
                                    Next
                                End If
                            Else
                                If chkLBoundInc.Checked = True And chkUBoundInc.Checked = True Then
                                    'both bounds inlcuded
                                    J = 111
                                    .Item(I).AddCurrentRange(Convert.ToDateTime(oParse._ParseString(sParValue(I - 1))), Convert.ToDateTime(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = False Then
                                    'no bounds included
                                    J = 100
                                    .Item(I).AddCurrentRange(Convert.ToDateTime(oParse._ParseString(sParValue(I - 1))), Convert.ToDateTime(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeExcludeBothBounds)
                                ElseIf chkLBoundInc.Checked = True And chkUBoundInc.Checked = False Then
                                    'Lower bound only is incldued
                                    J = 110
                                    .Item(I).AddCurrentRange(Convert.ToDateTime(oParse._ParseString(sParValue(I - 1))), Convert.ToDateTime(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeExcludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = True Then
                                    'upper bound only is included
                                    J = 101
                                    .Item(I).AddCurrentRange(Convert.ToDateTime(oParse._ParseString(sParValue(I - 1))), Convert.ToDateTime(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeExcludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                End If
                            End If
                        Case CRAXDRT.CRFieldValueType.crNumberField
                            If .Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                If .Item(I).EnableMultipleValues = False Then
                                    .Item(I).AddCurrentValue(Convert.ToDouble(oParse._ParseString(sParValue(I - 1))))
                                Else
                                    Dim sVals() As String = sParValue(I - 1).Split("|")

                                    For Each sVal As String In sVals
                                        If sVal.Length > 0 Then
                                            .Item(I).AddCurrentValue(Convert.ToDouble(oParse._ParseString(sVal)))
                                        End If
                                    Next
                                End If
                            Else
                                If chkLBoundInc.Checked = True And chkUBoundInc.Checked = True Then
                                    'both bounds inlcuded
                                    J = 111
                                    .Item(I).AddCurrentRange(Convert.ToDouble(oParse._ParseString(sParValue(I - 1))), Convert.ToDouble(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = False Then
                                    'no bounds included
                                    J = 100
                                    .Item(I).AddCurrentRange(Convert.ToDouble(oParse._ParseString(sParValue(I - 1))), Convert.ToDouble(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeExcludeBothBounds)
                                ElseIf chkLBoundInc.Checked = True And chkUBoundInc.Checked = False Then
                                    'Lower bound only is incldued
                                    J = 110
                                    .Item(I).AddCurrentRange(Convert.ToDouble(oParse._ParseString(sParValue(I - 1))), Convert.ToDouble(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeExcludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = True Then
                                    'upper bound only is included
                                    J = 101
                                    .Item(I).AddCurrentRange(Convert.ToDouble(oParse._ParseString(sParValue(I - 1))), Convert.ToDouble(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeExcludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                End If
                            End If
                        Case CRAXDRT.CRFieldValueType.crBooleanField
                            If .Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                If .Item(I).EnableMultipleValues = False Then
                                    .Item(I).AddCurrentValue(Convert.ToBoolean(oParse._ParseString(sParValue(I - 1))))
                                Else
                                    Dim sVals() As String = sParValue(I - 1).Split("|")

                                    For Each sVal As String In sVals
                                        If sVal.Length > 0 Then
                                            .Item(I).AddCurrentValue(Convert.ToBoolean(oParse._ParseString(sVal)))
                                        End If
                                    Next
                                End If
                            Else
                                If chkLBoundInc.Checked = True And chkUBoundInc.Checked = True Then
                                    'both bounds inlcuded
                                    J = 111
                                    .Item(I).AddCurrentRange(Convert.ToBoolean(oParse._ParseString(sParValue(I - 1))), Convert.ToBoolean(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = False Then
                                    'no bounds included
                                    J = 100
                                    .Item(I).AddCurrentRange(Convert.ToBoolean(oParse._ParseString(sParValue(I - 1))), Convert.ToBoolean(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeExcludeBothBounds)
                                ElseIf chkLBoundInc.Checked = True And chkUBoundInc.Checked = False Then
                                    'Lower bound only is incldued
                                    J = 110
                                    .Item(I).AddCurrentRange(Convert.ToBoolean(oParse._ParseString(sParValue(I - 1))), Convert.ToBoolean(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeExcludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = True Then
                                    'upper bound only is included
                                    J = 101
                                    .Item(I).AddCurrentRange(Convert.ToBoolean(oParse._ParseString(sParValue(I - 1))), Convert.ToBoolean(oParse._ParseString(sParValue2(I - 1))), CRAXDRT.CRRangeInfo.crRangeExcludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                End If
                            End If
                        Case CRAXDRT.CRFieldValueType.crOLEField
                            If .Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                                If .Item(I).EnableMultipleValues = False Then
                                    .Item(I).AddCurrentValue(oParse._ParseString(sParValue(I - 1)))
                                Else
                                    Dim sVals() As String = sParValue(I - 1).Split("|")

                                    For Each sVal As String In sVals
                                        If sVal.Length > 0 Then
                                            .Item(I).AddCurrentValue(oParse._ParseString(sVal))
                                        End If
                                    Next
                                End If
                            Else
                                If chkLBoundInc.Checked = True And chkUBoundInc.Checked = True Then
                                    'both bounds inlcuded
                                    J = 111
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = False Then
                                    'no bounds included
                                    J = 100
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeExcludeBothBounds)
                                ElseIf chkLBoundInc.Checked = True And chkUBoundInc.Checked = False Then
                                    'Lower bound only is incldued
                                    J = 110
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeIncludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeExcludeUpperBound)
                                ElseIf chkLBoundInc.Checked = False And chkUBoundInc.Checked = True Then
                                    'upper bound only is included
                                    J = 101
                                    .Item(I).AddCurrentRange(oParse._ParseString(sParValue(I - 1)), oParse._ParseString(sParValue2(I - 1)), CRAXDRT.CRRangeInfo.crRangeExcludeLowerBound Or CRAXDRT.CRRangeInfo.crRangeIncludeUpperBound)
                                End If
                            End If
                    End Select

                    ' J is an Integer, so it is stored as text. For example, a range with only the
                    ' upper bound included stores "101".
                    sParType(I - 1) = J
                End With
            Next

            Return True
        Catch ex As Exception
            ' The Err object holds the caught exception's number here. One COM error number
            ' selects the saved-data explanation; every other failure, including conversion
            ' errors, gets the format explanation.
            Dim sMsg As String

            If Err.Number = -2147189553 Then
                sMsg = "The report appears to have been saved 'With Data' or you are attempting to " & _
                "'Use saved data' when the report has not been saved with data." & _
                "For 'With Data' reports, you cannot enter parameter values as the report " & _
                "must run with the data embedded in it." & _
                "To enter partameter values and have CRD repopulate the report with fresh data each time, " & _
                "save the report again without data and uncheck the option in CRD to 'use saved data'."
            Else
                sMsg = "The format of data being entered into the parameter value does not match the format" & _
                 " expected by the parameter." & vbCrLf & _
                 "Check to make sure that the database field type is the same as the report parameter type.  " & _
                 "In other workds, if your database field is type 'string' or 'varchar' or 'char', then ensure that " & _
                 "the report parameter is of type 'string'. If your database is of type 'number', then " & _
                 "make sure that your parameter type is also a numeric value"
            End If

            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _
             _GetLineNumber(ex.StackTrace), sMsg, False)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists the parameters, optionally preselects one by name, and shows the dialog modally. On
    ''' OK, it applies the values to oRpt and replaces the ReportParameter rows for nReportID.
    ''' Returns Nothing on cancel, on missing arrays or when applying fails; otherwise returns
    ''' sParValue with range bounds merged into it.
    ''' </summary>
    Public Function _SetParameters(Optional ByVal nReportID As Integer = 99999, _
    Optional ByVal Selected As String = "") As String()
        Dim sSQL As String
        Dim sCols As String
        Dim sVals As String
        Dim I As Integer
        Dim lsvItem As ListViewItem

        Try

            ' Or evaluates both sides; it is enough because only the Is Nothing tests are made
            ' here. Note that sParType and sParValue2 are not checked.
            If sParName Is Nothing Or sParValue Is Nothing Then
                _ErrorHandle("Parameter arrays not initialised", -101, _
                "frmParameters._SetParameters", 321, "", False)
                Return Nothing
            End If

            nID = nReportID

            ' One ListView item per name. The item's position must equal the array index, because
            ' every handler maps the selected Index to the arrays and to ParameterFields(Index +
            ' 1).
            For I = 0 To sParName.GetUpperBound(0)
                lsvItem = New ListViewItem

                lsvItem.Text = sParName(I)

                lsvItem.Tag = sParType(I)

                lsvParameters.Items.Add(lsvItem)
            Next

            ' The match ignores case. Items before the match are deselected and the match is
            ' selected; items after it are never reached.
            If Selected.Length > 0 Then
                For Each lsv As ListViewItem In lsvParameters.Items
                    If lsv.Text.ToLower = Selected.ToLower Then
                        lsv.Selected = True
                        Exit For
                    Else
                        lsv.Selected = False
                    End If
                Next
            End If

            ' Blocks until cmdOK or cmdCancel closes the form. The handlers keep the arrays up to
            ' date while the dialog is open.
            If Me.ShowDialog() <> DialogResult.OK Then UserCancel = True

            If UserCancel = True Then Return Nothing

            ' Nothing is deleted from the table unless every value was applied to the report
            ' first.
            If _SaveParameters(oRpt) = False Then Return Nothing

            sCols = "ParID,ReportID,ParName,ParValue,ParType"

            ' Existing rows for the report are removed and then inserted again, one per parameter.
            ' An exception partway through the inserts is caught below, and only the rows written
            ' so far remain.
            oData._WriteData("DELETE FROM ReportParameter WHERE ReportID=" & nReportID, True, False)

            For I = 0 To sParValue.GetUpperBound(0)

                Try
                    ' The Try covers an unset sParValue2 or element: the resulting null reference
                    ' is swallowed and the value is stored alone. For example, "1" and "10" become
                    ' "1|10", and that merged text is also what the method returns.
                    If sParValue2(I).Length > 0 Then
                        sParValue(I) &= "|" & sParValue2(I)
                    End If
                Catch : End Try

                ' The row ID is the value from _CreateDataID offset by the loop index I, giving
                ' each row in this save a different offset. Name and value text pass through
                ' SQLPrepare; the report ID and type code are inserted as bare numbers.
                sVals = oData._CreateDataID() + I & "," & nReportID & ",'" & SQLPrepare(sParName(I)) & _
                "','" & SQLPrepare(sParValue(I)) & "'," & sParType(I)

                sSQL = "INSERT INTO ReportParameter (" & sCols & ") VALUES(" & sVals & ")"

                oData._WriteData(sSQL, True, False)
            Next

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try

        Return sParValue
    End Function

    ''' <summary>
    ''' Same flow as _SetParameters, but rows go to SubReportParameters keyed by report ID and
    ''' sSubName, and only that subreport's rows are replaced. This method has no Try block, so
    ''' write errors reach the caller.
    ''' </summary>
    Public Function _SetSubParameters(ByVal sSubName As String, Optional ByVal nReportID As Integer = 99999, _
    Optional ByVal Selected As String = "") As String()
        Dim sSQL As String
        Dim sCols As String
        Dim sVals As String
        Dim I As Integer
        Dim lsvItem As ListViewItem

        If sParName Is Nothing Or sParValue Is Nothing Then
            _ErrorHandle("Parameter arrays not initialised", -101, _
            "frmParameters._SetParameters", 321, "", False)
            Return Nothing
        End If

        nID = nReportID

        For I = 0 To sParName.GetUpperBound(0)
            lsvItem = New ListViewItem

            lsvItem.Text = sParName(I)

            lsvItem.Tag = sParType(I)

            lsvParameters.Items.Add(lsvItem)
        Next

        If Selected.Length > 0 Then
            For Each lsv As ListViewItem In lsvParameters.Items
                If lsv.Text.ToLower = Selected.ToLower Then
                    lsv.Selected = True
                    Exit For
                Else
                    lsv.Selected = False
                End If
            Next
        End If

        If Me.ShowDialog() <> DialogResult.OK Then UserCancel = True

        If UserCancel = True Then Return Nothing
        If _SaveParameters(oRpt) = False Then Return Nothing

        sCols = "SubParID,ReportID,SubName,ParName,ParValue,ParType"

        oData._WriteData("DELETE FROM SubReportParameters WHERE ReportID=" & nReportID & _
        " AND SubName ='" & SQLPrepare(sSubName) & "'", True, False)

        ' Range bounds are merged into sParValue exactly as in _SetParameters, so a stored value
        ' such as "1|10" has the same meaning in both tables.
        For I = 0 To sParValue.GetUpperBound(0)
            Try
                If sParValue2(I).Length > 0 Then
                    sParValue(I) &= "|" & sParValue2(I)
                End If
            Catch : End Try

            sVals = oData._CreateDataID() + I & "," & nReportID & ",'" & SQLPrepare(sSubName) & _
            "','" & SQLPrepare(sParName(I)) & _
            "','" & SQLPrepare(sParValue(I)) & "'," & sParType(I)

            sSQL = "INSERT INTO SubReportParameters (" & sCols & ") VALUES(" & sVals & ")"

            oData._WriteData(sSQL, True, False)
        Next

        Return sParValue
    End Function
    ''' <summary>
    ''' Reconfigures the editor for the selected parameter's kind (range, multi-value or single),
    ''' loads its saved text and falls back to the report's first default value. Any error is
    ''' swallowed, leaving the controls only partly updated.
    ''' </summary>
    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles lsvParameters.SelectedIndexChanged
        Dim nIndex As Integer
        Dim I As Integer

        Try
            If lsvParameters.SelectedItems.Count = 0 Then Return

            nIndex = lsvParameters.SelectedItems(0).Index

            ' nIndex is zero-based, while ParameterFields starts at 1, hence nIndex + 1.
            If oRpt.ParameterFields(nIndex + 1).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                Me.txtValue2.Visible = True
                Me.chkLBound.Visible = True
                Me.chkUBound.Visible = True
                chkLBoundInc.Visible = True
                chkUBoundInc.Visible = True

                Try
                    txtValue.Text = sParValue(nIndex)
                    txtValue2.Text = sParValue2(nIndex)
                    ' Only one empty box is filled: the lower bound if it is empty, otherwise the
                    ' upper bound. Assigning the text raises the TextChanged handlers, which copy
                    ' the default into the arrays.
                    If txtValue.Text.Length = 0 Then
                        txtValue.Text = oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(1)
                    ElseIf txtValue2.Text.Length = 0 Then
                        txtValue2.Text = oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(1)
                    End If
                Catch
                    ' Reached, for example, when sParValue2 is not set. Both boxes then start from
                    ' default value 1.
                    txtValue.Text = oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(1)
                    txtValue2.Text = oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(1)
                End Try

                Me.Label1.Text = "Range Values"

                Me.IsRange = True
            Else
                Me.txtValue2.Visible = False
                Me.chkLBound.Visible = False
                Me.chkUBound.Visible = False

                chkLBoundInc.Visible = False
                chkUBoundInc.Visible = False

                Me.Label1.Text = "Discrete Value"

                Me.IsRange = False

                ' Both ends must be non-bracket for the box to be re-enabled. A value that starts
                ' with "[" but does not end with "]" leaves the current Enabled state as it is.
                If Not txtValue.Text.StartsWith("[") And Not txtValue.Text.EndsWith("]") Then
                    txtValue.Enabled = True
                End If

                If oRpt.ParameterFields(nIndex + 1).EnableMultipleValues Then
                    Me.cmdMulti.Visible = True
                    Me.Label2.Visible = True
                    Me.pnValues.Visible = True
                    Me.cmdRem.Visible = True

                    lsValues.Items.Clear()

                    ' The count of pipes equals the number of items, because cmdMulti and cmdRem
                    ' end every item with a pipe. For example, "A|B|" has 2 pipes and gives items
                    ' "A" and "B".
                    For I = 1 To FindOccurence(sParValue(nIndex), "|")
                        lsValues.Items.Add(GetDelimitedWord(sParValue(nIndex), I, "|"))
                    Next

                    ' Clearing the entry box does not wipe the list string, because
                    ' txtValue_TextChanged never writes sParValue for multi-value discrete
                    ' parameters.
                    Me.txtValue.Text = ""

                Else
                    Me.cmdMulti.Visible = False
                    Me.Label2.Visible = False
                    Me.pnValues.Visible = False
                    Me.cmdRem.Visible = False

                    Me.txtValue.Items.Clear()

                    Me.txtValue.Text = sParValue(nIndex)
                    txtValue.Focus()
                End If

            End If

            If Me.IsRange = True Then
                txtValue2.Items.Clear()
                Me.txtValue2.Text = sParValue2(nIndex)
            End If

            ' Multi-value parameters are excluded, so their entry box stays empty for typing new
            ' list items.
            If Me.txtValue.Text = String.Empty And oRpt.ParameterFields.Item(nIndex + 1).EnableMultipleValues = False Then
                Me.txtValue.Text = oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(1)
            End If
        Catch : End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The flag is set before closing so the Set methods return Nothing without saving.
        UserCancel = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Replaces the whole value with the picked text, and only when something was picked. An empty
    ''' result keeps the current value. The dynamic branch needs a selected parameter, because it
    ''' reads SelectedItems(0).
    ''' </summary>
    Private Sub cmdDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDB.Click
        If Me.isDynamic = True Then
            Dim oDyn As New frmDynamicParameter
            Dim sTemp As String

            If Me.lsvParameters.SelectedItems.Count = 0 Then Return

            sTemp = oDyn._AddParameterDynamicQuery(Me.lsvParameters.SelectedItems(0).Text, Me.nID)

            If sTemp.Length > 0 Then
                txtValue.Text = sTemp
            End If
        Else
            Dim oDataItems As New frmDataItems
            Dim sTemp As String

            sTemp = oDataItems._GetDataItem
            If sTemp.Length > 0 Then
                txtValue.Text = sTemp
            End If
        End If
    End Sub

    ''' <summary>
    ''' chkLBound is visible only while a range parameter is selected, so single values are not
    ''' checked. The upper bound is checked first and gets focus if empty; then the lower bound. A
    ''' bound ticked as open is not checked.
    ''' Closing here leaves UserCancel False.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If Me.chkLBound.Visible = True Then
            If Me.txtValue2.Text.Length = 0 And Me.chkUBound.Checked = False Then
                MessageBox.Show("Please provide the upper bound value", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtValue2.Focus()
                Return
            ElseIf Me.txtValue.Text.Length = 0 And Me.chkLBound.Checked = False Then
                MessageBox.Show("Please provide the lower bound value", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.txtValue.Focus()
                Return
            End If
        End If


        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both edit commands act on txtValue only, never on txtValue2.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Me.txtValue.SelectedText = String.Empty
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        Me.txtValue.SelectAll()
    End Sub

    ''' <summary>
    ''' The constant is inserted at the caret, replacing any selection. On Error Resume Next absorbs
    ''' any failure of the inserter dialog.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        On Error Resume Next
        Dim oInsert As New frmInserter

        txtValue.SelectedText = oInsert.GetConstants


    End Sub

    ''' <summary>
    ''' Mirrors cmdDB's choice of picker, but the chosen text is inserted at the caret instead of
    ''' replacing the box. The dynamic branch passes the gTables and gsCon values to
    ''' GetDatabaseField.
    ''' </summary>
    Private Sub mnuDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabase.Click
        On Error Resume Next
        If Me.isDynamic = False Then
            Dim oDataItems As New frmDataItems

            Me.txtValue.SelectedText = oDataItems._GetDataItem
        Else
            Dim oInsert As New frmInserter

            Me.txtValue.SelectedText = oInsert.GetDatabaseField(gTables, gsCon)
        End If
    End Sub

    Private Sub cmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsert.Click

    End Sub

    ''' <summary>
    ''' The menu is opened on mouse-up of any button, at the pointer position relative to cmdInsert.
    ''' Its two items reuse the main menu's Constants and Database Field handlers.
    ''' </summary>
    Private Sub cmdInsert_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdInsert.MouseUp
        Try
            Me.mnuSubInsert.Show(Me.cmdInsert, New Point(e.X, e.Y))
        Catch : End Try
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        Call MenuItem2_Click(sender, e)
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        Call mnuDatabase_Click(sender, e)
    End Sub

    Private Sub txtValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The list is rebuilt from the report's defaults each time it opens, so it always matches the
    ''' selected parameter. GetNthDefaultValue counts from 1. With no selection, SelectedItems(0)
    ''' throws and the list stays empty.
    ''' </summary>
    Private Sub txtValue_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.DropDown
        Try
            txtValue.Items.Clear()

            Dim nIndex As Object = lsvParameters.SelectedItems(0).Index

            For I As Integer = 1 To oRpt.ParameterFields(nIndex + 1).NumberOfDefaultValues
                txtValue.Items.Add(oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(I))
            Next
        Catch
        End Try
    End Sub

    Private Sub txtValue2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue2.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Same as txtValue_DropDown, for the upper-bound box of a range.
    ''' </summary>
    Private Sub txtValue2_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue2.DropDown
        Try
            txtValue2.Items.Clear()

            Dim nIndex As Object = lsvParameters.SelectedItems(0).Index

            For I As Integer = 1 To oRpt.ParameterFields(nIndex + 1).NumberOfDefaultValues
                txtValue2.Items.Add(oRpt.ParameterFields(nIndex + 1).GetNthDefaultValue(I))
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Skips only multi-value discrete parameters. Ranges and single values copy every edit
    ''' straight into sParValue2.
    ''' </summary>
    Private Sub txtValue2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue2.TextChanged
        If lsvParameters.SelectedItems.Count = 0 Then Return
        Try
            Dim index As Integer = lsvParameters.SelectedItems(0).Index

            If oRpt.ParameterFields(index + 1).EnableMultipleValues = False Or oRpt.ParameterFields(index + 1).DiscreteOrRangeKind <> CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                sParValue2(index) = Me.txtValue2.Text
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Keeps sParValue in step with the box, except for multi-value discrete lists, which cmdMulti
    ''' and cmdRem maintain. A bracketed value then locks the box and insert button and shows a
    ''' tooltip. Errors, such as a text change with no parameter selected, only beep.
    ''' </summary>
    Private Sub txtValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged
        Try
            Dim index As Integer = lsvParameters.SelectedItems(0).Index

            If oRpt.ParameterFields(index + 1).EnableMultipleValues = False Or oRpt.ParameterFields(index + 1).DiscreteOrRangeKind <> CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                sParValue(index) = Me.txtValue.Text
            End If

            If Me.txtValue.Text.StartsWith("[") And Me.txtValue.Text.EndsWith("]") Then
                Me.txtValue.Enabled = False
                Me.cmdInsert.Enabled = False

                ToolTip1.SetToolTip(txtValue, "This value is for the key parameter. It can only be modified by going to the appropriate screen")
            Else
                Me.txtValue.Enabled = True
                Me.cmdInsert.Enabled = True

                ToolTip1.SetToolTip(txtValue, String.Empty)
            End If
        Catch ex As Exception
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Ticking blanks the lower bound ("0" for number fields, "" otherwise), clears and disables
    ''' its include box, and disables chkUBound so both bounds cannot be open at once. Example: no
    ''' lower bound with upper included gives J = 101 and a range from 0 exclusive. Unticking
    ''' restores the include box and clears the value again.
    ''' </summary>
    Private Sub chkLBound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLBound.CheckedChanged
        Try
            Dim nIndex As Integer = lsvParameters.SelectedItems(0).Index

            If chkLBound.Checked = True Then
                If oRpt.ParameterFields.Item(nIndex + 1).ValueType = CRAXDRT.CRFieldValueType.crNumberField Then
                    txtValue.Text = 0
                Else
                    txtValue.Text = ""
                End If
                txtValue.Enabled = False
                chkLBoundInc.Checked = False
                chkLBoundInc.Enabled = False
                chkUBound.Enabled = False
            Else
                If oRpt.ParameterFields.Item(nIndex + 1).ValueType = CRAXDRT.CRFieldValueType.crNumberField Then
                    txtValue.Text = 0
                Else
                    txtValue.Text = ""
                End If
                txtValue.Enabled = True
                chkLBoundInc.Checked = True
                chkLBoundInc.Enabled = True
                chkUBound.Enabled = True
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Mirror of chkLBound_CheckedChanged for the upper bound: it acts on txtValue2 and
    ''' chkUBoundInc, and disables chkLBound while ticked.
    ''' </summary>
    Private Sub chkUBound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUBound.CheckedChanged
        Try
            Dim nIndex As Integer = lsvParameters.SelectedItems(0).Index

            If chkUBound.Checked = True Then
                If oRpt.ParameterFields.Item(nIndex + 1).ValueType = CRAXDRT.CRFieldValueType.crNumberField Then
                    txtValue2.Text = 0
                Else
                    txtValue2.Text = ""
                End If
                txtValue2.Enabled = False
                chkUBoundInc.Checked = False
                chkUBoundInc.Enabled = False
                chkLBound.Enabled = False
            Else
                If oRpt.ParameterFields.Item(nIndex + 1).ValueType = CRAXDRT.CRFieldValueType.crNumberField Then
                    txtValue2.Text = 0
                Else
                    txtValue2.Text = ""
                End If
                txtValue2.Enabled = True
                chkUBoundInc.Checked = True
                chkUBoundInc.Enabled = True
                chkLBound.Enabled = True
            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Adds the current entry, even an empty one, and rebuilds sParValue from the whole list with a
    ''' pipe after each item. For example, items "A" and "B" give "A|B|". The typed text stays in
    ''' the box.
    ''' </summary>
    Private Sub cmdMulti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMulti.Click
        Try
            Dim I As Integer
            Dim nIndex As Integer = lsvParameters.SelectedItems(0).Index

            Me.lsValues.Items.Add(Me.txtValue.Text)

            sParValue(nIndex) = ""

            With Me.lsValues.Items
                For I = 0 To .Count - 1
                    sParValue(nIndex) &= .Item(I) & "|"

                Next
            End With

        Catch : End Try
    End Sub

    ''' <summary>
    ''' ListBox Remove deletes the first item equal to the selection. With duplicates such as "A",
    ''' "A", the first copy goes. The pipe-joined string is then rebuilt from the items that remain.
    ''' </summary>
    Private Sub cmdRem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRem.Click
        If Me.lsValues.SelectedItems.Count = 0 Then Return

        Dim nIndex As Integer
        Dim I As Integer

        nIndex = Me.lsvParameters.SelectedItems(0).Index

        Me.lsValues.Items.Remove(Me.lsValues.SelectedItem)

        sParValue(nIndex) = ""

        With Me.lsValues.Items
            For I = 0 To .Count - 1
                sParValue(nIndex) &= .Item(I) & "|"
            Next
        End With

    End Sub
End Class
