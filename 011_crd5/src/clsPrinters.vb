' Chooses printers and prints report files. The default printer is read and written as the Device
' value under the current user's Windows NT registry key, in the name,driver,port form that
' SetDefaultPrinter builds from WMI's Win32_Printer data. _PrintReportFile makes a stored printer
' the default, checks it with InitPrinter, prints the file through the shell print verb, waits,
' restores the old default and ends processes named acrord32. _CrystalPrinter instead prints an
' open report with its stored page settings, and InitPrinter calls the spooler directly through
' winspool.drv.
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports System.Management
Imports Microsoft.Win32

Public Class clsPrinters

    Private oUI As New clsMarsUI

    ''' <summary>
    ''' Follows the spooler's DOC_INFO_1 layout. A null output file and datatype leave those choices
    ''' to the spooler.
    ''' </summary>
    Private Structure DOCINFO
        Public pDocName As String
        Public pOutputFile As String
        Public pDatatype As String
    End Structure

    Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    Private Declare Function EndDocPrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    Private Declare Function EndPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    ''' <summary>
    ''' Declare statements marshal strings as ANSI, which matches the A-suffixed OpenPrinter and
    ''' StartDocPrinter entry points.
    ''' </summary>
    Private Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" (ByVal pPrinterName As String, ByRef phPrinter As IntPtr, ByVal pDefault As IntPtr) As Integer
    Private Declare Function StartDocPrinter Lib "winspool.drv" Alias "StartDocPrinterA" (ByVal hPrinter As IntPtr, ByVal Level As Integer, ByRef pDocInfo As DOCINFO) As Integer
    Private Declare Function StartPagePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr) As Integer
    Private Declare Function WritePrinter Lib "winspool.drv" (ByVal hPrinter As IntPtr, ByVal pBuf As String, ByVal cdBuf As Integer, ByRef pcWritten As Integer) As Integer


    ''' <summary>
    ''' Looks the printer up by exact name through WMI, writes name,driver,port to the Device
    ''' registry value, and then waits through _Delay(5). Backslashes and quotes are escaped for the
    ''' WQL string literal, so \\srv\P1 is queried as \\\\srv\\P1. With no match the registry stays
    ''' as it was, but the delay still runs.
    ''' </summary>
    Public Sub SetDefaultPrinter(ByVal sPrinterName As String)
        Dim queryCollection As ManagementObjectCollection
        Dim search As ManagementObjectSearcher
        Dim sPrinter As String
        Dim sTemp As String
        Dim sDriver As String
        Dim sPort As String

        sPrinterName = sPrinterName.Replace("\", "\\").Replace("'", "\'")

        search = New System.Management.ManagementObjectSearcher("Select * from Win32_Printer WHERE Name = '" & sPrinterName & "'")
        queryCollection = search.Get()

        For Each m As ManagementObject In queryCollection
            sPrinter = m("Name")
            sDriver = m("DriverName")
            sPort = m("PortName")

            sTemp = sPrinter & "," & sDriver & "," & sPort


            oUI._SaveRegistry(Registry.CurrentUser, "Software\Microsoft\Windows NT\CurrentVersion\Windows", "Device", sTemp)

        Next

        _Delay(5)

    End Sub
    Public Function GetDefaultPrinter() As String

        ' Returns the Device string as stored, in the form name,driver,port, with an empty string
        ' as the default given to _ReadRegistry.
        Dim sValue As String = oUI._ReadRegistry(Registry.CurrentUser, "Software\Microsoft\Windows NT\CurrentVersion\Windows", "Device", "")

        Return sValue

    End Function

    ''' <summary>
    ''' Gives name,driver,port for sPrinterName from WMI. When WMI finds no match or throws, it
    ''' reads the printer's key under HKLM ControlSet001 instead. If several printers match, the
    ''' last one wins. The registry key is built from the name before escaping.
    ''' </summary>
    Public Function GetPrinterDetails(ByVal sPrinterName As String) As String

        Dim queryCollection As ManagementObjectCollection
        Dim search As ManagementObjectSearcher
        Dim sDriver, sResult, sPort, sName As String
        Dim sKey As String = "SYSTEM\ControlSet001\Control\Print\Printers\" & sPrinterName

        sName = ""

        sPrinterName = sPrinterName.Replace("\", "\\").Replace("'", "\'")

        Try
            search = New System.Management.ManagementObjectSearcher("Select * from Win32_Printer WHERE Name = '" & sPrinterName & "'")
            queryCollection = search.Get()

            For Each m As ManagementObject In queryCollection
                sName = m("Name")
                sDriver = m("DriverName")
                sPort = m("PortName")

            Next

            If sName.Length = 0 Then
                sName = oUI._ReadRegistry(Registry.LocalMachine, sKey, "Name", "")
                sDriver = oUI._ReadRegistry(Registry.LocalMachine, sKey, "Printer Driver", "")
                sPort = oUI._ReadRegistry(Registry.LocalMachine, sKey, "Port", "")
            End If
        Catch
            sName = oUI._ReadRegistry(Registry.LocalMachine, sKey, "Name", "")
            sDriver = oUI._ReadRegistry(Registry.LocalMachine, sKey, "Printer Driver", "")
            sPort = oUI._ReadRegistry(Registry.LocalMachine, sKey, "Port", "")
        End Try

        sResult = sName & "," & sDriver & "," & sPort

        Return sResult

    End Function

    ''' <summary>
    ''' Prints sFileName nCopies times on the printer stored in PrinterAttr row nPrinterID by making
    ''' that printer the default and using the file's shell print verb, then restores the previous
    ''' default. An error fills the global error fields, tries to restore the old default and
    ''' returns False.
    ''' </summary>
    Public Function _PrintReportFile(ByVal sFileName As String, ByVal nPrinterID As Integer) As Boolean
        Dim oData As New clsMarsData
        Dim sPrinterName As String
        Dim sSQL As String
        Dim oRs As ADODB.Recordset
        Dim nCopies As Int32
        Dim i As Integer
        Dim oProcess As New System.Diagnostics.Process()
        Dim nPages As Long
        Dim nDelay As Long
        Dim oldPrinter As String

        Try
            ' Read first so that both the success path and the error path can switch back to it.
            oldPrinter = Me.GetDefaultPrinter

            sSQL = "SELECT * FROM PrinterAttr WHERE PrinterID = " & nPrinterID

            oRs = oData._GetData(sSQL)

            If oRs.EOF = False Then
                nCopies = oRs("copies").Value
                sPrinterName = oRs("printername").Value
                nPages = oRs("pagesperreport").Value
            End If

            oRs.Close()

            Me.SetDefaultPrinter(sPrinterName)

            ' A further _Delay(5) follows the one inside SetDefaultPrinter before the printer is
            ' checked.
            MarsGlobal._Delay(5)

            If InitPrinter(GetDelimitedWord(sPrinterName, 1, ",")) = False Then
                ' Err.Raise sends control to the catch block, which records the message and
                ' returns False.
                Err.Raise(-2147072600, , "Could initialise the selected printer (" & sPrinterName & ")")
                Return False
            End If

            For i = 1 To nCopies

                ' Each Start hands the file to the program registered for its print verb, and that
                ' program prints to the new default printer.
                oProcess.StartInfo.FileName = sFileName
                oProcess.StartInfo.Verb = "print"
                oProcess.StartInfo.CreateNoWindow = True
                oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                oProcess.Start()

            Next

            ' The wait per copy is 10 units for every 12 pages, with a minimum of 10. For example,
            ' 30 pages gives 25, so 2 copies wait 25*2+10 = 60; 6 pages gives 5, raised to 10, so
            ' 1 copy waits 20.
            nDelay = 10 * nPages / 12

            If nDelay < 10 Then nDelay = 10

            _Delay((nDelay * nCopies) + 10)

            ' The first field of the saved Device string is the printer name that
            ' SetDefaultPrinter looks up.
            Me.SetDefaultPrinter(oldPrinter.Split(",")(0))


            ' Closing the main windows first lets those processes exit on their own; the second
            ' loop then kills any that are still running.
            For Each oProcess In System.Diagnostics.Process.GetProcesses
                If oProcess.ProcessName.ToLower = "acrord32" Then
                    oProcess.CloseMainWindow()
                End If
            Next


            For Each oProcess In System.Diagnostics.Process.GetProcesses
                If oProcess.ProcessName.ToLower = "acrord32" Then
                    oProcess.Kill()
                End If
            Next

            Return True
        Catch ex As Exception

            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)

            If oldPrinter IsNot Nothing AndAlso oldPrinter.Length > 0 Then
                Try
                    Me.SetDefaultPrinter(oldPrinter.Split(",")(0))
                Catch
                End Try
            End If

            Return False
        End Try
    End Function


    ''' <summary>
    ''' Prints the open report through the report engine on the printer of PrinterAttr row
    ''' nPrinterID, with its orientation, paper size, copies, collation and page range, as
    ''' _PrintServer does for report files. A failure fills the global error fields and gives False.
    ''' </summary>
    Public Function _CrystalPrinter(ByVal nPrinterID As Integer, ByVal oReport As CRAXDRT.Report) As Boolean
        Dim oRs As ADODB.Recordset
        Dim sPaper As String

        Try
            ' The printer ID is passed to _RunParams as a query parameter.
            oRs = _RunParams(Nothing, "SELECT * FROM PrinterAttr WHERE PrinterID = ?", nPrinterID)

            ' A missing row raises an error, so the catch block fills the error fields and returns
            ' False.
            If oRs.EOF = True Then
                oRs.Close()
                Err.Raise(-2147072600, , "Could not find the printer settings (" & nPrinterID & ")")
            End If

            oReport.DisplayProgressDialog = False
            ' The printer driver, name and port all come from the stored row.
            oReport.SelectPrinter(oRs("PrinterDriver").Value, oRs("PrinterName").Value, oRs("PrinterPort").Value)

            ' Any value other than the two listed names leaves the engine's default orientation.
            Select Case IsNull(oRs("Orientation").Value, "")
                Case "Potrait"
                    oReport.PaperOrientation = CRAXDRT.CRPaperOrientation.crPortrait
                Case "Landscape"
                    oReport.PaperOrientation = CRAXDRT.CRPaperOrientation.crLandscape
                Case Else
                    oReport.PaperOrientation = CRAXDRT.CRPaperOrientation.crDefaultPaperOrientation
            End Select

            ' The stored names are the enum names without their "crPaper" prefix, e.g. "A4".
            sPaper = IsNull(oRs("PaperSize").Value, "")

            ' A name that matches neither branch, for example an unknown size, leaves the report
            ' with the paper size it already had.
            If sPaper = "" Or sPaper = "DefaultPaperSize" Then
                oReport.PaperSize = CRAXDRT.CRPaperSize.crDefaultPaperSize
            ElseIf [Enum].IsDefined(GetType(CRAXDRT.CRPaperSize), "crPaper" & sPaper) Then
                oReport.PaperSize = [Enum].Parse(GetType(CRAXDRT.CRPaperSize), "crPaper" & sPaper)
            End If

            ' PageFrom and PageTo both 0 means the whole report is printed; otherwise only that
            ' page range prints. A null Collate counts as 0, so copies are not collated.
            If oRs("PageFrom").Value = 0 And oRs("PageTo").Value = 0 Then
                oReport.PrintOut(False, CInt(oRs("Copies").Value), CBool(IsNull(oRs("Collate").Value, 0)))
            Else
                oReport.PrintOut(False, CInt(oRs("Copies").Value), CBool(IsNull(oRs("Collate").Value, 0)), _
                CInt(oRs("PageFrom").Value), CInt(oRs("PageTo").Value))
            End If

            oRs.Close()

            Return True
        Catch ex As Exception
            gErrorDesc = ex.Message
            gErrorNumber = Err.Number
            gErrorSource = Reflection.MethodBase.GetCurrentMethod.Name
            gErrorLine = _GetLineNumber(ex.StackTrace)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that sPrinterName accepts a job by opening the printer, spooling a document of one
    ''' space and closing it again. Results of the later spooler calls are not checked, so only a
    ''' failed OpenPrinter or a raised error gives False. In that case the handler ends a started
    ''' job and closes an open handle.
    ''' </summary>
    Public Function InitPrinter(ByVal sPrinterName As String) As Boolean
        On Error GoTo err_handler
        Dim hPrinter As IntPtr, lJobNumber As Integer
        Dim PrinterOK As Long
        Dim DocName As String
        Dim tDocInfo As DOCINFO

        PrinterOK = OpenPrinter(sPrinterName, hPrinter, IntPtr.Zero)

        If PrinterOK = False Then
            Return False
        End If

        ' This name is what the printer queue shows for the check job.
        DocName = "Crystal Reports Distributor Spooler..."

        tDocInfo.pDocName = DocName
        tDocInfo.pOutputFile = vbNullString
        tDocInfo.pDatatype = vbNullString

        lJobNumber = StartDocPrinter(hPrinter, 1, tDocInfo)

        Dim sChar As String = " "

        PrinterOK = WritePrinter(hPrinter, sChar, Len(sChar), 0) 'write one empty space to the doc

        PrinterOK = EndDocPrinter(hPrinter)
        ' Cleared after EndDocPrinter so the error handler will not end the job a second time.
        lJobNumber = 0

        'close the printer handle
        PrinterOK = ClosePrinter(hPrinter)

        Return True

err_handler:
        If lJobNumber <> 0 Then EndDocPrinter(hPrinter)
        If hPrinter <> IntPtr.Zero Then ClosePrinter(hPrinter)
        Return False

    End Function
End Class
