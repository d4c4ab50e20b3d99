Imports Microsoft.Win32
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class clsMarsReport

    ''' <summary>
    ''' Prints every file in sFiles once for each PrinterAttr row of destination nDestID, using the
    ''' settings in that row. It returns True after all rows are handled, or False as soon as any
    ''' step throws; in that case the global error fields describe the failure and later rows and
    ''' files are skipped.
    ''' </summary>
    Public Function _PrintServer(ByVal sFiles() As String, ByVal nDestID As Integer) As Boolean
        Dim oRs As ADODB.Recordset = Nothing
        Dim cPrinter As clsPrinters = Nothing
        Dim sDefaultPrinter As String = Nothing
        Dim bPrinterSwitched As Boolean = False
        Try
            Dim SQL As String
            Dim oReport As CRAXDRT.Report
            Dim sPrinterName As String
            Dim bCollate As Boolean
            Dim sFile As String
            Dim nCopies As Integer
            Dim nPageDelay As Integer
            Dim oProcess As Process
            Dim sFile2 As String
            Dim nTry As Integer

            ' Selects every printer setting stored for the destination. If no row matches, the
            ' loop below never runs, nothing is printed, and the method still returns True.
            SQL = "SELECT * FROM PrinterAttr WHERE DestinationID = " & nDestID

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' Each row is one complete printer configuration, so two rows for a destination print
            ' the whole file set twice, once per configuration.
            Do While oRs.EOF = False
                Dim sMethod As String = oRs("printmethod").Value

                ' Only the exact text "Crystal Engine" prints through the report engine; any other
                ' printmethod value takes the PDF path in the Else branch.
                If sMethod = "Crystal Engine" Then
                    For Each sFile In sFiles
                        ' The report is opened again for each file and each row, so settings
                        ' applied for one row never carry into the next.
                        oReport = oApp.OpenReport(sFile)

                        With oReport
                            ' Turning off the progress dialog and parameter prompts lets the print
                            ' run without anyone at the screen.
                            .DisplayProgressDialog = False
                            .EnableParameterPrompting = False
                        End With
                        ' Driver, name and port all come from the row, which sends this job to
                        ' that printer without touching the Windows default printer.
                        oReport.SelectPrinter(oRs("PrinterDriver").Value, _
                        oRs("PrinterName").Value, oRs("PrinterPort").Value)

                        ' The orientation text must match a case exactly; any other value,
                        ' including an empty one, leaves the report's default orientation.
                        Select Case oRs("Orientation").Value
                            Case "Potrait"
                                oReport.PaperOrientation = CRAXDRT.CRPaperOrientation. _
                                crPortrait
                            Case "Landscape"
                                oReport.PaperOrientation = CRAXDRT.CRPaperOrientation. _
                                crLandscape
                            Case Else
                                oReport.PaperOrientation = CRAXDRT.CRPaperOrientation. _
                                crDefaultPaperOrientation
                        End Select

                        ' An empty value and "DefaultPaperSize" both choose the default size. A
                        ' name that matches no case leaves PaperSize as the report already has it,
                        ' because there is no Case Else.
                        Select Case IsNull(oRs("PaperSize").Value, "")

                            Case "DefaultPaperSize", ""
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crDefaultPaperSize
                            Case "10x14"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaper10x14
                            Case "11x17"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaper11x17
                            Case "A3"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperA3
                            Case "A4"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperA4
                            Case "A4Small"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperA4Small
                            Case "A5"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperA5
                            Case "B4"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperB4
                            Case "B5"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperB5
                            Case "Csheet"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperCsheet
                            Case "Dsheet"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperDsheet
                            Case "Envelope10"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelope10
                            Case "Envelope11"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelope11
                            Case "Envelope12"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelope12
                            Case "Envelope14"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelope14
                            Case "Envelope9"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelope9
                            Case "EnvelopeB4"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeB4
                            Case "EnvelopeB5"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeB5
                            Case "EnvelopeB6"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeB6
                            Case "EnvelopeC3"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeC3
                            Case "EnvelopeC4"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeC4
                            Case "EnvelopeC5"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeC5
                            Case "EnvelopeC6"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeC6
                            Case "EnvelopeC65"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeC65
                            Case "EnvelopeDL"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeDL
                            Case "EnvelopeItaly"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeItaly
                            Case "EnvelopeMonarch"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopeMonarch
                            Case "EnvelopePersonal"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEnvelopePersonal
                            Case "Esheet"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperEsheet
                            Case "Executive"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperExecutive
                            Case "FanFoldLegalGerman"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperFanfoldLegalGerman
                            Case "FanFoldStdGerman"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperFanfoldStdGerman
                            Case "FanFoldUS"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperFanfoldUS
                            Case "Folio"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperFolio
                            Case "Ledger"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperLedger
                            Case "Legal"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperLegal
                            Case "Letter"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperLetter
                            Case "LetterSmall"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperLetterSmall
                            Case "Note"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperNote
                            Case "Quarto"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperQuarto
                            Case "Statement"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperStatement
                            Case "Tabloid"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperTabloid
                            Case "User"
                                oReport.PaperSize = CRAXDRT.CRPaperSize.crPaperUser

                        End Select

                        ' Any failure reading or converting Collate, such as a null field, falls
                        ' back to uncollated copies rather than stopping the job.
                        Try
                            bCollate = oRs("Collate").Value
                        Catch
                            bCollate = False
                        End Try

                        ' PageFrom and PageTo both 0 means print all pages; any other pair is
                        ' passed as the page range. The first False argument prints without
                        ' showing a print dialog.
                        If (oRs("PageFrom").Value = 0 And oRs("PageTo").Value = 0) Then
                            oReport.PrintOut(False, CInt(oRs("Copies").Value), bCollate)
                        Else
                            oReport.PrintOut(False, CInt(oRs("Copies").Value), bCollate, _
                            CInt(oRs("PageFrom").Value), CInt(oRs("PageTo").Value))
                        End If

                    Next
                Else
                    'use adobe acrobat settings
                    cPrinter = New clsPrinters
                    ' One oProcess object is reused to start every print request on this path.
                    oProcess = New Process

                    ' Keeps the current default printer so it can be put back after the PDFs are
                    ' sent, since the shell print below always goes to the default printer.
                    sDefaultPrinter = cPrinter.GetDefaultPrinter
                    nCopies = oRs("copies").Value
                    sPrinterName = oRs("printername").Value
                    nPageDelay = oRs("pagesperreport").Value 'the page count that dictates how long the report will take to print

                    For Each sFile In sFiles
                        oReport = oApp.OpenReport(sFile)

                        With oReport
                            .DisplayProgressDialog = False
                            .EnableParameterPrompting = False
                            With .ExportOptions
                                .DestinationType = CRAXDRT.CRExportDestinationType.crEDTDiskFile
                                ' The PDF goes beside the source file, under a lowercased name;
                                ' for example, C:\Out\Sales.RPT becomes c:\out\sales.pdf.
                                sFile2 = sFile.ToLower.Replace(".rpt", ".pdf")
                                .DiskFileName = sFile2
                                .FormatType = CRAXDRT.CRExportFormatType.crEFTPortableDocFormat
                            End With
                            ' False exports without a prompt, writing the PDF to DiskFileName
                            ' before the shell is asked to print it.
                            .Export(False)

                            'select the printer as the default printer
                            cPrinter.SetDefaultPrinter(sPrinterName)
                            bPrinterSwitched = True

                            ' Pauses after the default printer changes, before the printer is
                            ' initialised.
                            _Delay(5)

                            ' Only the first comma-separated part of the stored printer name is
                            ' passed to InitPrinter. A failure raises an error, which the outer
                            ' Catch turns into a False result with gErrorNumber set to the raised
                            ' number.
                            If cPrinter.InitPrinter(GetDelimitedWord(sPrinterName, 1, ",")) = False Then
                                Err.Raise(-2147072600, , "Could initialise the selected printer (" & sPrinterName & ")")
                                Exit Function
                            End If

                            'for each copy
                            For nTry = 1 To nCopies
                                ' The "print" verb asks the PDF reader to print the file to the
                                ' default printer. Each copy starts a separate print request, so 3
                                ' copies print the file three times.
                                oProcess.StartInfo.FileName = sFile2
                                oProcess.StartInfo.Verb = "print"
                                oProcess.StartInfo.CreateNoWindow = True
                                oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                                oProcess.Start()
                            Next

                            'wait for the report to print (based on an assumed 12ppm printer speed)
                            Dim nWait As Integer

                            ' VB's / divides without truncation and the result is rounded into the
                            ' Integer. For example, 30 pages gives 300/12 = 25, while 6 pages
                            ' gives 5 and is raised to 10 on the next line.
                            nWait = 10 * nPageDelay / 12

                            If nWait < 10 Then nWait = 10

                            ' The wait grows with the number of copies plus a fixed 10. For 30
                            ' pages and 2 copies, this is 25 * 2 + 10 = 60.
                            _Delay(nWait * nCopies + 10)

                            'restore the default printer
                            cPrinter.SetDefaultPrinter(sDefaultPrinter.Split(","c)(0))
                            bPrinterSwitched = False

                            ' The oProcess variable is reused as the loop variable. Every acrord32
                            ' process on the machine is first asked to close its window, and any
                            ' that remain are killed in the next loop.
                            For Each oProcess In Process.GetProcessesByName("acrord32")
                                oProcess.CloseMainWindow()
                            Next

                            For Each oProcess In Process.GetProcessesByName("acrord32")
                                oProcess.Kill()
                            Next
                        End With
                    Next

                End If

                ' Moves to the next printer configuration; at EOF the loop ends.
                oRs.MoveNext()

            Loop

            ' On the success path the recordset is closed here, after every row has been
            ' processed.
            oRs.Close()
            oRs = Nothing

            Return True

        Catch ex As Exception
            ' Records the failure in the shared global error fields, with the method name and a
            ' line number taken from the stack trace, so the caller can report it after seeing
            ' False.
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = System.Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Try
                If bPrinterSwitched Then cPrinter.SetDefaultPrinter(sDefaultPrinter.Split(","c)(0))
            Catch
            End Try

            Try
                If oRs IsNot Nothing Then oRs.Close()
            Catch
            End Try
            oRs = Nothing

            Return False
        End Try
    End Function


End Class
