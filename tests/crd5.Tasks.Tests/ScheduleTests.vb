' Drives the editor's scheduling forms and runtime classes end to end against a TestDatabase.
' Wizards and property forms are filled from their Shown handlers and stepped through by pressing
' their buttons. The rows they leave are then read back with db.Value and db.Values. Several tests
' call the scheduler, the clustering master, _WriteData and _GetNextRun directly and check what
' they write. Forms that use the current window need the oWindow and nWindowCurrent globals set
' first, and some tests route the dialogs a form opens by itself through an Answerer.
Imports System.IO
Imports crd5

''' <summary>
''' The jobs of the editor's own classes that carry rules: the automation wizard's schedule found
''' due by the scheduler, a single schedule's frequency changed in its properties, a bursting
''' schedule's group values and its run, the system monitor's list of the schedules being processed,
''' _WriteData's answer and retry, and the desktop window's column layout.
''' </summary>
Public Class ScheduleTests

    <Fact>
    Public Sub AutomationWizardSavesASchedulethatTheSchedulerRunsWhenDue()
        Using db As New TestDatabase
            ' Folder 10 is the parent the wizard is given through txtFolder's Tag. The
            ' AutomationAttr lookup below filters on Parent = 10.
            db.Execute("INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0)")
            Dim made As String = Path.Combine(db.Folder, "made")

            ' The wizard's task list adds its tasks under the placeholder schedule 99999.
            Dim create As New frmTaskFolderCreate
            ' The Create task is set up to make the made folder, so finding that folder after the
            ' scheduler run shows the task ran.
            TaskTests.Fill(create, "Create", Sub() TaskTests.Field(Of TextBox)(create, "Folder").Text = made)
            create.AddTask(99999, False)

            Dim wizard As New frmAutoScheduleWizard
            ' A start date of today and a run time two minutes in the past make the schedule
            ' already due when _Schedule runs below.
            AddHandler wizard.Shown, Sub()
                                         TaskTests.Part(Of TextBox)(wizard, "txtName").Text = "Cleanup"
                                         TaskTests.Part(Of TextBox)(wizard, "txtFolder").Text = "Sales"
                                         TaskTests.Part(Of TextBox)(wizard, "txtFolder").Tag = 10
                                         ' The first Next moves from the name page to the schedule
                                         ' page, whose UcSet control holds the date pickers.
                                         TaskTests.Part(Of Button)(wizard, "cmdNext").PerformClick()
                                         Dim schedule As ucScheduleSet = TaskTests.Part(Of ucScheduleSet)(wizard, "UcSet")
                                         TaskTests.Part(Of DateTimePicker)(schedule, "StartDate").Value = Date.Today
                                         TaskTests.Part(Of DateTimePicker)(schedule, "RunAt").Value = Date.Now.AddMinutes(-2)
                                         TaskTests.Part(Of Button)(wizard, "cmdNext").PerformClick()
                                         TaskTests.Part(Of Button)(wizard, "cmdFinish").PerformClick()
                                     End Sub
            ' ShowDialog blocks until the wizard closes, so all the handler's clicks happen inside
            ' this call.
            wizard.ShowDialog()

            Dim autoID As Object = db.Value("SELECT AutoID FROM AutomationAttr WHERE AutoName = 'Cleanup' AND Parent = 10")
            Dim scheduleID As Object = db.Value("SELECT ScheduleID FROM ScheduleAttr WHERE AutoID = " & autoID)
            ' The task added under the placeholder now carries the new schedule's ID.
            Assert.Equal(scheduleID, db.Value("SELECT ScheduleID FROM Tasks"))

            Dim scheduler As New clsMarsScheduler
            scheduler._Schedule()

            Assert.True(Directory.Exists(made))
            ' After a daily run, the next run moves to tomorrow. Only the date is compared, since
            ' the time part is the run time.
            Assert.Equal(Date.Today.AddDays(1), CDate(db.Value("SELECT NextRun FROM ScheduleAttr WHERE AutoID = " & autoID)).Date)
        End Using
    End Sub

    <Fact>
    Public Sub WriteDataAnswersWhetherTheStatementRanAndRetriesWhenAsked()
        Using db As New TestDatabase
            Dim data As New clsMarsData

            Assert.True(data._WriteData("INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0)", False))
            ' Table Later does not exist yet, so without the retry flag the insert fails and False
            ' comes back.
            Assert.False(data._WriteData("INSERT INTO Later (ID) VALUES (1)", False))

            ' The table appears while the retries are still going.
            Dim maker As New Threading.Thread(Sub()
                                                  Threading.Thread.Sleep(1500)
                                                  db.Execute("CREATE TABLE Later (ID INTEGER)")
                                              End Sub)
            maker.Start()
            Assert.True(data._WriteData("INSERT INTO Later (ID) VALUES (1)", False, True))
            ' Join keeps the maker thread from outliving the database it writes to.
            maker.Join()

            ' A count of exactly one shows the retried insert took effect once, not once per
            ' attempt.
            Assert.Equal(1L, CLng(db.Value("SELECT COUNT(*) FROM Later")))
            Assert.Equal("Sales", db.Value("SELECT FolderName FROM Folders WHERE FolderID = 10"))
        End Using
    End Sub

    <Fact>
    Public Sub ColumnLayoutOfTheDesktopWindowComesBackInTheNextWindow()
        Using db As New TestDatabase
            ' sKey names the program's key under HKEY_LOCAL_MACHINE. Its WindowViewStyle value is
            ' saved here so that Finally can put it back.
            Dim key As String = CStr(TestDatabase.GetGlobal("sKey"))
            Dim style As Object = Nothing
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                style = k.GetValue("WindowViewStyle")
                ' Details view is forced because a ListView shows its columns only in that view,
                ' and the Count check below needs them.
                k.SetValue("WindowViewStyle", "Details")
            End Using
            Try
                Dim first As New frmWindow
                ' The globals point at this form as the current window before it is shown.
                TestDatabase.SetGlobal("oWindow", New frmWindow() {first})
                TestDatabase.SetGlobal("nWindowCurrent", 0)
                first.Show()
                Dim columns As ListView.ColumnHeaderCollection = TaskTests.Part(Of ListView)(first, "lsvWindow").Columns
                Assert.True(columns.Count > 1)
                ' A first column 211 wide, with the second column moved to the front, is the
                ' layout that closing is expected to save.
                columns(0).Width = 211
                columns(1).DisplayIndex = 0
                first.Close()

                Dim second As New frmWindow
                ' nWindowCurrent stays 0, so only the array is swapped to point at the second
                ' form.
                TestDatabase.SetGlobal("oWindow", New frmWindow() {second})
                second.Show()
                columns = TaskTests.Part(Of ListView)(second, "lsvWindow").Columns
                Assert.Equal(211, columns(0).Width)
                Assert.Equal(0, columns(1).DisplayIndex)
                second.Close()
            Finally
                Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                    ' The saved layout value is removed so later runs start without it. The old
                    ' view style is restored, or deleted if there was none.
                    k.DeleteValue("frmWindowColumns", False)
                    If style Is Nothing Then k.DeleteValue("WindowViewStyle", False) Else k.SetValue("WindowViewStyle", style)
                End Using
            End Try
        End Using
    End Sub
    <Fact>
    Public Sub SmartFolderListsTheSchedulesItsCriteriaMatch()
        Using db As New TestDatabase
            ' Invoices is daily, Invoices by week is weekly, Sales is daily and Invoice Pack is
            ' daily. Only Invoices and Invoice Pack match both a name like %Invoice% and the
            ' frequency Daily.
            db.Execute(
                "INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting, Owner) VALUES (20, 'Invoices', 0, 0, 0, 0, 'admin');" &
                "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (30, 20, 0, 0, 1, 'Daily');" &
                "INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting, Owner) VALUES (21, 'Invoices by week', 0, 0, 0, 0, 'admin');" &
                "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (31, 21, 0, 0, 1, 'Weekly');" &
                "INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting, Owner) VALUES (22, 'Sales', 0, 0, 0, 0, 'admin');" &
                "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (32, 22, 0, 0, 1, 'Daily');" &
                "INSERT INTO PackageAttr (PackID, PackageName, Parent, Owner) VALUES (40, 'Invoice Pack', 0, 'admin');" &
                "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (33, 0, 40, 0, 1, 'Daily')")

            Dim smart As New frmSmartFolders
            AddHandler smart.Shown, Sub()
                                        TaskTests.Part(Of TextBox)(smart, "txtName").Text = "Daily invoices"
                                        ' Each criterion is a column, an operator and a value,
                                        ' added with cmdAdd before OK saves the folder.
                                        For Each criterion As String() In {New String() {"ScheduleName", "LIKE", "%Invoice%"}, New String() {"Frequency", "=", "Daily"}}
                                            TaskTests.Part(Of ComboBox)(smart, "cmbColumn").Text = criterion(0)
                                            TaskTests.Part(Of ComboBox)(smart, "cmbOperator").Text = criterion(1)
                                            TaskTests.Part(Of TextBox)(smart, "txtValue").Text = criterion(2)
                                            TaskTests.Part(Of Button)(smart, "cmdAdd").PerformClick()
                                        Next
                                        TaskTests.Part(Of Button)(smart, "cmdOK").PerformClick()
                                    End Sub
            smart.ShowDialog()

            Dim w As New frmWindow
            TestDatabase.SetGlobal("oWindow", New frmWindow() {w})
            TestDatabase.SetGlobal("nWindowCurrent", 0)
            w.Show()
            Dim list As ListView = TaskTests.Part(Of ListView)(w, "lsvWindow")
            Dim oUI As New clsMarsUI
            ' The SmartID is read back by the folder's name rather than assumed.
            oUI._OpenSmartFolder(CInt(db.Value("SELECT SmartID FROM SmartFolders WHERE SmartName = 'Daily invoices'")), list)

            ' The texts are sorted before the comparison, so the order _OpenSmartFolder adds them
            ' in does not matter.
            Assert.Equal({"Invoice Pack", "Invoices"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t).ToArray)
            w.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ClusterMasterQueuesDueSchedulesForItsLiveSlavesInTurn()
        Using db As New TestDatabase
            ' Every schedule's next run is five minutes ago and its end a year ahead, so all four
            ' are due.
            Dim due As String = Date.Now.AddMinutes(-5).ToString("yyyy-MM-dd HH:mm:ss"), ends As String = Date.Now.AddYears(1).ToString("yyyy-MM-dd HH:mm:ss")
            For Each id As Integer In {20, 21, 22, 23}
                db.Execute("INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting) VALUES (" & id & ", 'R" & id & "', 0, 0, 0, 0);" &
                    "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency, NextRun, EndDate) VALUES (" & id + 10 & ", " & id & ", 0, 0, 1, 'Daily', '" & due & "', '" & ends & "')")
            Next
            ' Report 23 already has a Locked TaskManager row from the PC OLD, which must be left
            ' as it is.
            db.Execute("INSERT INTO TaskManager (MonitorID, ReportID, PackID, EntryDate, PCName, Status) VALUES (1, 23, 0, '" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "', 'OLD', 'Locked')")
            For Each slave As String In {"alpha", "beta"}
                Dim folder As String = Path.Combine(db.Folder, slave)
                Directory.CreateDirectory(folder)
                File.Copy(db.DbPath, Path.Combine(folder, "crdlive.dat"))
                ' SlaveID is the name's length, 5 for alpha and 4 for beta. Each slave gets a copy
                ' of the database as crdlive.dat in its own folder.
                db.Execute("INSERT INTO Slaves (SlaveID, SlaveName, SlavePath) VALUES (" & slave.Length & ", '" & slave & "', '" & folder & "')")
            Next
            ' The gone slave's folder is never created, so it gets no work.
            db.Execute("INSERT INTO Slaves (SlaveID, SlaveName, SlavePath) VALUES (9, 'gone', '" & Path.Combine(db.Folder, "gone") & "')")

            Dim cluster As New clsClustering
            cluster._RunCluster()

            ' Due reports 20, 21 and 22 alternate alpha, beta, alpha, and gone gets none. Report
            ' 23 keeps its OLD row. Ordering by ReportID makes the check independent of insertion
            ' order.
            Assert.Equal({"20 alpha", "21 beta", "22 alpha", "23 OLD"}, db.Values("SELECT ReportID || ' ' || PCName FROM TaskManager ORDER BY ReportID").Select(Function(v) CStr(v)).ToArray)
        End Using
    End Sub
    <Fact>
    Public Sub SystemMonitorListsTheSchedulesBeingProcessed()
        Using db As New TestDatabase
            ' One report row is processing on alpha, and one package row is pending on beta.
            db.Execute("INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting) VALUES (20, 'Invoices', 0, 0, 0, 0);" &
                "INSERT INTO PackageAttr (PackID, PackageName, Parent) VALUES (40, 'Daily Pack', 0);" &
                "INSERT INTO TaskManager (MonitorID, ReportID, PackID, EntryDate, PCName, Status) VALUES (1, 20, 0, '2020-01-01 09:00:00', 'alpha', 'Processing...');" &
                "INSERT INTO TaskManager (MonitorID, ReportID, PackID, EntryDate, PCName, Status) VALUES (2, 0, 40, '2020-01-01 09:00:00', 'beta', 'Pending')")
            Dim monitor As New frmSystemMonitor
            monitor.Show()
            ' The Being Processed view is expected to list both rows, the report and the package
            ' alike.
            monitor.ScheduleMonitor("Being Processed")

            ' Each item's text is the title, its Tag is the kind and ID (as in Report:20 or
            ' Package:40), and sub-item 2 is the PC name.
            Assert.Equal({"Invoices Report:20 alpha", "Daily Pack Package:40 beta"}, TaskTests.Part(Of ListView)(monitor, "lsvTaskManager").Items.Cast(Of ListViewItem).Select(Function(i) i.Text & " " & CStr(i.Tag) & " " & i.SubItems(2).Text).ToArray)
            monitor.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ChoosingAnotherFrequencyWorksTheNextRunOutAgain()
        Using db As New TestDatabase
            ' The schedule's saved option row is Daily with nCount 3, and choosing Daily is
            ' expected to give a next run three days from today.
            db.Execute("INSERT INTO ScheduleOptions (OptionID, ScheduleID, ScheduleType, nCount) VALUES (1, 30, 'Daily', 3)")
            Dim host As New Form
            Dim schedule As New ucScheduleUpdate With {.ScheduleID = 30}
            host.Controls.Add(schedule)
            host.Show()
            ' Start is 16 days back. Weekly steps of 7 reach day 21 after the start, which is 5
            ' days from today, as asserted for Weekly below.
            TaskTests.Part(Of DateTimePicker)(schedule, "StartDate").Value = Date.Today.AddDays(-16)

            TaskTests.Part(Of RadioButton)(schedule, "optDaily").PerformClick()
            Assert.Equal(Date.Today.AddDays(3), TaskTests.Part(Of DateTimePicker)(schedule, "NextRun").Value.Date)

            TaskTests.Part(Of RadioButton)(schedule, "optWeekly").PerformClick()
            Assert.Equal(Date.Today.AddDays(5), TaskTests.Part(Of DateTimePicker)(schedule, "NextRun").Value.Date)
            host.Close()
        End Using
    End Sub
    <Fact>
    Public Sub RepeatWithoutAnIntervalStillGivesTheNextRun()
        Using db As New TestDatabase
            ' Repeat is on with interval 0 and an end time of 23:59:59. The call runs as a task so
            ' that a call that never returns fails the 30-second Wait instead of blocking the test
            ' run.
            Dim nextRun = Threading.Tasks.Task.Run(Function() New clsMarsScheduler()._GetNextRun(30, "Daily", Date.Today, Date.Today, True, 0, "23:59:59"))
            Assert.True(nextRun.Wait(30000))
            ' The result only has to lie after the current time.
            Assert.True(nextRun.Result > Date.Now)
        End Using
    End Sub
    <Fact>
    Public Sub SingleScheduleFromTheWizardTakesTheFrequencyChangedInItsProperties()
        Using db As New TestDatabase, answers As New Answerer
            db.Execute("INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0)")
            File.WriteAllText(Path.Combine(db.Folder, "sales.rpt"), "title: Sales")
            ' The wizard expects a current window, set up through the same globals as the other
            ' tests.
            Dim w As New frmWindow
            TestDatabase.SetGlobal("oWindow", New frmWindow() {w})
            TestDatabase.SetGlobal("nWindowCurrent", 0)
            w.Show()

            Dim wizard As New frmSingleScheduleWizard
            AddHandler wizard.Shown, Sub()
                                         TaskTests.Part(Of TextBox)(wizard, "txtName").Text = "Sales"
                                         TaskTests.Part(Of TextBox)(wizard, "txtFolder").Text = "Sales"
                                         TaskTests.Part(Of TextBox)(wizard, "txtFolder").Tag = 10
                                         ' The report as the report pick leaves it.
                                         TaskTests.Part(Of TextBox)(wizard, "txtDBLoc").Text = Path.Combine(db.Folder, "sales.rpt")
                                         ' Next is enabled directly, as the report pick is not run
                                         ' here.
                                         TaskTests.Part(Of Button)(wizard, "cmdNext").Enabled = True
                                         ' A destination as the destination dialog leaves it for the wizard's list.
                                         db.Execute("INSERT INTO DestinationAttr (DestinationID, ReportID, PackID, DestinationType, DestinationName, OutputFormat) VALUES (5, 99999, 99999, 'Disk', 'Out', 'Text (*.txt)')")
                                         ' LoadAll is expected to bring the destination row, keyed
                                         ' to 99999 for both report and package, into the wizard's
                                         ' list.
                                         TaskTests.Part(Of ucDestination)(wizard, "UcDest").LoadAll()
                                         ' Six Next clicks walk past the remaining pages with
                                         ' their defaults before Finish.
                                         For n As Integer = 1 To 6
                                             TaskTests.Part(Of Button)(wizard, "cmdNext").PerformClick()
                                         Next
                                         TaskTests.Part(Of Button)(wizard, "cmdFinish").PerformClick()
                                         ' Close runs only if Finish left the wizard open, so
                                         ' ShowDialog still returns.
                                         If wizard.Visible Then wizard.Close()
                                     End Sub
            wizard.ShowDialog()

            Dim nID As Integer = CInt(db.Value("SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Sales'"))
            ' The wizard's default frequency is Daily, which the properties form then changes.
            Assert.Equal("Daily", db.Value("SELECT Frequency FROM ScheduleAttr WHERE ReportID = " & nID))
            Dim prop As New frmSingleProp
            AddHandler prop.Shown, Sub()
                                       TaskTests.Part(Of RadioButton)(TaskTests.Part(Of ucScheduleUpdate)(prop, "ucUpdate"), "optWeekly").PerformClick()
                                       TaskTests.Part(Of Button)(prop, "cmdOK").PerformClick()
                                       If prop.Visible Then prop.Close()
                                   End Sub
            ' EditSchedule shows the form. The handler picks Weekly in its ucUpdate control and
            ' saves with OK.
            prop.EditSchedule(nID)

            Assert.Equal("Weekly", db.Value("SELECT Frequency FROM ScheduleAttr WHERE ReportID = " & nID))
            w.Close()
        End Using
    End Sub
    <Fact>
    Public Sub BurstingWizardListsTheGroupsAndItsRunExportsEachGroupToItsDestination()
        Using db As New TestDatabase, answers As New Answerer
            db.Execute("INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0)")
            Dim report As String = Path.Combine(db.Folder, "regions.rpt")
            ' Rows 1 and 3 are North and row 2 is South, grouped on Orders.Region in section GH1.
            File.WriteAllLines(report, {"title: Regions", "table: Orders | sales.mdb | OrderID, Region, Amount", "section: GH1 | {Orders.Region}",
                                        "row: 1 | North | 10.5", "row: 2 | South | 20", "row: 3 | North | 7"})
            ' The edition global is set to ENTERPRISEPROPLUS by parsing the nested gEdition enum
            ' through reflection.
            TestDatabase.SetGlobal("gnEdition", [Enum].Parse(GetType(clsMarsData).Assembly.GetType("crd5.MarsGlobal+gEdition"), "ENTERPRISEPROPLUS"))
            TestDatabase.SetGlobal("oApp", New CRAXDRT.Application)
            Dim w As New frmWindow
            TestDatabase.SetGlobal("oWindow", New frmWindow() {w})
            TestDatabase.SetGlobal("nWindowCurrent", 0)
            w.Show()

            Dim groups As String() = {}
            Dim group As String = ""
            ' Whenever the destination dialog is filled, it gets a Disk destination named after
            ' the current group, writing tab-separated text into a folder of that name.
            answers.Fills("frmDestinationSelect") = Sub(dest)
                                                         TaskTests.Part(Of ComboBox)(dest, "cmbDestination").Text = "Disk"
                                                         ' group is captured by the lambda, so the value the
                                                         ' wizard handler's loop has just set is the one
                                                         ' used.
                                                         TaskTests.Part(Of TextBox)(dest, "txtName").Text = group
                                                         TaskTests.Part(Of TextBox)(dest, "txtDirectory").Text = Path.Combine(db.Folder, group) & "/"
                                                         TaskTests.Part(Of ComboBox)(dest, "cmbFormat").Text = "Tab Seperated (*.txt)"
                                                         TaskTests.Part(Of Button)(dest, "cmdOK").PerformClick()
                                                     End Sub
            Dim wizard As New frmBurstSchedule
            AddHandler wizard.Shown, Sub()
                                         TaskTests.Part(Of TextBox)(wizard, "txtName").Text = "Regions"
                                         TaskTests.Part(Of TextBox)(wizard, "txtFolder").Text = "Sales"
                                         TaskTests.Part(Of TextBox)(wizard, "txtFolder").Tag = 10
                                         ' The report as the report pick leaves it.
                                         TaskTests.Part(Of TextBox)(wizard, "txtDBLoc").Text = report
                                         Dim burst As ucBursting = TaskTests.Part(Of ucBursting)(wizard, "UcDest")
                                         ' The opened report goes to both the bursting control and
                                         ' the wizard's private oRpt field, the latter set through
                                         ' reflection.
                                         burst.oRpt = New CRAXDRT.Application().OpenReport(report)
                                         GetType(frmBurstSchedule).GetField("oRpt", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(wizard, burst.oRpt)
                                         TaskTests.Part(Of Button)(wizard, "cmdNext").Enabled = True
                                         For n As Integer = 1 To 3
                                             TaskTests.Part(Of Button)(wizard, "cmdNext").PerformClick()
                                         Next
                                         groups = TaskTests.Part(Of ComboBox)(burst, "cmbGroups").Items.Cast(Of Object).Select(Function(g) CStr(g)).ToArray
                                         ' The loop assigns the outer group variable, so the
                                         ' destination fill sees which group is being added.
                                         For Each group In groups
                                             TaskTests.Part(Of ComboBox)(burst, "cmbGroups").Text = group
                                             TaskTests.Part(Of ComboBox)(burst, "txtColumn").Text = "Orders.Region"
                                             TaskTests.Part(Of Button)(burst, "cmdAdd").PerformClick()
                                         Next
                                         For n As Integer = 1 To 3
                                             TaskTests.Part(Of Button)(wizard, "cmdNext").PerformClick()
                                         Next
                                         TaskTests.Part(Of Button)(wizard, "cmdFinish").PerformClick()
                                         If wizard.Visible Then wizard.Close()
                                     End Sub
            wizard.ShowDialog()

            ' The group combo is expected to hold the distinct Region values, North then South.
            Assert.Equal({"North", "South"}, groups)
            Dim nID As Integer = CInt(db.Value("SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Regions'"))
            ' If the run returns False, the error description becomes the failure message.
            Assert.True(New clsMarsReport()._RunBurstingSchedule(nID), CStr(TestDatabase.GetGlobal("gErrorDesc")))
            ' Lines with a tab are data rows, and their first field is OrderID. North's file holds
            ' orders 1 and 3, and South's holds order 2.
            Assert.Equal({"1", "3"}, File.ReadAllLines(Path.Combine(db.Folder, "North", "Regions.txt")).Where(Function(l) l.Contains(vbTab)).Select(Function(l) l.Split(vbTab)(0)).ToArray)
            Assert.Equal({"2"}, File.ReadAllLines(Path.Combine(db.Folder, "South", "Regions.txt")).Where(Function(l) l.Contains(vbTab)).Select(Function(l) l.Split(vbTab)(0)).ToArray)
            w.Close()
        End Using
    End Sub
    ''' <summary>An email destination's group bursting dialog lists the report's group values.</summary>
    <Fact>
    Public Sub GroupBurstingDialogListsTheReportsGroups()
        Using db As New TestDatabase
            Dim report As String = Path.Combine(db.Folder, "regions.rpt")
            File.WriteAllLines(report, {"title: Regions", "table: Orders | sales.mdb | OrderID, Region", "section: GH1 | {Orders.Region}", "row: 1 | North", "row: 2 | South", "row: 3 | North"})
            Dim f As New frmGroupBursting With {.oRpt = New CRAXDRT.Application().OpenReport(report)}
            f.Show()
            TaskTests.Part(Of Button)(f, "cmdGet").PerformClick()
            ' Three rows give two distinct group values.
            Assert.Equal({"North", "South"}, TaskTests.Part(Of ComboBox)(f, "cmbGroups").Items.Cast(Of Object).Select(Function(g) CStr(g)).ToArray)
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub AutomationPropertiesShowTheScheduleAndKeepWhatIsNotChanged()
        Using db As New TestDatabase
            ' The next run is tomorrow at 09:30, kept as text so the saved row can be compared
            ' with it exactly.
            Dim nextRun As String = Date.Today.AddDays(1).ToString("yyyy-MM-dd") & " 09:30:00"
            db.Execute("INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0);" &
                "INSERT INTO AutomationAttr (AutoID, AutoName, Parent, Owner) VALUES (50, 'Cleanup', 10, 'admin');" &
                "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency, StartDate, EndDate, NextRun, StartTime, Repeat, RepeatInterval, RepeatUntil, Description, KeyWord, CalendarName) " &
                "VALUES (32, 0, 0, 50, 1, 'Weekly', '2026-12-01 00:00:00', '2030-12-01 00:00:00', '" & nextRun & "', '09:30:00', 0, 0, '17:00:00', 'nightly', 'files', '')")

            Dim prop As New frmAutoProp
            Dim seen As String = ""
            ' The handler records the name, folder, weekly option and description as loaded, then
            ' only renames the schedule before OK.
            AddHandler prop.Shown, Sub()
                                       Dim schedule As ucScheduleUpdate = TaskTests.Part(Of ucScheduleUpdate)(prop, "ucUpdate")
                                       seen = TaskTests.Part(Of TextBox)(prop, "txtName").Text & "|" & TaskTests.Part(Of TextBox)(prop, "txtFolder").Text & "|" &
                                           TaskTests.Part(Of RadioButton)(schedule, "optWeekly").Checked & "|" & TaskTests.Part(Of TextBox)(prop, "txtDesc").Text
                                       TaskTests.Part(Of TextBox)(prop, "txtName").Text = "Cleanup 2"
                                       TaskTests.Part(Of Button)(prop, "cmdOK").PerformClick()
                                   End Sub
            prop.EditSchedule(50)

            Assert.Equal("Cleanup|Sales|True|nightly", seen)
            Assert.Equal("Cleanup 2", db.Value("SELECT AutoName FROM AutomationAttr WHERE AutoID = 50"))
            ' Every field the form was not asked to change must come back as it was, including
            ' NextRun and Status 1. The dates are cut to their first ten characters.
            Assert.Equal("Weekly|" & nextRun & "|09:30:00|2026-12-01|2030-12-01|nightly|files|1",
                db.Value("SELECT Frequency || '|' || NextRun || '|' || StartTime || '|' || substr(StartDate, 1, 10) || '|' || substr(EndDate, 1, 10) || '|' || Description || '|' || KeyWord || '|' || Status FROM ScheduleAttr WHERE ScheduleID = 32"))
        End Using
    End Sub
    <Fact>
    Public Sub EventWizardSavesANewlyNamedEventAndRefusesATakenName()
        Using db As New TestDatabase
            ' An event named On File already exists in folder 10.
            db.Execute("INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0);" &
                "INSERT INTO EventAttr (EventID, EventName, Parent, Status, Owner) VALUES (60, 'On File', 10, 1, 'admin')")
            Dim opened As New List(Of String)
            Using answers As New Answerer
                ' Any frmEventProp that opens is listed for the answerer to close.
                answers.Closes.Add("frmEventProp")
                For Each name As String In {"On File", "On Mail"}
                    Dim wizard As New frmEventWizard
                    AddHandler wizard.Shown, Sub()
                                                 TaskTests.Part(Of TextBox)(wizard, "txtName").Text = name
                                                 TaskTests.Part(Of TextBox)(wizard, "txtFolder").Text = "Sales"
                                                 TaskTests.Part(Of TextBox)(wizard, "txtFolder").Tag = 10
                                                 ' Only a refused name leaves the wizard visible
                                                 ' after Next, and the handler then records the
                                                 ' refusal and closes the wizard.
                                                 TaskTests.Part(Of Button)(wizard, "cmdNext").PerformClick()
                                                 If wizard.Visible Then
                                                     opened.Add(name & " refused")
                                                     wizard.Close()
                                                 End If
                                             End Sub
                    wizard.ShowDialog()
                Next
            End Using

            Assert.Equal({"On File refused"}, opened.ToArray)
            ' The new event takes folder 10, status 1 and the owner admin.
            Assert.Equal("10|1|admin", db.Value("SELECT Parent || '|' || Status || '|' || Owner FROM EventAttr WHERE EventName = 'On Mail'"))
            Assert.Equal(2, db.Values("SELECT EventID FROM EventAttr").Count)

            ' A pasted copy gets a link of its own to each schedule of the event, and the history
            ' tree lists the events of every type.
            db.Execute("UPDATE EventAttr SET EventType = 'File exists' WHERE EventID = 60;" &
                "UPDATE EventAttr SET EventType = 'Window is present' WHERE EventID <> 60;" &
                "INSERT INTO EventSchedule (ID, EventID, ScheduleID, ScheduleType) VALUES (1, 60, 30, 'Report');" &
                "INSERT INTO EventSchedule (ID, EventID, ScheduleID, ScheduleType) VALUES (2, 60, 31, 'Package')")
            ' The clipboard global names event 60 as the item to paste.
            TestDatabase.SetGlobal("gClipboard", New String() {"Event", "60"})
            Using answers As New Answerer
                ' The queued input supplies the name for the pasted copy.
                answers.Inputs.Enqueue("On File 2")
                answers.Closes.Add("frmEventProp")
                Call New clsMarsEvent().PasteSchedule()
            End Using
            ' Event 60's two schedule links are copied under new IDs for the copy, so two distinct
            ' IDs appear.
            Assert.Equal(2, db.Values("SELECT DISTINCT ID FROM EventSchedule WHERE EventID = (SELECT EventID FROM EventAttr WHERE EventName = 'On File 2')").Count)
            Dim tree As New TreeView
            Call New clsMarsEvent().DrawEventHistory(tree)
            ' There are three events across the two types, so the child nodes under the top-level
            ' nodes total three.
            Assert.Equal(3, tree.Nodes.Cast(Of TreeNode).Sum(Function(n) n.Nodes.Count))
        End Using
    End Sub
End Class
