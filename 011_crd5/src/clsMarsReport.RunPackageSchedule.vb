Imports System.IO

Partial Public Class clsMarsReport

    ''' <summary>
    ''' Runs the package nPackID once for each destination row that joins to it. For each row it
    ''' runs every active report through _RunSingle and collects the output paths in rptFileNames.
    ''' It then optionally secures merged PDF or Excel output, encrypts and zips the files, and
    ''' delivers them by the row's destination type. The return value is the delivery Status of the
    ''' last destination processed. Failures are left in the gError globals, and nReportID &gt; 0
    ''' narrows the run to that single report.
    ''' </summary>
    Public Function _RunPackageSchedule(ByVal nPackID As Integer, _
    Optional ByVal ShowFinish As Boolean = False, Optional ByVal CustomSend As String = "", Optional ByVal nReportID As Integer = 0) As Boolean

        'Get the number of destinations for the report
        Dim Count As Integer = 0
        ' Filled from each destination row; the Catch block puts it in the error message, so an
        ' exception before the first row is read reports an empty package name.
        Dim PackageName As String
        Dim Retry As Integer
        ' When true, every collected file is replaced by one zip named after the package, so
        ' delivery sees a single path.
        Dim Compress As Boolean
        ' Starts False and is set only by the delivery branches. A package with no destination
        ' rows, or whose only destination type matches no Case, therefore returns False and skips
        ' the AFTERDEL task.
        Dim Status As Boolean
        Dim checkBlank As Boolean
        ' When true, the first report that fails ends the whole run with False; when false, the
        ' error is logged and the remaining reports still run.
        Dim FailOnError As Boolean = False
        ' True only for Printer destinations; passed to _RunSingle so each report knows it is
        ' headed for a printer.
        Dim bDefault As Boolean = False
        ' Set from the disk destination's usedun column. The same flag later decides whether the
        ' dial-up connection is closed.
        Dim dDefault As Boolean
        Dim nDestinationID As Integer
        ' Assigned only when the row's datetimestamp is true, so a later row without stamping
        ' keeps the value from an earlier row.
        Dim ScheduleStamp As String = ""
        Dim sQuery, rptSQL As String
        Dim oRs As ADODB.Recordset
        Dim rptRs As ADODB.Recordset
        Dim oSchedule As New clsMarsScheduler
        Dim oTask As New clsMarsTask
        ' The one task ID drives the BEFORE, AFTERPROD and AFTERDEL task hooks around production
        ' and delivery.
        Dim PackageTaskID As Integer = oSchedule.GetScheduleID(0, nPackID, 0)
        Dim MergePDF As Boolean = False
        Dim PDFFileName As String = ""
        Dim MergeXL As Boolean = False
        Dim XLFilename As String = ""
        Dim oParser As New clsMarsParser
        Dim faxFlag As Boolean = False
        ' ScheduleStart is restored from this copy after each report loop, so every destination
        ' row sees the start time the run began with.
        Dim dtScheduleStart As Date = ScheduleStart
        Dim sCc As String
        Dim sBcc As String
        Dim sSubject As String
        Dim sExtras As String
        Dim sMessage As String


        ' Holds _RunSingle's result per report: empty or "{error}" means failure, "{skip}" means
        ' leave it out, and any other text is an output path.
        Dim TempReport As String

        ' Every numbered statement carries a VB line label so that Erl() in the Catch can record
        ' where the exception occurred.
        Try

10:         rptFileNames = Nothing
            HTMLPath = ""

20:         rptFileNames = New String(0) {}

            '//Get the schedule information

40:         oUI._BusyProgress(25, "Collecting data...", False)

50:         oTask.TaskPreProcessor(PackageTaskID, clsMarsTask.enRunTime.BEFORE)

60:         sQuery = "SELECT * FROM PackageAttr p " & _
            "INNER JOIN DestinationAttr d ON p.PackID = d.PackID WHERE p.PackID = " & nPackID

80:         oRs = oData._GetData(sQuery, ADODB.CursorTypeEnum.adOpenForwardOnly)

