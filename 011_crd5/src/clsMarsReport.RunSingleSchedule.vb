Imports crd5.clsMarsData
Imports crd5.clsMarsUI
Imports System.Windows.Forms

Partial Public Class clsMarsReport



    ''' <summary>
    ''' Runs every destination row of one report. The report file is opened and logged in once, then
    ''' each DestinationAttr row is exported and delivered. The result is the Success of the last
    ''' destination processed, or False as soon as an export, parameter, dynamic lookup or dial-up
    ''' step fails. When ForSnap is set and SnapPath is non-empty, SnapPath is delivered without
    ''' exporting. CustomSend replaces only the stored sendto of non-dynamic email. Exceptions reach
    ''' the Catch, which fills the global error fields and returns False.
    ''' </summary>
    Public Function _RunSingleSchedule(ByVal nReportID As Integer, Optional ByVal ShowFinish As Boolean = False, Optional ByVal ForSnap As Boolean = False, Optional ByVal SnapPath As String = "", Optional ByVal CustomSend As String = "") As Boolean
        ' Each destination's delivery overwrites Success, so only the last destination processed
        ' decides the AFTERDEL hook and the return value.
        Dim Success As Boolean
        ' sBursting is reloaded from ReportOptions for each destination and is False when that
        ' destination has no ReportOptions row. binaryFlag decides whether any
        ' export is made at all.
        Dim sBursting As Boolean = False, binaryFlag As Boolean
        ' Read once, from the first row only. When False, the bursting path discards saved data
        ' and applies parameters and subreport settings before it reads the group values.
        Dim bSavedData As Boolean
        ' Only tested for emptiness. An empty SystemEnvironment registry value opens the report at
        ' its stored cachepath; any other value opens the same file name from the application's
        ' Cache folder.
        Dim sCluster As String
        ' The Crystal field name that each group condition wraps in braces, e.g. "Orders.Region"
        ' becomes {Orders.Region}.
        Dim BurstColumn As String
        Dim bDynamic As Boolean 'Is this report dynamic, placeholder, comm errors
        ' Holds the exported file path, or the markers "{error}" (the run returns False) and
        ' "{skip}" (the run returns True) from _ProcessReport. After compression it holds the
        ' _ZipFiles result, and for HTML email it becomes a list of files separated by ";".
        Dim sOut As String
        Dim SQL As String
        ' Runs the schedule's custom tasks at three points: BEFORE at the start, AFTERPROD after
        ' export and encryption but before zipping, and AFTERDEL once all destinations are done.
        Dim oTask As New clsMarsTask
        Dim oSchedule As New clsMarsScheduler
        ' Looked up once from the report ID; all three task hooks use it.
        Dim nScheduleID As Integer = 0
        ' Most stored text values go through _ParseString before use. These include the selection
        ' formula, custom name, extension, subject, message, extras and output path. Fax and SMS
        ' pass their columns through raw.
        Dim oParse As New clsMarsParser
        ' One report object serves every destination. Parameters, discarded saved data and
        ' selection changes made for one destination are still in effect when the next destination
        ' exports.
        Dim oRpt As CRAXDRT.Report = Nothing
        ' Set only when a destination is deferred. It then stops the AFTERDEL hook even if the
        ' last delivery succeeded.
        Dim bDeferred As Boolean
        ' Holds the disk destination's output folder. When non-empty it always ends in a
        ' backslash, so a bare file name can be appended to it directly.
        Dim sOutputPath As String
        Dim oRs As ADODB.Recordset
        Dim sReportName As String
        ' Taken from CustomName, with <[x] placeholders filled for dynamic reports, or else from
        ' ReportTitle. The characters : \ / | ? " < > * are stripped, e.g. "Sales: Q1/Q2" becomes
        ' "Sales Q1Q2".
        Dim sCustomName As String  'custom name for the report
        Dim sCustomExt As String
        Dim sSelection As String 'selection formula
        Dim sSendTo As String
        Dim sCC As String, sBCC As String
        Dim sSubject, sMsg As String, nRetry As Integer
        ' Counts OpenReport retries. A retry happens only while nTry is 0 through 50, so at most
        ' 51 retries are made before the error is rethrown.
        Dim nTry As Integer = 0
        ' Keeps the last dynamic disk path built, so the Catch can quote it in the path-length
        ' suggestion for error 5.
        Dim sNewpath As String = ""
        ' Holds the values returned by the dynamic query. For dynamic email they are addresses;
        ' for dynamic disk destinations they are directories.
        Dim sDynamicValues() As String

        'variables for the dynamic/placeholder stuff
        Dim sFormat As String
        Dim sMailFormat As String
        ' The parsed extras column, handed unchanged to SendMAPI and SendSMTP.
        Dim sExtras As String
        ' bStaticDest makes a dynamic report use its stored recipients or output path instead of
        ' the dynamic query. If the staticdest column cannot be converted it falls back to False.
        Dim useDUN As Boolean, bStaticDest As Boolean = False
        ' Names the dial-up connection opened before a disk copy when usedun is set.
        ' TempNetworking keeps that connection so it can be dropped after the copy; errors while
        ' disconnecting are ignored.
        Dim strDUN As String
        Dim TempNetworking As clsNetworking

        ' The current time formatted with the stored DateTimeFormat, e.g. format "HHmm" at 14:30
        ' gives "1430". It is empty when AppendDateTime is off, and it is passed to _ProcessReport
        ' for the file name.
        Dim sAppendDateTime As String

        Dim rptParameters As ADODB.Recordset

        Dim ZipPath As String

        ' HTMLPath is cleared first because every delivery branch treats a non-empty HTMLPath as a
        ' folder of exported files to send instead of sOut.
        Try
