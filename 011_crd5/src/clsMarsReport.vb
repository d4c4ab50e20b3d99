Imports Microsoft.Win32
Imports DZACTXLib
Imports System.IO
Partial Public Class clsMarsReport
    Dim oData As New clsMarsData
    Dim oMsg As New clsMarsMessaging
    ''' <summary>
    ''' Used for the registry read and the progress messages.
    ''' </summary>
    Dim oUI As New clsMarsUI
	Public gReportID As Int32
    Public gPackId As Integer
	Public gShowFinish As Boolean

    ''' <summary>
    ''' Set once in the constructor and always ends with a backslash, so callers append a file name
    ''' straight onto it.
    ''' </summary>
    Private sTempPath As String
    Private sKeyParameter As String = ""
    Public sKeyValue As String = ""
    Private sKeyPrinter() As String
    Private oDynamicData As New clsMarsDynamic
    ''' <summary>
    ''' When non-empty this is read as a directory of HTML output: _ZipFiles then zips every file in
    ''' it and names the archive after the first file. _RunPackageWithDefault reassigns it after
    ''' each exported report.
    ''' </summary>
    Private HTMLPath As String = ""
    Public sDynamicError As String = ""
    Dim EmbedPath As String = ""
	Private sTempHTMLHolder As String

    Sub New()
        ' Temp folder comes from the TempFolder value under sKey in HKEY_LOCAL_MACHINE, falling
        ' back to the Output folder beside the application.
        sTempPath = oUI._ReadRegistry(Registry.LocalMachine, sKey, "TempFolder", sAppPath & "Output\")

        ' Trailing backslash is added so later concatenation gives a valid path, e.g. C:\Temp
        ' becomes C:\Temp\ and C:\Temp\Weekly.zip can be built from it.
        If sTempPath.EndsWith("\") = False Then
            sTempPath = sTempPath & "\"
        End If

        ' Folder is created here so every later write into sTempPath can assume it exists.
        If Directory.Exists(sTempPath) = False Then
            Directory.CreateDirectory(sTempPath)
        End If

    End Sub

    ''' <summary>
    ''' Builds one archive with DynaZip. For sType "Package" it zips every entry of the shared
    ''' rptFileNames and uses sOutput as the full zip path; otherwise it zips sFile, or all files
    ''' under HTMLPath, and treats sOutput as a folder prefix to which a derived name is added.
    ''' Returns the zip path.
    ''' </summary>
    Public Function _ZipFiles(ByVal sType As String, ByVal sOutput As String, Optional ByVal sFile As String = "", Optional ByVal Encrypt As Boolean = False, Optional ByVal ZipCode As String = "") As String

        Dim zFiles As String
        Dim oZip As New dzactxctrl
        Dim I As Int32
        Dim sFileName As String
        Dim sFilePath As String

        If HTMLPath.Length > 0 And sType <> "Package" Then
            '*get only the first file name in the directory of html files
            'we dont change it to avoid a case where one of the reports in
            'the package is a non-html document for whatever reason

            For Each sFilePath In Directory.GetFiles(HTMLPath)
                sFileName = MarsCommon.ExtractFileName(sFilePath)

                ' Only text before the first dot is kept, so Sales.Q1.pdf gives Sales and the
                ' archive becomes Sales.zip.
                sFileName = sFileName.Split(".")(0)

                ' sOutput is concatenated directly, so callers in this branch pass a folder that
                ' already ends with a backslash.
                sOutput = sOutput & sFileName & ".zip"
                Exit For
            Next
        Else
            If sFile.Length > 0 Then
                sFileName = MarsCommon.ExtractFileName(sFile)

                sFileName = sFileName.Split(".")(0)

                sOutput = sOutput & sFileName & ".zip"
            End If
        End If

        ' Any archive already at this path is removed so the run starts from no archive.
        If File.Exists(sOutput) = True Then File.Delete(sOutput)

        If sType = "Package" Then
            For I = 0 To rptFileNames.GetUpperBound(0)
                ' Each path is quoted and followed by a space so names containing spaces stay
                ' single items in the space-separated ItemList. rptFileNames itself is overwritten
                ' with these quoted forms, which is why the caller replaces the list after
                ' zipping.
                rptFileNames(I) = """" & rptFileNames(I) & """" & " "

                zFiles = zFiles & rptFileNames(I)
            Next
        Else
            If HTMLPath.Length = 0 Then
                ' Single file is quoted with no trailing space, which is enough for a one-item
                ' list.
                zFiles = """" & sFile & """"
            Else
                For Each sFilePath In Directory.GetFiles(HTMLPath)
                    zFiles = zFiles & """" & sFilePath & """" & " "
                Next
            End If
        End If

        With oZip
            .ItemList = zFiles
            ' Directory entries and names are left out, so the archive is flat, and the source
            ' files are removed after they are added.
            .NoDirectoryEntriesFlag = True
            .NoDirectoryNamesFlag = True
            .DeleteOriginalFlag = True
            .ZIPFile = sOutput

            If Encrypt = True Then
                .EncryptFlag = True
                ' Zip password is the stored ZipCode run through Decrypt with a fixed key.
                .EncryptCode = Decrypt(ZipCode, "ZIP_KEY_PLACEHOLDER")
            End If

            ' CompFx9 is DynaZip's highest compression level.
            .CompressionFactor = CompFactor.CompFx9
            ' Assigning ActionDZ starts the add, so every other property must be set before this
            ' line.
            .ActionDZ = DZACTION.ADDFILES
        End With

        oZip = Nothing

        Return sOutput

    End Function

    ''' <summary>
    ''' Splits the shared rptFileNames into .xls files and everything else, merges the workbooks
    ''' into sFileName through ucXLConv, then rebuilds rptFileNames as the other files in their
    ''' original order followed by the merged workbook.
    ''' </summary>
    Public Sub _PrepareXLS(ByVal sFileName As String)

        Dim bRes As Boolean
        Dim sXLFiles() As String
        Dim sOtherFiles() As String
        Dim I As Integer = 0
        Dim Z As Integer = 0

        ReDim sXLFiles(I)
        ReDim sOtherFiles(Z)

        For c As Integer = 0 To rptFileNames.GetUpperBound(0)
            ' Case is ignored, so Report.XLS counts as a workbook.
            If rptFileNames(c).ToLower.EndsWith(".xls") Then
                '* file is an XL file,
                ReDim Preserve sXLFiles(I)
                sXLFiles(I) = rptFileNames(c)
                I += 1
            Else
                '* file is not an XL file
                ReDim Preserve sOtherFiles(Z)
                sOtherFiles(Z) = rptFileNames(c)
                Z += 1
            End If
        Next

        Dim oXLConv As New ucXLConv

        ' Extension is forced, e.g. Monthly becomes Monthly.xls.
        If sFileName.ToLower.EndsWith(".xls") = False Then sFileName &= ".xls"

        bRes = oXLConv._MergeXLFiles(sXLFiles, sFileName)

        ' Shared list is cleared before it is rebuilt from the two groups.
        rptFileNames = Nothing

        ' VB string comparison treats Nothing as an empty string, so an untouched slot 0 sends
        ' control to the Else branch and only the merged file remains.
        If sOtherFiles(0) <> String.Empty Then

            ReDim rptFileNames(0)

            For c As Integer = 0 To sOtherFiles.GetUpperBound(0)
                ReDim Preserve rptFileNames(c)

                rptFileNames(c) = sOtherFiles(c)
            Next

            Dim nID As Object

            ' Merged file goes at the next index; with two other files it lands at index 2.
            nID = rptFileNames.GetUpperBound(0) + 1
            ReDim Preserve rptFileNames(nID)

            rptFileNames(nID) = sFileName
        Else
            ReDim rptFileNames(0)
            rptFileNames(0) = sFileName
        End If


    End Sub

    ''' <summary>
    ''' Same pattern as _PrepareXLS for .pdf files, except that the path placed in the rebuilt list
    ''' is the one returned by clsMarsPDF._MergePDF rather than sFileName itself.
    ''' </summary>
    Public Sub _PreparePDF(ByVal sFileName As String)

        Dim sPDFFiles() As String
        Dim sOtherFiles() As String
        Dim I As Integer = 0
        Dim Z As Integer = 0
        Dim sMerge As String

        ReDim sPDFFiles(I)
        ReDim sOtherFiles(Z)

        For c As Integer = 0 To rptFileNames.GetUpperBound(0)
            If rptFileNames(c).ToLower.EndsWith(".pdf") = True Then
                '* file is a PDF file,
                ReDim Preserve sPDFFiles(I)
                sPDFFiles(I) = rptFileNames(c)
                I = I + 1
            Else
                '* file is not a PDF file
                ReDim Preserve sOtherFiles(Z)
                sOtherFiles(Z) = rptFileNames(c)
                Z = Z + 1
            End If
        Next

        Dim oPDF As New clsMarsPDF

        If sFileName.ToLower.EndsWith(".pdf") = False Then sFileName &= ".pdf"

        ' Returned value, not sFileName, is what ends up in rptFileNames below.
        sMerge = oPDF._MergePDF(sPDFFiles, sFileName)

        rptFileNames = Nothing

        If sOtherFiles(0) <> String.Empty Then

            ReDim rptFileNames(0)

            For c As Integer = 0 To sOtherFiles.GetUpperBound(0)
                ReDim Preserve rptFileNames(c)

                rptFileNames(c) = sOtherFiles(c)
            Next

            Dim nID As Object

            nID = rptFileNames.GetUpperBound(0) + 1
            ReDim Preserve rptFileNames(nID)

            rptFileNames(nID) = sMerge
        Else
            ReDim rptFileNames(0)
            rptFileNames(0) = sMerge
        End If


    End Sub

    ''' <summary>
    ''' Exports the open report in sFormat to sPath plus the date stamp and the format's extension
    ''' (or sCustomExt) and returns the file's path. sSelection, when given, becomes the record
    ''' selection formula first. For a destination or package export, a report that its blank-report
    ''' alert finds blank gives "{skip}" unless the alert type is "AlertandReport". An HTML export
    ''' goes into a folder of its own and is kept in HTMLPath; a PDF that is not to be merged gets the
    ''' PDF options saved for its destination. Any failure fills the global error fields and gives
    ''' "{error}".
    ''' </summary>
    Public Function _ProcessReport(ByVal sFormat As String, ByVal oRpt As CRAXDRT.Report, _
    ByVal sDateStamp As String, ByVal nReportID As Integer, ByVal sPath As String, _
    Optional ByVal sCustomName As String = "", Optional ByVal sPackageName As String = "", _
    Optional ByVal nDestinationID As Integer = 0, Optional ByVal sCustomExt As String = "", _
    Optional ByVal sSelection As String = "", Optional ByVal UseSavedData As Boolean = False, _
    Optional ByVal bDynamic As Boolean = False, Optional ByVal MergePDF As Boolean = False, _
    Optional ByVal nPackID As Integer = 0) As String

        Dim oType As CRAXDRT.CRExportFormatType
        Dim sExt As String
        Dim sFile As String
        Dim oRs As ADODB.Recordset

        Try
            If UseSavedData = False Then oRpt.DiscardSavedData()

            If Len(sSelection) > 0 Then oRpt.RecordSelectionFormula = sSelection

            If nDestinationID > 0 Or nPackID > 0 Then
                If nPackID > 0 Then
                    oRs = _RunParams(Nothing, "SELECT * FROM BlankReportAlert WHERE PackID = ?", nPackID)
                Else
                    oRs = _RunParams(Nothing, "SELECT * FROM BlankReportAlert WHERE ReportID = ?", nReportID)
                End If

                If oRs.EOF = False Then
                    If _BlankReport(oRpt, IIf(nPackID > 0, 0, nReportID), nPackID) = True And _
                    oRs("type").Value <> "AlertandReport" Then
                        oRs.Close()
                        Return "{skip}"
                    End If
                End If

                oRs.Close()
            End If

            Select Case sFormat.Split("(")(0).Trim.ToLower
                Case "acrobat format"
                    oType = CRAXDRT.CRExportFormatType.crEFTPortableDocFormat
                Case "crystal reports"
                    oType = CRAXDRT.CRExportFormatType.crEFTCrystalReport
                Case "html"
                    oType = CRAXDRT.CRExportFormatType.crEFTHTML40
                Case "text"
                    oType = CRAXDRT.CRExportFormatType.crEFTText
                Case "tab seperated", "tab separated"
                    oType = CRAXDRT.CRExportFormatType.crEFTTabSeparatedText
                Case "csv"
                    oType = CRAXDRT.CRExportFormatType.crEFTCommaSeparatedValues
                Case "rich text format"
                    oType = CRAXDRT.CRExportFormatType.crEFTRichText
                Case "ms word"
                    oType = CRAXDRT.CRExportFormatType.crEFTWordForWindows
                Case "ms excel 97-2000", "microsoft excel"
                    oType = CRAXDRT.CRExportFormatType.crEFTExcel97
                Case "ms excel 8"
                    oType = CRAXDRT.CRExportFormatType.crEFTExcel80
                Case "ms excel 7"
                    oType = CRAXDRT.CRExportFormatType.crEFTExcel70
                Case "ms excel - data only"
                    oType = CRAXDRT.CRExportFormatType.crEFTExcel80Tabular
                Case "xml"
                    oType = CRAXDRT.CRExportFormatType.crEFTXML
                Case "data interchange format"
                    oType = CRAXDRT.CRExportFormatType.crEFTDataInterchange
                Case "odbc"
                    oType = CRAXDRT.CRExportFormatType.crEFTODBC
                Case "lotus 1-2-3"
                    If sFormat.ToLower.IndexOf("wk1") > -1 Then
                        oType = CRAXDRT.CRExportFormatType.crEFTLotus123WK1
                    ElseIf sFormat.ToLower.IndexOf("wks") > -1 Then
                        oType = CRAXDRT.CRExportFormatType.crEFTLotus123WKS
                    Else
                        oType = CRAXDRT.CRExportFormatType.crEFTLotus123WK3
                    End If
                Case Else
                    oType = CRAXDRT.CRExportFormatType.crEFTNoFormat
            End Select

            ' The extension is the one the format names, e.g. "HTML (*.htm)" gives ".htm".
            If Len(sCustomExt) > 0 Then
                sExt = sCustomExt
            Else
                sExt = sFormat.Split("*")(sFormat.Split("*").GetUpperBound(0)).Replace(")", "").Trim
            End If

            If sExt.StartsWith(".") = False Then sExt = "." & sExt

            sFile = sPath & sDateStamp & sExt

            If oType = CRAXDRT.CRExportFormatType.crEFTHTML40 Then
                sFile = GetDirectory(sPath) & oData._CreateDataID & "\" & ExtractFileName(sFile)

                Directory.CreateDirectory(GetDirectory(sFile))

                HTMLPath = sFile
            End If

            oUI._BusyProgress(70, "Exporting report...", False)

            With oRpt
                .DisplayProgressDialog = False
                .ExportOptions.DestinationType = CRAXDRT.CRExportDestinationType.crEDTDiskFile
                .ExportOptions.FormatType = oType
                .ExportOptions.DiskFileName = sFile
                .Export(False)
            End With

            If oType = CRAXDRT.CRExportFormatType.crEFTPortableDocFormat And MergePDF = False Then
                If nDestinationID > 0 Then
                    oRs = _RunParams(Nothing, "SELECT * FROM ReportOptions WHERE DestinationID = ?", nDestinationID)
                Else
                    oRs = _RunParams(Nothing, "SELECT * FROM ReportOptions WHERE ReportID = ?", nReportID)
                End If

                If oRs.EOF = False Then
                    Dim oPDF As New clsMarsPDF

                    oPDF._SetPDFSummary(IsNull(oRs("infotitle").Value, ""), IsNull(oRs("infoauthor").Value, ""), _
                    IsNull(oRs("infosubject").Value, ""), IsNull(oRs("infokeywords").Value, ""), _
                    IIf(IsDate(oRs("infocreated").Value), oRs("infocreated").Value, Now), IsNull(oRs("infoproducer").Value, ""), sFile)

                    If IsNull(oRs("pdfsecurity").Value, "0") = "1" Then
                        oPDF._EncryptPDF(sFile, IsNull(oRs("pdfpassword").Value, ""), IsNull(oRs("userpassword").Value, ""), _
                        oPDF._CreatePermissions(oRs("canprint").Value, oRs("cancopy").Value, oRs("canedit").Value, _
                        oRs("cannotes").Value, oRs("canfill").Value, oRs("canaccess").Value, oRs("canassemble").Value, _
                        oRs("canprintfull").Value))
                    End If
                End If

                oRs.Close()
            End If

            Return sFile
        Catch ex As Exception
            gErrorDesc = sPackageName & IIf(sPackageName.Length > 0, ": ", "") & ex.Message
            gErrorNumber = Err.Number
            gErrorSource = "clsMarsReport._ProcessReport"
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Return "{error}"
        End Try
    End Function

    ''' <summary>
    ''' Runs package nPackID to one destination: runs pre-tasks, reads package settings, exports
    ''' each active report through _RunSingle into rptFileNames, optionally merges PDFs,
    ''' PGP-encrypts and zips, then delivers by the destination's type. Returns True on reported
    ''' success or when the package has no active reports; on any exception the gError globals are
    ''' filled and False is returned.
    ''' </summary>
    Public Function _RunPackageWithDefault(ByVal nPackID As Integer, ByVal nDestinationID As Integer) As Boolean

        Dim FailOnOne As Boolean
        Dim Success As Boolean

        Dim ReportName As String
        Dim CheckBlank As Boolean
        Dim RetryAttempts As Integer

        Dim oRs As ADODB.Recordset

        Dim SQL As String
        Dim sFile As String
        Dim DateStamp As String
        Dim parser As clsMarsParser
        Dim bPrinterDestination As Boolean
        Dim bMergePDF As Boolean
        Dim sMerge As String

        Try
            Dim nFileCount As Integer = 0

            Dim PGPFile As String
            Dim sSendTo As String
            Dim sExtras As String, CC As String, Bcc As String, Subject As String
            Dim Message As String
            Dim SenderAlias As String
            Dim nTaskID As Integer

            ' Shared list is reset to one empty slot so the ReDim Preserve calls below grow it
            ' from index 0.
            rptFileNames = New String(0) {}

            Dim oSchedule As clsMarsScheduler = New clsMarsScheduler
            Dim oTask As New clsMarsTask

            ' Schedule ID is what links this package to its BEFORE, AFTERPROD and AFTERDEL tasks.
            nTaskID = oSchedule.GetScheduleID(0, nPackID, 0)

            bPrinterDestination = False
            FailOnOne = False
            bMergePDF = False

            sMerge = ""
            DateStamp = ""

            oUI._BusyProgress(25, "Collecting data...", False)

            oTask.TaskPreProcessor(nTaskID, clsMarsTask.enRunTime.BEFORE)

            SQL = "SELECT * FROM PackageAttr WHERE PackID = " & nPackID

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Nothing has been exported yet, so returning here leaves no files behind.
            If oRs Is Nothing Then
                gErrorDesc = "Could not obtain a valid recordset"
                gErrorNumber = -101
                gErrorSource = "clsMarsReport._RunPackageSchedule"
                gErrorLine = 110

                Return False
            Else
                If oRs.EOF = False Then

                    nFileCount = 0

                    ReportName = oRs("PackageName").Value

                    RetryAttempts = oRs("Retry").Value
                    CheckBlank = Convert.ToBoolean(oRs("CheckBlank").Value)
                    FailOnOne = Convert.ToBoolean(oRs("failonone").Value)

                    gScheduleName = ReportName

                    Try
                        ' Missing or unreadable stamp columns are swallowed and DateStamp stays
                        ' empty.
                        If Convert.ToBoolean(oRs("datetimestamp").Value) = True Then
                            DateStamp = IsNull(oRs("stampformat").Value, "")
                        End If

                    Catch : End Try

                    Try
                        ' Any failure reading the merge columns turns merging off.
                        bMergePDF = Convert.ToBoolean(oRs("mergepdf").Value)
                        sMerge = oRs("mergepdfname").Value
                    Catch : bMergePDF = False
                    End Try

                End If

            End If

            oRs.Close()

            oRs = oData._GetData("SELECT * FROM DestinationAttr WHERE Destinationid =" & nDestinationID, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' With no destination row nothing is exported, Success stays False and the function
            ' returns False after cleanup.
            If oRs.EOF = False Then
                Dim oReportData As ADODB.Recordset

                ' Only reports with status 1 are taken, in PackOrderID order, which sets the order
                ' of files in rptFileNames.
                SQL = "SELECT * FROM ReportAttr r INNER JOIN PackagedReportAttr p ON r.ReportID = p.ReportID WHERE p.Status = 1 AND r.PackID = " & nPackID & " ORDER BY PackOrderID"

                oReportData = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If Not oReportData Is Nothing Then

                    ' Empty package counts as success; the AFTERDEL tasks are not run and the
                    ' progress display is not reset on this path.
                    If oReportData.EOF = True Then
                        oReportData.Close()
                        oRs.Close()

                        Return True
                    End If

                    While oReportData.EOF = False
                        ' nFileCount counts files collected, not reports, so after an HTML
                        ' report yielding three files the label number jumps by three.
                        oUI._BusyProgress(35, "Processing report " & nFileCount + 1 & "...", False)

                        If oRs("destinationtype").Value = "Printer" Then
                            bPrinterDestination = True
                        Else
                            bPrinterDestination = False
                        End If

                        ' First column of the joined row is passed as the report to run; the
                        ' result is either an output path or one of the markers "{skip}" and
                        ' "{error}", or empty.
                        sFile = _RunSingle(oReportData(0).Value, nDestinationID, ReportName, nPackID, _
                        bPrinterDestination, DateStamp, False, oRs("outputformat").Value, False, False)

                        If FailOnOne = True Then
                            ' Empty or "{error}" results also reach the final Else below, which
                            ' returns False as well.
                            If sFile.Length = 0 Or sFile = "{error}" Then
                                oReportData.Close()
                                oRs.Close()
                                Return False
                            End If
                        End If

                        ' Skipped report leaves both the list and nFileCount unchanged.
                        If sFile = "{skip}" Then
                            '//blank report but we don't care
                            '//so do not add it to the list of reports to deliver

                        ElseIf sFile.Length > 0 And sFile <> "{error}" Then
                            HTMLPath = MarsCommon.GetDirectory(HTMLPath)

                            ' Normalised to empty so the Length test below cannot meet Nothing.
                            If IsNothing(HTMLPath) = True Then
                                HTMLPath = String.Empty
                            End If

                            If HTMLPath.Length = 0 Then
                                '//not an HTML file
                                ReDim Preserve rptFileNames(nFileCount)

                                rptFileNames(nFileCount) = sFile
                                gExportedFileName = sFile
                                nFileCount += 1
                            Else

                                ' Every file in the HTML folder becomes its own entry, e.g. a page
                                ' and its images.
                                For Each s As String In Directory.GetFiles(HTMLPath)
                                    ReDim Preserve rptFileNames(nFileCount)

                                    rptFileNames(nFileCount) = s
                                    gExportedFileName = s

                                    nFileCount += 1
                                Next

                            End If
                        Else
                            oReportData.Close()
                            oRs.Close()
                            Return False
                        End If

                        oReportData.MoveNext()
                    End While

                    Dim bOK As Boolean = False

                    ' If every report was skipped the list holds only the empty slot from the
                    ' reset above, so bOK stays False and False is returned.
                    For Each o As String In rptFileNames
                        If o Is Nothing = False Then bOK = True
                    Next

                    If bOK = False Then oReportData.Close() : oRs.Close() : Return False

                    oReportData.Close()

                    If nFileCount = 0 Then oRs.Close() : Return True

                    '//merge the PDF reports (if necessary)
                    If bMergePDF = True Then _PreparePDF(sMerge)

                End If

                '//PGP the files
                Dim PGP As New ucPGP

                For Each s As String In rptFileNames
                    If s.Length > 0 Then
                        ' Each non-empty path goes to ucPGP._EncryptFile with the destination ID;
                        ' the list is not reassigned here, so later steps use the same paths.
                        PGPFile = PGP._EncryptFile(s, nDestinationID)
                    End If
                Next

                '//after pre-delivery procedures
                oTask.TaskPreProcessor(nTaskID, clsMarsTask.enRunTime.AFTERPROD)

                ' Compress zips every listed file into, e.g., C:\Temp\Weekly.zip for package
                ' Weekly; because _ZipFiles leaves quoted names in the list and removes the
                ' originals, the list is replaced by the single archive path.
                If Convert.ToBoolean(oRs("Compress").Value) = True Then
                    '//zip reports
                    oUI._BusyProgress(60, "Zipping reports...", False)
                    _ZipFiles("Package", sTempPath & ReportName & ".zip")

                    ReDim rptFileNames(0)

                    rptFileNames(0) = sTempPath & ReportName & ".zip"
                End If

                parser = New clsMarsParser
                SenderAlias = ""

                ' Destination type is lowercased here, so any casing of the stored value selects a
                ' case.
                Select Case oRs("DestinationType").Value.ToLower

                    Case "printer"
                        '//printing section
                        oUI._BusyProgress(75, "Printing reports...", False)
                        Success = _PrintServer(rptFileNames, nDestinationID)

                    Case "email"
                        '//emailing section.
                        sSendTo = oMsg.ResolveEmailAddress(oRs("sendto").Value)

                        Subject = parser._ParseString(oRs("subject").Value)
                        CC = oMsg.ResolveEmailAddress(oRs("cc").Value)
                        Bcc = oMsg.ResolveEmailAddress(oRs("bcc").Value)
                        sExtras = IsNull(oRs("extras").Value, "")
                        Message = parser._ParseString(oRs("message").Value)
                        ' Null SMTP server alias falls back to Default.
                        SenderAlias = IsNull(oRs("smtpserver").Value, "Default")

                        oUI._BusyProgress(75, "Emailing report...", False)

                        If MailType = gMailType.MAPI Then

                            Success = oMsg.SendMAPI(sSendTo, Subject, Message, _
                            "Package", "", nFileCount, sExtras, _
                            CC, Bcc, False, "", ReportName, True, "")

                        ElseIf MailType = gMailType.SMTP Or MailType = gMailType.CRDMAIL Then

                            Success = oMsg.SendSMTP(sSendTo, Subject, Message, "Package", "", nFileCount, sExtras, CC, Bcc, ReportName, _
                            False, "", True, True, IsNull(oRs("MailFormat").Value, ""), SenderAlias, "")

                        Else

                            ' Thrown into the outer Catch, so the message ends up in gErrorDesc
                            ' and the method returns False.
                            Throw New Exception("No messaging configuration found. Please set up your messaging options in 'Options'")

                        End If

                    Case "disk"
                        '//disk section. this is easy
                        '//copy files to required destinations

                        Dim oSysTool As New clsSystemTools
                        Dim oNet As clsNetworking
                        Dim oUNC As New GetUNC.clsUNC
                        Dim dun As String
                        Dim bUseDUN As Boolean
                        Dim f As String
                        Dim fileName As String
                        Dim out As String

                        Try
                            ' Dial-up is optional; missing columns mean no connection is dialled.
                            bUseDUN = Convert.ToBoolean(oRs("usedun").Value)
                            dun = IsNull(oRs("dunname").Value, "")
                        Catch ex As Exception
                            bUseDUN = False
                        End Try

                        If bUseDUN = True Then
                            oNet = New clsNetworking

                            ' Failed dial returns False at once, so no files are copied and no
                            ' AFTERDEL tasks run.
                            If oNet._DialConnection(dun, "Package Error: " & _
                            ReportName & ": ") = False Then Return False
                        End If

                        oUI._BusyProgress(75, "Copying reports...", False)

                        Try
                        For Each f In rptFileNames
                            fileName = MarsCommon.ExtractFileName(f)

                            ' Output path is parsed again for every file, and mapped drive letters
                            ' are turned into UNC paths.
                            out = parser._ParseString(oRs("OutputPath").Value)

                            out = oUNC.GetUncFullPathFromMappedDrive(out)

                            ' Success takes the result of _ParseDirectory for each file in turn,
                            ' so the last file decides it.
                            Success = parser._ParseDirectory(out)

                            Dim outputPath As String = out

                            out = out & fileName

                            ' Existing files of the same name at the destination are overwritten.
                            File.Copy(f, out, True)

                            Try
                                ' Housekeeping gets the name before the first dot; its errors are
                                ' ignored so one failure does not stop the other copies.
                                oSysTool._HouseKeeping(nDestinationID, outputPath, fileName.Split(".")(0))
                            Catch : End Try

                        Next
                        Catch
                            oRs.Close()
                            Throw
                        Finally
                            Try
                                If bUseDUN = True Then oNet._Disconnect()
                            Catch : End Try
                        End Try

                    Case "ftp"
                        '//upload file(s) to remote server

                        oUI._BusyProgress(75, "Uploading reports...", False)

                        Dim allFiles As String = ""
                        Dim oUpload As New clsMarsTask


                        oUI._BusyProgress(75, "Uploading reports...", False)

                        For Each f As String In rptFileNames
                            ' Paths are joined with a pipe after each one, e.g. a.pdf|b.pdf| for
                            ' two files.
                            allFiles &= f & "|"
                        Next

                        ' Upload always uses port 21 with the stored server, credentials and
                        ' remote path.
                        oUpload.FTPUpload(oRs("ftpserver").Value, 21, _
                        oRs("ftpusername").Value, oRs("ftppassword").Value, _
                        oRs("ftppath").Value, allFiles)

                        ' Success is set without any result from FTPUpload; only an exception
                        ' stops this path.
                        Success = True

                    Case "fax"

                        ' Fax values are passed as stored, without ResolveEmailAddress or the
                        ' parser used for e-mail.
                        Success = oMsg.SendFax(oRs("sendto").Value, oRs("subject").Value, "Package", oRs("cc").Value, oRs("bcc").Value, oRs("message").Value, "")


                    Case "sms"
                        Dim fileName As String

                        For Each fileName In rptFileNames
                            If fileName.Length > 0 Then
                                ' One SMS per non-empty file; Success ends up holding the result
                                ' for the last one sent.
                                Success = oMsg.SendSMS(oRs("sendto").Value, oRs("message").Value, fileName)
                            End If

                        Next

                End Select

                oRs.MoveNext()

            End If

            oRs.Close()

            ' AFTERDEL tasks run only when delivery reported success.
            If Success = True Then
                oTask.TaskPreProcessor(nTaskID, clsMarsTask.enRunTime.AFTERDEL)
            End If

            oUI._BusyProgress(95, "Cleaning up...", False)

            ' Progress display is reset to Ready only on this path, not on the early returns
            ' above.
            oUI._BusyProgress(0, "Ready", True)

            Return Success

        Catch ex As Exception
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodInfo.GetCurrentMethod.Name
            ' Line number is taken from the exception's stack trace for the error globals.
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Return False
        End Try

    End Function


End Class