90:         If oRs Is Nothing Then
100:            gErrorDesc = "Could not obtain a valid recordset"
110:            gErrorNumber = -101
120:            gErrorSource = "clsMarsReport._RunPackageSchedule"
130:            gErrorLine = 110

140:            Return False
            End If

160:        Do While oRs.EOF = False
170:            Count = 0

171:            rptFileNames = New String(Count) {}

180:            PackageName = oRs("PackageName").Value
190:            Retry = oRs("Retry").Value
200:            Compress = Convert.ToBoolean(oRs("Compress").Value)
210:            checkBlank = Convert.ToBoolean(oRs("CheckBlank").Value)
220:            FailOnError = Convert.ToBoolean(oRs("failonone").Value)
230:            gScheduleName = PackageName
240:            nDestinationID = oRs("destinationid").Value

                ' Reading the stamp columns may fail on null or missing values; such failures are
                ' ignored and leave the stamp unchanged.
                Try
270:                If Convert.ToBoolean(oRs("datetimestamp").Value) = True Then ScheduleStamp = IsNull(oRs("stampformat").Value, "")
                Catch : End Try

                'for PDF
                Try
320:                MergePDF = Convert.ToBoolean(oRs("mergepdf").Value)
330:                PDFFileName = oRs("mergepdfname").Value
                Catch
350:                MergePDF = False
                End Try

                ' As in the PDF block, a null name cannot convert to String and throws, so Catch
                ' turns merging off rather than merging into an unnamed file.
                Try
380:                MergeXL = Convert.ToBoolean(oRs("mergexl").Value)
390:                XLFilename = oRs("mergexlname").Value
                Catch ex As Exception
410:                MergeXL = False
                End Try


                '//This query hsould NOT be joined to schedule attr. A single report
                '//can run multiple times under a package (i.e. burst)
440:            If nReportID > 0 Then
450:                rptSQL = "SELECT * FROM ReportAttr WHERE ReportID = " & nReportID
                Else
                    ' Only packaged reports with Status = 1 run, in PackOrderID order, which also
                    ' fixes the order of files fed to merging and delivery.
                    rptSQL = "SELECT * FROM ReportAttr r " & _
                    "INNER JOIN PackagedReportAttr p ON r.ReportID = p.ReportID " & _
                    "WHERE p.Status = 1 AND r.PackID = " & nPackID & " ORDER BY PackOrderID"
                End If

470:            rptRs = oData._GetData(rptSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                'loops for every report that was
                'setup under this package
480:            If rptRs IsNot Nothing Then
481:                If rptRs.EOF = True Then
482:                    rptRs.Close()
                        oRs.Close()

483:                    Return True
                    End If

490:                Do While rptRs.EOF = False
500:                    oUI._BusyProgress(35, "Processing report " & Count + 1 & ": " & IsNull(rptRs("reporttitle").Value, ""), False)

510:                    If oRs("destinationtype").Value = "Printer" Then
520:                        bDefault = True
                        Else
                            bDefault = False
                        End If

530:                    If oRs("destinationtype").Value = "Fax" Then
540:                        faxFlag = True
                        Else
                            faxFlag = False
                        End If

560:                    TempReport = _RunSingle(rptRs(0).Value, nDestinationID, _
                        PackageName, nPackID, bDefault, ScheduleStamp, _
                        MergePDF, "", faxFlag, MergeXL)

                        ' Failure is an empty result or the "{error}" marker; "{skip}" and real
                        ' paths go to the Else branch.
                        If TempReport.Length = 0 Or TempReport = "{error}" Then
                            If FailOnError = True Then
                                ' Leaves at once, so later reports, the remaining destinations and
                                ' all delivery are abandoned.
                                rptRs.Close()
                                oRs.Close()
                                Return False
                            Else
                                ' Logs the error details that the failing _RunSingle left in the
                                ' globals, then moves on to the next report.
                                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest, False)
                            End If
                        Else
580:                        If TempReport = "{skip}" Then
                                'skip this report
                            ElseIf TempReport.Length > 0 And TempReport <> "{error}" Then