5:          Me.HTMLPath = ""

            'REFRESH SCHEDULE JUST TO MAKE SURE THE NEXT RUN TIME IS UPDATED
10:         _AutoRefreshSchedule(nReportID)

20:         sCluster = oUI._ReadRegistry(Microsoft.Win32.Registry.LocalMachine, MarsGlobal.sKey, "SystemEnvironment", "")

30:         nScheduleID = oSchedule.GetScheduleID(nReportID, 0, 0)

40:         oTask.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.BEFORE)

50:         oUI._BusyProgress(25, "Collecting data...", False)

60:         SQL = "SELECT * FROM ReportAttr r " & _
                "INNER JOIN DestinationAttr d ON r.ReportID = d.ReportID WHERE r.ReportID = " & nReportID

70:         oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

80:         If oRs Is Nothing Then
                ' The join yields one row per destination. A missing recordset or a report with no
                ' destination rows fails through the Catch before anything is opened.
                Err.Raise(-102, , "Failed to obtain valid recordset (ReportAttr)")
            End If

90:         If oRs.EOF = True Then
                Err.Raise(-103, , "The recordset did not return any records (ReportAttr)")
            End If

100:        If oRs.EOF = False Then
                ' Only the first row's report-level columns are read here. The file location,
                ' database login, table logins and saved-data setting therefore apply to every
                ' destination.
                Dim sTemp As String

110:            sReportName = CType(oRs("reportname").Value, String)
120:            sSelection = oParse._ParseString(IsNull(oRs("selectionformula").Value, ""))
130:            sCustomExt = oParse._ParseString(IsNull(oRs("customext").Value, ""))
140:            gScheduleName = oRs("reporttitle").Value

150:            sTemp = IsNull(oRs("cachepath").Value, "")

160:            If oRpt Is Nothing = False Then
170:                oRpt = Nothing
                End If

190:            Try
200:                bStaticDest = Convert.ToBoolean(oRs("staticdest").Value)
                Catch
210:                bStaticDest = False
                End Try
220:            If sCluster = "" Then
                    'open the report
                    Do
                        ' Opening is retried when the message mentions too many open files or a
                        ' free license. Each retry waits with _Delay(5) and recreates oApp. Any
                        ' other message, or a failure after the retries run out, is rethrown as a
                        ' new exception with the same text.
                        Try
230:                        oRpt = oApp.OpenReport(sTemp)
                            Exit Do
                        Catch ex As Exception
                            If (ex.Message.ToLower.IndexOf("too many open files") > -1 Or ex.Message.ToLower.IndexOf("a free license") > -1) And nTry <= 50 Then
233:                            _Delay(5)
234:                            nTry += 1
236:                            oApp = Nothing
237:                            oApp = New CRAXDRT.Application
                            Else
238:                            Throw New Exception(ex.Message)
                            End If
                        End Try
                    Loop

                Else
250:                sTemp = sAppPath & "\Cache\" & ExtractFileName(sTemp)

260:                oRpt = oApp.OpenReport(sTemp)
                End If

280:            If IsNull(oRs("UseLogin").Value, "") = "-1" Or _
                IsNull(oRs("UseLogin").Value, "") = "1" Then
290:                Dim dbUserid As String
300:                Dim dbPassword As String
310:                Dim dbServer As String
320:                Dim dbDatabase As String

                    'get the login info
340:                dbUserid = IsNull(oRs("RptUserID").Value, "")
350:                dbPassword = _DecryptDBValue(IsNull(oRs("RptPassword").Value, ""))
360:                dbServer = IsNull(oRs("RptServer").Value, "")
370:                dbDatabase = IsNull(oRs("RptDatabase").Value, "")

380:                _SetReportLogin(oRpt, dbUserid, dbPassword, dbServer, dbDatabase)

                End If

451:            _SetTableLogin(oRpt, nReportID)
460:            oRpt.DisplayProgressDialog = False
470:            oRpt.EnableParameterPrompting = False

480:            Try
490:                bSavedData = oRs("UseSavedData").Value
                Catch ex As Exception
510:                bSavedData = False
                End Try

                ' The stored parameter values, subreport parameters and subreport logins are set on
                ' the report that every destination exports, as the bursting path does.
520:            If bSavedData = False Then
                    ClearPar(oRpt)
530:                If _SetReportParameters(oRpt, nReportID) = False Then Return False
                    Dim oSub As New clsSubReports
                    If oSub._SetSubParameters(oRpt, nReportID) = False Then Return False
                    If oSub._SetSubReportLogin(oRpt, nReportID) = False Then Return False
                End If

            End If

