Imports ADODB
Imports System.Windows.Forms

Partial Public Class clsMain

    ''' <summary>
    ''' Each version 4 single schedule (a ReportAttr row outside any package) becomes a version 5
    ''' report with a new ReportID in the same folder, former desktop reports going into the import
    ''' folder, together with its parameters, destinations, schedule and custom tasks. The report
    ''' password is stored encrypted, as version 5 keeps it.
    ''' </summary>
    Sub _MoveSingles()
        Dim Scount, count As Int32
        Dim ReportID, ScheduleID, ParentID As Int32
        Dim oRS As New ADODB.Recordset

        Try
            lsv.Items.Clear()
            _Status("Importing single schedules...")
            Application.DoEvents()

            ' Static cursor so that RecordCount is valid for the progress percentage.
            oRS.Open("SELECT * FROM ReportAttr WHERE PackID = 0", ocrd4, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Scount = oRS.RecordCount

            Do While oRS.EOF = False
                count += 1
                ReportID = _CreateDataID()

                pb.Value = (count / Scount) * 100

                o.Text = "Schedule " & count & " of " & Scount

                ParentID = oRS("parent").Value
                If ParentID = 0 Then ParentID = _CreateMainFolder()

                _CopyRow("ReportAttr", oRS, "ReportID", ReportID, "PackID", 0, "Parent", ParentID, _
                "RptPassword", _EncryptDBValue(oRS("rptpassword").Value))
                _CopyRows("ReportParameter", "ReportID", oRS("reportid").Value, "ParID", "ReportID", ReportID)
                _CopyRows("DestinationAttr", "ReportID", oRS("reportid").Value, "DestinationID", "ReportID", ReportID, "PackID", 0)
                ScheduleID = _CopyRows("ScheduleAttr", "ReportID", oRS("reportid").Value, "ScheduleID", "ReportID", ReportID, "PackID", 0, "AutoID", 0)

                _MoveTasks("Single", oRS("reportid").Value, ScheduleID, lsv)

                oRS.MoveNext()
            Loop
            oRS.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & Err.Number & vbCrLf & _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' The first error stops the import; only the schedule that failed is removed.
            _Query(ocrd5, "DELETE FROM ReportAttr WHERE ReportID = ?", ReportID)
            _Query(ocrd5, "DELETE FROM ReportParameter WHERE ReportID = ?", ReportID)
            _Query(ocrd5, "DELETE FROM DestinationAttr WHERE ReportID = ?", ReportID)
            _Query(ocrd5, "DELETE FROM ScheduleAttr WHERE ReportID = ?", ReportID)
        End Try
    End Sub

    ''' <summary>
    ''' Each version 4 package becomes a version 5 package with a new PackID in the same folder
    ''' (desktop packages go into the import folder). Its reports follow with new ReportIDs and
    ''' their package settings and parameters; its destinations, schedule and custom tasks hang on
    ''' the new package.
    ''' </summary>
    Sub _MovePackages(ByVal crd4path As String, ByVal crd5path As String, ByVal lsv As ListBox)
        Dim Scount, count As Int32
        Dim PackID, ReportID, ScheduleID, ParentID As Int32
        Dim oRS As New ADODB.Recordset
        Dim oReports As ADODB.Recordset

        Try
            lsv.Items.Clear()
            _Status("Importing package schedules...")
            Application.DoEvents()

            oRS.Open("SELECT * FROM PackageAttr", ocrd4, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            Scount = oRS.RecordCount

            Do While oRS.EOF = False
                count += 1
                PackID = _CreateDataID()

                pb.Value = (count / Scount) * 100

                o.Text = "Package " & count & " of " & Scount

                ParentID = oRS("parent").Value
                If ParentID = 0 Then ParentID = _CreateMainFolder()

                _CopyRow("PackageAttr", oRS, "PackID", PackID, "Parent", ParentID)

                oReports = _Query(ocrd4, "SELECT * FROM ReportAttr WHERE PackID = ?", oRS("packid").Value)

                Do While oReports.EOF = False
                    ReportID = _CreateDataID()

                    _CopyRow("ReportAttr", oReports, "ReportID", ReportID, "PackID", PackID, "Parent", 0, _
                    "RptPassword", _EncryptDBValue(oReports("rptpassword").Value))
                    _CopyRows("PackagedReportAttr", "ReportID", oReports("reportid").Value, "AttrID", "ReportID", ReportID, "PackID", PackID)
                    _CopyRows("ReportParameter", "ReportID", oReports("reportid").Value, "ParID", "ReportID", ReportID)

                    oReports.MoveNext()
                Loop
                oReports.Close()

                _CopyRows("DestinationAttr", "PackID", oRS("packid").Value, "DestinationID", "ReportID", 0, "PackID", PackID)
                ScheduleID = _CopyRows("ScheduleAttr", "PackID", oRS("packid").Value, "ScheduleID", "ReportID", 0, "PackID", PackID, "AutoID", 0)

                _MoveTasks("Package", oRS("packid").Value, ScheduleID, lsv)

                oRS.MoveNext()
            Loop
            oRS.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & Err.Number & vbCrLf & _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)

            ' The first error stops the import; only the package that failed is removed.
            _Query(ocrd5, "DELETE FROM ReportParameter WHERE ReportID IN (SELECT ReportID FROM ReportAttr WHERE PackID = ?)", PackID)
            _Query(ocrd5, "DELETE FROM PackagedReportAttr WHERE PackID = ?", PackID)
            _Query(ocrd5, "DELETE FROM ReportAttr WHERE PackID = ?", PackID)
            _Query(ocrd5, "DELETE FROM DestinationAttr WHERE PackID = ?", PackID)
            _Query(ocrd5, "DELETE FROM ScheduleAttr WHERE PackID = ?", PackID)
            _Query(ocrd5, "DELETE FROM PackageAttr WHERE PackID = ?", PackID)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every version 4 row of sTable whose sKey column holds OldID, giving each a fresh ID
    ''' in sIDCol and the values of oSet; returns the last new ID, or 0 when there was no row.
    ''' </summary>
    Function _CopyRows(ByVal sTable As String, ByVal sKey As String, ByVal OldID As Int32, ByVal sIDCol As String, ByVal ParamArray oSet() As Object) As Int32
        Dim nID As Int32 = 0
        Dim oRS As ADODB.Recordset = _Query(ocrd4, "SELECT * FROM " & sTable & " WHERE " & sKey & " = ?", OldID)

        Do While oRS.EOF = False
            nID = _CreateDataID()

            Dim oAll As New ArrayList(oSet)
            oAll.InsertRange(0, New Object() {sIDCol, nID})
            _CopyRow(sTable, oRS, oAll.ToArray)

            oRS.MoveNext()
        Loop
        oRS.Close()

        Return nID
    End Function

    ''' <summary>
    ''' Inserts the current version 4 row of oRS into sTable of version 5 with every column both
    ''' tables hold; oSet gives column names and the values that replace the old ones. Dates are
    ''' written as the 'yyyy-MM-dd HH:mm:ss' text version 5 keeps.
    ''' </summary>
    Sub _CopyRow(ByVal sTable As String, ByVal oRS As ADODB.Recordset, ByVal ParamArray oSet() As Object)
        Dim oNew As New ADODB.Recordset
        Dim oVals As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim sMarks As String = ""
        Dim i As Integer

        oNew.Open("SELECT * FROM " & sTable & " WHERE 0 = 1", ocrd5, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        For Each oCol As ADODB.Field In oNew.Fields
            For Each oField As ADODB.Field In oRS.Fields
                If String.Compare(oCol.Name, oField.Name, True) = 0 Then oVals(oCol.Name) = oField.Value
            Next
        Next
        oNew.Close()

        For i = 0 To oSet.Length - 1 Step 2
            oVals(oSet(i)) = oSet(i + 1)
        Next

        For Each sCol As String In New List(Of String)(oVals.Keys)
            If TypeOf oVals(sCol) Is Date Then oVals(sCol) = CType(oVals(sCol), Date).ToString("yyyy-MM-dd HH:mm:ss")
            sMarks &= ",?"
        Next

        _Query(ocrd5, "INSERT INTO " & sTable & " (" & String.Join(",", oVals.Keys) & ") VALUES (" & sMarks.Substring(1) & ")", _
        New List(Of Object)(oVals.Values).ToArray)
    End Sub

    ''' <summary>
    ''' Runs SQL on oCon with its ? placeholders taking oVals in order, and returns the rows.
    ''' </summary>
    Function _Query(ByVal oCon As ADODB.Connection, ByVal SQL As String, ByVal ParamArray oVals() As Object) As ADODB.Recordset
        Dim oCmd As New ADODB.Command

        oCmd.ActiveConnection = oCon
        oCmd.CommandText = SQL

        For Each oVal As Object In oVals
            oCmd.Parameters.Append(oCmd.CreateParameter(, , , , oVal))
        Next

        Return oCmd.Execute()
    End Function
End Class