600:                            HTMLPath = GetDirectory(HTMLPath)

620:                            If HTMLPath Is Nothing Then HTMLPath = String.Empty

640:                            If HTMLPath.Length = 0 Then
650:                                ReDim Preserve rptFileNames(Count)

660:                                rptFileNames(Count) = TempReport

680:                                Count += 1
                                Else
700:                                For Each sfile As String In IO.Directory.GetFiles(HTMLPath)
710:                                    ReDim Preserve rptFileNames(Count)

730:                                    rptFileNames(Count) = sfile

740:                                    Count += 1
                                    Next

                                End If


                            ElseIf TempReport = "Printer" Then
780:                            Application.DoEvents()
                            Else
800:                            Return False
                            End If
                        End If
820:                    rptRs.MoveNext()
830:
                    Loop

                    'get the schedule start time back
                    ScheduleStart = dtScheduleStart

                    'check that the package has atleast 1 report
                    Dim reportAvailable As Boolean = False      'assume there are no available reports until we check

832:                For Each s As String In rptFileNames
833:                    If Not s Is Nothing Then
834:                        reportAvailable = True
                        End If
                    Next

837:                If reportAvailable = False Then
                        'no reports have been created, handle an errror
                        rptRs.Close()
                        oRs.Close()
                        Return False
                    End If

850:                rptRs.Close()


860:                If MergePDF = True Then
870:                    _PreparePDF(PDFFileName)

                        'get the security policies
880:                    rptRs = oData._GetData("SELECT * FROM PackageOptions WHERE PackID = " & nPackID, ADODB.CursorTypeEnum.adOpenForwardOnly)
                        ' Created only when PackageOptions has a row for the package; all security
                        ' and summary work is nested under that check.
                        Dim oPDF As clsMarsPDF

890:                    If rptRs.EOF = False Then
                            oPDF = New clsMarsPDF

900:                        If IsNull(rptRs("pdfsecurity").Value, "0") = 1 Then
                                Dim userPass, ownerPass As String
                                Dim en As Integer

960:                            en = oPDF._CreatePermissions( _
                                    CInt(rptRs("canprint").Value), _
                                    CInt(rptRs("cancopy").Value), _
                                    CInt(rptRs("canedit").Value), _
                                    CInt(rptRs("cannotes").Value), _
                                    CInt(rptRs("canfill").Value), _
                                    CInt(rptRs("canaccess").Value), _
                                    CInt(rptRs("canassemble").Value), _
                                    CInt(rptRs("canprintfull").Value))


                                ' Both passwords pass through _ParseString for every file, so they
                                ' may contain the same tokens as other parsed fields; null columns
                                ' become empty strings.
                                ownerPass = IsNull(rptRs("pdfpassword").Value, "")
                                userPass = IsNull(rptRs("userpassword").Value, "")

961:                            For pdf As Integer = 0 To rptFileNames.GetUpperBound(0)
962:                                rptFileNames(pdf) = oPDF._EncryptPDF(rptFileNames(pdf), oParser._ParseString(ownerPass), oParser._ParseString(userPass), en)
                                Next

                            End If

970:                        For i As Integer = 0 To rptFileNames.GetUpperBound(0)

980:                            If rptFileNames(i).IndexOf(".pdf") > -1 Then
                                    'set the PDF summary info
                                    Try
                                        ' Summary values come from the PackageOptions row. A null
                                        ' or bad value throws inside this Try, and only that
                                        ' file's summary is skipped.
                                        Dim infoTitle As String
                                        Dim infoAuthor As String
                                        Dim infoSubject As String
                                        Dim infoKeywords As String
                                        Dim infoProducer As String
                                        Dim infoCreated As Date

1040:                                   infoTitle = oParser._ParseString(rptRs("infotitle").Value)
1050:                                   infoAuthor = oParser._ParseString(rptRs("infoauthor").Value)
1060:                                   infoSubject = oParser._ParseString(rptRs("infosubject").Value)
1070:                                   infoKeywords = oParser._ParseString(rptRs("infokeywords").Value)
1080:                                   infoProducer = oParser._ParseString(rptRs("infoproducer").Value)
1090:                                   infoCreated = rptRs("infocreated").Value


