Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports DocumentFormat.OpenXml.Packaging
Imports Xlsx = DocumentFormat.OpenXml.Spreadsheet
Imports Org.BouncyCastle.Bcpg
Imports Org.BouncyCastle.Bcpg.OpenPgp
Imports Org.BouncyCastle.Security
Imports PdfSharp.Pdf.IO

''' <summary>
''' The delivery jobs of the engine: a single schedule (ReportAttr, ReportParameter, DestinationAttr,
''' ScheduleAttr rows on a database made as the editor makes it) and a package run by clsMarsReport,
''' exported through the report engine's stand-in and delivered to a folder (zipped, PGP-encrypted),
''' by SMTP and FTP to servers on 127.0.0.1 that the test starts, by fax and SMS; an unread-email
''' event read over POP3 (clsMarsEvent); and the custom tasks that zip and unzip files, and the merge
''' that ends at the PDF library's licence, run by clsMarsTask.
''' </summary>
Public Class DeliveryTests
    Implements IDisposable

    Private ReadOnly db As New TestDatabase
    Private ReadOnly sDir As String = db.Folder & "/"

    Sub New()
        TestDatabase.SetGlobal("oApp", New CRAXDRT.Application)
        File.WriteAllLines(sDir & "sales.rpt", {"title: Sales", "parameter: Region | string | discrete | single | North", "record selection: {Orders.Region} = ""North""", "row: 1 | South | 10.5"})
        db.Execute("INSERT INTO ReportAttr (ReportID,ReportName,ReportTitle,SelectionFormula,DatabasePath,CachePath,PackID,Parent,Dynamic,Bursting,UseLogin,UseSavedData,Owner) VALUES (1,'sales.rpt','Sales','{Orders.Region} = ""South""','" & sDir & "sales.rpt','" & sDir & "sales.rpt',0,0,0,0,0,0,'admin');" &
                   "INSERT INTO ReportParameter (ParID,ReportID,ParName,ParValue,ParType) VALUES (1,1,'Region','South',0);" &
                   "INSERT INTO ScheduleAttr (ScheduleID,ReportID,PackID,AutoID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,CalendarName) VALUES (101,1,0,0,'Daily','2020-01-01 00:00:00','2099-01-01 00:00:00','2099-01-01 09:00:00','09:00',0,0,'2020-01-01 23:59:00',1,'')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        db.Dispose()
    End Sub

    ''' <summary>A destination row of report 1 with the columns given (names, then SQL values).</summary>
    Private Sub Destination(ByVal sType As String, ByVal sFormat As String, ByVal sColumns As String, ByVal sValues As String)
        db.Execute("INSERT INTO DestinationAttr (DestinationID,ReportID,PackID,DestinationType,DestinationName,OutputFormat,AppendDateTime,HTMLSplit,IncludeAttach,Compress,Embed," & sColumns & ") VALUES (10,1,0,'" & sType & "','Out','" & sFormat & "',0,0,1,0,0," & sValues & ")")
    End Sub

    Private Function Run() As Boolean
        Run = New crd5.clsMarsReport()._RunSingleSchedule(1)
        Assert.True(Run, CStr(TestDatabase.GetGlobal("gErrorDesc")))
    End Function

    ''' <summary>A password as the editor stores it (MarsCommon._EncryptDBValue).</summary>
    Private Shared Function Encrypted(ByVal sValue As String) As String
        Return CStr(GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsCommon").GetMethod("_EncryptDBValue").Invoke(Nothing, {sValue}))
    End Function

    ''' <summary>Runs work with settings under the program's registry key (names and values in turn), then puts them back.</summary>
    Private Shared Sub WithSettings(ByVal work As Action, ByVal ParamArray oSettings() As Object)
        Dim sKey = CStr(TestDatabase.GetGlobal("sKey"))
        Dim saved As New List(Of Object)
        Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(sKey)
            For n = 0 To oSettings.Length - 1 Step 2
                saved.Add(k.GetValue(CStr(oSettings(n))))
                k.SetValue(CStr(oSettings(n)), oSettings(n + 1))
            Next
        End Using
        Try
            work()
        Finally
            Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(sKey)
                For n = 0 To oSettings.Length - 1 Step 2
                    If saved(n \ 2) Is Nothing Then k.DeleteValue(CStr(oSettings(n)), False) Else k.SetValue(CStr(oSettings(n)), saved(n \ 2))
                Next
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub SingleScheduleExportsAPdfIntoTheFolder()
        Destination("Disk", "Acrobat Format (*.pdf)", "OutputPath", "'" & sDir & "single/'")
        Run()
        Using pdf = PdfReader.Open(sDir & "single/Sales.pdf", PdfDocumentOpenMode.Import)
            Assert.Equal("Sales", pdf.Info.Title)
            Assert.Equal(1, pdf.PageCount)
        End Using
    End Sub

    ''' <summary>The subreport parameter values stored for the report reach its export.</summary>
    <Fact>
    Public Sub SingleScheduleSetsTheSubreportParameters()
        File.AppendAllLines(sDir & "sales.rpt", {"[subreport Returns]", "title: Returns", "parameter: Reason | string | discrete | single | Damaged"})
        db.Execute("INSERT INTO SubReportParameters (SubParID,ReportID,SubName,ParName,ParValue,ParType) VALUES (1,1,'Returns','Reason','Late',0)")
        Destination("Disk", "Text (*.txt)", "OutputPath", "'" & sDir & "single/'")
        Run()
        Assert.Contains("  Parameter Reason = Late", File.ReadAllText(sDir & "single/Sales.txt"))
    End Sub

    ''' <summary>
    ''' A printer destination prints, through the report engine, the report exported in the engine's
    ''' own format, with its stored parameter value and selection formula (the engine's printer
    ''' spools to the temporary folder).
    ''' </summary>
    <Fact>
    Public Sub SingleSchedulePrintsTheReportWithItsValues()
        Dim sPrinter As String = Path.GetFileName(db.Folder)
        Destination("Printer", "Acrobat Format (*.pdf)", "Copies", "1")
        db.Execute("INSERT INTO PrinterAttr (PrinterID,DestinationID,PrinterName,PrinterDriver,PrinterPort,Orientation,PaperSize,Copies,[Collate],PageFrom,PageTo,PrintMethod,PagesPerReport) VALUES (1,10,'" & sPrinter & "','winspool','LPT1:','Potrait','A4',1,0,0,0,'Crystal Engine',1)")
        Run()
        Dim sSpool As String = Path.Combine(Path.GetTempPath(), sPrinter & ".prn")
        Dim sPrinted As String = File.ReadAllText(sSpool)
        File.Delete(sSpool)
        Assert.Contains("Parameter Region = South" & vbLf & "Record selection: {Orders.Region} = ""South""", sPrinted.Replace(vbCr, ""))
    End Sub

    ''' <summary>A package's reports are exported with their own stored parameter values and delivered to its folder.</summary>
    <Fact>
    Public Sub PackageExportsItsReportsIntoTheFolder()
        db.Execute("INSERT INTO PackageAttr (PackID,PackageName,Retry,CheckBlank,FailOnOne,DateTimeStamp,MergePDF,MergeXL,Parent,Owner) VALUES (2,'Monthly',0,0,1,0,0,0,0,'admin');" &
                   "INSERT INTO ReportAttr (ReportID,ReportName,ReportTitle,DatabasePath,CachePath,PackID,PackOrderID,Parent,Dynamic,Bursting,UseLogin,UseSavedData,Owner) VALUES (3,'sales.rpt','1:Sales','" & sDir & "sales.rpt','" & sDir & "sales.rpt',2,1,0,0,0,0,0,'admin');" &
                   "INSERT INTO ReportParameter (ParID,ReportID,ParName,ParValue,ParType) VALUES (2,3,'Region','East',0);" &
                   "INSERT INTO PackagedReportAttr (AttrID,PackID,ReportID,OutputFormat,CustomName,AppendDateTime,Status) VALUES (30,2,3,'Text (*.txt)','Packed',0,1);" &
                   "INSERT INTO DestinationAttr (DestinationID,ReportID,PackID,DestinationType,DestinationName,OutputFormat,OutputPath,AppendDateTime,HTMLSplit,IncludeAttach,Compress,Embed) VALUES (20,0,2,'Disk','Package','Text (*.txt)','" & sDir & "package/',0,0,1,0,0)")
        Assert.True(New crd5.clsMarsReport()._RunPackageSchedule(2), CStr(TestDatabase.GetGlobal("gErrorDesc")))
        Assert.Contains("Parameter Region = East", File.ReadAllText(sDir & "package/Packed.txt"))

        ' OK in the package's options keeps what was saved with PDF security off.
        db.Execute("INSERT INTO PackageOptions (OptionID,PackID,PDFSecurity,PDFPassword,UserPassword,CanPrint,CanCopy,CanEdit,CanNotes,CanFill,CanAccess,CanAssemble,CanPrintFull,InfoTitle,InfoCreated,ProtectExcel,ExcelPassword) VALUES (5,2,0,'','',0,0,0,0,0,0,0,0,'Q4','2026-03-04 05:06:07',1,'" & Encrypted("secret") & "')")
        TestDatabase.SetGlobal("gnEdition", [Enum].Parse(GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsGlobal+gEdition"), "ENTERPRISEPROPLUS"))
        Dim options As New crd5.frmRptOptions
        AddHandler options.Shown, Sub() CType(options.Controls.Find("cmdOK", True)(0), Button).PerformClick()
        options.PackageOptions("XLS", 2)
        Assert.Equal("Q4|2026-03-04 05:06:07|1|" & Encrypted("secret"), db.Value("SELECT InfoTitle || '|' || InfoCreated || '|' || ProtectExcel || '|' || ExcelPassword FROM PackageOptions WHERE PackID = 2"))
    End Sub

    ''' <summary>A compressed destination delivers the export zipped, under the export's name.</summary>
    <Fact>
    Public Sub SingleScheduleZipsTheExportWhenCompressed()
        Destination("Disk", "Acrobat Format (*.pdf)", "OutputPath", "'" & sDir & "single/'")
        db.Execute("UPDATE DestinationAttr SET Compress = 1")
        Run()
        Dim data As New MemoryStream
        Using zip = ZipFile.OpenRead(sDir & "single/Sales.zip")
            zip.GetEntry("Sales.pdf").Open.CopyTo(data)
        End Using
        Assert.Equal("Sales", PdfReader.Open(data, PdfDocumentOpenMode.Import).Info.Title)
    End Sub

    ''' <summary>
    ''' A destination with PGP settings delivers the export encrypted for the key of the user named,
    ''' found in the key folder's pubring.pkr; the key's owner decrypts it.
    ''' </summary>
    <Fact>
    Public Sub SingleScheduleEncryptsTheExportWithPgp()
        Dim rsa As New Org.BouncyCastle.Crypto.Generators.RsaKeyPairGenerator
        rsa.Init(New Org.BouncyCastle.Crypto.Parameters.RsaKeyGenerationParameters(Org.BouncyCastle.Math.BigInteger.ValueOf(65537), New SecureRandom, 2048, 12))
        Dim pair As New PgpKeyPair(PublicKeyAlgorithmTag.RsaGeneral, rsa.GenerateKeyPair, Date.UtcNow)
        Dim rings As New PgpKeyRingGenerator(PgpSignature.PositiveCertification, pair, "Sales <sales@example.com>", SymmetricKeyAlgorithmTag.Aes256, "pass".ToCharArray, True, Nothing, Nothing, New SecureRandom)
        Directory.CreateDirectory(sDir & "keys")
        File.WriteAllBytes(sDir & "keys/pubring.pkr", rings.GeneratePublicKeyRing.GetEncoded)
        Destination("Disk", "Text (*.txt)", "OutputPath", "'" & sDir & "single/'")
        db.Execute("INSERT INTO PGPAttr (DestinationID,PGPID,KeyLocation) VALUES (10,'sales@example.com','" & sDir & "keys')")
        Run()
        Using input = PgpUtilities.GetDecoderStream(File.OpenRead(sDir & "single/Sales.txt"))
            Dim factory As New PgpObjectFactory(input)
            Dim found = factory.NextPgpObject
            If TypeOf found Is PgpMarker Then found = factory.NextPgpObject
            Dim clear = CType(CType(found, PgpEncryptedDataList)(0), PgpPublicKeyEncryptedData).GetDataStream(pair.PrivateKey)
            Dim compressed = CType(New PgpObjectFactory(clear).NextPgpObject, PgpCompressedData)
            Dim literal = CType(New PgpObjectFactory(compressed.GetDataStream).NextPgpObject, PgpLiteralData)
            Assert.Contains("Record selection: {Orders.Region} = ""South""", New StreamReader(literal.GetInputStream).ReadToEnd)
        End Using
    End Sub

    ''' <summary>
    ''' A one-message SMTP server on 127.0.0.1:25 (the port the mail component uses): it answers
    ''' every command with 250 and keeps the text sent after DATA. The program sends by SMTP, and
    ''' the server is named Local in its SMTP servers.
    ''' </summary>
    Private Function SmtpServer() As Threading.Tasks.Task(Of String)
        TestDatabase.SetGlobal("MailType", [Enum].Parse(GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsGlobal+gMailType"), "SMTP"))
        db.Execute("INSERT INTO SMTPServers (SMTPID,SMTPName,SMTPServer,SMTPSenderName,SMTPSenderAddress,SMTPUser,SMTPPassword,SMTPTimeout,IsBackup) VALUES (1,'Local','127.0.0.1','CRD','crd@example.com','','',30,0)")
        Dim listener As New TcpListener(IPAddress.Loopback, 25)
        listener.Start()
        Return Threading.Tasks.Task.Run(Function()
                                            Using client = listener.AcceptTcpClient(), s = client.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                listener.Stop()
                                                Dim data As New Text.StringBuilder
                                                w.WriteLine("220 localhost")
                                                Do
                                                    Dim line = r.ReadLine()
                                                    If line Is Nothing OrElse line.StartsWith("QUIT") Then w.WriteLine("221 bye") : Return data.ToString()
                                                    If line.StartsWith("DATA") Then
                                                        w.WriteLine("354 go on")
                                                        line = r.ReadLine()
                                                        Do Until line = "."
                                                            data.AppendLine(line)
                                                            line = r.ReadLine()
                                                        Loop
                                                    End If
                                                    w.WriteLine("250 ok")
                                                Loop
                                            End Using
                                        End Function)
    End Function

    ''' <summary>The message the SMTP server received, once it has.</summary>
    Private Shared Function MailReceived(ByVal received As Threading.Tasks.Task(Of String)) As MimeKit.MimeMessage
        Assert.True(received.Wait(30000))
        Return MimeKit.MimeMessage.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes(received.Result)))
    End Function

    ''' <summary>
    ''' An email destination sends the report, exported as text with the stored parameter value and
    ''' selection formula, through a named SMTP server.
    ''' </summary>
    <Fact>
    Public Sub SingleScheduleEmailsTheReportBySmtp()
        Destination("Email", "Text (*.txt)", "SendTo,Cc,Bcc,Subject,Message,MailFormat,SMTPServer", "'sales@example.com','','','Sales report','Attached.','TEXT','Local'")
        Dim received = SmtpServer()
        Run()
        Dim mail = MailReceived(received)
        Assert.Equal("Sales report", mail.Subject)
        Assert.Equal("sales@example.com", mail.To.Mailboxes.Single.Address)
        Assert.Equal("crd@example.com", mail.From.Mailboxes.Single.Address)
        Dim part = mail.Attachments.OfType(Of MimeKit.MimePart).Single
        Assert.Equal("Sales.txt", part.FileName)
        Dim body As New MemoryStream
        part.Content.DecodeTo(body)
        Assert.Contains("Parameter Region = South" & vbLf & "Record selection: {Orders.Region} = ""South""", Text.Encoding.UTF8.GetString(body.ToArray).Replace(vbCr, ""))
    End Sub

    ''' <summary>An embedded email without its attachment holds the report in its body and attaches nothing.</summary>
    <Fact>
    Public Sub EmbeddedEmailWithoutAttachmentAttachesNothing()
        Destination("Email", "Text (*.txt)", "SendTo,Cc,Bcc,Subject,Message,MailFormat,SMTPServer", "'sales@example.com','','','Sales report','','TEXT','Local'")
        db.Execute("UPDATE DestinationAttr SET Embed = 1, IncludeAttach = 0")
        Dim received = SmtpServer()
        Run()
        Dim mail = MailReceived(received)
        Assert.Empty(mail.Attachments)
        Assert.Contains("Record selection: {Orders.Region} = ""South""", mail.TextBody)
    End Sub

    ''' <summary>
    ''' A report that its selection formula leaves without rows is blank: with a blank-report alert
    ''' it is not delivered, and the alert is mailed through the SMTP server of the settings.
    ''' </summary>
    <Fact>
    Public Sub BlankReportIsNotDeliveredAndMailsItsAlert()
        File.WriteAllLines(sDir & "sales.rpt", {"title: Sales", "table: Orders | sales.mdb | OrderID, Region, Amount", "parameter: Region | string | discrete | single | North", "row: 1 | South | 10.5"})
        db.Execute("UPDATE ReportAttr SET CheckBlank = 1, SelectionFormula = '{Orders.Region} = ''Nowhere''';" &
                   "INSERT INTO BlankReportAlert (BlankID,ReportID,PackID,[Type],[To],Subject,Msg) VALUES (1,1,0,'Alert','boss@example.com','Blank sales','Nothing sold')")
        Destination("Disk", "Text (*.txt)", "OutputPath", "'" & sDir & "single/'")
        Dim received = SmtpServer()
        WithSettings(Sub() Run(), "SMTPServer", "127.0.0.1", "SMTPSenderAddress", "crd@example.com", "SMTPPassword", New crd5.clsMarsSecurity()._Encrypt(""))
        Assert.Equal("Blank sales", MailReceived(received).Subject)
        Assert.False(File.Exists(sDir & "single/Sales.txt"))
    End Sub

    ''' <summary>
    ''' A destination deferred by an hour is stored by its run and left by the deferred-delivery
    ''' pass; once its due time has passed, the pass delivers it.
    ''' </summary>
    <Fact>
    Public Sub DeferredDestinationIsDeliveredOnceDue()
        Destination("Disk", "Text (*.txt)", "OutputPath,DeferDelivery,DeferBy", "'" & sDir & "single/',1,'1'")
        Run()
        Dim oScheduler As New crd5.clsMarsScheduler
        oScheduler._ScheduleDeferred()
        Assert.False(File.Exists(sDir & "single/Sales.txt"))
        db.Execute("UPDATE DeferDeliveryAttr SET DueDate = '2020-01-01 00:00:00'")
        oScheduler._ScheduleDeferred()
        Assert.Contains("Record selection: {Orders.Region} = ""South""", File.ReadAllText(sDir & "single/Sales.txt"))
    End Sub

    ''' <summary>
    ''' An Excel destination bursting on a numeric group column, with Protect Excel on, delivers one
    ''' workbook with a worksheet a group, named as the program names numeric groups and holding just
    ''' that group's rows, protected by the password stored.
    ''' </summary>
    <Fact>
    Public Sub SingleScheduleBurstsAProtectedWorkbookByGroup()
        File.WriteAllLines(sDir & "sales.rpt", {"title: Sales", "table: Orders | sales.mdb | Store, Amount", "parameter: Region | string | discrete | single | North", "section: GH1 | {Orders.Store}", "row: 12 | 10.5", "row: 7 | 3", "row: 12 | 4"})
        Destination("Disk", "MS Excel 97-2000 (*.xls)", "OutputPath", "'" & sDir & "single/'")
        db.Execute("INSERT INTO ReportOptions (OptionID,DestinationID,ExcelBursting,ExcelBurstColumn,ProtectExcel,ExcelPassword) VALUES (1,10,1,'Orders.Store',1,'" & Encrypted("secret") & "')")
        Run()
        Using book = SpreadsheetDocument.Open(sDir & "single/Sales.xls", False)
            Assert.NotNull(book.WorkbookPart.Workbook.WorkbookProtection)
            Dim sheets = book.WorkbookPart.Workbook.Sheets.Elements(Of Xlsx.Sheet).ToDictionary(Function(s) s.Name.Value,
                Function(s) CType(book.WorkbookPart.GetPartById(s.Id), WorksheetPart).Worksheet.Descendants(Of Xlsx.Row).Where(Function(r) r.Elements(Of Xlsx.Cell).Count = 2).Select(Function(r) String.Join("|", r.Elements(Of Xlsx.Cell).Select(Function(c) c.InnerText))).ToArray)
            Assert.Equal({"{12}", "{7}"}, sheets.Keys.ToArray)
            Assert.Equal({"12|10.5", "12|4"}, sheets("{12}"))
            Assert.Equal({"7|3"}, sheets("{7}"))
        End Using
    End Sub

    ''' <summary>A report exported in the engine's own format keeps its tables' logins, but not their passwords.</summary>
    <Fact>
    Public Sub SavedReportHoldsNoPassword()
        File.AppendAllLines(sDir & "sales.rpt", {"table: Orders | sales.mdb | OrderID, Region, Amount"})
        db.Execute("INSERT INTO ReportTable (RptTableID,ReportID,TableName,RptUserID,RptPassword,RptServer,RptDatabase) VALUES (1,1,'Orders','sa','" & Encrypted("secret") & "','','')")
        Destination("Disk", "Crystal Reports (*.rpt)", "OutputPath", "'" & sDir & "single/'")
        Run()
        Dim sSaved = File.ReadAllText(sDir & "single/Sales.rpt")
        Assert.Contains("login: Orders | User ID | sa", sSaved)
        Assert.DoesNotContain("secret", sSaved)
    End Sub

    ''' <summary>An FTP destination uploads the export to the server's folder (the engine always uses port 21).</summary>
    <Fact>
    Public Sub SingleScheduleUploadsTheReportByFtp()
        Directory.CreateDirectory(sDir & "ftp/reports")
        Dim server = Process.Start(New ProcessStartInfo(If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3"), "-m pyftpdlib -i 127.0.0.1 -p 21 -w -u crd -P secret -d """ & sDir & "ftp""") With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            For n = 1 To 50
                Try
                    Using New TcpClient("127.0.0.1", 21)
                    End Using
                    Exit For
                Catch
                    Threading.Thread.Sleep(200)
                End Try
            Next
            Destination("FTP", "Text (*.txt)", "FTPServer,FTPUserName,FTPPassword,FTPPath", "'127.0.0.1','crd','secret','/reports'")
            Run()
            Assert.Contains("Record selection: {Orders.Region} = ""South""", File.ReadAllText(sDir & "ftp/reports/Sales.txt"))
        Finally
            server.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' A schedule's zip task packs the listed files (without folders) into the zip file named; the
    ''' unzip task after it extracts that zip into a folder.
    ''' </summary>
    <Fact>
    Public Sub ZipAndUnzipTasksPackAndExtractTheFiles()
        File.WriteAllText(sDir & "b.txt", "second")
        db.Execute("INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,ReplaceFiles,OrderID) VALUES (40,101,'ZipFiles','Zip','" & sDir & "out.zip','" & sDir & "sales.rpt|" & sDir & "b.txt|',1,1);" &
                   "INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,ReplaceFiles,OrderID) VALUES (41,101,'UnzipFile','Unzip','" & sDir & "out.zip','" & sDir & "unzipped',1,2)")
        Assert.True(New crd5.clsMarsTask().ProcessTasks(101, "NONE"), CStr(TestDatabase.GetGlobal("gErrorDesc")))
        Using zip = ZipFile.OpenRead(sDir & "out.zip")
            Assert.Equal({"sales.rpt", "b.txt"}, zip.Entries.Select(Function(e) e.FullName).ToArray)
        End Using
        Assert.Equal("second", File.ReadAllText(sDir & "unzipped/b.txt"))
        Assert.Equal(File.ReadAllText(sDir & "sales.rpt"), File.ReadAllText(sDir & "unzipped/sales.rpt"))
    End Sub

    ''' <summary>
    ''' A merge task ends at the PDF library's licence check: the library is not unlocked here, so
    ''' the task fails with the program's own licence message (logged to crderror.log by the
    ''' ErrorHandle setting "log") and writes no merged file.
    ''' </summary>
    <Fact>
    Public Sub MergeTaskEndsAtThePdfLibraryLicence()
        Directory.CreateDirectory(sDir & "pdf")
        File.WriteAllText(sDir & "pdf/a.pdf", "%PDF")
        File.WriteAllText(sDir & "pdf/b.pdf", "%PDF")
        db.Execute("INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,ReplaceFiles,OrderID) VALUES (41,101,'MergePDF','Merge','" & sDir & "merged.pdf','" & sDir & "pdf/*.pdf|',1,1)")
        WithSettings(Sub() Assert.False(New crd5.clsMarsTask().ProcessTasks(101, "NONE")), "ErrorHandle", "log")
        Assert.Contains("Error Description: Task Execution: Merge PDF[Merge] - Could not obtain a license for the PDF Libary", File.ReadAllText(sDir & "crderror.log"))
        Assert.False(File.Exists(sDir & "merged.pdf"))
    End Sub

    ''' <summary>
    ''' A fax destination sends the export through the fax device named (class 1 on port 3); with no
    ''' modem here the fax component writes the call to a .fax file in the output folder.
    ''' </summary>
    <Fact>
    Public Sub SingleScheduleFaxesTheReport()
        Destination("Fax", "Text (*.txt)", "SendTo,Subject,Cc,Bcc,Message", "'555 0101','Class1 COM:3','Sales office','CRD','Monthly figures'")
        Run()
        Dim fax = File.ReadAllText(Directory.GetFiles(sDir & "Output", "*.fax").Single)
        Assert.StartsWith("To: Sales office <5550101>" & vbCrLf & "From: CRD" & vbCrLf & "Comments: Monthly figures" & vbCrLf & "Port: 3, Class: CD_1", fax)
        Assert.Contains("Record selection: {Orders.Region} = ""South""", fax)
    End Sub

    ''' <summary>
    ''' An SMS destination sends the message with the start of the text export through the provider
    ''' to each of its numbers (the SMS settings hold the provider's password as the options dialog
    ''' saves it); the SMS device logs them to sms.log.
    ''' </summary>
    <Fact>
    Public Sub SingleScheduleTextsTheReport()
        Destination("SMS", "Text (*.txt)", "SendTo,Message", "'07700900123','Sales:'")
        db.Execute("UPDATE DestinationAttr SET SendTo = SendTo || char(59) || '07700900456'")
        WithSettings(Sub() Run(), "SMSCPassword", New crd5.clsMarsSecurity()._Encrypt(""))
        For Each sNumber In {"07700900123", "07700900456"}
            Assert.Contains(" to " & sNumber & ": Sales: Sales" & vbLf & "Parameter Region = South", File.ReadAllText(sDir & "sms.log").Replace(vbCr, ""))
        Next
    End Sub

    ''' <summary>
    ''' A POP3 server on 127.0.0.1:110 (the port the mail component uses) holding one message: it
    ''' takes any login (USER/PASS) and gives back the commands it was sent.
    ''' </summary>
    Private Shared Function Pop3Server(ByVal message As String) As Threading.Tasks.Task(Of List(Of String))
        Dim listener As New TcpListener(IPAddress.Loopback, 110)
        listener.Start()
        Return Threading.Tasks.Task.Run(Function()
                                            Dim commands As New List(Of String)
                                            Using client = listener.AcceptTcpClient(), s = client.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                listener.Stop()
                                                w.WriteLine("+OK ready")
                                                Do
                                                    Dim line = r.ReadLine()
                                                    If line Is Nothing Then Return commands
                                                    commands.Add(line)
                                                    Select Case line.Split(" "c)(0).ToUpper
                                                        Case "USER", "PASS", "DELE", "NOOP" : w.WriteLine("+OK")
                                                        Case "STAT" : w.WriteLine("+OK 1 " & message.Length)
                                                        Case "RETR" : w.WriteLine("+OK") : w.WriteLine(message) : w.WriteLine(".")
                                                        Case "QUIT" : w.WriteLine("+OK bye") : Return commands
                                                        Case Else : w.WriteLine("-ERR")
                                                    End Select
                                                Loop
                                            End Using
                                        End Function)
    End Function

    ''' <summary>
    ''' An "unread email is present" event finds a message whose subject holds its text, runs its
    ''' linked single schedule and, as it is set to, removes the message from the mailbox.
    ''' </summary>
    <Fact>
    Public Sub UnreadEmailEventRunsItsScheduleAndRemovesTheMail()
        Destination("Disk", "Acrobat Format (*.pdf)", "OutputPath", "'" & sDir & "single/'")
        db.Execute("INSERT INTO EventAttr (EventID,EventName,EventType,FireWhen,PopServer,PopUserID,PopPassword,PopRemove,Search1,Search2,Status,Owner,Parent) VALUES (5,'Mail','Unread email is present',1,'127.0.0.1','crd','secret',1,'monthly figures','',1,'admin',0);" &
                   "INSERT INTO EventSchedule (ID,EventID,ScheduleID,ScheduleType) VALUES (1,5,1,'Report')")
        Dim commands = Pop3Server("From: boss@example.com" & vbCrLf & "Subject: Monthly figures please" & vbCrLf & vbCrLf & "Thanks")
        Call New crd5.clsMarsEvent().RunEvents(5)
        Assert.True(commands.Wait(30000))
        Assert.Contains("PASS secret", commands.Result)
        Assert.Contains("DELE 1", commands.Result)
        Assert.True(File.Exists(sDir & "single/Sales.pdf"))
        Assert.Equal(1, CInt(db.Value("SELECT Status FROM EventHistory WHERE EventID = 5")))
    End Sub

    ''' <summary>
    ''' A "file has been modified" event whose file's time differs from the one stored runs its
    ''' linked schedule once in the pass (one history row) and keeps the file's new time.
    ''' </summary>
    <Fact>
    Public Sub ModifiedFileEventRunsItsScheduleOnce()
        Destination("Disk", "Acrobat Format (*.pdf)", "OutputPath", "'" & sDir & "single/'")
        db.Execute("INSERT INTO EventAttr (EventID,EventName,EventType,FireWhen,FilePath,ModDateTime,Status,Owner,Parent) VALUES (6,'Changed','File has been modified',1,'" & sDir & "sales.rpt','2020-01-01 00:00:00',1,'admin',0);" &
                   "INSERT INTO EventSchedule (ID,EventID,ScheduleID,ScheduleType) VALUES (2,6,1,'Report')")
        Call New crd5.clsMarsEvent().RunEvents(6)
        Assert.Equal(1, CInt(db.Value("SELECT COUNT(*) FROM ScheduleHistory WHERE ReportID = 1")))
        Assert.Equal(File.GetLastWriteTime(sDir & "sales.rpt").ToString("yyyy-MM-dd HH:mm"), CDate(db.Value("SELECT ModDateTime FROM EventAttr WHERE EventID = 6")).ToString("yyyy-MM-dd HH:mm"))
    End Sub
End Class
