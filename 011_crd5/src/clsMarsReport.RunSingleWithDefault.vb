Imports System.IO

Partial Public Class clsMarsReport


    ''' <summary>
    ''' Exports a report to one destination and delivers it. Returns True on success or when the
    ''' export reports "{skip}". Returns False on "{error}", on a failed dial-up, on a missing
    ''' destination row or on any exception, which is recorded in the g-error globals.
    ''' </summary>
    Public Function _RunSinglewithDefault(ByVal nReportID As Integer, ByVal nDestinationID As Integer) As Boolean
        Dim o_task As New clsMarsTask
        Dim oResults As ADODB.Recordset
        Dim sSQL As String
        Dim oParse As New clsMarsParser
        Dim sReport As String
        Dim oRpt As CRAXDRT.Report
        Dim reportName As String
        Dim sSelFormula As String
        Dim vUseSaved As Boolean
        Dim vSuccessFul As Boolean
        Dim bMultiPDF As Boolean
        Dim sTextBody As String
        Dim sMailFormat As String
        Dim sReportTitle As String
        Dim nEmbed As Boolean
        Dim sMapiPath As String
        Dim oSchedule As New clsMarsScheduler
        Dim nScheduleID As Integer
        Dim sDateTime As String
        Dim sCustName As String
        Dim sOutputFormat As String
        Dim sSMTPServer As String
        Dim bDynamic As Boolean

        ' The schedule ID is looked up before the Try block because the BEFORE, AFTERPROD and
        ' AFTERDEL task hooks all key off it.
        nScheduleID = oSchedule.GetScheduleID(nReportID)
        Try
            'run the task
            o_task.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.BEFORE)


            'do the single schedule
            sMapiPath = ""
            Dim bPrintDefault As Boolean = False
            Dim sOutputPath As String

            oUI._BusyProgress(25, "Collecting data...")

            sSQL = "SELECT * FROM ReportAttr  WHERE ReportID = " & nReportID
            oResults = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' These raised errors fall into the outer Catch, so the function returns False and
            ' gErrorNumber holds -102 or -103.
            If oResults Is Nothing Then
                Err.Raise(-102, , "Failed to obtain valid recordset (ReportAttr)")   '102 is failed open rs

            ElseIf oResults.EOF = True Then
                Err.Raise(-103, , "The recordset did not return any records (ReportAttr)") '103 is failed no record
            Else
                If oResults.EOF = False Then
                    reportName = oResults("ReportName").Value
                    ' The selection formula is parsed once, with null treated as empty, and reused
                    ' for every export of this run, including the embedded HTML or text copies.
                    sSelFormula = oParse._ParseString(IsNull(oResults("selectionformula").Value, ""))
                    gScheduleName = CStr(oResults("reporttitle").Value)
                    Dim cachePath As String = IsNull(oResults("cachepath").Value, "")

                    ' The report is opened from its cached file path, not from the report name.
                    oRpt = oApp.OpenReport(cachePath)

                    'check for dynamic login
                    If IsNull(oResults("UseLogin").Value, "") = "-1" _
                    Or IsNull(oResults("UseLogin").Value, "") = "1" Then
                        Dim rptUser As String = IsNull(oResults("RptUserID").Value, "")
                        Dim rptPassword As String = _DecryptDBValue(IsNull(oResults("RptPassword").Value, ""))
                        Dim rptServer As String = IsNull(oResults("RptServer").Value, "")
                        Dim rptDatabase As String = IsNull(oResults("RptDatabase").Value, "")

                        _SetReportLogin(oRpt, rptUser, rptPassword, rptServer, rptDatabase)
                    End If

                    ' Table logins are applied after any report-level login, for every run whether
                    ' or not UseLogin is set.
                    _SetTableLogin(oRpt, nReportID)
                    ' Prompting and progress dialogs are switched off so an unattended run cannot
                    ' stall waiting for input.
                    oRpt.DisplayProgressDialog = False
                    oRpt.EnableParameterPrompting = False

                    ' A UseSavedData value that cannot be read or converted falls back to False.
                    Try
                        vUseSaved = oResults("UseSavedData").Value
                    Catch ex As Exception
                        vUseSaved = False
                    End Try

                    sReportTitle = oResults("reporttitle").Value
                End If
            End If

            ' Closed here because the same variable is reused for the destination query.
            oResults.Close()

            'get the default destination
            sSQL = "SELECT * FROM DestinationAttr WHERE DestinationID =" & nDestinationID
            oResults = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' If the destination row is missing, nothing is exported or delivered, vSuccessFul
            ' stays False, and the function returns False.
            If oResults.EOF = False Then
                nDestinationID = oResults("destinationid").Value

                sOutputFormat = oResults("outputformat").Value

                ' Characters not allowed in Windows file names are removed from the name. For
                ' example, a custom name "Sales: Q1/2" becomes "Sales Q12".
                If IsNull(oResults("CustomName").Value, "") <> "" Then
                    sCustName = oParse._ParseString(oResults("CustomName").Value)

                    'strip special characters
                    sCustName = sCustName.Replace(":", "").Replace("\", "").Replace("/", "")
                    sCustName = sCustName.Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "")
                    sCustName = sCustName.Replace(">", "").Replace("*", "")
                Else
                    sCustName = sReportTitle

                    sCustName = sCustName.Replace(":", "").Replace("\", "").Replace("/", "")
                    sCustName = sCustName.Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "")
                    sCustName = sCustName.Replace(">", "").Replace("*", "")

                End If
                'get dates
                If Convert.ToBoolean(oResults("AppendDateTime").Value) = True Then
                    Dim sDate As String

                    sDate = IsNull(oResults("DateTimeFormat").Value, "")

                    sDateTime = Date.Now.ToString(sDate)
                Else
                    sDateTime = ""
                End If

                bMultiPDF = Convert.ToBoolean(oResults("htmlsplit").Value)

                oUI._BusyProgress(50, "Exporting report...")

                ' Printer destinations export in native .rpt format, whatever output format is
                ' stored.
                If oResults("destinationtype").Value = "Printer" Then
                    sOutputFormat = "Crystal Reports (*.rpt)"
                    bPrintDefault = True
                End If

                Dim oDyn As New clsMarsDynamic
                Dim dynamicExtras As String
                Dim sCalcName As String

                sCalcName = "Single"

                sSMTPServer = ""

                ' _ProcessReport returns either the exported file path or a sentinel. The
                ' sentinels are compared case-insensitively, so "{SKIP}" also ends the run as a
                ' success, with no snapshot, delivery or AFTERDEL tasks.
                sReport = _ProcessReport(sOutputFormat, oRpt, sDateTime, nReportID, _
                sTempPath & sCustName, sCustName, "", CInt(oResults("destinationid").Value), Nothing, sSelFormula, , , , 0)

                If sReport.ToLower = "{error}" Then
                    Return False
                ElseIf sReport.ToLower = "{skip}" Then
                    Return True

                End If

                'takes asnapshot of the last run
                With New clsMarsSnapshots
                    ' The snapshot is taken from the plain export, before any encryption or
                    ' zipping.
                    ._CreateSnapshot(nReportID, sReport)
                End With

                gExportedFileName = ExtractFileName(sReport)

                dynamicExtras = oParse._ParseString(IsNull(oResults("extras").Value, ""))

                ' A stored file path is cut down to its containing folder so every file produced
                ' alongside it gets delivered.
                If HTMLPath.Length > 0 Then
                    HTMLPath = GetDirectory(HTMLPath)
                End If

                'PGP encrypt

                Dim ucPgpEncrypt As New ucPGP
                Dim sPGP As String

                sPGP = ucPgpEncrypt._EncryptFile(sReport, nDestinationID)

                ' AFTERPROD tasks run once the file is produced and encrypted, but before zipping
                ' and delivery.
                o_task.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.AFTERPROD)

                'zip the reports individually
                Try
                    ' Zip failures are swallowed, and the unzipped file is then delivered.
                    ' Clearing HTMLPath makes the later steps send the single zip file instead of
                    ' the folder contents.
                    If oResults("compress").Value = 1 Then
                        oUI._BusyProgress(60, "Zipping report...")
                        sReport = _ZipFiles(sCalcName, sTempPath, sReport, False, "")
                        HTMLPath = ""
                    End If
                Catch ex As Exception

                End Try

                ' The destination type is matched in lower case. A type not listed here leaves
                ' vSuccessFul False.
                Select Case oResults("DestinationType").Value.Tolower
                    Case "printer"
                        oUI._BusyProgress(75, "Printing reports...")
                        ' _PrintServer takes an array of file paths, so the single report is
                        ' wrapped in a one-element array.
                        Dim sWhat(0) As String
                        sWhat(0) = sReport

                        vSuccessFul = _PrintServer(sWhat, nDestinationID)

                    Case "email"
                        Dim sSubject As String
                        Dim sSendTo As String
                        Dim sCc As String
                        Dim sBcc As String
                        Dim bBody As Boolean

                        sSubject = oParse._ParseString(oResults("Subject").Value)


                        ' Dynamic placeholders in the subject are resolved only when both the
                        ' dynamic flag and the "<[x]" marker are present.
                        If bDynamic = True And sSubject.IndexOf("<[x]") > -1 Then
                            sSubject = oDynamicData._CreateDynamicString(sSubject, nReportID, sKeyParameter, sKeyValue)
                        End If

                        sSendTo = oResults("sendto").Value
                        ' Each address list is passed through ResolveEmailAddress before sending.
                        sSendTo = oMsg.ResolveEmailAddress(sSendTo)

                        sCc = oResults("cc").Value
                        sCc = oMsg.ResolveEmailAddress(sCc)

                        sBcc = oResults("bcc").Value
                        sBcc = oMsg.ResolveEmailAddress(sBcc)
                        sMailFormat = oResults("mailformat").Value
                        ' A null SMTP server column becomes "Default".
                        sSMTPServer = IsNull(oResults("smtpserver").Value, "Default")

                        Dim sMessage As String = oParse._ParseString(oResults("message").Value)
                        oUI._BusyProgress(75, "Emailing report...")

                        Try
                            ' Unreadable embed or body flags default to not embedding and to
                            ' including a body, respectively.
                            nEmbed = Convert.ToBoolean(oResults("embed").Value)
                        Catch ex As Exception
                            nEmbed = False
                        End Try


                        Try
                            bBody = Convert.ToBoolean(oResults(55).Value)
                        Catch ex As Exception
                            bBody = True
                        End Try

                        Try

                            ' MAPI always embeds as text. An HTML mail format exports an HTML copy
                            ' and passes the HTMLPath folder as the embed path. Otherwise a text
                            ' export's path is passed. Embedding errors are ignored, so the mail
                            ' is still sent without them.
                            If nEmbed = True Then
                                If MailType = gMailType.MAPI Then sMailFormat = "TEXT"

                                If sMailFormat = "HTML" Then
                                    Dim sMainHTMLPath As String = HTMLPath
                                    sTextBody = _ProcessReport("HTML (*.htm)", oRpt, "", nReportID, sTempPath & oData._CreateDataID, , , , , sSelFormula, , bDynamic, , 0)
                                    sMapiPath = HTMLPath
                                    HTMLPath = sMainHTMLPath
                                Else
                                    sMapiPath = _ProcessReport("Text (*.txt)", oRpt, "", nReportID, _
                                    sTempPath & oData._CreateDataID, , , , , sSelFormula, , bDynamic, , 0)
                                End If
                            End If
                        Catch

                        End Try

                        ' With an HTML folder in play, the attachment list becomes every file in
                        ' it, each followed by ";". For example, a folder holding a.htm and b.gif
                        ' gives "<folder>\a.htm;<folder>\b.gif;".
                        If HTMLPath.Length > 0 Then
                            sReport = String.Empty

                            For Each file As String In Directory.GetFiles(HTMLPath)
                                sReport &= file & ";"
                            Next

                        End If

                        ' With no MAPI, SMTP or CRDMail mail type, the throw is caught by the
                        ' outer handler and the run returns False.
                        If MailType = gMailType.MAPI Then

                            vSuccessFul = oMsg.SendMAPI(sSendTo, sSubject, _
                                sMessage, sCalcName, sReport, 1, dynamicExtras, _
                                sCc, sBcc, nEmbed, , sCustName, True, sMapiPath)


                        ElseIf MailType = gMailType.SMTP Or MailType = gMailType.CRDMail Then
                            vSuccessFul = oMsg.SendSMTP(sSendTo, sSubject, _
                                sMessage, sCalcName, sReport, 1, dynamicExtras, _
                                sCc, sBcc, sCustName, nEmbed, , True, bBody, sMailFormat, sSMTPServer, sMapiPath)
                        Else
                            Throw New Exception("No messaging configuration found. Please set up your messaging options in 'Options'")
                        End If

                    Case "disk"
                        Dim oUnc As New GetUNC.clsUNC
                        Dim usingDUN As Boolean
                        Dim sDunName As String
                        Dim oDun As clsNetworking

                        Try
                            ' If the dial-up settings cannot be read, the copy goes ahead without
                            ' dialing. A failed dial returns False before any file is copied.
                            usingDUN = Convert.ToBoolean(oResults("usedun").Value)
                            sDunName = IsNull(oResults("dunname").Value, "")
                        Catch
                            usingDUN = False
                        End Try

                        If usingDUN = True Then
                            oDun = New clsNetworking

                            If oDun._DialConnection(sDunName, "Single Schedule Error: " & reportName & ": ") = False Then
                                Return False
                            End If

                        End If

                        Try
                        oUI._BusyProgress(75, "Copying reports...")

                        Dim sFName As String = ExtractFileName(sReport)

                        sOutputPath = oParse._ParseString(oResults("outputpath").Value)

                        ' A trailing backslash is added so the file name can be appended directly.
                        ' An empty path is left empty.
                        If sOutputPath.EndsWith("\") = False And sOutputPath.Length > 0 Then
                            sOutputPath = sOutputPath & "\"
                        End If

                        ' Mapped drive letters are turned into UNC paths, since scheduled runs may
                        ' not see the user's drive mappings.
                        sOutputPath = oUnc.GetUncFullPathFromMappedDrive(sOutputPath)

                        ' The disk result comes from _ParseDirectory. A failing File.Copy throws
                        ' to the outer handler instead, and the run returns False.
                        vSuccessFul = oParse._ParseDirectory(sOutputPath)

                        If HTMLPath.Length = 0 Then
                            ' Copies overwrite any existing file of the same name in the target
                            ' folder.
                            File.Copy(sReport, sOutputPath & sFName, True)
                        Else
                            For Each sFile As String In Directory.GetFiles(HTMLPath)
                                sFName = ExtractFileName(sFile)

                                File.Copy(sFile, sOutputPath & sFName, True)
                            Next
                        End If
                        Finally

                        ' Errors while hanging up are ignored so they cannot turn a completed copy
                        ' into a failure.
                        Try
                            If usingDUN = True Then
                                oDun._Disconnect()
                            End If
                        Catch : End Try
                        End Try

                        Dim oTools As New clsSystemTools

                        ' Housekeeping receives the destination, the final UNC folder and the
                        ' custom name once the copy is done.
                        oTools._HouseKeeping( _
                        nDestinationID, sOutputPath, sCustName)

                    Case "ftp"
                        Dim ft As New clsMarsTask

                        Dim sHTML As String = ""

                        oUI._BusyProgress(75, "Uploading report...")

                        If HTMLPath.Length = 0 Then
                            ' The port is fixed at 21. A single file is uploaded by path, while an
                            ' HTML set is passed as one "|"-separated list of paths.
                            ft.FTPUpload(oResults("ftpserver").Value, 21, _
                                oResults("ftpusername").Value, oResults("ftppassword").Value, _
                                oResults("ftppath").Value, sReport)
                        Else
                            For Each file As String In Directory.GetFiles(HTMLPath)
                                sHTML &= file & "|"
                            Next

                            ft.FTPUpload(oResults("ftpserver").Value, 21, _
                                                            oResults("ftpusername").Value, oResults("ftppassword").Value, _
                                                            oResults("ftppath").Value, sHTML)

                        End If

                        ' FTP counts as success whenever FTPUpload returns; an upload error can
                        ' only fail the run by throwing.
                        vSuccessFul = True
                    Case "fax"
                        ' Unlike e-mail, fax fields are passed raw, without parsing or address
                        ' resolution.
                        vSuccessFul = oMsg.SendFax( _
                        oResults("sendto").Value, _
                        oResults("subject").Value, _
                        "Single", _
                        oResults("cc").Value, _
                        oResults("bcc").Value, _
                        oResults("message").Value, _
                        sReport)

                    Case "sms"
                        vSuccessFul = oMsg.SendSMS(oResults("sendto").Value, _
                        oResults("message").Value, sReport)

                End Select
            End If

            oResults.Close()

            ' AFTERDEL tasks run only when delivery reported success.
            If vSuccessFul = True Then
                o_task.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.AFTERDEL)
            End If

            oResults = Nothing


            oUI._BusyProgress(95, "Cleaning up...")

            ' The progress display is reset to "Ready" only on the success path.
            oUI._BusyProgress(0, "Ready", True)

            Return vSuccessFul
        Catch ex As Exception
            ' The error message, number, method name and stack-trace line are stored in globals
            ' for the caller, and the exception is not rethrown.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)
            Return False
        Finally
            If oResults IsNot Nothing AndAlso oResults.State = ADODB.ObjectStateEnum.adStateOpen Then oResults.Close()
        End Try
    End Function


    ''' <summary>
    ''' Refreshes a report only when its AutoRefresh flag is true. A missing row or an unconvertible
    ''' value counts as false, and any exception, including one from the refresh itself, is silently
    ''' swallowed.
    ''' </summary>
    Public Sub _AutoRefreshSchedule(ByVal nReportID As Integer)

        Dim autoRefresh As Boolean

        Try

            Dim oRs As ADODB.Recordset

            Dim sSQL As String = "SELECT AutoRefresh FROM ReportAttr WHERE ReportID =" & nReportID

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs.EOF = False Then
                Try
                    autoRefresh = Convert.ToBoolean(oRs(0).Value)
                Catch ex As Exception
                    autoRefresh = False
                End Try

            End If

            oRs.Close()

            If autoRefresh = True Then
                ' The refresh is called with an empty second argument.
                _RefreshReport(nReportID, "")
            End If
        Catch

        End Try
    End Sub

End Class