1110:                                   oPDF._SetPDFSummary(infoTitle, infoAuthor, infoSubject, infoKeywords, infoCreated, infoProducer, rptFileNames(i))

                                    Catch
                                    End Try
                                End If
                            Next

                        End If

1180:                   rptRs.Close()

                    End If

                    'merge the excel stuff
1200:               If MergeXL = True Then
                        'merge the xl
1210:                   _PrepareXLS(sTempPath & XLFilename)

                        ' Excel protection failures end the run, so the merged workbook is not
                        ' delivered unprotected.
                        Try
                            Dim xLs As New ExcelMan.clsExcelMan
                            Dim xlRs As ADODB.Recordset

                            ' Read by position below: column 0 is the protect flag and column 1
                            ' the stored password.
                            sQuery = "SELECT ProtectExcel, ExcelPassword FROM PackageOptions WHERE PackID = " & nPackID

                            xlRs = oData._GetData(sQuery, ADODB.CursorTypeEnum.adOpenForwardOnly)

                            If xlRs.EOF = False Then
                                ' A null flag defaults to "0", so only an explicit 1 turns
                                ' protection on.
                                If IsNull(xlRs(0).Value, "0") = "1" Then

                                    ' Protects the last entry in rptFileNames, taken as the merged
                                    ' workbook. The password is decrypted from its stored form
                                    ' first.
                                    If xLs._SetWorkBookPassword(rptFileNames(rptFileNames.GetUpperBound(0)), _DecryptDBValue(xlRs(1).Value)) = False Then
                                        xlRs.Close()
                                        Throw New Exception("The merged workbook could not be password protected")
                                    End If
                                End If

                            End If

                            xlRs.Close()
                        Catch
                            Throw
                        End Try


                    End If

                    'encrypt
1221:
                    ' Each non-empty collected file is handed to the PGP component together with
                    ' the destination ID, which selects the encryption settings.
                    Dim oEnc As New ucPGP
                    Dim file, newFile As String

1223:               For Each file In rptFileNames
                        If file.Length > 0 Then newFile = oEnc._EncryptFile(file, nDestinationID)
                    Next

                    'Zipping goes here
1230:               If Compress = True Then

1240:                   oUI._BusyProgress(60, "Zipping reports...", False)

                        Dim encryptZIP As Boolean
                        Dim zipCode As String = ""

                        ' Missing or null zip-encryption columns fall to Catch and produce an
                        ' unencrypted zip.
                        Try
1242:                       encryptZIP = CBool(oRs("encryptzip").Value)
1243:                       zipCode = IsNull(oRs("encryptzipcode").Value, "")

                        Catch
                            encryptZIP = False
                        End Try

1250:                   _ZipFiles("Package", sTempPath & PackageName & ".zip", "", encryptZIP, zipCode)

1260:                   ReDim rptFileNames(0)

1270:                   rptFileNames(0) = sTempPath & PackageName & ".zip"

                    End If

                End If

                ' Builds a newline-separated list of bare file names. For example, "C:\t\a.pdf"
                ' and "C:\t\b.pdf" give "a.pdf\r\nb.pdf\r\n", and the Substring trims the final
                ' CrLf. On an empty list the Substring throws and is ignored, leaving an empty
                ' string.
                Try

1310:               gExportedFileName = ""

1320:               For Each s As String In rptFileNames
1330:                   gExportedFileName &= ExtractFileName(s) & vbCrLf
                    Next

1350:               gExportedFileName = gExportedFileName.Substring(0, gExportedFileName.Length - 2)

                Catch : End Try

1370:           oTask.TaskPreProcessor(PackageTaskID, clsMarsTask.enRunTime.AFTERPROD)