540:        While oRs.EOF = False
550:            Dim i As Integer = oRs("destinationid").Value

551:            Try
552:                Dim oRsData As ADODB.Recordset
                    sBursting = False

553:                oRsData = oData._GetData("SELECT ExcelBursting,ExcelBurstColumn FROM ReportOptions WHERE DestinationID =" & i, ADODB.CursorTypeEnum.adOpenForwardOnly)

554:                If oRsData.EOF = False Then
555:                    sBursting = Convert.ToBoolean(oRsData("excelbursting").Value)
556:                    BurstColumn = IsNull(oRsData("excelburstcolumn").Value, "")
                    End If

557:                oRsData.Close()

                Catch ex As Exception
559:                sBursting = False
                End Try

561:            sFormat = IsNull(oRs("outputformat").Value, "")

                'change the name from Fax to display from ==> TIFF fax (*.tif)
                'to TIFF Fax because the actual fax driver is TIFF Fax
570:            If sFormat = "Fax Format" Then
                    sFormat = "TIFF Fax (*.tif)"
                End If

                'is this a dynamic report???
580:            If IsNull(oRs("Dynamic").Value, "0") = 1 Then
590:                bDynamic = True
                Else
610:                bDynamic = False
                End If

630:            If IsNull(oRs("CustomName").Value, "") <> "" Then
640:                If bDynamic = False Then

650:                    sCustomName = oParse._ParseString(oRs("CustomName").Value)
                        'remove :,\,/,|,?,",< as these chars are denied as filenames
