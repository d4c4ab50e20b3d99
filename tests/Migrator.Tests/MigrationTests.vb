''' <summary>
''' One migration as a user runs it: the two file paths in the wizard's boxes, Start, and Yes to
''' each import question but the settings. The new database already holds a folder whose ID an
''' old folder uses.
''' </summary>
Public Class Migration
    Implements IDisposable

    ''' <summary>
    ''' The first string builds the old database: folders 10 (Sales) and 11 (Monthly, inside 10), a
    ''' report with a password inside 11, a report with Parent 0, and package 7 in folder 10 holding
    ''' reports 3 and 4. It also holds one destination and one schedule for report 1, for the
    ''' Parent-0 report and for the package, plus their tasks. The second string puts folder 10
    ''' ("Existing") and report 500 into the new database, so old folder 10 collides with it.
    ''' </summary>
    Public ReadOnly Db As New Databases(Databases.OldSchema & ";" &
        "INSERT INTO Folders VALUES (10, 'Sales', 0);" &
        "INSERT INTO Folders VALUES (11, 'Monthly', 10);" &
        "INSERT INTO ReportAttr VALUES (1, 0, 11, 'Monthly sales', 'sales.rpt', 'secret');" &
        "INSERT INTO ReportAttr VALUES (2, 0, 0, 'Desk report', 'desk.rpt', '');" &
        "INSERT INTO ReportAttr VALUES (3, 7, 0, 'Packed A', 'a.rpt', '');" &
        "INSERT INTO ReportAttr VALUES (4, 7, 0, 'Packed B', 'b.rpt', '');" &
        "INSERT INTO ReportParameter VALUES (1, 1, 'Region', 'North');" &
        "INSERT INTO DestinationAttr VALUES (1, 1, 0, 'Email', 'boss@example.com');" &
        "INSERT INTO DestinationAttr VALUES (2, 0, 7, 'Disk', '');" &
        "INSERT INTO ScheduleAttr VALUES (1, 1, 0, 'Daily', '2024-01-02 08:00:00', 1);" &
        "INSERT INTO ScheduleAttr VALUES (2, 2, 0, 'Weekly', '2024-01-03 09:00:00', 1);" &
        "INSERT INTO ScheduleAttr VALUES (3, 0, 7, 'Monthly', '2024-01-31 18:00:00', 1);" &
        "INSERT INTO PackageAttr VALUES (7, 10, 'Month end');" &
        "INSERT INTO PackagedReportAttr VALUES (1, 7, 3, 'PDF');" &
        "INSERT INTO PackagedReportAttr VALUES (2, 7, 4, 'Excel');" &
        "INSERT INTO Tasks (AlertID, ReportType, TaskType, TaskDesc, AfterType, ExecuteWhen, OrderID, Body, SendTo, SendCC, SendBcc, Subject, Attach)" &
        " VALUES (1, 'Single', 'Email', 'Mail boss', 'delivered', 'AFTER', 1, 'Done', 'boss@example.com', '', '', 'Sales', 'sales.pdf');" &
        "INSERT INTO Tasks (AlertID, ReportType, TaskType, TaskDesc, AfterType, ExecuteWhen, OrderID, AppPath, Argument)" &
        " VALUES (1, 'Single', 'Program', 'Run tool', 'produced', 'BEFORE', 2, 'tool.exe', '-x');" &
        "INSERT INTO Tasks (AlertID, ReportType, TaskType, TaskDesc, AfterType, ExecuteWhen, OrderID, TaskDelay)" &
        " VALUES (7, 'Package', 'Wait', 'Pause', 'delivered', 'AFTER', 1, 5);" &
        "INSERT INTO AddressBook VALUES ('Boss', 'boss@example.com');" &
        "INSERT INTO Calendar VALUES ('Holidays', '2024-12-25');" &
        "INSERT INTO Formula VALUES ('Today', 'CurrentDate')",
        "INSERT INTO Folders VALUES (10, 'Existing', 0);" &
        "INSERT INTO ReportAttr (ReportID, PackID, Parent, ReportTitle) VALUES (500, 0, 10, 'Existing report')")
    ''' <summary>
    ''' Field initializers run before the constructor body, so the Answerer is in place before Start
    ''' is clicked, and its Shown list records every message the run displays.
    ''' </summary>
    Public ReadOnly Answers As New Answerer
    Public ReadOnly Wizard As New Migrator.Form1

    ''' <summary>
    ''' xUnit builds this fixture once for MigrationTests, so the whole migration runs once and
    ''' every test there reads the same resulting database.
    ''' </summary>
    Sub New()
        Wizard.Show()
        Wizard.txtcrd4.Text = Db.OldPath
        Wizard.txtcrd5.Text = Db.NewPath
        ' Pending window messages are handled before the click, so the form has applied the path
        ' text first.
        Application.DoEvents()
        Wizard.cmdStart.PerformClick()
        ' The migration runs on its own thread; the button reads Start again once it is done.
        Do While Wizard.cmdStart.Text <> "Start"
            ' Pumping messages keeps the form and its message boxes working while the worker
            ' thread runs.
            Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' The Answerer is disposed before the form closes, in the reverse order of their creation.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Answers.Dispose()
        Wizard.Close()
    End Sub