1380:           If Count = 0 Then oRs.Close() : Return True
                '//If we got miss then no point in going ahead
                'deliver the package

                Dim sDuns As String
                ' Created only when the disk destination asks for a dial-up connection; the
                ' disconnect below is guarded by the same flag.
                Dim oNet As clsNetworking
                Dim dunnerFail As Boolean

                Dim sTo As String
                ' SMTP sends use "Default" when the row names no server.
                Dim sMailServer As String = ""

1390:           Select Case oRs("DestinationType").Value.ToLower
                    Case "printer"

                        oUI._BusyProgress(75, "Printing reports...", False)

                        ' The printer receives the whole file list in a single call, so its result
                        ' becomes the destination Status.
                        Status = _PrintServer(rptFileNames, nDestinationID)

                    ' A non-empty CustomSend replaces only the To address; Cc and Bcc are then not
                    ' read from the row.
                    Case "email"

1400:                   If CustomSend.Length = 0 Then
1410:                       sTo = oMsg.ResolveEmailAddress(oRs("sendto").Value)
1420:                       sCc = oMsg.ResolveEmailAddress(oRs("cc").Value)
1430:                       sBcc = oMsg.ResolveEmailAddress(oRs("bcc").Value)
                        Else
1450:                       sTo = CustomSend
                        End If

1470:                   sSubject = oParser._ParseString(oRs("subject").Value)

1480:                   sMailServer = IsNull(oRs("smtpserver").Value, "Default")


1500:                   sExtras = IsNull(oRs("extras").Value, "")

1510:                   sMessage = oParser._ParseString(oRs("message").Value)

1520:                   oUI._BusyProgress(75, "Emailing report...", False)

1530:                   If MailType = gMailType.MAPI Then
1540:                       Status = oMsg.SendMAPI(sTo, sSubject, sMessage, "Package", _
                            "", Count, sExtras, sCc, _
                            sBcc, False, "", PackageName, True, "")
                        ElseIf MailType = gMailType.SMTP Or MailType = gMailType.CRDMAIL Then
1560:                       Status = oMsg.SendSMTP(sTo, sSubject, sMessage, _
                            "Package", "", Count, sExtras, sCc, _
                            sBcc, PackageName, False, "", True, True, _
                            IsNull(oRs("MailFormat").Value, ""), sMailServer, "")
                        Else
                            ' Thrown when the mail type is neither MAPI nor SMTP/CRDMAIL. The
                            ' outer Catch records it with the package name and the run returns
                            ' False.
                            Throw New Exception("No messaging configuration found. Please set up your messaging options in 'Options'")
                        End If
                    Case "disk"

                        'get the new UNC path
                        Dim oSysTools As New clsSystemTools
                        ' Converts a mapped drive letter in the output path to its UNC form, so
                        ' the copy target does not depend on the session's drive mappings.
                        Dim oUnC As GetUNC.clsUNC = New GetUNC.clsUNCClass

                        ' A missing or null usedun column means no dial-up is attempted.
                        Try
1582:                       dDefault = Convert.ToBoolean(oRs("usedun").Value)
1583:                       sDuns = IsNull(oRs("dunname").Value, "")
                        Catch ex As Exception
1585:                       dDefault = False
                        End Try

1587:                   If dDefault = True Then
1588:                       oNet = New clsNetworking

1589:                       If oNet._DialConnection(sDuns, "Package Error: " & PackageName & ": ") = False Then
1590:                           Return False
                            End If
                        End If

1593:                   oUI._BusyProgress(75, "Copying reports...", False)

                        ' Remembers the resolved destination folder for housekeeping after each
                        ' copy.
                        Dim folderPath As String

1600:                   For Each tempFile As String In rptFileNames
                            Dim path As String

1610:
                            ' The copy keeps the temp file's own name, so the destination holds,
                            ' for example, OutputPath\Sales.pdf for a temp Sales.pdf.
                            Dim sFileName As String = ExtractFileName(tempFile)

1620:                       path = oParser._ParseString(oRs("OutputPath").Value)