660:                    sCustomName = sCustomName.Replace(":", "").Replace("\", "").Replace("/", "").Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("*", "")
                    Else

680:                    sCustomName = oParse._ParseString(oRs("customname").Value)

690:                    If sCustomName.IndexOf("<[x]") > -1 Then
700:                        sCustomName = oDynamicData._CreateDynamicString(sCustomName, nReportID, sKeyParameter, sKeyValue)
                        End If

                        'remove :,\,/,|,?,",< as these chars are denied as filenames
720:                    sCustomName = sCustomName.Replace(":", "").Replace("\", "").Replace("/", "").Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("*", "")
                    End If

                Else
750:                sCustomName = oRs("ReportTitle").Value
                    'remove :,\,/,|,?,",< as these chars are denied as filenames
760:                sCustomName = sCustomName.Replace(":", "").Replace("\", "").Replace("/", "").Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("*", "")
                End If

780:            If Convert.ToBoolean(oRs("AppendDateTime").Value) = True Then
790:                sAppendDateTime = IsNull(oRs("DateTimeFormat").Value, "")

800:                sAppendDateTime = Date.Now.ToString(sAppendDateTime)
                Else
820:                sAppendDateTime = ""
                End If
                'does this destination target a printer? if yes
                'then do not make binary changes

840:            Dim sIsSplit As Boolean = Convert.ToBoolean(oRs("htmlsplit").Value)

850:            oUI._BusyProgress(50, "Exporting report...", False)

860:            If oRs("destinationtype").Value = "Printer" Then
                    'crystal can only print to the designated printer if we select
                    'rpt as the output format. nothing else!
                    sFormat = "Crystal Reports (*.rpt)"
                    binaryFlag = True
                End If

                ' Cleared for each destination because the dynamic email branch appends addresses
                ' to it.
                sSendTo = ""

                Dim oDyn As New clsMarsDynamic
                Dim sSendType As String
                ' Identifies this run as a single schedule to _ZipFiles and the mail senders.
                sSendType = "Single"

                ' Names the worksheet in each burst file after its group value and sets the
                ' workbook password for protected Excel output. A numeric value is wrapped in
                ' braces, so value 12 gives the sheet name "{12}".
                Dim oxls As New ExcelMan.clsExcelMan

                'change this to the snapshotpath
910:            If ForSnap = True And SnapPath.Length > 0 Then
920:                sOut = SnapPath
                Else
931:                Try
                        ' The flag is read by column position 55 of the joined row and defaults to
                        ' True if that read fails. When it is False and no snapshot path is given,
                        ' nothing is exported and sOut is empty.
                        Console.WriteLine(oRs(55).Name)
932:                    binaryFlag = Convert.ToBoolean(oRs(55).Value)
                    Catch ex As Exception
934:                    binaryFlag = True
                    End Try

940:                If sBursting = True And binaryFlag = True Then
                        ''do the magic Excel mombo jumbo that IE4.5 uses
                        Dim oCombo As ComboBox
                        ' ucBursting fills a ComboBox with the report's group values. The report
                        ' is then exported once per value with a group condition limited to that
                        ' value, and the per-value files are combined by _PrepareXLS. The first
                        ' file's path becomes sOut.
                        Dim bursting As ucBursting

                        ' The ComboBox is never shown. It only serves as the list that ucBursting
                        ' fills through its oCombo property.
                        oCombo = New ComboBox
                        bursting = New ucBursting

                        oUI._BusyProgress(60, "Bursting groups to worksheets...", False)

                        'we have to bother with bursting stuff only if report is not saved

950:                    If bSavedData = False Then
960:                        oRpt.DiscardSavedData()

                            'clear the parameters if they exist
970:                        ClearPar(oRpt)

                            'set this report's parameters
990:                        If _SetReportParameters(oRpt, nReportID) = False Then
1000:                           Return False
                            End If


                            'set the subreports logon info and the parameters
                            Dim oSub As New clsSubReports

1020:                       If oSub._SetSubParameters(oRpt, nReportID) = False Then
1030:                           Return False
                            End If
1050:                       If oSub._SetSubReportLogin(oRpt, nReportID) = False Then
1060:                           Return False
                            End If

                        End If

                        'first thing we do is bind the obj to the combo box
1090:                   bursting.oCombo = oCombo
1100:                   bursting.oRpt = oRpt

                        'run the function that actually fills up the combo box with the group values
1110:                   bursting._GetGroupValues()

                        'release the object
                        bursting = Nothing

                        ' oItems.Count after _GetGroupValues is the number of burst exports and
                        ' worksheets produced.
                        Dim oItems As System.Windows.Forms.ComboBox.ObjectCollection
                        Dim x As System.Int32

1120:                   oItems = oCombo.Items

                        'burst the file according to the groups
1130:                   ReDim rptFileNames(0)

1140:                   Dim oldGroup As String = oRpt.GroupSelectionFormula 'maintain the original formula

1150:                   For x = 0 To oItems.Count - 1
1151:                       oUI._BusyProgress(75, "Bursting group " & x + 1 & " of " & oItems.Count, False)

                            'set the group selection formula first
1160:                       oRpt.GroupSelectionFormula = oldGroup 'oldGroup
                            ' Each pass first restores the original group formula, so only one
                            ' group condition is ANDed onto it at a time. For example,
                            ' "{Sales.Total} > 0" becomes "{Sales.Total} > 0 AND " followed by
                            ' this value's condition; an empty original formula becomes just the
                            ' condition.
                            Dim vTemp As String

1170:                       vTemp = CStr(oItems(x))

                            ' The value's type picks the literal. A value that converts to Double
                            ' is compared with ToNumber, e.g. "12" gives {Orders.Region} =
                            ' ToNumber(12). Otherwise a value Date.Parse accepts uses cdate.
                            ' Anything else is quoted as text after SQLPrepare.
                            Dim numText As Double
                            ' These variables only receive conversion results; what matters is
                            ' whether each conversion throws.
                            Dim numCurrent As Double
1180:                       Dim sVal As String

                            'do this to check if the group value is a number field or date field
1190:                       Try
1210:                           numCurrent = CType(vTemp, Double)
1220:                           sVal = "{" & BurstColumn & "} = ToNumber(" & vTemp & ")"
                            Catch
                                Try
1231:                               Date.Parse(vTemp)
1232:                               sVal = "{" & BurstColumn & "} = cdate('" & vTemp & "')"
                                Catch
1234:                               sVal = "{" & BurstColumn & "} = '" & SQLPrepare(vTemp) & "'"
                                End Try
                            End Try

                            'append the group var to the group selection formula
1260:                       If oRpt.GroupSelectionFormula.Length > 0 Then
1270:                           Dim sTemp As String

1280:                           sTemp = oRpt.GroupSelectionFormula
1290:                           sTemp &= " AND " & sVal

1300:                           oRpt.GroupSelectionFormula = sTemp
                            Else
1320:                           oRpt.GroupSelectionFormula = sVal

                            End If

                            'generate the file name
1331:                       vTemp = vTemp.Replace(":", "").Replace("\", "").Replace("/", "").Replace("|", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("*", "").Replace("-", "")

1340:                       sOut = _ProcessReport(sFormat, oRpt, sAppendDateTime, nReportID, sTempPath & vTemp, sCustomName, "", CType(oRs("destinationid").Value, Integer), sCustomExt, sSelection, False, False, False, 0)

1341:                       If sOut.ToLower = "{error}" Then Return False

                            'setup worksheet names for each of the processed files
1342:                       Try
1344:                           numText = CType(vTemp, Double)
1345:                           vTemp = "{" & vTemp & "}"
                            Catch
                            End Try

1350:                       oxls._SetWorkSheetName(sOut, vTemp, 1)


1360:                       ReDim Preserve rptFileNames(x)
1370:                       rptFileNames(x) = sOut

                        Next

                        oRpt.GroupSelectionFormula = oldGroup

                        If oItems.Count > 0 Then
                            'merge the files
1390:                       oUI._BusyProgress(60, "Merging Excel files...", False)
1400:                       _PrepareXLS(sTempPath & sCustomName)

1410:                       sOut = rptFileNames(0)
                        Else
                            sOut = String.Empty
                        End If

                    Else
                        ' Used when bursting is off or binaryFlag is False. The export runs once
                        ' under sTempPath with the custom name.
                        If binaryFlag = True Then
1430:                       sOut = _ProcessReport(sFormat, oRpt, sAppendDateTime, nReportID, sTempPath & sCustomName, sCustomName, "", CType(oRs("destinationid").Value, Integer), sCustomExt, sSelection, False, False, False, 0)
                        Else
                            ' With no export, the snapshot, encryption and delivery steps below
                            ' receive an empty path.
                            sOut = String.Empty
                        End If
                    End If

1450:               If sOut.ToLower = "{error}" Then Return False

1460:               If sOut.ToLower = "{skip}" Then Return True

                    'does the output need to be password protected?
                    Try
1461:                   If sFormat.ToLower.IndexOf("excel") > -1 Then
1462:                       Dim oRsData As ADODB.Recordset

1463:                       oRsData = oData._GetData("SELECT ProtectExcel,ExcelPassword FROM ReportOptions WHERE DestinationID =" & i, ADODB.CursorTypeEnum.adOpenForwardOnly)

1464:                       If oRsData.EOF = False Then
1465:                           If IsNull(oRsData("protectexcel").Value, "0") = "1" Then
1466:                               If oxls._SetWorkBookPassword(sOut, _DecryptDBValue(oRsData("excelpassword").Value)) = False Then
                                    oRsData.Close()
                                    Throw New Exception("The workbook " & sOut & " could not be password protected")
                                End If
                                End If
                            End If

                            ' Reached only for Excel formats. The password is set only when
                            ' protectexcel reads "1", and any failure in this block is passed on.
                            oRsData.Close()
                        End If
                    Catch
                        Throw
                    End Try


                    'set up the correct path in the snapshot table
1470:               If HTMLPath.Length > 0 Then
                        ' Reduced to its directory, so the snapshot receives the folder and the
                        ' delivery branches can list every file in it.
                        HTMLPath = GetDirectory(HTMLPath)
                    End If



1480:               Dim oSnap As New clsMarsSnapshots

1490:               oSnap._CreateSnapshot(nReportID, sOut, HTMLPath)
                End If


1510:           gExportedFileName = ExtractFileName(sOut)

1520:           sExtras = oParse._ParseString(IsNull(oRs("extras").Value, ""))

                'encrypt if turned on
1521:           Dim oEncrypt As New ucPGP


1522:           Dim sEncrypted As String

1523:           sEncrypted = oEncrypt._EncryptFile(sOut, i)


1530:           oTask.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.AFTERPROD)

                'zip it baby
1540:           Try
1550:               If oRs("compress").Value = 1 And sOut.Length > 0 Then
                        ' Zip encryption defaults to off when either column cannot be read. After
                        ' _ZipFiles, HTMLPath is cleared so the branches below send the single
                        ' archive instead of the folder. Any failure in compression is passed on.
                        Dim zipEncrypt As Boolean
                        Dim zipCode As String = ""

1560:                   oUI._BusyProgress(60, "Zipping report...", False)

                        Try
                            zipEncrypt = CType(oRs("encryptzip").Value, Boolean)
                            zipCode = IsNull(oRs("encryptzipcode").Value, "")
                        Catch
                            zipEncrypt = False
                        End Try

1570:                   sOut = _ZipFiles(sSendType, sTempPath, sOut, zipEncrypt, zipCode)

1580:                   HTMLPath = ""

                    End If
                Catch ex As Exception
                    Throw
                End Try

1620:           Dim numDeferred As Integer
                ' A deferred destination hands the file to _DeferDelivery with deferby and is not
                ' delivered now. A missing or unreadable deferdelivery column means immediate
                ' delivery.
                Dim deferBy As Integer

1630:           Try
1640:               numDeferred = oRs("deferdelivery").Value
                Catch ex As Exception
1660:               numDeferred = 0
                End Try

1680:           If numDeferred = 1 Then
1690:               deferBy = oRs("deferby").Value

1700:               Success = _DeferDelivery(oRs("destinationid").Value, sOut, deferBy, sCustomName)
1710:               bDeferred = True
                Else
1730:               Select Case oRs("DestinationType").Value.Tolower

                        ' _PrintServer takes an array of files, so the single output is wrapped in
                        ' a one-element array together with the destination ID.
                        Case "printer"
                            oUI._BusyProgress(75, "Printing reports...", False)
                            Dim temp(0) As String
                            temp(0) = sOut

                            Success = _PrintServer(temp, i)

                        ' Static reports, or dynamic ones with a static destination, use stored
                        ' addresses resolved through ResolveEmailAddress. Dynamic reports build
                        ' sendto from the non-empty query values, e.g. {"A", "", "B"} gives
                        ' "A;B;". A Nothing result, or no addresses at all, ends the run with
                        ' False; the empty case also sets error -101.
                        Case "email" 'its mail

                            'if this is dynamic email then action has to be taken

1740:                       If bDynamic = False Or bStaticDest = True Then

1750:                           If CustomSend.Length = 0 Then
1760:                               sSendTo = oMsg.ResolveEmailAddress(oRs("sendto").Value)

1770:                               sCC = oMsg.ResolveEmailAddress(oRs("cc").Value)
1780:                               sBCC = oMsg.ResolveEmailAddress(oRs("bcc").Value)

                                Else
1800:                               sSendTo = CustomSend
                                End If

                            Else
1830:                           sDynamicValues = oDynamicData._GetDynamicData(nReportID, sKeyParameter, sKeyValue)

1831:                           If sDynamicValues Is Nothing Then
1832:                               Return False
                                End If

1840:                           For Each s As String In sDynamicValues
1850:                               If s.Length > 0 Then
1860:                                   sSendTo &= s & ";"
                                    End If
                                Next

1890:                           If sSendTo.Length = 0 Then
1900:                               gErrorDesc = sReportName & ": The linked column did not contain a valid email address"
1910:                               gErrorNumber = -101
1920:                               gErrorSource = "clsMarsReport._RunSingleSchedule"
1930:                               Return False
                                End If

1950:                           sCC = oMsg.ResolveEmailAddress(oRs("cc").Value)
1960:                           sBCC = oMsg.ResolveEmailAddress(oRs("bcc").Value)

                            End If


1980:                       sSubject = oParse._ParseString(oRs("subject").Value)

1990:                       If bDynamic = True And sSubject.IndexOf("<[x]") > -1 Then
2000:                           sSubject = oDynamicData._CreateDynamicString(sSubject, nReportID, sKeyParameter, sKeyValue)

2001:                           If sSubject Is Nothing Then
2002:                               Return False
                                End If
                            End If

2020:                       sMailFormat = oRs("mailformat").Value

2030:                       Dim sMailSmtp As String = IsNull(oRs("smtpserver").Value, "Default")

2040:                       sMsg = oParse._ParseString(oRs("message").Value)

2050:                       If bDynamic = True And sMsg.IndexOf("<[x]") > -1 Then
2060:                           sMsg = oDynamicData._CreateDynamicString(sMsg, nReportID, sKeyParameter, sKeyValue)

                                ' As with the subject, a Nothing from placeholder substitution
                                ' ends the run with False.
                                If sMsg Is Nothing Then
                                    Return False
                                End If
                            End If

                            ' Falls back to False when the embed column cannot be converted.
                            Dim bEmbed As Boolean

                            oUI._BusyProgress(75, "Emailing report...", False)

2080:                       Try
2090:                           bEmbed = Convert.ToBoolean(oRs("embed").Value)

                            Catch ex As Exception
2110:                           bEmbed = False
                            End Try

                            ' For HTML output, the attachment argument becomes every file in
                            ' HTMLPath joined with ";", e.g. "a.htm;b.gif;" with full paths.
                            Dim vFilename As String

2220:                       If Me.HTMLPath.Length > 0 Then ''This code is for HTML Only
2230:                           sOut = String.Empty
2240:                           For Each file As String In System.IO.Directory.GetFiles(HTMLPath)
2250:                               sOut &= file & ";"
                                Next
                            End If


                            'embed the reports in the email body
                            EmbedPath = ""

                            Try
2271:                           If bEmbed = True Then
                                    ' Under MAPI the mail format is forced to TEXT, so the
                                    ' embedded body comes from a text export. HTML mail exports
                                    ' the report again as HTML and embeds HTMLPath. Any failure in
                                    ' this block is ignored.
                                    If MarsGlobal.MailType = MarsGlobal.gMailType.MAPI Then
                                        sMailFormat = "TEXT"
                                    End If

                                    If sMailFormat = "HTML" Then
                                        Dim sKeepPath As String = HTMLPath
2272:                                   _ProcessReport("HTML (*.htm)", oRpt, "", nReportID, sTempPath & oData._CreateDataID(), "", "", 0, "", sSelection, False, bDynamic, False, 0)

                                        EmbedPath = HTMLPath
                                        HTMLPath = sKeepPath
                                    Else
2273:                                   EmbedPath = _ProcessReport("Text (*.txt)", oRpt, "", nReportID, sTempPath & oData._CreateDataID(), "", "", 0, "", sSelection, False, bDynamic, False, 0)
                                    End If

                                End If
                            Catch : End Try


                            'static and local smtp mail

2280:                       If MarsGlobal.MailType = MarsGlobal.gMailType.MAPI Then
2290:                           Success = oMsg.SendMAPI(sSendTo, sSubject, sMsg, sSendType, sOut, 1, sExtras, sCC, sBCC, bEmbed, "", sCustomName, True, EmbedPath)
                            ElseIf MarsGlobal.MailType = MarsGlobal.gMailType.SMTP Or MarsGlobal.MailType = MarsGlobal.gMailType.CRDMAIL Then
2310:                           Success = oMsg.SendSMTP(sSendTo, sSubject, sMsg, sSendType, sOut, 1, sExtras, sCC, sBCC, sCustomName, bEmbed, "", True, binaryFlag, sMailFormat, sMailSmtp, EmbedPath)
                            Else
                                ' Any other mail type fails the whole run through the Catch with
                                ' this message.
                                Throw New Exception("No messaging configuration found. Please set up your messaging options in 'Options'")
                            End If

                        ' A dial-up connection is opened first when usedun is set, and a failed
                        ' dial ends the run with False. The output path is parsed, given a
                        ' trailing backslash and, for dynamic reports, has its placeholder filled.
                        ' After copying, the connection is dropped and _HouseKeeping runs for this
                        ' destination on the stored base folder.
                        Case "disk"
2340:                       Dim gUNC As New GetUNC.clsUNC

2341:                       Try
2342:                           useDUN = Convert.ToBoolean(oRs("usedun").Value)
2344:                           strDUN = IsNull(oRs("dunname").Value, "")
                            Catch ex As Exception
2345:                           useDUN = False
                            End Try

2346:                       If useDUN = True Then
2347:                           TempNetworking = New clsNetworking()
2348:                           If TempNetworking._DialConnection(strDUN, "Single Schedule Error: " & sReportName & ": ") = False Then
2349:                               Return False
                                End If
                            End If

2352:                       oUI._BusyProgress(75, "Copying reports...", False)

                            ' sFileName is the bare file name used as the target in each folder. Dynamic
                            ' directories combine with the stored path: a value containing ":"
                            ' goes in front, e.g. "E:" and "Reports\" give "E:\Reports\". Any
                            ' other value is appended as a subfolder, e.g. "D:\Out\" and "East"
                            ' give "D:\Out\East\". Empty values are skipped, but an empty first
                            ' value fails the run.
                            Dim sFileName As String

2360:                       sFileName = ExtractFileName(sOut)

2370:                       sOutputPath = oParse._ParseString(oRs("outputpath").Value)

2380:                       If sOutputPath.EndsWith("\") = False And sOutputPath.Length > 0 Then
                                ' E.g. "D:\Out" becomes "D:\Out\", so appending "Sales.pdf" gives
                                ' "D:\Out\Sales.pdf".
                                sOutputPath &= "\"
                            End If

2390:                       If bDynamic = True And sOutputPath.IndexOf("<[x]") > -1 Then
                                ' A Nothing from placeholder substitution ends the run with False;
                                ' otherwise the filled path replaces the stored folder.
                                Dim sTemp As String

2400:                           sTemp = oDynamicData._CreateDynamicString(sOutputPath, nReportID, sKeyParameter, sKeyValue)

2401:                           If sTemp Is Nothing Then
2402:                               Return False
                                Else
2404:                               sOutputPath = sTemp
                                End If
                            End If

2420:                       If bDynamic = True And bStaticDest = False Then
2430:                           sDynamicValues = oDynamicData._GetDynamicData(nReportID, sKeyParameter, sKeyValue)

2432:                           If sDynamicValues Is Nothing Then
2433:                               Return False
                                End If
2440:                           If sDynamicValues(0) = String.Empty Then Throw New Exception("The dynamic query did not return any valid directory values")

2450:                           For Each sTemp As String In sDynamicValues
2460:                               If sTemp.Length > 0 Then
2470:                                   sNewpath = sOutputPath

2480:                                   If sTemp.EndsWith("\") = False Then
2481:                                       If sTemp.IndexOf(":") > -1 Then
                                                'this is probably a drive letter or UNC
2482:                                           sNewpath = sTemp & "\" & sNewpath
                                            Else
2484:                                           sNewpath &= sTemp & "\"
                                            End If
                                        Else
2510:                                       If sTemp.IndexOf(":") > -1 Then
2520:                                           sNewpath = sTemp & sNewpath
                                            Else
2540:                                           sNewpath &= sTemp

                                            End If
                                        End If

2580:                                   sNewpath = gUNC.GetUncFullPathFromMappedDrive(sNewpath)

2590:                                   Success = oParse._ParseDirectory(sNewpath)

2600:                                   If Me.HTMLPath.Length = 0 Then
2610:                                       System.IO.File.Copy(sOut, sNewpath & sFileName, True)
                                        Else
2630:                                       For Each s As String In System.IO.Directory.GetFiles(Me.HTMLPath)
2640:                                           sFileName = ExtractFileName(s)

2650:                                           System.IO.File.Copy(s, sNewpath & sFileName, True)
                                            Next
                                        End If

                                    End If
                                Next
                            Else
2710:                           sOutputPath = gUNC.GetUncFullPathFromMappedDrive(sOutputPath)

2720:                           Success = oParse._ParseDirectory(sOutputPath)

2740:                           If Me.HTMLPath.Length = 0 Then
                                    ' For the stored folder, a copy failure with Err.Number 57
                                    ' kills every process named excel and retries the copy once.
                                    ' Any other copy failure is rethrown.
                                    Try
2750:                                   System.IO.File.Copy(sOut, sOutputPath & sFileName, True)
                                    Catch ex As System.Exception
2752:                                   If Err.Number = 57 Then
2753:                                       For Each p As Process In Process.GetProcessesByName("excel")
2754:                                           p.Kill()
                                            Next

2756:                                       System.IO.File.Copy(sOut, sOutputPath & sFileName, True)
                                        Else
                                            Throw
                                        End If
                                    End Try
                                Else
2770:                               For Each file As String In System.IO.Directory.GetFiles(Me.HTMLPath)
2780:                                   sFileName = ExtractFileName(file)

2790:                                   System.IO.File.Copy(file, sOutputPath & sFileName, True)
                                    Next
                                End If

                            End If

2830:                       Dim oHouse As New clsSystemTools

2831:                       Try
2832:                           If useDUN = True Then
2833:                               TempNetworking._Disconnect()
                                    TempNetworking = Nothing
                                End If
                            Catch
                            End Try

2840:                       oHouse._HouseKeeping(i, sOutputPath, sCustomName)

                        Case "ftp"

                            ' Always uses port 21 with the stored server, user, password and path.
                            ' For HTML output every file in HTMLPath is sent as one list separated
                            ' by "|". Success is set True whatever FTPUpload does.
                            Dim oFtp As New clsMarsTask
                            Dim strAllFiles As String = ""

2860:                       oUI._BusyProgress(75, "Uploading report...", False)

2870:                       If Me.HTMLPath.Length = 0 Then
2880:                           oFtp.FTPUpload(oRs("ftpServer").Value, 21, oRs("ftpUserName").Value, oRs("ftpPassword").Value, oRs("ftpPath").Value, sOut)

                            Else
                                'get all the files that were burst
2900:                           For Each sFile As String In System.IO.Directory.GetFiles(Me.HTMLPath)
                                    strAllFiles &= sFile & "|"
                                Next

2910:                           oFtp.FTPUpload(oRs("ftpServer").Value, 21, oRs("ftpUserName").Value, oRs("ftpPassword").Value, oRs("ftpPath").Value, strAllFiles)

                            End If

                            Success = True

                        ' Fax and SMS pass the stored columns straight through, with no
                        ' placeholder parsing or dynamic lookup.
                        Case "fax"

2950:                       Success = oMsg.SendFax(oRs("sendto").Value, oRs("subject").Value, "Single", oRs("cc").Value, oRs("bcc").Value, oRs("message").Value, sOut)

                        Case "sms"

2951:                       Success = oMsg.SendSMS(oRs("sendto").Value, oRs("message").Value, sOut)

                    End Select

                End If

2990:           oRs.MoveNext()

            End While

3010:       oRs.Close()

3020:       If Success = True And bDeferred = False Then
                ' Runs only when the last destination succeeded and no destination was deferred.
                oTask.TaskPreProcessor(nScheduleID, clsMarsTask.enRunTime.AFTERDEL)
            End If

3030:       oRs = Nothing

3040:       oUI._BusyProgress(95, "Cleaning up...", False)

3050:       oUI._BusyProgress(0, "Ready", True)

3051:       Do
                ' DoEvents keeps the UI responsive while this waits for oApp.CanClose. The loop
                ' continues for as long as CanClose stays False.
                oUI._BusyProgress(99, "Closing report file...", False)
3052:           Application.DoEvents()
            Loop Until oApp.CanClose

3060:       oRpt = Nothing
            Me.HTMLPath = Nothing

3070:       Return Success


        Catch ex As Exception
3090:       Do
                ' The failure path waits on oApp.CanClose in the same way before dropping the
                ' report object.
                Application.DoEvents()
            Loop Until oApp.CanClose

            oRpt = Nothing

3100:       Dim sTemp As String = "Single Schedule Error: " & sReportName & vbCrLf & _
            ex.Message

3120:       gErrorDesc = sTemp
3130:       gErrorNumber = Err.Number
3140:       gErrorSource = "clsMarsReport._RunSingleSchedule"

            ' gErrorDesc gets the report name and message, and gErrorNumber gets Err.Number. Known
            ' cases add a gErrorSuggest: "invalid tlv record" points to a damaged or
            ' version-mismatched report file, Err 9 is reworded as a login failure, and Err 5
            ' quotes sNewpath as an over-long path.
            If ex.Message.ToLower.IndexOf("invalid tlv record") > -1 Then
                gErrorSuggest = "The error is caused by one of the following: " & vbCrLf & _
                "1. The report definition is corrupt in the rpt file" & vbCrLf & _
                "2. The report was written with a Crystal version below version 8.5" & vbCrLf & _
                "3. You are trying to open a report created in a version above 8.5 using Crystal 8.5 runtimes"
            ElseIf Err.Number = 9 Then
                gErrorDesc = "Single Schedule Error: " & sReportName & System.Environment.NewLine & _
                        "Crystal Reports Login failed. Please check the provided username and password for the report."
                gErrorSuggest = "Please ensure that the username, password, server name and database name you have entered are correct.  " & _
                "If you are using ODBC DSN in your report to connect to the database, make sure that " & _
                     "the DSN named in the report exsists on your PC and that it is set up as a SYSTEM DSN"
                gErrorSuggest &= vbCrLf & vbCrLf & "Sometimes, the Crystal report itself may become corrupt and cause this error. To resolve this try the following:" & vbCrLf & vbCrLf & _
                "1.  Open the report in Crystal, log off the server, save, log on again, and save. Refresh the schedule and test." & vbCrLf & _
                "2.  Open the report in Crystal, reselect location and save.  Refresh the schedule and test." & vbCrLf & _
                "3.  Create the report completely afresh.  Write a new schedule for the new report."

            ElseIf Err.Number = 5 Then
                gErrorSuggest = "The generated path '" & sNewpath & "' has exceeded the maximum path length allowed by Windows XP. Please revise your directory structure."
            End If

3150:       gErrorLine = Erl()

3160:       oUI._BusyProgress(0, "Ready", True)

3170:       Return False
        Finally
            If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()
            oRpt = Nothing
            If TempNetworking IsNot Nothing Then
                Try
                    TempNetworking._Disconnect()
                Catch
                End Try
            End If
        End Try
    End Function
End Class
