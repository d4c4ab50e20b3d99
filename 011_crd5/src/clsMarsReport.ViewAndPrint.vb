Imports DAO
Imports System.EventArgs
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Runtime.InteropServices

Partial Public Class clsMarsReport

    ''' <summary>
    ''' Opens the cached report, applies its saved selection formula and login details, fills a
    ''' sample key for dynamic schedules, and then shows it in frmPreview. Unless saved data is
    ''' used, it also reapplies parameters, sections and subreport settings. Every failure goes to
    ''' _ErrorHandle rather than back to the caller.
    ''' </summary>
    Public Sub _ViewReport(ByVal nReportID As Integer, Optional ByVal Dialog As Boolean = False, Optional ByVal UserID As String = "", Optional ByVal Password As String = "")
        Dim oRpt As CRAXDRT.Report
        Dim oRs As ADODB.Recordset
        Dim sSelect As String = ""
        Dim Dynamic As Boolean = False
        Dim UseSavedData As Boolean
        Dim SQL As String
        Dim frmView As frmPreview
        Dim sUserID As String, sPassword As String, sServer As String, sDatabase As String
        Dim sConString As String, sQueryString As String

        SQL = "SELECT * FROM ReportAttr WHERE ReportID = " & nReportID
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                ' The report is opened from its cached copy (cachepath), not from the design path
                ' that _DesignReport starts.
                oRpt = MarsGlobal.oApp.OpenReport(oRs("cachepath").Value)

                Try
                    ' A missing or unconvertible dynamic flag counts as a normal, non-dynamic
                    ' report.
                    Dynamic = Convert.ToBoolean(oRs("dynamic").Value)
                Catch
                    Dynamic = False
                End Try

                sSelect = IsNull(oRs("selectionformula").Value, "")

                Try
                    oRpt.RecordSelectionFormula = sSelect
                Catch ex As Exception

                    ' Only the "basic syntax is not supported" error causes a retry with the
                    ' formula switched to Crystal syntax; any other assignment error is ignored
                    ' and the report keeps its own formula.
                    If ex.Message.ToLower.IndexOf("basic syntax is not supported") > -1 Then
                        oRpt.FormulaSyntax = CRAXDRT.CRFormulaSyntax.crCrystalSyntaxFormula
                        oRpt.RecordSelectionFormula = sSelect
                    End If
                End Try

                ' Both "1" and "-1" count as on, since the flag may be stored as a VB-style True
                ' (-1) or as 1.
                If IsNull(oRs("UseLogin").Value, "") = "1" Or IsNull(oRs("UseLogin").Value, "") = "-1" Then
                    sUserID = IsNull(oRs("RptUserID").Value, "")
                    sPassword = _DecryptDBValue(IsNull(oRs("RptPassword").Value, ""))
                    sServer = IsNull(oRs("RptServer").Value, "")
                    sDatabase = IsNull(oRs("RptDatabase").Value, "")

                    _SetReportLogin(oRpt, sUserID, sPassword, sServer, sDatabase)
                End If

                ' Table-level logins are applied for every report, whether or not report-level
                ' login is turned on.
                _SetTableLogin(oRpt, nReportID)

                Try
                    ' If this field cannot be read, UseSavedData is False, so saved data is
                    ' discarded and all settings are applied again.
                    UseSavedData = oRs("UseSavedData").Value
                Catch ex As Exception
                    UseSavedData = False
                End Try

                Dim oSub As New clsSubReports

                ' ReportAttr has now been fully read; oRs is reused below for the DynamicAttr
                ' lookup.
                oRs.Close()

                ' With parameter prompting off, the engine never asks the user, so every value
                ' must come from the stored settings applied below.
                oRpt.DisplayProgressDialog = False
                oRpt.EnableParameterPrompting = False

                If Dynamic = True Then
                    SQL = "SELECT * FROM DynamicAttr WHERE ReportID =" & nReportID
                    oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If oRs.EOF = False Then
                        sConString = oRs("constring").Value
                        sQueryString = oRs("query").Value
                        sKeyParameter = oRs("keyparameter").Value

                        ' A query of "_" or an empty query means the key is a fixed value stored
                        ' in keycolumn, so no database call is needed.
                        If sQueryString = "_" Or sQueryString.Length = 0 Then
                            sKeyValue = oRs("keycolumn").Value
                        Else
                            MessageBox.Show("You are about to preview a dynamic schedule where the key parameter is populated by a database query." & vbCrLf & _
                                            "The preview will use the first record from the resulting recordset", Application.ProductName, MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)

                            Dim oCn As New ADODB.Connection
                            Dim oRs1 As New ADODB.Recordset

                            ' constring holds three parts split on "|", passed to ADODB
                            ' Connection.Open as connection string, user ID and password. For
                            ' example, "Provider=...|sa|pw" gives user "sa" and password "pw".
                            oCn.Open(sConString.Split("|")(0), sConString.Split("|")(1), sConString.Split("|")(2))

                            oRs1.Open(sQueryString, oCn)

                            ' An empty key query ends the preview after the message and nothing is
                            ' shown.
                            If oRs1.EOF = True Then
                                MessageBox.Show("The query for key parameters did not return any values", Application.ProductName, MessageBoxButtons.OK, _
                                            MessageBoxIcon.Information)
                                Return
                            Else
                                ' Only the first column of the first row is used as the sample
                                ' key.
                                sKeyValue = oRs1(0).Value
                                oRs1.Close()
                            End If
                        End If
                    End If
                End If


                ' The order is discard saved data, clear parameters, set report parameters,
                ' sections, subreport parameters and subreport logins. The first step that returns
                ' False reports the global error details and ends the preview. Sections are only
                ' applied on this path.
                If UseSavedData = False Then
                    'remove any saved data
                    oRpt.DiscardSavedData()

                    ClearPar(oRpt)

                    'set the report parameters
                    If _SetReportParameters(oRpt, nReportID) = False Then
                        _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
                        Return
                    End If

                    _SetReportSections(oRpt, nReportID)

                    If oSub._SetSubParameters(oRpt, nReportID) = False Then
                        _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
                        Return
                    End If

                    If oSub._SetSubReportLogin(oRpt, nReportID) = False Then
                        _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
                        Return
                    End If

                End If

                'view the report
                frmView = New frmPreview
                ' Dialog is passed on unchanged, so the caller decides how frmPreview shows the
                ' report.
                frmView._PreviewReport(oRpt, Dialog)

            End If
        Catch ex As Exception
            ' A login-specific explanation is shown when the message contains "has thrown an
            ' exception" or Err.Number equals this code; every other error is reported with its
            ' full text.
            If ex.Message.ToLower.IndexOf("has thrown an exception") > -1 Or Err.Number = 2147417851 Then
                _ErrorHandle("The username or password the report is using to log into the database may be incorrect. " & _
                "This error may also occur if your report does not require login, but you have entered a username and password in CRD", Err.Number, _
                Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "1. Remove the logon credentials and test again.  Your report may not need these." & vbCrLf & _
                "2. If your report needs to logon, then check the username and password and ensure that they are correct.", False)
            Else
                _ErrorHandle(ex.ToString, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prints the report once for each PrinterAttr row of the destination. "Crystal Engine" rows
    ''' print the report object directly, after optional parameter refresh and a blank-report check.
    ''' Every other method exports a PDF through _ProcessReport and prints that file. The result is
    ''' whatever the last printer row set, so with printers failing then succeeding it returns True.
    ''' With no rows, or when report parameters fail, it returns False.
    ''' </summary>
    Public Function _PrintProcessor(ByVal sFormat As String, ByVal oCrystal As CRAXDRT.Report, _
    ByVal strNow As String, ByVal nReportID As Integer, ByVal OutputFile As String, ByVal sReportName As String, _
    Optional ByVal sPackName As String = "", Optional ByVal nDestinationID As Integer = 0, _
    Optional ByVal sExt As String = "", Optional ByVal sFormula As String = "", _
    Optional ByVal UseSavedData As Boolean = False, Optional ByVal nPackID As Integer = 0) As Boolean

        Dim oData As New clsMarsData
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim sMethod As String
        Dim oPrint As New clsPrinters

        SQL = "SELECT * FROM PrinterAttr WHERE DestinationID =" & nDestinationID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While oRs.EOF = False
            sMethod = oRs("printmethod").Value

            If sMethod = "Crystal Engine" Then
                Dim SkipPrint As Boolean = False

                If UseSavedData = False Then
                    'remove any saved data
                    oCrystal.DiscardSavedData()

                    ClearPar(oCrystal)

                    ' Unlike the preview, subreport parameter and login results are not checked
                    ' here.
                    If _SetReportParameters(oCrystal, nReportID) = False Then Return False
                    Dim oSub As New clsSubReports
                    oSub._SetSubParameters(oCrystal, nReportID)
                    oSub._SetSubReportLogin(oCrystal, nReportID)
                End If

                Try
                    ' The sFormula argument always replaces the report's selection formula, even
                    ' when it is empty, using the same Crystal-syntax retry as the preview.
                    oCrystal.RecordSelectionFormula = sFormula
                Catch ex As Exception

                    If ex.Message.ToLower.IndexOf("basic syntax is not supported") > -1 Then
                        oCrystal.FormulaSyntax = CRAXDRT.CRFormulaSyntax.crCrystalSyntaxFormula
                        oCrystal.RecordSelectionFormula = sFormula
                    End If
                End Try

                Try
                    Dim otemp As ADODB.Recordset

                    ' A package ID takes priority: the alert is looked up by package when nPackID
                    ' is above zero, otherwise by report.
                    If nPackID > 0 Then
                        SQL = "SELECT * FROM BlankReportAlert WHERE PackID =" & nPackID

                        otemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        If otemp.EOF = False Then
                            ' And evaluates both sides, so _BlankReport runs, and may send its
                            ' alert email, whenever an alert row exists. Printing is skipped only
                            ' when the report is blank and the type is not "AlertandReport". For
                            ' example, type "Alert" with an empty report returns True without
                            ' printing.
                            If _BlankReport(oCrystal, 0, nPackID) = True And _
                            otemp("type").Value <> "AlertandReport" Then
                                _PrintProcessor = True
                                SkipPrint = True
                            End If
                        End If

                        If SkipPrint = False Then otemp.Close()
                    Else
                        SQL = "SELECT * FROM BlankReportAlert WHERE ReportID =" & nReportID

                        otemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                        If otemp.EOF = False Then
                            If _BlankReport(oCrystal, nReportID, 0) = True And _
                            otemp("type").Value <> "AlertandReport" Then
                                _PrintProcessor = True
                                SkipPrint = True
                            End If
                        End If
                    End If
                Catch : End Try


                If SkipPrint = False Then
                    'print via the crystal report
                    _PrintProcessor = oPrint._CrystalPrinter(oRs("printerid").Value, oCrystal)
                End If
            Else
                'print via the file
                Dim ofile As String

                ofile = _ProcessReport("Acrobat Format (*.pdf)", oCrystal, strNow, nReportID, sTempPath & sReportName, _
                sReportName, "", nDestinationID, sExt, sFormula, False, False, False, 0)

                ' _ProcessReport returns the sentinel "{error}" or "{skip}" instead of a path;
                ' compared case-insensitively.
                If ofile.ToLower = "{error}" Then
                    _PrintProcessor = False
                ElseIf ofile.ToLower = "{skip}" Then
                    _PrintProcessor = True 'this is ok.  the schedule has skip blank output turned on..we return true because we actually succeeded in producing the report
                Else
                    _PrintProcessor = oPrint._PrintReportFile(ofile, oRs("printerid").Value)
                End If

            End If

            ' Each printer row is handled in turn, and a later row overwrites the result of an
            ' earlier one.
            oRs.MoveNext()
        Loop

        oRs.Close()
    End Function

    ''' <summary>
    ''' Starts the file in DatabasePath through Process.Start, which hands it to the program
    ''' associated with its file type. The reminder appears before the lookup, even when no row is
    ''' found.
    ''' </summary>
    Public Sub _DesignReport(ByVal nReportID As Integer)
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sPath As String

        SQL = "SELECT DatabasePath FROM ReportAttr WHERE ReportID = " & nReportID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        MessageBox.Show("Remember to refresh any schedules using this report so that changes are carried through", Application.ProductName)

        Try
            If oRs.EOF = False Then
                Dim oProcess As New System.Diagnostics.Process
                sPath = oRs(0).Value
                oProcess.Start(sPath)
            End If

            oRs.Close()

        Catch ex As Exception

            ' sPath is appended so the message shows which file failed to start.
            _ErrorHandle(ex.Message & vbCrLf & sPath, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether the report's first returned row is empty and, for "alert" or "alertandreport"
    ''' types, emails the configured alert. Returns True only when an alert row exists and that
    ''' first cell is Nothing. Any error returns False.
    ''' </summary>
    Public Function _BlankReport(ByVal oRpt As CRAXDRT.Report, Optional ByVal nReportID As Integer = 0, _
    Optional ByVal nPackID As Integer = 0) As Boolean

        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oParser As clsMarsParser
        Dim CurVal
        Dim sTo, sMsg, sSubject As String
        Try
            oParser = New clsMarsParser

            If nReportID > 0 Then
                SQL = "SELECT * FROM BlankReportAlert WHERE ReportID =" & nReportID
            Else
                SQL = "SELECT * FROM BlankReportAlert WHERE PackID =" & nPackID
            End If

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs.EOF = False Then
                ' Only an array result is tested; anything else leaves the function returning
                ' False.
                CurVal = oRpt.GetNextRows(-1, 1)

                If IsArray(CurVal) Then
                    If CurVal(0, 0) Is Nothing Then
                        _BlankReport = True

                        ' The type is lowercased here, so "Alert" and "alert" both send mail;
                        ' other types only mark the report blank.
                        Select Case oRs("type").Value.ToLower
                            Case "alert", "alertandreport"
                                Dim oMsg As New clsMarsMessaging

                                sTo = oRs("to").Value
                                ' Recipients go through the parser and then ResolveEmailAddress
                                ' before sending; subject and body go through the parser only.
                                sTo = oParser._ParseString(sTo)
                                sTo = oMsg.ResolveEmailAddress(sTo)

                                sMsg = oRs("msg").Value
                                sSubject = oRs("subject").Value

                                sMsg = oParser._ParseString(sMsg)
                                sSubject = oParser._ParseString(sSubject)

                                ' The global MailType picks the channel: MAPI uses SendMAPI, and
                                ' both other listed types use SendSMTP.
                                Select Case MailType
                                    Case gMailType.MAPI
                                        oMsg.SendMAPI(sTo, sSubject, sMsg)
                                    Case gMailType.SMTP, gMailType.CRDMAIL
                                        oMsg.SendSMTP(sTo, sSubject, sMsg)
                                End Select
                        End Select
                    Else
                        _BlankReport = False
                    End If
                End If
            End If

            oRs.Close()
            Return _BlankReport
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Refreshes every report in the package in ReportAttr order and stops at the first one whose
    ''' _RefreshReport returns False. An empty package returns False, and exceptions are swallowed,
    ''' leaving the result as last set.
    ''' </summary>
    Public Function _RefreshPackage(ByVal nPackID As Integer) As Boolean
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim nReportID As Integer
        Dim nProgress As Integer = 1

        SQL = "SELECT ReportID FROM ReportAttr WHERE PackID =" & nPackID

        ' A static cursor is used so RecordCount gives the real row count for the progress bar.
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenStatic)
        Try

            Do While oRs.EOF = False
                ' For three reports, the bar shows CInt(1/3*100)=33, then 67, then 100, with
                ' "Refreshing report n of 3".
                oUI._BusyProgress(CInt((nProgress / oRs.RecordCount) * 100), "Refreshing report " & nProgress & " of " & oRs.RecordCount, False)
                nReportID = oRs(0).Value
                _RefreshPackage = _RefreshReport(nReportID, "")

                If _RefreshPackage = False Then
                    Return False
                End If

                oRs.MoveNext()
                nProgress += 1
            Loop

            oRs.Close()
        Catch : End Try

    End Function

    ''' <summary>
    ''' Sets the Suppress flag on each section listed in CustomSections for this report, in
    ''' SectionNo order.
    ''' </summary>
    Public Sub _SetReportSections(ByVal oRpt As CRAXDRT.Report, ByVal nReportID As Integer)
        Try
            Dim oRs As New ADODB.Recordset
            Dim SQL As String
            Dim nsect As Integer

            SQL = "SELECT * FROM CustomSections WHERE ReportID = " & nReportID & " ORDER BY SectionNo"

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Do While oRs.EOF = False
                nsect = oRs("sectionno").Value

                ' sectionno is used directly as the index into the report's Sections collection.
                oRpt.Sections.Item(nsect).Suppress = Convert.ToBoolean(oRs("suppress").Value)

                oRs.MoveNext()
            Loop

            oRs.Close()

            oRs = Nothing
        Catch : End Try
    End Sub

End Class