End Class

''' <summary>
''' Test classes in the same xUnit collection never run in parallel, so this class and FailureTests
''' drive the migrator forms one at a time.
''' </summary>
<Collection("wizard")>
Public Class MigrationTests
    Implements IClassFixture(Of Migration)

    Private ReadOnly Run As Migration
    Private ReadOnly Db As Databases

    Sub New(ByVal run As Migration)
        Me.Run = run
        Db = run.Db
    End Sub

    <Fact>
    Public Sub FoldersKeepTheirIDsUnderTheImportFolder()
        ' The import folder is created at the top level, with Parent 0.
        Dim import As Integer = Db.Value("SELECT FolderID FROM Folders WHERE FolderName = 'Imported From CRD4' AND Parent = 0")
        ' The old folder keeps its ID 10 and moves from the old top level into the import folder.
        Assert.Equal(import, Db.Value("SELECT Parent FROM Folders WHERE FolderID = 10 AND FolderName = 'Sales'"))
        Assert.Equal(10, Db.Value("SELECT Parent FROM Folders WHERE FolderID = 11 AND FolderName = 'Monthly'"))

        ' The folder that held ID 10 before has a new one, and its report followed it.
        Dim existing As Integer = Db.Value("SELECT FolderID FROM Folders WHERE FolderName = 'Existing'")
        Assert.NotEqual(10, existing)
        Assert.Equal(existing, Db.Value("SELECT Parent FROM ReportAttr WHERE ReportID = 500"))

        Assert.Equal("Migration completed", Run.Answers.Shown.Last)
        ' A failed move shows a message naming its _Move method, as FailureTests checks, so no
        ' such message means every step succeeded.
        Assert.Empty(Run.Answers.Shown.Where(Function(m) m.Contains("_Move")))
    End Sub

    <Fact>
    Public Sub SinglesMoveWithTheirParametersDestinationsScheduleAndTasks()
        ' Parent 11 shows the report stayed in its folder, whose ID is kept.
        Dim report As Integer = Db.Value("SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Monthly sales' AND Parent = 11 AND PackID = 0")
        ' Unlike folders, reports get new IDs, and the queries below follow that new ID into the
        ' other tables.
        Assert.NotEqual(1, report)
        Assert.Equal("sales.rpt", Db.Value("SELECT DatabasePath FROM ReportAttr WHERE ReportID = " & report))
        ' The report password reads back through crd5's own decoder.
        Assert.Equal("secret", GetType(crd5.clsMarsSecurity).Assembly.GetType("crd5.MarsCommon").GetMethod("_DecryptDBValue").Invoke(Nothing, {Db.Value("SELECT RptPassword FROM ReportAttr WHERE ReportID = " & report)}))
        Assert.Equal("North", Db.Value("SELECT ParValue FROM ReportParameter WHERE ParName = 'Region' AND ReportID = " & report))
        Assert.Equal("boss@example.com", Db.Value("SELECT SendTo FROM DestinationAttr WHERE DestinationType = 'Email' AND PackID = 0 AND ReportID = " & report))

        Dim schedule As Integer = Db.Value("SELECT ScheduleID FROM ScheduleAttr WHERE Frequency = 'Daily' AND PackID = 0 AND ReportID = " & report)
        ' Concatenating with '' makes the database return NextRun as text, so it is compared as
        ' the exact string the old row held.
        Assert.Equal("2024-01-02 08:00:00", Db.Value("SELECT NextRun || '' FROM ScheduleAttr WHERE ScheduleID = " & schedule))
        ' The old Email task becomes SendMail, TaskDesc becomes TaskName, ExecuteWhen becomes
        ' RunWhen, 'delivered' becomes Delivery and Attach becomes FileList.
        Assert.Equal("SendMail|Mail boss|boss@example.com|AFTER|Delivery|sales.pdf",
            Db.Value("SELECT TaskType || '|' || TaskName || '|' || SendTo || '|' || RunWhen || '|' || AfterType || '|' || FileList FROM Tasks WHERE OrderID = 1 AND ScheduleID = " & schedule))
        ' A Program task keeps its type, AppPath becomes ProgramPath, Argument becomes
        ' ProgramParameters and 'produced' becomes Production.
        Assert.Equal("Program|tool.exe|-x|BEFORE|Production",
            Db.Value("SELECT TaskType || '|' || ProgramPath || '|' || ProgramParameters || '|' || RunWhen || '|' || AfterType FROM Tasks WHERE OrderID = 2 AND ScheduleID = " & schedule))

        ' A report that sat on the old desktop goes into the import folder.
        Assert.Equal(Db.Value("SELECT FolderID FROM Folders WHERE FolderName = 'Imported From CRD4'"),
            Db.Value("SELECT Parent FROM ReportAttr WHERE ReportTitle = 'Desk report'"))
        ' The Parent-0 report keeps its old Weekly schedule under its new ID.
        Assert.Equal("Weekly", Db.Value("SELECT Frequency FROM ScheduleAttr WHERE ReportID = (SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Desk report')"))
    End Sub

    ''' <summary>The mail passwords the settings move encrypts are read by crd5's own decryption.</summary>
    <Fact>
    Public Sub MailPasswordsAreEncryptedForCrd5()
        ' Text encrypted by the migrator's own class must decrypt with crd5's class to the same
        ' string.
        Assert.Equal("mail pw", New crd5.clsMarsSecurity()._Decrypt(New Migrator.clsMarsSecurity()._Encrypt("mail pw")))
    End Sub

    <Fact>
    Public Sub PackagesMoveWithTheirReportsDestinationsScheduleAndTasks()
        ' Parent 10 shows the package stayed in its old folder, whose ID is kept.
        Dim pack As Integer = Db.Value("SELECT PackID FROM PackageAttr WHERE PackageName = 'Month end' AND Parent = 10")
        ' Each packaged report is joined to its output format under the package's current PackID,
        ' and ORDER BY gives the array a fixed order.
        Assert.Equal(New String() {"Packed A|PDF", "Packed B|Excel"},
            Db.Values("SELECT r.ReportTitle || '|' || a.OutputFormat FROM ReportAttr r INNER JOIN PackagedReportAttr a ON a.ReportID = r.ReportID AND a.PackID = r.PackID WHERE r.PackID = " & pack & " ORDER BY r.ReportTitle").Cast(Of String))
        Assert.Equal("Disk", Db.Value("SELECT DestinationType FROM DestinationAttr WHERE PackID = " & pack))

        ' A package schedule has ReportID 0 and is found through the PackID alone.
        Dim schedule As Integer = Db.Value("SELECT ScheduleID FROM ScheduleAttr WHERE Frequency = 'Monthly' AND ReportID = 0 AND PackID = " & pack)
        ' A Wait task becomes Pause, TaskDelay becomes PauseInt and 'delivered' becomes Delivery.
        Assert.Equal("Pause|5|Delivery", Db.Value("SELECT TaskType || '|' || PauseInt || '|' || AfterType FROM Tasks WHERE ScheduleID = " & schedule))
    End Sub

    <Fact>
    Public Sub AddressBookCalendarsAndFormulasMove()
        ' An address book entry becomes a contact row, and its email address goes into
        ' ContactDetail under that contact's ID.
        Dim contact As Integer = Db.Value("SELECT ContactID FROM ContactAttr WHERE ContactName = 'Boss' AND ContactType = 'contact'")
        Assert.Equal("boss@example.com", Db.Value("SELECT EmailAddress FROM ContactDetail WHERE ContactID = " & contact))
        ' Exactly one calendar row named Holidays must exist.
        Assert.Equal(1, Db.Values("SELECT CalendarName FROM CalendarAttr WHERE CalendarName = 'Holidays'").Count)
        Assert.Equal("CurrentDate", Db.Value("SELECT FormulaDef FROM FormulaAttr WHERE FormulaName = 'Today'"))
    End Sub

    <Fact>
    Public Sub ASecondRunAddsNoFolders()
        Dim before As Integer = Db.Values("SELECT FolderID FROM Folders").Count
        ' This clsMain is built by hand with the fixture's paths, a fresh ListBox and ProgressBar,
        ' and the fixture's form.
        Dim again As New Migrator.clsMain With {.crd4path = Db.OldPath, .crd5path = Db.NewPath, .lsv = New ListBox, .pb = New ProgressBar, .o = Run.Wizard}
        ' The connection is opened before any move step, as Mover does as well.
        again._Connect()
        again._MoveFolders()
        ' An unchanged count shows that neither the import folder nor the old folders were added a
        ' second time.
        Assert.Equal(before, Db.Values("SELECT FolderID FROM Folders").Count)
    End Sub
End Class

''' <summary>
''' A schedule or package that fails part way is taken out again, and the import stops with a
''' warning.
''' </summary>
<Collection("wizard")>
Public Class FailureTests

    ''' <summary>
    ''' Mover returns a connected clsMain for a given pair of databases, so a test can call one move
    ''' step directly without the wizard.
    ''' </summary>
    Private Shared Function Mover(ByVal db As Databases) As Migrator.clsMain
        Dim main As New Migrator.clsMain With {.crd4path = db.OldPath, .crd5path = db.NewPath, .lsv = New ListBox, .pb = New ProgressBar, .o = New Migrator.Form1}
        main._Connect()
        Return main
    End Function

    <Fact>
    Public Sub ASingleThatFailsIsRemoved()
        ' The old database has no destination table, so the move fails after the report is in.
        Dim db As New Databases(Databases.OldSchema.Replace("CREATE TABLE DestinationAttr", "CREATE TABLE Other") & ";" &
            "INSERT INTO ReportAttr VALUES (1, 0, 0, 'Monthly sales', 'sales.rpt', '');" &
            "INSERT INTO ReportParameter VALUES (1, 1, 'Region', 'North')")
        Using answers As New Answerer
            ' The move fails on the missing DestinationAttr table after the report and its
            ' parameter have been copied.
            Mover(db)._MoveSingles()
            ' Single requires exactly one message, and that message names the failing method.
            Assert.Contains("_MoveSingles", answers.Shown.Single)
        End Using
        ' The parameter copy is removed as well as the report, so no rows of the failed single are
        ' left.
        Assert.Empty(db.Values("SELECT ReportID FROM ReportAttr"))
        Assert.Empty(db.Values("SELECT ParID FROM ReportParameter"))
    End Sub

    <Fact>
    Public Sub StopCancelsTheRunningMigration()
        ' One report gives the migration some work, so the Stop click lands while it is running.
        Dim db As New Databases(Databases.OldSchema & ";INSERT INTO ReportAttr VALUES (1, 0, 0, 'Monthly sales', 'sales.rpt', '')")
        Using answers As New Answerer, wizard As New Migrator.Form1
            wizard.Show()
            wizard.txtcrd4.Text = db.OldPath
            wizard.txtcrd5.Text = db.NewPath
            wizard.cmdStart.PerformClick()
            ' The second click acts as Stop, because the button shows a different caption while
            ' the migration runs.
            wizard.cmdStart.PerformClick()
            ' Messages are pumped for a fixed 3 seconds, since the button is not expected to
            ' return to Start on its own here.
            Dim until As Date = Now.AddSeconds(3)
            Do While Now < until
                Application.DoEvents()
            Loop
            Assert.Contains("Operation cancelled by user...", wizard.lsvProgress.Items.Cast(Of String))
            Assert.DoesNotContain("Migration completed", answers.Shown)
        End Using
    End Sub

    <Fact>
    Public Sub APackageThatFailsIsRemoved()
        ' With PackagedReportAttr missing, the move fails after the package and its report have
        ' been copied.
        Dim db As New Databases(Databases.OldSchema.Replace("CREATE TABLE PackagedReportAttr", "CREATE TABLE Other") & ";" &
            "INSERT INTO PackageAttr VALUES (7, 0, 'Month end');" &
            "INSERT INTO ReportAttr VALUES (3, 7, 0, 'Packed A', 'a.rpt', '')")
        Using answers As New Answerer
            ' _MovePackages takes the two paths and a list box as arguments rather than reading
            ' them from the object.
            Mover(db)._MovePackages(db.OldPath, db.NewPath, New ListBox)
            Assert.Contains("_MovePackages", answers.Shown.Single)
        End Using
        Assert.Empty(db.Values("SELECT PackID FROM PackageAttr"))
        ' The package's report is removed together with the package.
        Assert.Empty(db.Values("SELECT ReportID FROM ReportAttr"))
    End Sub
End Class
