Imports System.IO
Imports Microsoft.Win32

Partial Public Class clsMarsReport


#Region "Bursting reports"
    Public Function _RunBurstingSchedule(ByVal nReportID As Integer, Optional ByVal ShowFinish As Boolean = False) As Boolean
        Dim sCluster As String
        Dim repName As String
        Dim SQL As String
        Dim DestinationID As Integer
        Dim CustomName As String
        Dim CustomExt As String
        Dim sCachePath As String
        Dim dateformat As String
        Dim IsHTMLSplit As Boolean
        Dim cmdstring As String
        Dim rs As ADODB.Recordset
        Dim TaskManager As New clsMarsTask
        Dim oParse As clsMarsParser
        Dim Append As Boolean
        Dim SelectionFormula As String
        Dim oRpt As CRAXDRT.Report
        Dim nTaskID As Integer
        Dim sExtras As String
        Dim sCC As String
        Dim sBCC As String
        Dim sSubj As String
        Dim ExportFormat As String
        Dim SendTo As String
        Dim sMessage As String
        Dim sSendType As String
        Dim sMailFormat As String
        Dim sFtpOptions As String
        Dim sFile As String
        Dim bDeferred As Boolean = False
        Dim bUseDUN As Boolean
        Dim sUID As String
        Dim sPwd As String
        Dim sServer As String
        Dim sDb As String
        Dim oPGP As ucPGP
        Dim sPGP As String
        Dim bResult As Boolean
        Dim bAllDelivered As Boolean = True
        Dim oSchedule As New clsMarsScheduler
        Dim oDial As clsNetworking
        Dim sHTML As String

        ' The schedule ID found here keys every task hook call in this run: before, after
        ' production and after delivery.
        nTaskID = oSchedule.GetScheduleID(nReportID, _
        clsMarsScheduler.enScheduleType.REPORT, 0)

        oParse = New clsMarsParser

        _AutoRefreshSchedule(nReportID)

        ' An empty registry value means the report opens from its stored cache path. Otherwise the
        ' same file name is opened from the application's Cache folder.
        sCluster = Me.oUI._ReadRegistry(Registry.LocalMachine, sKey, "SystemEnvironment", "")

        ' HTMLPath is a shared field that the export and delivery steps read, so it is cleared
        ' before any row is processed.
        Me.HTMLPath = ""

        Try
            ' The pre-run hooks fire before any data is read, so they also run when the report
            ' later fails to load.
            TaskManager.TaskPreProcessor(nTaskID, clsMarsTask.enRunTime.BEFORE)

            Me.oUI._BusyProgress(25, "Collecting data...", False)

            SQL = "SELECT * FROM ReportAttr r INNER JOIN BurstAttr b ON r.ReportID = b.ReportID" & _
            " WHERE r.ReportID = " & nReportID

            rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Both checks raise errors that jump to the catch block. So a missing or empty row for
            ' the report returns False and records the error.
            If rs Is Nothing Then Err.Raise(gErrNumber.mars_InvalidRecordset, , "Failed to obtain valid recordset (ReportAttr)")

            If rs.EOF = True Then Err.Raise(gErrNumber.mars_EmptyRecordset, , "The recordset did not return any records (ReportAttr)")

            If rs.EOF = False Then

                repName = rs("ReportName").Value

                SelectionFormula = oParse._ParseString(IsNull(rs("selectionformula").Value, ""))

                gScheduleName = rs("reporttitle").Value

                sCachePath = IsNull(rs("cachepath").Value, "")

                If sCluster = "" Then
                    oRpt = oApp.OpenReport(sCachePath)
                Else
                    sCachePath = sAppPath & "\Cache\" & ExtractFileName(sCachePath)
                    oRpt = oApp.OpenReport(sCachePath)
                End If

                ' The login flag is accepted as either "-1" or "1", the two true values it may be
                ' stored as. The password is decrypted before use.
                If IsNull(rs("UseLogin").Value, "") = "-1" Or IsNull(rs("UseLogin").Value, "") = "1" Then
                    sUID = IsNull(rs("RptUserID").Value, "")
                    sPwd = _DecryptDBValue(IsNull(rs("RptPassword").Value, ""))
                    sServer = IsNull(rs("RptServer").Value, "")
                    sDb = IsNull(rs("RptDatabase").Value, "")

                    Call _SetReportLogin(oRpt, sUID, sPwd, sServer, sDb)
                End If

                ' Table logins are applied after the optional report-wide login, whether or not
                ' that login was set.
                Call _SetTableLogin(oRpt, nReportID)

                ' Dialogs and parameter prompts are turned off because the schedule runs with no
                ' user at the screen.
                oRpt.DisplayProgressDialog = False
                oRpt.EnableParameterPrompting = False

                Try
                    Append = rs("UseSavedData").Value
                Catch ex As Exception
                    Append = False
                End Try
            End If

            rs.Close()

            ' Each joined row is one group value paired with one destination. The loop below
            ' exports and delivers one filtered copy per row.
            SQL = "SELECT * FROM BurstAttr INNER JOIN DestinationAttr " & _
                "ON BurstAttr.DestinationID = DestinationAttr.DestinationID" & _
                " WHERE BurstAttr.ReportID =" & nReportID

            rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' The report's original group selection formula is captured once, before any burst
            ' filter is added.
            cmdstring = oRpt.GroupSelectionFormula

            While rs.EOF = False

                ' The destination ID is read by column position rather than by name.
                DestinationID = rs(2).Value
                CustomExt = oParse._ParseString(IsNull(rs("customext").Value, ""))
                Dim groupValue As Object = rs("groupvalue").Value
                Dim groupName As String = rs("groupcolumn").Value
                Dim GroupSelectionFormula As String
                Dim strCmdFormula As String

                '//for bursting we have to switch the {}
                gGroupValue = groupValue

                ' The formula is reset to the copy taken before the loop on every row, so each
                ' group's filter replaces the previous one instead of piling up as "... AND {A} =
                ' 1 AND {A} = 2".
                oRpt.GroupSelectionFormula = cmdstring

                ' Values that parse as an Integer are compared unquoted, anything else is quoted
                ' after SQLPrepare; for example 42 on column Region gives {Region} = 42, while
                ' North gives {Region} = 'North'.
                Try
                    Integer.Parse(groupValue)
                    strCmdFormula = "{" & groupName & "} = " & groupValue
                Catch ex As Exception
                    strCmdFormula = "{" & groupName & "} = '" & _
                                    SQLPrepare(groupValue) & "'"
                End Try

                'and combine the datefield selection formula
                If oRpt.GroupSelectionFormula.Length > 0 Then
                    GroupSelectionFormula = oRpt.GroupSelectionFormula
                    GroupSelectionFormula &= " AND " & strCmdFormula
                    oRpt.GroupSelectionFormula = GroupSelectionFormula
                Else
                    oRpt.GroupSelectionFormula = strCmdFormula
                End If

                ExportFormat = rs("outputformat").Value

                ' The fax format name is mapped to the TIFF export name that the export routine
                ' expects.
                If ExportFormat = "Fax Format" Then
                    ExportFormat = "TIFF Fax (*.tif)"
                End If

                ' The characters : \ / | ? " < > * are stripped from the output name, so a title
                ' "Sales: Q1/East" becomes "Sales Q1East". The same name is used for the export
                ' file, the zip, deferral and disk housekeeping.
                If IsNull(rs("CustomName").Value, "") <> "" Then
                    CustomName = oParse._ParseString(rs("CustomName").Value)
                    CustomName = CustomName.Replace(":", "").Replace("\", "").Replace("/", "") _
                    .Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "") _
                    .Replace(">", "").Replace("*", "")
                Else
                    CustomName = gScheduleName
                    CustomName = CustomName.Replace(":", "").Replace("\", "").Replace("/", "") _
                    .Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "") _
                    .Replace(">", "").Replace("*", "")
                End If

                ' The stored format string goes straight to Date.Now.ToString; for example
                ' "yyyyMMdd" gives eight digits for the current day, which is passed to the export
                ' as dateformat.
                If Convert.ToBoolean(rs("AppendDateTime").Value) = True Then
                    dateformat = IsNull(rs("DateTimeFormat").Value, "")
                    dateformat = Date.Now.ToString(dateformat)

                Else
                    dateformat = ""

                End If


                IsHTMLSplit = Convert.ToBoolean(rs("htmlsplit").Value)

                Me.oUI._BusyProgress(50, "Exporting report...", False)

                If rs("destinationtype").Value = "Printer" Then
                    'this is no longer valid. we need to print
                    'the burst instance as well.
                    ExportFormat = "Crystal Reports (*.rpt)"
                End If

                ' Every burst copy is a single file, and this value is passed to the zip, mail and
                ' FTP steps.
                sSendType = "Single"

                'export the report
                Dim strFiles As String

                ' The export writes into the temp folder under the cleaned name, and it applies
                ' the report's own selection formula together with the group filter set above.
                strFiles = Me._ProcessReport(ExportFormat, oRpt, dateformat, _
                nReportID, sTempPath & CustomName, CustomName, "", _
                DestinationID, CustomExt, SelectionFormula, False, False, False, 0)

                ' The sentinels are compared case-insensitively. An error leaves the function at
                ' once; a skipped group moves on to the next row.
                If strFiles.ToLower = "{error}" Then
                    Return False
                ElseIf strFiles.ToLower = "{skip}" Then
                    bResult = True
                    rs.MoveNext()
                    Continue While
                End If

                ' If HTMLPath holds a path after the export, it is cut down to its directory.
                ' Later steps then send every file in that directory instead of the single file in
                ' strFiles.
                If HTMLPath.Length > 0 Then HTMLPath = GetDirectory(HTMLPath)

                ' Only the bare file name is stored in the global, not the temp folder path.
                gExportedFileName = ExtractFileName(strFiles)

                sExtras = oParse._ParseString(IsNull(rs("extras").Value, ""))

                oPGP = New ucPGP

                ' The encryption call runs on the exported file before the after-production hook
                ' and before any zipping.
                sPGP = oPGP._EncryptFile(strFiles, DestinationID)

                ' The after-production hook fires once per group row, not once per run.
                TaskManager.TaskPreProcessor(nTaskID, clsMarsTask.enRunTime.AFTERPROD)

                ' Errors from zipping are passed on to the outer handler, so the unzipped export
                ' is never delivered in place of the zip.
                Try

                    If rs("compress").Value = 1 Then

                        Me.oUI._BusyProgress(60, "Zipping report...", False)

                        Dim sZipCode As String = ""
                        Dim bZipCode As Boolean

                        ' If the zip password columns cannot be read, the archive is built without
                        ' a password.
                        Try
                            bZipCode = rs("encryptzip").Value
                            sZipCode = IsNull(rs("encryptzipcode").Value, "")
                        Catch
                            bZipCode = False
                        End Try

                        strFiles = _ZipFiles(sSendType, sTempPath, strFiles, bZipCode, sZipCode)

                        ' HTMLPath is cleared so that the zip is delivered on its own and not the
                        ' folder of HTML files.
                        HTMLPath = ""
                    End If

                Catch
                    Throw
                End Try

                Dim defer As Integer

                ' If the deferral column is missing or cannot be converted, the copy is delivered
                ' immediately.
                Try
                    defer = CType(rs("deferdelivery").Value, Integer)
                Catch ex As Exception
                    defer = 0
                End Try

                ' A deferred row skips every destination branch below. The flag it sets also stops
                ' the after-delivery hook from running for the whole run.
                If defer = 1 Then
                    Dim timeFrame As Integer
                    timeFrame = CType(rs("deferby").Value, Integer)

                    bResult = Me._DeferDelivery(CType(rs("destinationid").Value, Integer), strFiles, timeFrame, CustomName)
                    bDeferred = True
                Else
                    ' The destination type is lower-cased, so "Email" and "EMAIL" take the same
                    ' branch.
                    Select Case rs("DestinationType").Value.ToLower
                        Case "printer"
                            Me.oUI._BusyProgress(75, "Printing reports...", False)
                            bResult = Me._PrintServer(New String() {strFiles}, DestinationID)

                        Case "email"
                            ' Each address field goes through the messaging resolver before
                            ' sending. A null SMTP server column falls back to the name "Default".
                            SendTo = oMsg.ResolveEmailAddress(rs("sendto").Value)
                            sCC = oMsg.ResolveEmailAddress(rs("cc").Value)
                            sBCC = oMsg.ResolveEmailAddress(rs("bcc").Value)
                            sSubj = oParse._ParseString(rs("subject").Value)
                            sMailFormat = rs("mailformat").Value
                            Dim smtp As String = IsNull(rs("smtpserver").Value, "Default")

                            sMessage = oParse._ParseString(rs("message").Value)

                            Me.oUI._BusyProgress(75, "Emailing report...", False)

                            Dim bEmbed As Boolean
                            Dim bSend As Boolean

                            ' If the embed column cannot be read, the report is sent only as an
                            ' attachment.
                            Try
                                bEmbed = Convert.ToBoolean(rs("embed").Value)
                            Catch ex As Exception
                                bEmbed = False
                            End Try

                            Try
                                bSend = Convert.ToBoolean(rs(55).Value)
                            Catch ex As Exception
                                bSend = True
                            End Try

                            Dim sKeepPath As String = Me.HTMLPath
                            sHTML = ""

                            Try
                                ' For an embedded body, MAPI always forces plain text. HTML format
                                ' exports a fresh copy under a new data ID and takes its body
                                ' location from HTMLPath, which is then restored; any other format
                                ' exports text and uses the returned path. A failure here goes to
                                ' the outer handler, and the mail is not sent.
                                If bEmbed = True Then

                                    If MailType = gMailType.MAPI Then
                                        sMailFormat = "TEXT"
                                    End If

                                    If sMailFormat = "HTML" Then
                                        Me.HTMLPath = ""
                                        sHTML = _ProcessReport("HTML (*.htm)", oRpt, "", nReportID, _
                                        sTempPath & oData._CreateDataID, "", "", _
                                        0, "", SelectionFormula, False, False, False, 0)
                                    Else
                                        sHTML = _ProcessReport("Text (*.txt)", oRpt, "", nReportID, _
                                        sTempPath & oData._CreateDataID, "", "", _
                                         0, "", SelectionFormula, False, False, False, 0)
                                    End If

                                    If sHTML = "" OrElse sHTML.ToLower = "{error}" Then
                                        Throw New Exception("The embedded mail body could not be exported")
                                    End If

                                End If
                            Finally
                                Me.HTMLPath = sKeepPath
                            End Try

                            ' If HTMLPath is set at this point, from whichever export left it, the
                            ' attachments become every file in that folder joined with semicolons,
                            ' for example "a.htm;b.gif;".
                            If Me.HTMLPath.Length > 0 Then
                                strFiles = String.Empty

                                For Each s As String In Directory.GetFiles(Me.HTMLPath)
                                    strFiles &= s & ";"
                                Next
                            End If


                            ' The global mail setting picks the transport. If neither MAPI nor
                            ' SMTP is configured, the exception goes to the outer handler and the
                            ' whole run returns False.
                            If MailType = gMailType.MAPI Then
                                bResult = oMsg.SendMAPI(SendTo, sSubj, sMessage, _
                                sSendType, strFiles, 1, sExtras, sCC, sBCC, _
                                bEmbed, "", CustomName, True, sHTML)
                            ElseIf MailType = gMailType.SMTP Or MailType = gMailType.CRDMAIL Then
                                bResult = oMsg.SendSMTP(SendTo, sSubj, sMessage, _
                                sSendType, strFiles, 1, sExtras, sCC, sBCC, _
                                CustomName, bEmbed, "", True, bSend, _
                                sMailFormat, smtp, sHTML)
                            Else
                                Throw New Exception("No messaging configuration found. Please set up your messaging options in 'Options'")
                            End If

                        Case "disk"
                            Dim oUnc As New GetUNC.clsUNCClass
                            Dim sOutputPath As String
                            Dim dunName As String

                            ' If the dial-up columns cannot be read, the copy uses the existing
                            ' network and does not dial.
                            Try
                                bUseDUN = Convert.ToBoolean(rs("usedun").Value)
                                dunName = IsNull(rs("dunname").Value, "")
                            Catch ex As Exception
                                bUseDUN = False
                            End Try

                            If bUseDUN = True Then
                                oDial = New clsNetworking

                                ' A failed dial ends the whole run at once with False, and the
                                ' remaining rows are skipped.
                                If oDial._DialConnection(dunName, "Bursting Schedule Error: " & repName & ": ") = False Then
                                    Return False
                                End If
                            End If

                            Me.oUI._BusyProgress(75, "Copying reports...", False)

                            sFile = ExtractFileName(strFiles)

                            sOutputPath = oParse._ParseString(rs("outputpath").Value)

                            ' A trailing backslash is added unless the path is empty, so "D:\Out"
                            ' becomes "D:\Out\". A mapped drive letter is then turned into its UNC
                            ' form.
                            If sOutputPath.EndsWith("\") = False And sOutputPath.Length > 0 Then sOutputPath &= "\"

                            sOutputPath = oUnc.GetUncFullPathFromMappedDrive(sOutputPath)

                            'build the directory first if we need to
                            bResult = oParse._ParseDirectory(sOutputPath)

                            'now copy the files
                            Try
                                If Me.HTMLPath.Length = 0 Then
                                    ' Copies overwrite files of the same name already at the target.
                                    File.Copy(strFiles, sOutputPath & sFile, True)
                                Else

                                    For Each s As String In Directory.GetFiles(Me.HTMLPath)
                                        sFile = ExtractFileName(s)
                                        File.Copy(s, sOutputPath & sFile, True)
                                    Next
                                End If
                            Finally
                                Try
                                    ' A failure while hanging up the dial-up connection is ignored, so
                                    ' the copy still counts as done.
                                    If bUseDUN = True Then oDial._Disconnect()
                                Catch
                                End Try
                            End Try

                            Dim oHouse As New clsSystemTools

                            ' Housekeeping runs on the target folder for this destination and
                            ' output name after each copy.
                            oHouse._HouseKeeping(DestinationID, sOutputPath, CustomName)

                        Case "ftp"
                            Me.oUI._BusyProgress(75, "Uploading report...", False)


                            If sSendType = "Single" Then
                                ' The row's server, user name, password and remote path are passed
                                ' exactly as stored, without going through the parser.
                                bResult = oMsg.FTPReport(rs("FTPServer").Value, rs("FTPUsername").Value, rs("FTPPassword").Value, strFiles, rs("FTPPath").Value, _
                                sFtpOptions)
                            Else
                                For Each s As String In Directory.GetFiles(Me.HTMLPath)
                                    bResult = oMsg.FTPReport(rs("FTPServer").Value, rs("FTPUsername").Value, rs("FTPPassword").Value, s, rs("FTPPath").Value, _
                                    sFtpOptions)
                                Next
                            End If

                        Case "fax"
                            ' Fax and SMS pass the raw column values unparsed. Only the exported
                            ' file path comes from this run.
                            bResult = oMsg.SendFax(rs("sendto").Value, rs("subject").Value, "Single", _
                            rs("cc").Value, rs("bcc").Value, rs("message").Value, strFiles)
                        Case "sms"
                            bResult = oMsg.SendSMS(rs("sendto").Value, rs("message").Value, strFiles)

                    End Select
                End If

                ' A failed delivery on any row is remembered, so the value returned and checked
                ' below covers every row delivered.
                If bResult = False Then bAllDelivered = False
                rs.MoveNext()
            End While

            rs.Close()

            bResult = bResult And bAllDelivered

            ' The after-delivery hook fires once for the whole run. It needs every delivery to
            ' have succeeded and no row to have been deferred.
            If bResult = True And bDeferred = False Then
                TaskManager.TaskPreProcessor(nTaskID, clsMarsTask.enRunTime.AFTERDEL)
            End If

            rs = Nothing

            Me.oUI._BusyProgress(95, "Cleaning up...", False)
            Me.oUI._BusyProgress(0, "Ready", True)

            oRpt = Nothing

            ' HTMLPath is cleared so that the next run on this instance does not pick up an old
            ' folder.
            Me.HTMLPath = ""

            Return bResult

        Catch ex As Exception
            ' Any failure in the run ends here. The error text, number, source and stack line go
            ' into globals for reporting, and the method returns False.
            Dim sBurstError As String

            sBurstError = "Bursting Schedule Error: " & repName & vbCrLf & _
            ex.Message

            gErrorDesc = sBurstError
            gErrorNumber = Err.Number
            gErrorSource = "clsMarsReport._RunSingleSchedule"
            gErrorLine = _GetLineNumber(ex.StackTrace)

            ' A known Crystal load error gets a support suggestion listing likely causes, matched
            ' by a case-insensitive substring.
            If ex.Message.ToLower.IndexOf("invalid tlv record") > -1 Then
                gErrorSuggest = "The error is caused by one of the following: " & vbCrLf & _
                "1. The report definition is corrupt in the rpt file" & vbCrLf & _
                "2. The report was written with a Crystal version below version 8.5" & vbCrLf & _
                "3. You are trying to open a report created in a version above 8.5 using Crystal 8.5 runtimes"
            End If

            ' The busy indicator is reset here too, so an error does not leave the progress
            ' display stuck partway.
            Me.oUI._BusyProgress(0, "Ready", True)

            Return False
        Finally
            If Not rs Is Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        End Try

    End Function

#End Region

End Class