1630:                       If path.EndsWith("\") = False Then path &= "\"

                            'convert the UNC to a real path
1640:                       path = oUnC.GetUncFullPathFromMappedDrive(path)

                            'check if the folders exist
1650:                       Status = oParser._ParseDirectory(path)

1660:                       folderPath = path

1670:                       path = path & sFileName

                            Try
1680:                           File.Copy(tempFile, path, True)
                            Catch
                                Try
                                    If dDefault = True Then oNet._Disconnect()
                                Catch : End Try
                                Throw
                            End Try

                            ' Housekeeping is keyed on the text before the first dot.
                            ' "Sales.Q1.pdf" becomes "Sales", and any failure here does not stop
                            ' the next copy.
                            Try
1700:                           oSysTools._HouseKeeping(nDestinationID, folderPath, sFileName.Split(".")(0))
                            Catch : End Try

                        Next

                        Try

                            ' Closes the dial-up connection opened above; errors while closing are
                            ' ignored.
                            If dDefault = True Then oNet._Disconnect()

                        Catch : End Try

                    Case "printer"

1740:                   oUI._BusyProgress(75, "Printing reports...", False)

                    ' Builds one string with each full path followed by "|". For example, two
                    ' files give "C:\t\a.pdf|C:\t\b.pdf|", which is uploaded to the row's server
                    ' on port 21.
                    Case "ftp"
                        Dim sFilenames As String = ""
                        Dim oFTP As New clsMarsTask


1760:                   oUI._BusyProgress(75, "Uploading reports...", False)

1770:                   For Each s As String In rptFileNames
                            sFilenames &= s & "|"
                        Next

1791:                   oFTP.FTPUpload(oRs("ftpserver").Value, 21, _
                        CStr(oRs("ftpusername").Value), CStr(oRs("ftppassword").Value), _
                        CStr(oRs("ftppath").Value), sFilenames)

                        ' Reached only if the upload call returns; an exception from it goes to
                        ' the outer Catch instead.
                        Status = True

                    ' Recipients, subject and message are passed from the row as stored, without
                    ' the parsing the email branch applies.
                    Case "fax"
1810:                   Status = oMsg.SendFax(oRs("sendto").Value, oRs("subject").Value, _
                        "Package", oRs("cc").Value, oRs("bcc").Value, _
                        oRs("message").Value, "")
                    ' Sends one SMS per non-empty file with the same message, so Status ends up as
                    ' the result of the last send.
                    Case "sms"

                        For Each s As String In rptFileNames
                            If s.Length > 0 Then
                                Status = oMsg.SendSMS(oRs("sendto").Value, _
                                oRs("message").Value, s)
                            End If
                        Next
                    ' Any other destination type delivers nothing and leaves Status as it was.
                    Case Else

                End Select

1830:           oRs.MoveNext()
1840:
            Loop

1850:       oRs.Close()
            '//delete the package task
1860:       If Status = True Then _
            oTask.TaskPreProcessor(PackageTaskID, clsMarsTask.enRunTime.AFTERDEL)

1870:       oUI._BusyProgress(95, "Cleaning up...", False)
1880:       oUI._BusyProgress(0, "Ready", True)

            ' Cleared so the next run does not pick up this run's HTML output folder.
            HTMLPath = ""

1890:       Return Status
        Catch ex As Exception

            Dim sMsg As String

            ' Prefixing the package name lets the logged error identify which package failed.
            sMsg = "Package Error: " & PackageName & ControlChars.CrLf & ex.Message

            gErrorDesc = sMsg
            gErrorNumber = Err.Number
            gErrorSource = "clsMarsReport._RunPackageSchedule"
            ' Erl() gives the last numeric label reached before the exception; a failure in
            ' File.Copy, for instance, records 1680.
            gErrorLine = Erl()

            oUI._BusyProgress(0, "Ready", True)

            ' The suggestion is picked by matching the exception text, so it applies only when the
            ' message contains that phrase.
            If ex.Message.ToLower.IndexOf("index and length must refer") > -1 Then _
            gErrorSuggest = "Ensure that the email address does exist, and make sure that " & _
            "there are no leading or trailing spaces before the first email address in the list."


            ' Every exception ends the run with False, with details left in the gError globals for
            ' the caller.
            Return False
        End Try

    End Function

End Class
