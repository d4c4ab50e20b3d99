''' <summary>
''' Copies report output files into the application's Snapshots folder, records each copy in
''' SnapshotsAttr, deletes copies older than the per-report day count joined from ReportSnapshots,
''' and reruns a report against a chosen copy. _CreateSnapshot marks each copy by inserting a braced
''' id into its name, and _ExecuteSnapshot depends on that brace pair to recover the original name.
''' All three methods reach the database through the shared oData instance.
''' </summary>
Public Class clsMarsSnapshots
    Private oData As New clsMarsData

    ''' <summary>
    ''' Copies only when _IsDuplicate reports True for this ReportID in ReportSnapshots; otherwise
    ''' returns True having done nothing.
    ''' </summary>
    Public Function _CreateSnapshot(ByVal nReportID As Int32, ByVal sPath As String, Optional ByVal HTMLPath As String = "") As Boolean
        'create a new snapshot file
        'rowid, reportid, snappath, datecreated

        Dim SQL As String
        Dim sCols As String
        Dim sVals As String
        Dim Ok As Boolean
        Dim SnapFolder As String
        Dim sFileName As String
        Dim lsnapID As String = "{" & oData._CreateDataID() & "}"

        If oData._IsDuplicate("ReportSnapshots", "ReportID", nReportID) = True Then

            sCols = "AttrID,ReportID,SnapPath,DateCreated"

            Dim StartPos As Int32
            Dim oFile As String

            Try
                SnapFolder = sAppPath & "Snapshots\"

                If System.IO.Directory.Exists(SnapFolder) = False Then
                    System.IO.Directory.CreateDirectory(SnapFolder)
                End If

                sFileName = ExtractFileName(sPath)

                StartPos = sFileName.IndexOf(".")

                ' The braced id goes before the first dot: "Sales.pdf" becomes "Sales{id}.pdf",
                ' "a.b.pdf" becomes "a{id}.b.pdf"; a name with no dot gives -1, Insert throws, and
                ' the method returns False.
                sFileName = sFileName.Insert(StartPos, lsnapID)

                SnapFolder = SnapFolder & sFileName

                ' No overwrite flag, so an existing file of that name throws and the method
                ' returns False.
                System.IO.File.Copy(sPath, SnapFolder)

                If HTMLPath.Length > 0 Then
                    For Each oFile In System.IO.Directory.GetFiles(HTMLPath)
                        If oFile.EndsWith(".htm") = False Then
                            System.IO.File.Copy(oFile, GetDirectory(SnapFolder) & ExtractFileName(oFile), True)
                        End If
                    Next
                End If

                ' AttrID comes from a second _CreateDataID call, so it differs from the id placed
                ' in the file name.
                sVals = oData._CreateDataID() & "," & nReportID & "" & ",'" & SQLPrepare(SnapFolder) & "','" & ConDateTime(Date.Now) & "'"

                SQL = "INSERT INTO SnapshotsAttr (" & sCols & ") VALUES (" & sVals & ")"

                Ok = oData._WriteData(SQL)

            Catch ex As Exception
                Ok = False
            End Try

            Return Ok
        Else
            Return True
        End If
    End Function

    Public Sub _ClearSnapshots()
        'check the snapshots and clear those that are older than the specified timeframe
        'rowid, reportid, snappath, datecreated

        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim snapPath As String
        Dim snapDate As Date
        Dim ID As Integer
        Dim keepID As Integer
        Dim currentID As Integer
        Dim dayDiff As Integer
        Dim sValChar As String

        If gConType = "DAT" Then
            sValChar = "'d'"
        Else
            sValChar = "d"
        End If

        SQL = "SELECT * FROM ReportSnapshots r INNER JOIN " & _
        "SnapshotsAttr s ON r.ReportID = s.ReportID"

        oRs = oData._GetData(SQL)

        Try
            Do While oRs.EOF = False
                keepID = oRs("keepsnap").Value
                currentID = oRs("reportid").Value
                snapPath = oRs("snappath").Value
                snapDate = oRs("datecreated").Value
                ID = oRs("attrid").Value

                ' Counts calendar days between dates only, so a copy made at 23:59 is one day old
                ' at 00:01; a keepsnap of 0 removes every copy on each run.
                dayDiff = DateDiff(DateInterval.Day, snapDate.Date, Now.Date)

                If dayDiff >= keepID Then
                    SQL = "DELETE FROM SnapShotsAttr WHERE AttrID =" & ID

                    ' The row is deleted before the file, and a failed file delete is ignored, so
                    ' the row can go while the file stays.
                    oData._WriteData(SQL, True)

                    Try
                        IO.File.Delete(snapPath)
                    Catch : End Try
                End If

                oRs.MoveNext()
            Loop

            oRs.Close()
        Catch ex As Exception
            Try
                oRs.Close()
            Catch : End Try
        End Try


    End Sub

    ''' <summary>
    ''' Strips the braced id to recover the original name, e.g. "...\Sales{id}.pdf" gives
    ''' "Sales.pdf", copies the snapshot under that name into the TempFolder registry path (default
    ''' sAppPath &amp; "Output\") and runs the report against it. Returns True only after a
    ''' successful run; a path without braces throws and returns False.
    ''' </summary>
    Public Function _ExecuteSnapshot(ByVal nReportID As Integer, ByVal sPath As String) As Boolean
        Dim x, y As Integer
        Dim sName As String
        Dim oUI As New clsMarsUI
        Try

            y = sPath.IndexOf("{")
            x = sPath.IndexOf("}")

            sName = sPath.Substring(y, x - y) & "}"

            Dim newPath As String = sPath.Replace(sName, String.Empty)

            Dim lsAppDataPath As String = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, sKey, "TempFolder", sAppPath & "Output\")

            If lsAppDataPath.EndsWith("\") = False Then lsAppDataPath &= "\"

            newPath = ExtractFileName(newPath)


            ' File.Copy will not overwrite, so a leftover copy from an earlier run is removed
            ' first.
            If IO.File.Exists(lsAppDataPath & newPath) Then IO.File.Delete(lsAppDataPath & newPath)

            IO.File.Copy(sPath, lsAppDataPath & newPath)

            Dim oReport As New clsMarsReport

            If oReport._RunSingleSchedule(nReportID, , True, lsAppDataPath & newPath) = True Then
                MessageBox.Show("Snapshot executed successfully", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                _ExecuteSnapshot = True
            Else
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, _
                    "")
            End If
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "clsMarsSnapshots._ExecuteSnapshot", _GetLineNumber(ex.StackTrace))
        End Try
    End Function
End Class
