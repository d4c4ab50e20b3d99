' Checks report export, preview and the key-parameter dialog against reports built from inline
' text in each test's own database folder. Open writes the lines as a .rpt file and opens it
' through the CRAXDRT application. Each case builds its report from lines such as title, row and
' parameter. The tests then compare the paths returned, the {skip} and {error} markers, and the
' values read back from forms.
Imports System.IO
Imports crd5

''' <summary>
''' clsMarsReport._ProcessReport: the export of an open report to a destination's format, skipped
''' for a blank report the blank-report alert holds back, and "{error}" when the export fails.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Each call gives a fresh report object. Reusing a name overwrites the earlier file, as the
    ''' blank-report test does with "empty".
    ''' </summary>
    Shared Function Open(ByVal db As TestDatabase, ByVal name As String, ByVal lines As String) As CRAXDRT.Report
        Dim file As String = Path.Combine(db.Folder, name & ".rpt")
        IO.File.WriteAllText(file, lines)
        Return New CRAXDRT.Application().OpenReport(file)
    End Function

    <Fact>
    Public Sub ABlankReportIsSkippedUnlessItsAlertSendsTheReportToo()
        Using db As New TestDatabase
            db.Execute("INSERT INTO BlankReportAlert (BlankID, ReportID, PackID, Type, [To], Subject, Msg) VALUES (1, 20, 0, 'Ignore', '', '', '')")
            Dim report As New clsMarsReport
            Dim target As String = Path.Combine(db.Folder, "Sales")

            ' The alert row for report 20 has type Ignore, so a report with a title and no rows
            ' gives {skip} instead of a path.
            Assert.Equal("{skip}", report._ProcessReport("Acrobat Format (*.pdf)", Open(db, "empty", "title: Sales"), "_1", 20, target, nDestinationID:=5))

            ' The suffix is added to the target, so the PDF is written to Sales_2.pdf in the test
            ' folder.
            Dim made As String = report._ProcessReport("Acrobat Format (*.pdf)", Open(db, "full", "title: Sales" & vbLf & "row: 1 | North | 10.5"), "_2", 20, target, nDestinationID:=5)
            Assert.Equal(target & "_2.pdf", made)
            Assert.True(File.Exists(made))

            ' With the alert switched to AlertandReport, the blank report is exported anyway, here
            ' as CSV.
            db.Execute("UPDATE BlankReportAlert SET Type = 'AlertandReport'")
            Assert.Equal(target & "_3.csv", report._ProcessReport("CSV (*.csv)", Open(db, "empty", "title: Sales"), "_3", 20, target, nDestinationID:=5))
        End Using
    End Sub

    <Fact>
    Public Sub AFailedExportGivesErrorWithTheReason()
        Using db As New TestDatabase
            Dim report As New clsMarsReport

            ' The target's folder is never created, so the export fails, and the package name
            ' starts the error description.
            Dim made As String = report._ProcessReport("Acrobat Format (*.pdf)", Open(db, "full", "title: Sales" & vbLf & "row: 1 | North | 10.5"), "", 20, Path.Combine(db.Folder, "missing", "Sales"), sPackageName:="Daily")

            Assert.Equal("{error}", made)
            Assert.StartsWith("Daily: ", CStr(TestDatabase.GetGlobal("gErrorDesc")))
        End Using
    End Sub
    <Fact>
    Public Sub PreviewKeepsTheSavedValuesOfAReportThatUsesItsSavedData()
        Using db As New TestDatabase
            Open(db, "sales", "title: Sales" & vbLf & "parameter: Region | string" & vbLf & "value: Region | North")
            ' The stored parameter says South while the report file's own value is North. With
            ' UseSavedData = 1, the preview must keep North.
            db.Execute("INSERT INTO ReportAttr (ReportID, ReportTitle, CachePath, Dynamic, UseLogin, UseSavedData) VALUES (20, 'Sales', '" & Path.Combine(db.Folder, "sales.rpt") & "', 0, 0, 1);" &
                "INSERT INTO ReportParameter (ParID, ReportID, ParName, ParValue, ParType) VALUES (1, 20, 'Region', 'South', 0)")
            TestDatabase.SetGlobal("oApp", New CRAXDRT.Application)

            Call New clsMarsReport()._ViewReport(20)

            Dim preview As frmPreview = Application.OpenForms.OfType(Of frmPreview).Single
            Assert.Equal("North", TaskTests.Part(Of CRAXDRT.Report)(preview, "oCrystal").ParameterFields(1).Value)
            preview.Close()
        End Using
    End Sub

    <Fact>
    Public Sub KeyParameterOffersTheReportsDefaultValues()
        Using db As New TestDatabase
            ' Only Region's defaults, North and South, should be offered, not Year's value.
            Dim rpt As CRAXDRT.Report = Open(db, "sales", "title: Sales" & vbLf & "parameter: Region | string | discrete | single | North; South" & vbLf & "parameter: Year | number | discrete | single | 2025")
            Dim offered As String() = Nothing
            Dim ask As New frmKeyParameter
            ' An OK with an empty value comes first. The result South shows that the answer taken
            ' is the second item, picked afterwards.
            AddHandler ask.Shown, Sub()
                                      Dim values As ComboBox = TaskTests.Part(Of ComboBox)(ask, "cmbValue")
                                      offered = values.Items.Cast(Of Object).Select(Function(v) CStr(v)).ToArray
                                      values.Text = ""
                                      TaskTests.Part(Of Button)(ask, "cmdOK").PerformClick()
                                      values.SelectedIndex = 1
                                      TaskTests.Part(Of Button)(ask, "cmdOK").PerformClick()
                                  End Sub

            Assert.Equal("South", ask._GetParameterValue(rpt, "Region", "North"))
            Assert.Equal({"North", "South"}, offered)
        End Using
    End Sub
End Class
