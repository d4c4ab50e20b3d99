Imports Microsoft.Win32
Imports ADODB
Imports System.IO
Partial Public Class clsMarsData
    Dim oRs As ADODB.Recordset
    Dim sPath As String
    Private Function _TestConnection()
        Return Nothing
    End Function
    ''' <summary>
    ''' Opens a read-only recordset on the shared connection gCon, which _OpenMainDataConnection has
    ''' to open first. On any failure the message goes to the console and the function ends without
    ''' a Return, so the caller gets Nothing. Callers such as _CopyRow and _UpdatePackOrder test for
    ''' that.
    ''' </summary>
    Function _GetData(ByVal sQuery As String, Optional ByVal oCursorType As ADODB.CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly) As ADODB.Recordset
        Dim oRs As New ADODB.Recordset

        Try
            If gConType <> "DAT" And RunEditor = True Then _TestConnection()
            ' For every connection type other than DAT, the cursor is forced to static whatever
            ' oCursorType the caller passed. The forward-only default therefore applies only to the DAT
            ' file.
            If gConType <> "DAT" Then oCursorType = ADODB.CursorTypeEnum.adOpenStatic

            oRs.Open(sQuery, gCon, oCursorType, LockTypeEnum.adLockReadOnly)

            Return oRs
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Runs one action statement on the shared connection gCon and returns True when it ran. On a
    ''' failure the error goes to _ErrorHandle when ShowError is set, and False is returned. With
    ''' Retry set, a failing statement is tried up to five times a second apart first, for the
    ''' scheduler's writes that other crd5 processes may meet on the same database.
    ''' </summary>
    Function _WriteData(ByVal sQuery As String, Optional ByVal ShowError As Boolean = True, Optional ByVal Retry As Boolean = False) As Boolean
        Dim nTry As Integer = 0

        Do
            Try
                gCon.Execute(sQuery)

                Return True
            Catch ex As Exception
                nTry += 1

                If Retry = False Or nTry >= 5 Then
                    If ShowError = True Then
                        _ErrorHandle(ex.Message, Err.Number, "clsMarsData._WriteData", _GetLineNumber(ex.StackTrace), sQuery)
                    End If

                    Return False
                End If

                Threading.Thread.Sleep(1000)
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Sets only its own ByVal copy of the reference to Nothing, so the caller's variable still
    ''' refers to the same recordset.
    ''' </summary>
    Function _DisposeRecordset(ByVal oRs As ADODB.Recordset)
        On Error Resume Next

        oRs = Nothing
    End Function

    ''' <summary>
    ''' sCols and sVals are pasted in as ready SQL, so the caller must already have quoted and
    ''' escaped any string values, and both lists must line up. For example "Folders",
    ''' "FolderID,FolderName", "5,'Reports'" gives INSERT INTO Folders (FolderID,FolderName) VALUES
    ''' (5,'Reports').
    ''' </summary>
    Function _InsertData(ByVal sTable As String, ByVal sCols As String, ByVal sVals As String, Optional ByVal ShowError As Boolean = True) As Boolean
        Dim sSQL As String

        sSQL = "INSERT INTO " & sTable & " (" & sCols & ") VALUES (" & sVals & ")"

        Return Me._WriteData(sSQL, ShowError, False)
    End Function

    ''' <summary>
    ''' Reads the connection type and string from the LocalMachine registry key sKey, with DAT as
    ''' the default type. For DAT, the live database file beside the executable is created once by
    ''' copying the template file and is never overwritten afterwards. For LOCAL, a failed test open
    ''' starts an external helper with the argument cdb and waits for it. Any other type does
    ''' nothing here.
    ''' </summary>
    Public Sub _CreateDB()
        Dim sCon As String
        Dim sType As String
        Dim oUI As New clsMarsUI
        Dim oCon As ADODB.Connection
        Dim ex As Exception

        sType = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ConType", "DAT")
        sCon = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ConString", "")

        If sType = "DAT" Then
            ' The path is lowercased before Replace, so the match ignores the executable's casing.
            ' If the executable has another name, Replace leaves the path unchanged, File.Exists
            ' finds the executable itself and no copy is made.
            If File.Exists(System.Windows.Forms.Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat")) = False Then
                File.Copy(System.Windows.Forms.Application.ExecutablePath.ToLower.Replace("crd5.exe", "crd.dat"), System.Windows.Forms.Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat"))
            End If

        ElseIf sType = "LOCAL" Then
            oCon = New ADODB.Connection

            Try
                ' The open serves only as a test; an exception here is what starts the helper
                ' below.
                oCon.Open(sCon)
                oCon.Close()
            Catch ex

                Dim oProcess As New Process

                oProcess.StartInfo.FileName = Application.StartupPath & IO.Path.DirectorySeparatorChar & "nineorten.exe"
                oProcess.StartInfo.Arguments = "cdb"
                oProcess.Start()
                ' WaitForExit blocks this thread until the helper ends, so the caller continues
                ' only after the helper has finished.
                oProcess.WaitForExit()

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Deletes ScheduleHistory and EmailLog rows older than retention periods read from the
    ''' registry, each defaulting to 14 days. On Error Resume Next lets a failed read or delete fall
    ''' through to the next step, so one bad statement does not stop the rest.
    ''' </summary>
    Sub _ClearHistory()
        On Error Resume Next

        Dim sSQL As String
        Dim nUIKeep As Integer
        Dim oUI As New clsMarsUI
        Dim sFormat As String

        nUIKeep = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepSingle", 14)

        ' DATEDIFF takes the interval as a quoted string on the DAT database and as a bare keyword
        ' otherwise, so the same statement text needs two forms of its first argument.
        If gConType = "DAT" Then
            sFormat = "'d'"
        Else
            sFormat = ("d")
        End If

        ' [CurrentDate] is a placeholder swapped for Now() or GetDate() below. With the default
        ' 14, a row entered 15 days ago gives DATEDIFF 15 and is removed, while one entered 14
        ' days ago gives 14 and stays. Only rows with PackID and AutoID both equal to 0 match,
        ' since NULL in either column never equals 0.
        sSQL = "DELETE FROM ScheduleHistory WHERE PackID = 0 AND AutoID = 0 AND DATEDIFF(" & sFormat & ", EntryDate, [CurrentDate]) > " & nUIKeep

        If gConType = "DAT" Then
            sSQL = sSQL.Replace("[CurrentDate]", "Now()")
        Else
            sSQL = sSQL.Replace("[CurrentDate]", "GetDate()")
        End If

        _WriteData(sSQL, False, False)

        nUIKeep = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepPackage", 14)
        ' Rows with PackID > 0 use the KeepPackage period instead, so the KeepSingle setting does
        ' not affect them.
        sSQL = "DELETE FROM ScheduleHistory WHERE PackID > 0 AND DATEDIFF(" & sFormat & ", EntryDate, [CurrentDate]) > " & nUIKeep

        If gConType = "DAT" Then
            sSQL = sSQL.Replace("[CurrentDate]", "Now()")
        Else
            sSQL = sSQL.Replace("[CurrentDate]", "GetDate()")
        End If

        _WriteData(sSQL, False, False)

        nUIKeep = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepAuto", 14)

        ' Rows with AutoID > 0 are kept for the KeepAuto period.
        sSQL = "DELETE FROM ScheduleHistory WHERE AutoID > 0 AND DATEDIFF(" & sFormat & ", EntryDate, [CurrentDate]) > " & nUIKeep

        If gConType = "DAT" Then
            sSQL = sSQL.Replace("[CurrentDate]", "Now()")
        Else
            sSQL = sSQL.Replace("[CurrentDate]", "GetDate()")
        End If

        _WriteData(sSQL, False, False)

        nUIKeep = oUI._ReadRegistry(Registry.LocalMachine, sKey, "KeepLogs", 14)

        ' EmailLog is aged by DateSent rather than EntryDate and uses the KeepLogs period.
        sSQL = "DELETE FROM EmailLog WHERE DATEDIFF(" & sFormat & ", DateSent, [CurrentDate]) > " & nUIKeep

        If gConType = "DAT" Then
            sSQL = sSQL.Replace("[CurrentDate]", "Now()")
        Else
            sSQL = sSQL.Replace("[CurrentDate]", "GetDate()")
        End If

        _WriteData(sSQL, False, False)

    End Sub

    ''' <summary>
    ''' Removes rows keyed to 99999 across the schedule tables, turns NULL PackID and Dynamic values
    ''' in ReportAttr into 0, and deletes two named files from the TEMP folder. Every _WriteData
    ''' call passes False for ShowError, and On Error Resume Next skips any failure, so a missing
    ''' table or column does not stop the later statements.
    ''' </summary>
    Sub _CleanDB()
        On Error Resume Next
        Dim sVal As String

        With Me

            ._WriteData("DELETE FROM ReportAttr WHERE PackID = 99999", False, False)
            ' The PGPAttr deletes find their rows through DestinationAttr, so they have to run
            ' before the DestinationAttr rows for 99999 are deleted below. In the other order the
            ' subqueries would match nothing and the PGPAttr rows would remain.
            ._WriteData("DELETE FROM PGPAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE ReportID = 99999)", False, False)
            ._WriteData("DELETE FROM PGPAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE PackID = 99999)", False, False)
            ._WriteData("DELETE FROM ReportParameter WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM Tasks WHERE ScheduleID = 99999", False, False)
            ._WriteData("DELETE FROM DestinationAttr WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM DestinationAttr WHERE PackID = 99999", False, False)
            ._WriteData("DELETE FROM PrinterAttr WHERE DestinationID = 99999", False, False)
            ._WriteData("DELETE FROM ScheduleOptions WHERE ScheduleID = 99999", False, False)
            ._WriteData("DELETE FROM DynamicAttr WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM DynamicLink WHERE ReportID = 99999", False, False)
            ' NULL never compares equal to 0 in SQL, so these updates make rows that had no value
            ' match later tests such as PackID = 0.
            ._WriteData("UPDATE ReportAttr SET PackID = 0 WHERE PackID IS NULL", False, False)
            ._WriteData("UPDATE ReportAttr SET Dynamic = 0 WHERE Dynamic IS NULL", False, False)
            ._WriteData("DELETE FROM PackagedReportAttr WHERE PackID = 99999", False, False)
            ._WriteData("DELETE FROM ReportOptions WHERE DestinationID = 99999 AND ReportID = 99999", False, False)
            ._WriteData("DELETE FROM SubReportParameters WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM SubReportParameters WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM PackageOptions WHERE PackID = 99999", False, False)
            ._WriteData("DELETE FROM BurstingAttr WHERE DestinationID = 99999", False, False)
            ._WriteData("DELETE FROM BurstAttr WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM ReportTable WHERE ReportID = 99999", False, False)
            ._WriteData("DELETE FROM SubReportTable WHERE ReportID = 99999", False, False)


            sVal = Environment.GetEnvironmentVariable("TEMP")

            ' File.Delete does nothing when the file is absent, and On Error Resume Next passes
            ' over any other error.
            File.Delete(sVal & "\" & "dotnetfx.exe")
            File.Delete(sVal & "\" & "installer.exe")

        End With
    End Sub

    ''' <summary>
    ''' Fills the combo with "&lt;New&gt;" first, followed by every value name under the
    ''' machine-wide ODBC data sources key, which are the system DSN names. If the key is absent,
    ''' OpenSubKey returns Nothing and the loop throws to the caller, after the combo has already
    ''' been cleared and given "&lt;New&gt;".
    ''' </summary>
    Sub _GetDsns(ByVal oCombo As ComboBox)
        Dim oReg As Microsoft.Win32.RegistryKey
        Dim sVal As String

        oReg = Registry.LocalMachine.OpenSubKey("Software\ODBC\ODBC.INI\ODBC Data Sources")

        With oCombo
            .Items.Clear()
            .Items.Add("<New>")

            For Each sVal In oReg.GetValueNames
                .Items.Add(sVal)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Lists stored procedures for an ODBC source through the ADOX catalogue. The combo is cleared
    ''' before the connection opens, so a failed open leaves it empty and a failure part way through
    ''' leaves the names read so far. Errors go to _ErrorHandle with the method name and a line
    ''' number taken from the stack trace.
    ''' </summary>
    Sub _GetStoredProcedures(ByVal oCombo As Windows.Forms.ComboBox, ByVal sDSN As String, Optional ByVal sUserID As String = "", Optional ByVal sPassword As String = "")
        Try
            Dim oCat As New ADOX.Catalog
            Dim oCon As New ADODB.Connection
            Dim I As Integer

            Dim sProcedure As String

            oCombo.Items.Clear()

            oCon.Open(sDSN, sUserID, sPassword)

            oCat.ActiveConnection = oCon

            For I = 0 To oCat.Procedures.Count - 1

                sProcedure = oCat.Procedures.Item(I).Name

                ' A ";n" suffix is cut off, so "usp_Sales;1" becomes "usp_Sales". IndexOf > 0
                ' leaves a name that starts with ";" as it is.
                If sProcedure.IndexOf(";") > 0 Then
                    sProcedure = sProcedure.Split(";")(0)
                End If

                oCombo.Items.Add(sProcedure)
            Next

            oCon.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
            Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the tables reachable through a connection string. A source counts as Excel when its
    ''' connection string contains "excel" in any case. Excel sources list both TABLE and SYSTEM
    ''' TABLE entries; all others list only TABLE, which leaves views and other catalogue types out.
    ''' </summary>
    Sub _GetTables(ByVal oCombo As ComboBox, ByVal sCon As String)
        Try
            Dim oTable As New ADOX.Table
            Dim oCol As New ADOX.Column
            Dim oCat As New ADOX.Catalog
            Dim oCon As New ADODB.Connection
            Dim sType As String
            Dim isExcel As Boolean = False

            oCombo.Items.Clear()

            With oCon
                .Open(sCon)

                Try
                    ' If the provider will not report its connection string, sType is empty and
                    ' the source is treated as non-Excel.
                    sType = .ConnectionString
                Catch
                    sType = String.Empty
                End Try

            End With

            If sType.ToLower.IndexOf("excel") > -1 Then isExcel = True


            oCat.ActiveConnection = oCon

            Dim sName As String

            For Each oTable In oCat.Tables
                If isExcel = True Then
                    If oTable.Type = "TABLE" Or oTable.Type = "SYSTEM TABLE" Then
                        ' InStr returns a position, so a nonzero result for "$" counts as True in
                        ' the Or. Names with a space or "$" are bracketed, e.g. Sheet1$ becomes
                        ' [Sheet1$], so they can be pasted straight into SQL. _GetColumns brackets
                        ' the same way so that the chosen name compares equal there.
                        If InStr(1, oTable.Name, " ") > 0 Or InStr(1, oTable.Name, "$") Then
                            sName = "[" & oTable.Name & "]"
                        Else
                            sName = oTable.Name
                        End If

                        oCombo.Items.Add(sName)
                    End If
                Else
                    If oTable.Type = "TABLE" Then

                        If InStr(1, oTable.Name, " ") > 0 Or InStr(1, oTable.Name, "$") Then
                            sName = "[" & oTable.Name & "]"
                        Else
                            sName = oTable.Name
                        End If

                        oCombo.Items.Add(sName)
                    End If
                End If

            Next

            oTable = Nothing
            oCol = Nothing
            oCat = Nothing
            oCon.Close()
            oCon = Nothing
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
            Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same listing rules as the connection-string overload but opens the connection with
    ''' a DSN, user ID and password. A change to the filter or bracketing has to be made in both
    ''' bodies to keep their lists identical.
    ''' </summary>
    Sub _GetTables(ByVal oCombo As ComboBox, ByVal sDSN As String, ByVal sUserID As String, ByVal sPassword As String)
        Try
            Dim oTable As New ADOX.Table
            Dim oCol As New ADOX.Column
            Dim oCat As New ADOX.Catalog
            Dim oCon As New ADODB.Connection
            Dim sType As String
            Dim isExcel As Boolean = False

            oCombo.Items.Clear()

            With oCon
                .Open(sDSN, sUserID, sPassword)

                Try
                    sType = .ConnectionString
                Catch
                    sType = String.Empty
                End Try

            End With

            If sType.ToLower.IndexOf("excel") > -1 Then isExcel = True

            oCat.ActiveConnection = oCon

            Dim sName As String

            For Each oTable In oCat.Tables

                If isExcel = True Then
                    If oTable.Type = "TABLE" Or _
                    oTable.Type = "SYSTEM TABLE" Then
                        If InStr(1, oTable.Name, " ") > 0 Or InStr(1, oTable.Name, "$") Then
                            sName = "[" & oTable.Name & "]"
                        Else
                            sName = oTable.Name
                        End If

                        oCombo.Items.Add(sName)
                    End If
                Else

                    If oTable.Type = "TABLE" Then
                        If InStr(1, oTable.Name, " ") > 0 Or InStr(1, oTable.Name, "$") Then
                            sName = "[" & oTable.Name & "]"
                        Else
                            sName = oTable.Name
                        End If

                        oCombo.Items.Add(sName)

                    End If
                End If

            Next

            oTable = Nothing
            oCol = Nothing
            oCat = Nothing
            oCon.Close()
            oCon = Nothing
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
            Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the combo with clsMyList items, each holding a column name and its ADOX type, for the
    ''' table whose name matches sTable. Every table in the catalogue is visited and its name is
    ''' bracketed as in _GetTables before an exact, case-sensitive comparison, so sTable should be
    ''' an entry taken from that list.
    ''' </summary>
    Sub _GetColumns(ByVal oCombo As Windows.Forms.ComboBox, ByVal sDSN As String, ByVal sTable As String, Optional ByVal sUserID As String = "", Optional ByVal sPassword As String = "")
        Dim oCon As New ADODB.Connection
        Try
            Dim oTable As New ADOX.Table
            Dim oCol As New ADOX.Column
            Dim oCat As New ADOX.Catalog
            Dim sCol As String
            Dim bExists As Boolean
            Dim I As Integer

            oCombo.Items.Clear()
            oCon.Open(sDSN, sUserID, sPassword)
            oCat.ActiveConnection = oCon

            For Each oTable In oCat.Tables
                bExists = False

                If InStr(1, oTable.Name, " ") > 0 Or InStr(1, oTable.Name, "$") > 0 Then
                    sCol = "[" & oTable.Name & "]"
                Else
                    sCol = oTable.Name
                End If

                If sCol = sTable Then
                    For Each oCol In oTable.Columns
                        Dim sVal As String

                        ' Column names are bracketed only for spaces, not for "$" as table names
                        ' are.
                        If InStr(1, oCol.Name, " ") > 0 Then
                            sVal = "[" & oCol.Name & "]"
                        Else
                            sVal = oCol.Name
                        End If


                        ' Items are read late-bound through .Name. If that throws, the message
                        ' goes to the console and bExists keeps the value it had.
                        Try
                            With oCombo.Items
                                For I = 0 To .Count - 1
                                    Console.WriteLine(.Item(I).Name)
                                    If .Item(I).Name = sVal Then
                                        bExists = True
                                        Exit For
                                    End If
                                Next
                            End With
                        Catch ex As Exception
                            Console.WriteLine(ex.Message)
                        End Try


                        If bExists = False Then
                            oCombo.Items.Add(New clsMyList(sVal, oCol.Type))
                        End If
                    Next
                End If
            Next

            oTable = Nothing
            oCol = Nothing
            oCat = Nothing
            oCon.Close()
            oCon = Nothing
        Catch ex As Exception
            If oCon IsNot Nothing AndAlso oCon.State <> ObjectStateEnum.adStateClosed Then oCon.Close()
            _ErrorHandle(ex.Message, Err.Number, _
            Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo with up to 100 distinct values of one column. sCol and sTable go into the
    ''' SQL as given, so bracketed names from _GetColumns and _GetTables fit directly. Any error
    ''' jumps to L0 and the sub returns silently; if that happens before the combo is cleared, the
    ''' old items remain.
    ''' </summary>
    Sub _ReturnDistinctValues(ByVal oCombo As ComboBox, ByVal sDSN As String, _
    ByVal sUserID As String, ByVal sPassword As String, ByVal sCol As String, ByVal sTable As String)


        On Error GoTo L0

        Dim oRs As New ADODB.Recordset
        Dim oCon As New ADODB.Connection
        Dim sSQL As String

        sSQL = "SELECT DISTINCT TOP 100  " & sCol & " FROM " & sTable

        oCon.Open(sDSN, sUserID, sPassword)

        oRs.Open(sSQL, oCon)

        oCombo.Items.Clear()

        Do While oRs.EOF = False
            oCombo.Items.Add(oRs(0).Value)
            oRs.MoveNext()
        Loop

        _DisposeRecordset(oRs)
L0:
        If oRs.State <> ObjectStateEnum.adStateClosed Then oRs.Close()
        If oCon.State <> ObjectStateEnum.adStateClosed Then oCon.Close()
    End Sub
    ''' <summary>
    ''' Builds a numeric ID from the whole seconds elapsed between a fixed base date and now. The
    ''' one-second pause makes consecutive calls on one thread fall on different seconds, at the
    ''' cost of blocking the caller for that second. CLng rounds, so an elapsed 1,000,000,000.4
    ''' seconds gives 1000000000.
    ''' </summary>
    Function _CreateDataID() As Long
        Dim dDate As Date
        Dim dFrom As Date = #2/27/1977#
        Dim oTime As TimeSpan
        Dim lapsedTime As Long


        dDate = dFrom

        Threading.Thread.Sleep(1000)

        dFrom = Date.Now

        oTime = dFrom.Subtract(dDate)

        lapsedTime = CLng(oTime.TotalSeconds)


        Return lapsedTime

    End Function

    ''' <summary>
    ''' Writes the recordset to sPath as ADO XML and then closes it, so the caller cannot use it
    ''' afterwards. The existing file is deleted first because ADO's Save fails when the target
    ''' already exists. A failed delete is ignored, and the resulting save error is reported through
    ''' _ErrorHandle.
    ''' </summary>
    Sub _CreateXML(ByRef oRs As ADODB.Recordset, ByVal sPath As String)
        Try
            If IO.File.Exists(sPath) Then IO.File.Delete(sPath)
        Catch
        End Try

        Try
            oRs.Save(sPath, PersistFormatEnum.adPersistXML)
            oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
        Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Reopens a file written by _CreateXML as a disconnected recordset. No connection is given, so
    ''' the client-side static cursor with optimistic locking lets the rows be browsed and edited in
    ''' memory. On failure the error is reported and Nothing is returned.
    ''' </summary>
    Function _GetXML(ByVal sPath As String) As Recordset
        Dim oRs As ADODB.Recordset

        Try
            oRs = New ADODB.Recordset
            oRs.CursorLocation = CursorLocationEnum.adUseClient
            oRs.CursorType = CursorTypeEnum.adOpenStatic
            oRs.Open(sPath, , , LockTypeEnum.adLockOptimistic)

            Return oRs
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)

            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Creates the shared connection gCon that _GetData and the other data methods use, so it must
    ''' run before them. adModeShareDenyNone lets other processes open the same database at the same
    ''' time. On failure the application ends: non-ODBC types first show the error message, and ODBC
    ''' first opens the login editor, with End running after _EditLogins returns.
    ''' </summary>
    Public Sub _OpenMainDataConnection()
        Try

            gCon = New ADODB.Connection
            gCon.Mode = ConnectModeEnum.adModeShareDenyNone

            gCon.Open(sCon)

        Catch ex As Exception

            If gConType <> "ODBC" Then
                MessageBox.Show(ex.Message)

                End
            Else
                Dim oODBC As New frmODBCLogin

                oODBC._EditLogins()

                End
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Exceptions are swallowed, so calling this when gCon is already closed or Nothing raises
    ''' nothing.
    ''' </summary>
    Public Sub _CloseMainDataConnection()
        Try
            gCon.Close()
            gCon = Nothing
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when at least one row of sTable has sColumn matching sValue, optionally limited
    ''' to rows whose Owner is gUser. Any failure, including _GetData returning Nothing, yields
    ''' False.
    ''' </summary>
    Function _IsDuplicate(ByVal sTable As String, _
    ByVal sColumn As String, _
    ByVal sValue As String, Optional ByVal CheckOwner As Boolean = False) As Boolean
        Dim oRs As ADODB.Recordset
        Dim sSQL As String
        Dim sCriteria As String

        Try
            ' A value that parses as Integer is compared with =, anything else with a quoted LIKE.
            ' For example "42" gives " = 42" and "Sales" gives " LIKE 'Sales'", while
            ' "12345678901" overflows Integer.Parse and takes the LIKE form. Wildcard characters
            ' in a text value keep their LIKE meaning.
            Integer.Parse(sValue)
            sCriteria = " = " & SQLPrepare(sValue)
        Catch ex As Exception
            sCriteria = " LIKE '" & SQLPrepare(sValue) & "'"
        End Try

        Try
            sSQL = "SELECT " & sColumn & " FROM " & sTable & " WHERE " & sColumn & sCriteria

            If CheckOwner = True Then
                sSQL &= " AND Owner ='" & SQLPrepare(gUser) & "'"
            End If

            oRs = _GetData(sSQL)

            If oRs.EOF = False Then
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        Finally
            If oRs IsNot Nothing AndAlso oRs.State <> ObjectStateEnum.adStateClosed Then oRs.Close()
        End Try

    End Function
    ''' <summary>
    ''' With no sLoc, runs the statements from the upgrade script file in the application folder
    ''' against the main connection, then calls _ModifyFolders, then makes a one-time IncludeAttach
    ''' update guarded by the IAttach registry flag. With sLoc, it opens a separate connection to
    ''' that string and runs only the script there.
    ''' </summary>
    Sub _UpgradeCRDDb(Optional ByVal sLoc As String = "")
        Dim sIn As String
        Dim sSQL() As String
        Dim ssql1 As String

        If sLoc.Length = 0 Then

            Try
                If IO.File.Exists(sAppPath & "crdupgrade.dll") = True Then
                    sIn = ReadTextFromFile(sAppPath & "crdupgrade.dll")

                    ' The script is split on ";", so no statement may contain a semicolon, even
                    ' inside a literal. Empty pieces are skipped, but pieces holding only
                    ' whitespace are still sent. Each statement's failure is ignored, so the
                    ' script can run again and steps already applied simply fail.
                    sSQL = sIn.Split(";")

                    For Each ssql1 In sSQL
                        If ssql1.Length > 0 Then
                            Try
                                Me._WriteData(ssql1, False, False)
                            Catch
                            End Try
                        End If
                    Next
                End If

                Me._ModifyFolders()
            Catch
            End Try

            Try

                Dim oUI As New clsMarsUI
                Dim nAttach As Integer
                Dim sWhere As String

                nAttach = oUI._ReadRegistry(Registry.LocalMachine, sKey, "IAttach", 0)

                If nAttach = 0 Then
                    sWhere = "UPDATE DestinationAttr SET IncludeAttach = 1 WHERE OutputFormat <> 'HTML (*.htm)'"

                    Try
                        Me._WriteData(sWhere, False, False)
                    Catch
                    End Try

                    ' The flag is saved as 1 whether or not the update worked, so later runs skip
                    ' the update once the flag is stored.
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "IAttach", 1)
                End If
            Catch
            End Try
        Else
            Try
                Dim oCon As ADODB.Connection

                oCon = New ADODB.Connection
                oCon.Open(sLoc)

                If IO.File.Exists(sAppPath & "crdupgrade.dll") = True Then
                    sIn = ReadTextFromFile(sAppPath & "crdupgrade.dll")

                    sSQL = sIn.Split(";")

                    For Each ssql1 In sSQL
                        If ssql1.Length > 0 Then
                            Try
                                oCon.Execute(ssql1)
                            Catch
                            End Try
                        End If
                    Next
                End If

                oCon.Close()
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the Folders table depending on how inserting a marker row turns out, and removes
    ''' marker rows before and after. Every failure is ignored.
    ''' </summary>
    Sub _ModifyFolders()

        '*************************
        '**Upgrade the Folders****
        '*************************
        Try
            _WriteData("DELETE FROM Folders WHERE FolderName LIKE '%{QualevoTest}%'", False, False)

            ' Drops any tmpFolders left by an earlier rebuild so that the SELECT INTO below can
            ' create it afresh.
            _WriteData("DROP TABLE tmpFolders", False, False)

            'insert the unique folder
            Dim sCols As String = "FolderID,FolderName,Parent"
            Dim sVals As String = "99999,'{QualevoTest}',0"
            Dim sSQL As String

            sSQL = "INSERT INTO Folders (" & sCols & ") VALUES (" & sVals & ")"

            _WriteData(sSQL, False, False)

            ' The same marker row is inserted a second time, and the rebuild below runs only when
            ' this second insert returns False.
            If _WriteData(sSQL, False, False) = True Then
            Else
                'we have an error so try to fix it

                'create a temp table and push the data to this table
                sSQL = "SELECT * INTO tmpFolders FROM Folders"
                ' Folders is dropped only after the copy into tmpFolders has succeeded, so a
                ' failed copy leaves the original table in place.
                If _WriteData(sSQL, False, False) = True Then

                    sSQL = "DROP TABLE Folders"
                    _WriteData(sSQL, False, False)


                    'now put the data back into the main table
                    sSQL = "SELECT * INTO Folders FROM tmpFolders"
                    _WriteData(sSQL, False, False)

                    '//alter the column properties
                    sSQL = "ALTER TABLE Folders ALTER COLUMN FolderID INTEGER PRIMARY KEY"
                    ' SELECT INTO copies data and column types but not keys, so the primary key on
                    ' FolderID has to be added again after the copy.
                    _WriteData(sSQL, False, False)

                End If
            End If

            ' Removes the marker row again whichever branch ran.
            _WriteData("DELETE FROM Folders WHERE FolderName LIKE '%{QualevoTest}%'", False, False)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Duplicates the rows of sTable selected by sWhere with one INSERT ... SELECT on the same
    ''' table. It returns the new ID from _CreateDataID, or 0 if the read or the insert fails. The
    ''' value list is the column list itself with selected names replaced by literals, so every
    ''' column left unreplaced copies its original value. If sWhere selects several rows, all of
    ''' them get the same new ID.
    ''' </summary>
    Function _CopyRow(ByVal sTable As String, _
    ByVal nOriginalID As Integer, _
    ByVal sWhere As String, _
    ByVal sIDCol As String, _
    Optional ByVal sNameCol As String = "", _
    Optional ByVal sNameValue As String = "", Optional ByVal nReportID As Integer = 0, _
    Optional ByVal nPackID As Integer = 0, Optional ByVal nAutoID As Integer = 0, Optional ByVal nEventID As Integer = 0, Optional ByVal nScheduleID As Integer = 0, Optional ByVal nDestID As Integer = 0, Optional ByVal CachePath As String = "", Optional ByVal nParent As Integer = 0) As Integer


        Dim sVals, sCols As String
        Dim oRs As ADODB.Recordset
        Dim sSQL As String
        Dim nNewID As Integer

        ' sWhere is appended as given and must include its WHERE keyword, e.g. "WHERE ReportID =
        ' 5".
        oRs = _GetData("SELECT * FROM " & sTable & " " & sWhere)

        '//get the new ID
        nNewID = _CreateDataID()

        '//get the columns
        If oRs Is Nothing Then Return 0

        With oRs
            Dim I As Integer
            Dim sCol As String

            ' These four names are bracketed because they are SQL keywords. The whole list is then
            ' lowercased so the Replace calls below, which use lowercase names, can find them.
            For I = 0 To .Fields.Count - 1
                sCol = .Fields(I).Name.ToLower

                If sCol = "collate" Then
                    sCols &= "[Collate],"
                ElseIf sCol = "type" Then
                    sCols &= "[Type],"
                ElseIf sCol = "to" Then
                    sCols &= "[To],"
                ElseIf sCol = "subject" Then
                    sCols &= "[Subject],"
                Else
                    sCols &= .Fields(I).Name & ","
                End If
            Next

            sCols = sCols.Substring(0, sCols.Length - 1).ToLower

        End With

        '//save the values
        sVals = sCols

        ' Replacement is by substring over the whole list, in this order, so column names must not
        ' contain one another. For example, sCols "reportid,reporttitle,packid" with sIDCol
        ' "ReportID", sNameCol "ReportTitle", sNameValue "Copy", nPackID 7 and new ID 123456 gives
        ' "123456,'Copy',7". Because the ID column is replaced first, a later replace for the same
        ' name finds nothing.
        sVals = sVals.Replace(sIDCol.ToLower, nNewID)

        If sNameCol.Length > 0 Then sVals = sVals.Replace(sNameCol.ToLower, "'" & SQLPrepare(sNameValue) & "'")

        ' A value of 0 for an optional ID keeps the copied value, so these columns can only be
        ' remapped to positive IDs.
        If nReportID > 0 Then sVals = sVals.Replace("reportid", nReportID)
        If nPackID > 0 Then sVals = sVals.Replace("packid", nPackID)
        If nAutoID > 0 Then sVals = sVals.Replace("autoid", nAutoID)
        If nEventID > 0 Then sVals = sVals.Replace("eventid", nEventID)
        If nScheduleID > 0 Then sVals = sVals.Replace("scheduleid", nScheduleID)
        If nDestID > 0 Then sVals = sVals.Replace("destinationid", nDestID)

        If nParent > 0 Then sVals = sVals.Replace("parent", nParent)

        If CachePath.Length > 0 Then sVals = sVals.Replace("cachepath", "'" & SQLPrepare(CachePath) & "'")

        ' For the example above this builds INSERT INTO ReportAttr(reportid,reporttitle,packid)
        ' SELECT 123456,'Copy',7 FROM ReportAttr WHERE ReportID = 5.
        sSQL = "INSERT INTO " & sTable & "(" & sCols & ") SELECT " & sVals & " FROM " & sTable & " " & sWhere

        If _WriteData(sSQL, True, False) = True Then
            Return nNewID
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Fills PackOrderID for packaged reports that lack one, using the number before the first ":"
    ''' in ReportTitle. Any error, such as text before the colon that is not a number, ends the
    ''' whole loop through the empty Catch. There is no Return, so the function yields Nothing.
    ''' </summary>
    Function _UpdatePackOrder()

        Try
            Dim nReport, nTask As Integer
            Dim oRs As ADODB.Recordset
            Dim oUI As New clsMarsUI
            Dim sVal As String
            Dim sSQL As String

            sSQL = "SELECT ReportID, ReportTitle FROM ReportAttr WHERE PackID > 0 AND PackOrderID IS NULL"

            oRs = _GetData(sSQL)

            If oRs Is Nothing = False Then
                Do While oRs.EOF = False

                    nReport = oRs(0).Value
                    sVal = oRs(1).Value

                    ' Titles without ":" are skipped and keep a NULL PackOrderID, while "3:Sales"
                    ' gives PackOrderID 3.
                    If sVal.IndexOf(":") > -1 Then
                        nTask = sVal.Split(":")(0)

                        sSQL = "UPDATE ReportAttr SET PackOrderID = " & nTask & " WHERE ReportID =" & nReport

                        _WriteData(sSQL, False, False)
                    End If

                    oRs.MoveNext()
                Loop

                oRs.Close()
            End If
        Catch : End Try
    End Function

End Class
