Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.IO
Partial Public Class clsMarsReport

#Region "Declarations"

#End Region
    ''' <summary>
    ''' Copies a report and its dependent rows under a new title and returns the new ReportID, or 0
    ''' when the user cancels, a required copy fails or an error occurs. The schedule, destination
    ''' and parameter copies follow the report copy because they are tied to NewReportID,
    ''' NewScheduleID or the new destination IDs. With PackCopy True, the title comes from the text
    ''' after the first colon of the existing title, with no prompt and no duplicate refusal.
    ''' </summary>
    Public Function _CopyReport(ByVal nReportID As Integer, ByVal nParent As Integer, Optional ByVal PackCopy As Boolean = False) As Integer
        ' One WHERE clause, reused to select each child table's rows for the source report.
        Dim SQL As String = " WHERE ReportID = " & nReportID
        ' Holds new destination IDs in the order the source destinations are read, beside the
        ' source IDs, so the burst copy can match them.
        Dim nDestinationID() As Integer
        Dim nOldDestinationID() As Integer
        Dim NewReportID As Integer
        Dim NewScheduleID As Long
        Dim sReportTitle As String = ""
        Dim sDBPath As String
        Dim oRs As ADODB.Recordset
        Dim oUI As New clsMarsUI
        Dim nCount As Integer = 0
        Dim sCols As String
        Dim sOriginal As String

        Try
            ' If no row matches, sReportTitle stays empty, which forces the prompt below even for
            ' a pack copy.
            oRs = oData._GetData("SELECT ReportTitle,DatabasePath FROM ReportAttr WHERE ReportID =" & nReportID)

            If oRs.EOF = False Then
                sReportTitle = oRs(0).Value
                sDBPath = oRs(1).Value
            End If

            oRs.Close()

            ' Repeats until a title is settled. An empty title, which is also what InputBox
            ' returns on Cancel, aborts with 0. Outside a pack copy, a duplicate title offers
            ' Retry to prompt again or Cancel to abort.
            Do
                If PackCopy = False Or sReportTitle.Length = 0 Then
                    sReportTitle = InputBox("Please enter the name of the copied report", Application.ProductName, "Copy of " & sReportTitle)
                Else
                    Try
                        ' For a pack copy, "Pack:Sales" becomes "Sales". With no colon the index
                        ' throws, the error is swallowed and the title is kept unchanged.
                        sReportTitle = sReportTitle.Split(New Char() {":"c}, 2)(1)
                    Catch : End Try
                End If

                If sReportTitle.Length = 0 Then
                    Return 0
                ElseIf oData._IsDuplicate("ReportAttr", "ReportTitle", sReportTitle, True) = True And PackCopy = False Then
                    Dim res As DialogResult

                    res = MessageBox.Show("A report with that name already exists", Application.ProductName, MessageBoxButtons.RetryCancel, _
                        MessageBoxIcon.Exclamation)

                    If res = Windows.Forms.DialogResult.Cancel Then Return 0
                Else
                    ' Reached when the title is new, or when it is a pack copy.
                    Exit Do
                End If
            Loop

            '//show the busy progress to the user so that something's happening
            '//plus it also makes the UI feel a bit more responsive
            oUI._BusyProgress(30, "Copying report attributes...")

            'Now copy the report attributes
            sOriginal = _CacheReport(sDBPath)

            If sOriginal.Length = 0 Then
                oUI._BusyProgress(, , True)
                Return 0
            End If

            ' The report file is first copied into the cache by _CacheReport, and the cached path
            ' is passed here with the new title and parent. If caching failed, the copy stops
            ' before this point.
            NewReportID = oData._CopyRow("ReportAttr", nReportID, SQL, "ReportID", "ReportTitle", sReportTitle, 0, 0, 0, 0, 0, 0, sOriginal, nParent)

            ' A returned ID of 0 counts as failure. ExitNow then deletes the rows created for
            ' NewReportID and NewScheduleID, and the function returns the Integer default 0.
            If NewReportID = 0 Then GoTo ExitNow

            oUI._BusyProgress(55, "Copying schedule data...")

            ' The schedule row is selected through the source ReportID, and its copy is tied to
            ' NewReportID.
            NewScheduleID = oData._CopyRow("ScheduleAttr", 0, SQL, "ScheduleID", , , NewReportID)

            If NewScheduleID = 0 Then GoTo ExitNow

            ' Options are found through a subquery on the source report's schedule. The =
            ' comparison needs that subquery to yield one ScheduleID. The copies are attached to
            ' NewScheduleID.
            If oData._CopyRow("ScheduleOptions", 0, " WHERE ScheduleID = (SELECT ScheduleID FROM ScheduleAttr WHERE ReportID =" & _
                nReportID & ")", "OptionID", , , , , , , NewScheduleID) = 0 Then GoTo ExitNow

            oUI._BusyProgress(60, "Copying custom tasks")

            oRs = oData._GetData("SELECT TaskID FROM Tasks WHERE ScheduleID =(SELECT ScheduleID FROM ScheduleAttr WHERE ReportID = " & nReportID & ")")

            ' Each task is copied separately to the new schedule; any failure abandons the whole
            ' copy.
            Do While oRs.EOF = False
                If oData._CopyRow("Tasks", oRs(0).Value, "WHERE TaskID =" & oRs(0).Value, "TaskID", , , , , , , NewScheduleID) = 0 Then
                    GoTo ExitNow
                End If

                oRs.MoveNext()
            Loop

            oRs.Close()

            oUI._BusyProgress(75, "Copying destination data...")

            oRs = oData._GetData("SELECT DestinationID FROM DestinationAttr " & SQL)

            Do While oRs.EOF = False
                ' The array grows by one slot per destination and stays Nothing when there are
                ' none.
                ReDim Preserve nDestinationID(nCount)
                ReDim Preserve nOldDestinationID(nCount)
                nOldDestinationID(nCount) = oRs(0).Value

                nDestinationID(nCount) = oData._CopyRow("DestinationAttr", oRs(0).Value, " WHERE DestinationID = " & oRs(0).Value, _
                "DestinationID", , , NewReportID)

                ' A failed destination copy aborts the whole copy.
                If nDestinationID(nCount) = 0 Then GoTo ExitNow

                oRs.MoveNext()

                ' The count is advanced after storing, so index n holds the copy of the n-th
                ' destination read.
                nCount += 1
            Loop

            oRs.Close()


            oUI._BusyProgress(85, "Copying report parameters...")

            sCols = "ParID,ReportID,ParName,ParValue,ParType"

            oRs = oData._GetData("SELECT ParID FROM ReportParameter" & SQL)

            Do While oRs.EOF = False
                If oData._CopyRow("ReportParameter", oRs(0).Value, " WHERE ParID =" & oRs(0).Value, "ParID", , , NewReportID) = 0 Then GoTo ExitNow

                oRs.MoveNext()
            Loop

            oRs.Close()

            'dynamic attrs
            oData._CopyRow("DynamicAttr", 0, SQL, "DynamicID", , , NewReportID)
            ' As with DynamicAttr above, the result is ignored, so a report without dynamic rows
            ' still copies.
            oData._CopyRow("DynamicLink", 0, SQL, "LinkID", , , NewReportID)

            sCols = "PrinterID,ReportID,PackID,PrinterName,Copies,DestinationID"
            Dim SubSQL As String

            ' Printer rows are found through the source report's printer-type destinations rather
            ' than by ReportID, and their copies are tied to NewReportID.
            SubSQL = "SELECT PrinterID FROM PrinterAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE ReportID =" & nReportID & " AND DestinationType ='Printer')"

            oRs = oData._GetData(SubSQL)

            Do While oRs.EOF = False
                If oData._CopyRow("PrinterAttr", oRs(0).Value, " WHERE PrinterID =" & oRs(0).Value, _
                "PrinterID", , , NewReportID) = 0 Then GoTo ExitNow

                oRs.MoveNext()
            Loop

            oRs.Close()

            oUI._BusyProgress(95, "Cleaning up...")

            ' A failed blank-report alert copy aborts, unlike the snapshot, dynamic and
            ' custom-section copies, whose results are ignored.
            If oData._CopyRow("BlankReportAlert", 0, SQL, "BlankID", , , NewReportID) = 0 Then GoTo ExitNow

            oData._CopyRow("ReportSnapshots", 0, SQL, "SnapID", , , NewReportID)

            sCols = "SubParID,ReportID,SubName,ParName,ParValue,ParType"

            ' Every column is selected, but only oRs(0) is read, as the row's SubParID.
            oRs = oData._GetData("SELECT * FROM SubReportParameters " & SQL)

            Do While oRs.EOF = False
                If oData._CopyRow("SubReportParameters", oRs(0).Value, " WHERE SubParID =" & oRs(0).Value, "SubParID", , , NewReportID) = 0 Then GoTo ExitNow

                oRs.MoveNext()
            Loop

            oRs.Close()

            sCols = "SubLoginID,ReportID,SubName,RptServer,RptDatabase,RptUserID,RptPassword"

            ' As above, oRs(0) is taken as each row's SubLoginID.
            oRs = oData._GetData("SELECT * FROM SubReportLogin " & SQL)

            Do While oRs.EOF = False
                If oData._CopyRow("SubReportLogin", oRs(0).Value, " WHERE SubLoginID =" & oRs(0).Value, "SubLoginID", , , NewReportID) = 0 Then GoTo ExitNow

                oRs.MoveNext()
            Loop

            oRs.Close()

            oData._CopyRow("CustomSections", 0, SQL, "ReportID", , , NewReportID)

            'burst attrs
            sCols = "BurstID,ReportID,DestinationID,GroupValue,GroupColumn"


            oRs = oData._GetData("SELECT * FROM BurstAttr " & SQL)

            ' Reset before counting the burst rows.
            nCount = 0

            ' Each burst row gets the new ID of the copied destination matching its source
            ' destination; copy failures here are not checked.
            Do While oRs.EOF = False
                Dim nNewDest As Integer = 0
                Dim oOldDest As Object = oRs("DestinationID").Value

                If nOldDestinationID IsNot Nothing AndAlso Not IsDBNull(oOldDest) Then
                    Dim nIndex As Integer = Array.IndexOf(nOldDestinationID, CInt(oOldDest))
                    If nIndex >= 0 Then nNewDest = nDestinationID(nIndex)
                End If

                oData._CopyRow("BurstAttr", oRs(0).Value, " WHERE BurstID =" & oRs(0).Value, "BurstID", , , NewReportID, , , , , nNewDest)

                oRs.MoveNext()
                nCount += 1
            Loop

            oRs.Close()

            'copy report dynamics
            oData._CopyRow("ReportTable", nReportID, SQL, "RptTableID", , , NewReportID)

            'copy sub-report dynamics
            oData._CopyRow("SubReportTable", nReportID, SQL, "RptTableID", , , NewReportID)

            Return NewReportID

        Catch ex As Exception
            ' Errors from any step are reported with the method name and line, the busy indicator
            ' is closed and 0 is returned. ExitNow is not reached from here, so rows copied so far
            ' remain.
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
            oUI._BusyProgress(, , True)
            Return 0
        End Try

' Reached only through GoTo after a failed copy; the Return statements inside the Try skip it.
ExitNow:

        If oRs IsNot Nothing AndAlso (oRs.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then oRs.Close()

        With oData
            ' Removes the partial copy by the new IDs, where they were given; after this block the
            ' function falls through and returns 0.
            If NewReportID <> 0 Then
            ._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & NewReportID)

            ._WriteData("DELETE FROM ScheduleAttr WHERE ReportID = " & NewReportID)

            ._WriteData("DELETE FROM DestinationAttr WHERE ReportID = " & NewReportID)

            ._WriteData("DELETE FROM ReportParameter WHERE ReportID = " & NewReportID)

            ._WriteData("DELETE FROM PrinterAttr WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM BlankReportAlert WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM DynamicLink WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM DynamicAttr WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM BlankReportAlert WHERE ReportID =" & NewReportID)

            If NewScheduleID <> 0 Then ._WriteData("DELETE FROM ScheduleOptions WHERE ScheduleID =" & NewScheduleID)

            If NewScheduleID <> 0 Then ._WriteData("DELETE FROM Tasks WHERE ScheduleID =" & NewScheduleID)

            ._WriteData("DELETE FROM ReportSnapshots WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM SubReportParameters WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM SubReportLogin WHERE ReportID =" & NewReportID)

            ._WriteData("DELETE FROM CustomSections WHERE ReportID =" & NewReportID)
            End If

            ' Closes the busy indicator opened during the copy.
            oUI._BusyProgress(, , True)
        End With

    End Function


    ''' <summary>
    ''' Replaces all saved parameters of a report with the rows of a ListView. The old rows are
    ''' deleted first, then each item is inserted with its Text as name, its first subitem as value
    ''' and its Tag as type. Each ParID is the value from _CreateDataID plus a counter starting at
    ''' 1; for example, a value of 500 gives ParID 501 for the first item.
    ''' </summary>
    Public Sub _SaveReportParameters(ByVal nReportID As Integer, ByVal oList As System.Windows.Forms.ListView)
        Dim oItem As ListViewItem
        Dim Count As Integer = 1
        Dim sValue As String

        ' Deleting first makes the save a full replace, so an empty list leaves the report with no
        ' parameters.
        oData._WriteData("DELETE FROM ReportParameter WHERE ReportID = " & nReportID, True, False)

        For Each oItem In oList.Items
            ' Single quotes in the name and value are doubled for the SQL literals, while the Tag
            ' is written unquoted as a bare value.
            sValue = "INSERT INTO ReportParameter(ParID,ReportID,ParName,ParValue,ParType) VALUES (" & _
            oData._CreateDataID() + Count & "," & nReportID & ",'" & oItem.Text.Replace("'", "''") & "','" & oItem.SubItems(1).Text.Replace("'", "''") & "'," & _
            oItem.Tag & ")"

            oData._WriteData(sValue, True)

            Count += 1
        Next


    End Sub

    ''' <summary>
    ''' Queues a finished file for later sending. It copies the file into the Defer folder under a
    ''' name tagged with a new ID in braces, then records the destination, due time and copied path
    ''' in DeferDeliveryAttr. It returns the write result, or False after setting the global error
    ''' fields.
    ''' </summary>
    Private Function _DeferDelivery(ByVal DestinationID As Integer, ByVal sPath As String, ByVal nDefer As Integer, ByVal sFileTitle As String) As Boolean
        Dim res As Boolean
        Dim sCols As String
        Dim sVals As String
        ' The brace-wrapped tag is what _DeliverDefered later strips, from the first { to the
        ' first }, to recover the plain name.
        Dim sMode As String = "{" & oData._CreateDataID & "}"
        Dim sFolder As String = sAppPath & "Defer\"
        Dim sFileName As String
        Dim dot As Integer

        Try

            If Directory.Exists(sFolder) = False Then
                Directory.CreateDirectory(sFolder)
            End If

            sFileName = ExtractFileName(sPath)
            ' The tag goes before the first dot, so "Sales.pdf" with ID 123 becomes
            ' "Sales{123}.pdf" and "a.b.pdf" becomes "a{123}.b.pdf". With no dot, IndexOf gives -1
            ' and Insert throws into the Catch.
            dot = sFileName.IndexOf(".")

            sFileName = sFileName.Insert(dot, sMode)

            sFolder = sFolder & sFileName

            ' No overwrite is requested, so an existing target name throws and the method returns
            ' False.
            File.Copy(sPath, sFolder)

            sCols = "DeferID,DestinationID,DueDate,FilePath,FileName"
            ' DueDate is the current time plus nDefer hours, in the ConDateTime form that
            ' _ScheduleDeferred compares it in. A second _CreateDataID call supplies DeferID, apart
            ' from the ID used in the file name.
            sVals = oData._CreateDataID & "," & DestinationID & ",'" & ConDateTime(Now.AddHours(nDefer)) & "','" & SQLPrepare(sFolder) & "','" & SQLPrepare(sFileTitle) & "'"

            Dim sSQL As String = "INSERT INTO DeferDeliveryAttr (" & sCols & ") VALUES (" & sVals & ")"

            res = oData._WriteData(sSQL)

            Return res
        Catch ex As Exception
            ' Errors go to the global error fields rather than being shown, leaving reporting to
            ' the caller.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = "clsMarsReport._DeferDelivery"
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one queued delivery by DeferID. It joins the deferral with its destination, copies the
    ''' queued file into Output under its plain name, then emails, copies to disk or uploads it
    ''' according to DestinationType. It then deletes the queued file and row. A failed FTP upload
    ''' leaves the queued file and row in place and returns False.
    ''' </summary>
    Public Function _DeliverDefered(ByVal nID As Integer) As Boolean
        Dim bcc As String
        Dim cc As String
        Dim embed As Boolean
        Dim SendTo As String
        Dim subject As String
        Dim extras As String
        Dim mailFormat As String
        Dim ThisFile As String
        Dim RepID As Integer
        Dim ScheduleID As Integer

        Dim Success As Boolean
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sDestType As String
        Dim sInstance As String = "Single"
        Dim oParse As New clsMarsParser
        Dim oSchedule As New clsMarsScheduler
        Dim sCacheFile As String = ""
        Dim sFileTitle As String
        Dim sPath As String
        Dim sOutput As String
        Dim sMsg As String
        Dim nStart As Integer
        Dim nEnd As Integer
        Dim sKeyWord As String
        Dim sAttach As Boolean

        ' Both tables are selected with *, and fields are read by name below, including output
        ' format, report ID, type and delivery settings.
        SQL = "SELECT * FROM DeferDeliveryAttr D " & _
                "INNER JOIN DestinationAttr x ON d.DestinationID = x.DestinationID " & _
                "WHERE d.DeferID =" & nID

        oRs = oData._GetData(SQL)

        Try
            ' For an unknown ID nothing is sent. The swallowed file delete and the row delete
            ' below still run, and True is returned.
            If oRs.EOF = False Then
                ThisFile = oRs("filepath").Value
                sOutput = oRs("outputformat").Value
                RepID = oRs("reportid").Value

                ScheduleID = oSchedule.GetScheduleID(RepID)

                '//if its a multiple destination then we need to copy the actual file from the cache file
                'and put it in the output folder - an artifact of cuases where deferred sends come in just as a copy is
                'being made
                'This is only to avoid file not found errors and missing files...
                sFileTitle = ExtractFileName(ThisFile)
                ' Removes the first {...} tag, so "Sales{123}.pdf" becomes "Sales.pdf". A name
                ' without braces makes Substring throw, and the method returns False.
                nStart = sFileTitle.IndexOf("{")
                nEnd = sFileTitle.IndexOf("}")
                sKeyWord = sFileTitle.Substring(nStart, nEnd - nStart) & "}"

                sFileTitle = sFileTitle.Replace(sKeyWord, String.Empty)

                sFileTitle = sAppPath & "Output\" & sFileTitle

                ' An earlier Output file of the same name is replaced, and the sends below use
                ' this copy.
                If File.Exists(sFileTitle) Then File.Delete(sFileTitle)

                File.Copy(ThisFile, sFileTitle)

                ThisFile = sFileTitle

                sDestType = oRs("destinationtype").Value

                Select Case sDestType.ToLower
                    Case "email"

                        ' Address fields pass through ResolveEmailAddress, and the subject, extras
                        ' and message pass through _ParseString.
                        SendTo = oMsg.ResolveEmailAddress(oRs("sendto").Value)
                        subject = oParse._ParseString(oRs("subject").Value)
                        cc = oMsg.ResolveEmailAddress(oRs("cc").Value)
                        bcc = oMsg.ResolveEmailAddress(oRs("bcc").Value)
                        extras = oParse._ParseString(oRs("extras").Value)
                        mailFormat = oRs("mailformat").Value
                        sMsg = oParse._ParseString(oRs("message").Value)

                        Try
                            ' An embed value that can't be converted means no embedding.
                            embed = Convert.ToBoolean(oRs("embed").Value)
                        Catch
                            embed = False
                        End Try


                        ' Only HTML output reads includeattach, attaching when the value can't be
                        ' converted; every other format always attaches.
                        If sOutput = "HTML (*.htm)" Then
                            Try
                                sAttach = Convert.ToBoolean(oRs("includeattach").Value)
                            Catch ex As Exception
                                sAttach = True
                            End Try
                        Else
                            sAttach = True
                        End If

                        ' The route follows the global MailType; when it is neither MAPI nor SMTP,
                        ' nothing is sent.
                        If MailType = gMailType.MAPI Then
                            Success = oMsg.SendMAPI(SendTo, subject, sMsg, sInstance, ThisFile, 1, extras, cc, bcc, , , sCacheFile)
                        ElseIf MailType = gMailType.SMTP Then
                            Success = oMsg.SendSMTP(SendTo, subject, sMsg, sInstance, ThisFile, 1, extras, cc, bcc, sCacheFile, embed, , , sAttach, mailFormat)
                        End If

                    Case "disk"
                        sPath = ExtractFileName(ThisFile)
                        ' The output path is parsed and given a trailing backslash so the file
                        ' name can be appended directly.
                        sFileTitle = oParse._ParseString(oRs("outputpath").Value)

                        If sFileTitle.EndsWith("\") = False Then
                            sFileTitle &= "\"
                        End If

                        Success = oParse._ParseDirectory(sFileTitle)

                        If sInstance = "Single" Then

                            ' Overwrite is allowed, so a file of the same name at the destination
                            ' is replaced.
                            File.Copy(ThisFile, sFileTitle & sPath, True)
                        Else
                            For Each sFile As String In Directory.GetFiles(HTMLPath)
                                sPath = ExtractFileName(sFile)

                                File.Copy(sFile, sFileTitle & sPath)
                            Next
                        End If
                    Case "ftp"
                        Dim sFtpTitle As String

                        If sInstance = "Single" Then
                            ' Server, credentials and remote path all come from the destination
                            ' row.
                            Success = oMsg.FTPReport(oRs("FTPServer").Value, oRs("FTPUsername").Value, oRs("FTPPassword").Value, ThisFile, oRs("FTPPath").Value, sFtpTitle)
                        Else
                            For Each sFile As String In Directory.GetFiles(HTMLPath)
                                Success = oMsg.FTPReport(oRs("FTPServer").Value, oRs("FTPUsername").Value, oRs("FTPPassword").Value, sFile, oRs("FTPPath").Value, sFtpTitle)
                            Next
                        End If
                End Select

                If Success = False And sDestType.ToLower = "ftp" Then
                    oRs.Close()
                    Return False
                End If

            End If

            Try
                ' The queued file and its row are removed in separate swallowed Try blocks, so a
                ' failure in one doesn't stop the other or the True result.
                File.Delete(oRs("filepath").Value)
            Catch : End Try

            Try
                oData._WriteData("DELETE FROM DeferDeliveryAttr WHERE DeferID =" & nID)
            Catch : End Try

            oRs.Close()

            Return True
        Catch ex As Exception
            ' A failure before cleanup leaves the queued file and row in place for another
            ' attempt, and returns False.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)

            If oRs IsNot Nothing AndAlso (oRs.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then oRs.Close()

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the current values and ranges of each parameter field of a Crystal report, indexing
    ''' from 1 to Count, so a report with no parameters does nothing. Any error ends the loop
    ''' silently, leaving the remaining fields as they were.
    ''' </summary>
    Public Sub ClearPar(ByVal oRpt As CRAXDRT.Report)
        Dim x As Integer

        Dim Start As Integer = 1
        Dim End1 As Integer


        Try
            End1 = oRpt.ParameterFields.Count

            For x = Start To End1
                With oRpt

                    .ParameterFields(x).ClearCurrentValueAndRange()

                End With

            Next
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Copies a report file into the Cache folder under a new name and returns the full new path,
    ''' or an empty string after reporting an error. The name is lowercased, loses ".rpt" and gets a
    ''' brace-wrapped ID, so "Sales.RPT" with ID 77 becomes "sales{77}.rpt".
    ''' </summary>
    Public Function _CacheReport(ByVal sOriginal As Object) As String
        Try
            Dim sPath As String = sAppPath & "Cache\"

            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If

            ' Replace removes every ".rpt" in the lowercased name, not only a trailing extension.
            Dim newFile As String = ExtractFileName(sOriginal).ToLower.Replace(".rpt", String.Empty)
            Dim newID As String = newFile & "{" & oData._CreateDataID & "}" & ".rpt"

            ' Overwrite is allowed, so an existing cache file with the same generated name is
            ' replaced.
            File.Copy(sOriginal, sPath & newID, True)

            Return sPath & newID
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
            Return String.Empty
        End Try
    End Function

End Class
