' Opens frmWindow on a TestDatabase filled from Contents and drives its tree, list and menu items,
' which Part reaches by reflection. The window is first registered in the oWindow and
' nWindowCurrent globals. OpenWindow selects a tree node by its Tag, Choose selects a list item by
' Tag and clicks a menu item, and Listed returns the sorted Tags of what the list shows, so checks
' do not depend on display order. Tests whose commands ask questions open an Answerer and set what
' it should give (Inputs, FolderTag, Closes), then check the rows the command changed. The last
' test starts a local FTP server with StartFtp and clicks the destination form's Test button.
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports crd5

''' <summary>
''' The desktop window (frmWindow) on a database holding a folder "Sales" (10) with a sub folder
''' (11), a single schedule (20), a package (40), an automation schedule (50) and an event-based
''' schedule (60), and a folder "Archive" (12) on the desktop, in its icon and details views; and the
''' FTP destination's Test button.
''' </summary>
Public Class DesktopWindowTests
    ''' <summary>
    ''' Folders 10 and 12 sit at the root (Parent 0) and 11 sits under 10. Report 20, package 40 and
    ''' automation 50 each have a ScheduleAttr row (30, 31, 32), and all of them sit in folder 10
    ''' along with event 60. Statements are joined with ";", and tests append more statements after
    ''' a leading ";".
    ''' </summary>
    Const Contents As String =
        "INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0);" &
        "INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (11, 'Monthly', 10);" &
        "INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (12, 'Archive', 0);" &
        "INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting, Owner) VALUES (20, 'Invoices', 10, 0, 0, 0, 'admin');" &
        "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (30, 20, 0, 0, 1, 'Daily');" &
        "INSERT INTO PackageAttr (PackID, PackageName, Parent, Owner) VALUES (40, 'Daily Pack', 10, 'admin');" &
        "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (31, 0, 40, 0, 1, 'Daily');" &
        "INSERT INTO AutomationAttr (AutoID, AutoName, Parent, Owner) VALUES (50, 'Cleanup', 10, 'admin');" &
        "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (32, 0, 0, 50, 1, 'Daily');" &
        "INSERT INTO EventAttr (EventID, EventName, Parent, Status, Owner) VALUES (60, 'On File', 10, 1, 'admin')"

    ''' <summary>A Friend or Private member of a form (its controls and menu items).</summary>
    Shared Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        ' Looks only at the object's own type, so private members of base types are not found.
        ' When no property matches, GetField must find the name, or the GetValue call on its
        ' Nothing result throws.
        Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim prop As PropertyInfo = owner.GetType.GetProperty(name, flags)
        If prop IsNot Nothing Then Return prop.GetValue(owner)
        Return owner.GetType.GetField(name, flags).GetValue(owner)
    End Function

    ''' <summary>Opens a desktop window as the editor does and selects the folder with the Tag given.</summary>
    Shared Function OpenWindow(ByVal folderTag As String) As frmWindow
        Dim w As New frmWindow
        ' Registered as entry 0 of oWindow with nWindowCurrent 0 before Show, so the globals name
        ' this window as the current one.
        TestDatabase.SetGlobal("oWindow", New frmWindow() {w})
        TestDatabase.SetGlobal("nWindowCurrent", 0)
        w.Show()
        Dim tree As TreeView = Part(Of TreeView)(w, "tvFolders")
        ' Tags look like "Folder:10", and First throws if no node matches. Setting SelectedNode is
        ' what fills lsvWindow with that folder's contents.
        tree.SelectedNode = Answerer.Nodes(tree.Nodes).First(Function(n) CStr(n.Tag) = folderTag)
        Return w
    End Function

    ''' <summary>Selects the listed item with the Tag given and clicks a menu item of the window.</summary>
    Shared Sub Choose(ByVal w As frmWindow, ByVal itemTag As String, ByVal menuItem As String)
        Dim list As ListView = Part(Of ListView)(w, "lsvWindow")
        ' Clearing first leaves exactly one selected item for the menu command to act on.
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = itemTag).Selected = True
        Part(Of MenuItem)(w, menuItem).PerformClick()
    End Sub

    Shared Function Listed(ByVal w As frmWindow) As String()
        ' Sorting by Tag gives a fixed order, for example "Automation:50" before "Event:60".
        Return Part(Of ListView)(w, "lsvWindow").Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag)).OrderBy(Function(s) s).ToArray
    End Function

    <Fact>
    Public Sub SelectingAFolderListsWhatItHolds()
        Using db As New TestDatabase
            db.Execute(Contents)
            Dim w As frmWindow = OpenWindow("Folder:10")

            ' Folder 10 shows sub folder 11 and every item whose Parent is 10, but neither folder
            ' 12 nor anything inside 11. The title becomes the folder's name.
            Assert.Equal({"Automation:50", "Event:60", "Folder:11", "Package:40", "Report:20"}, Listed(w))
            Assert.Equal("Sales", w.Text)

            ' Nodes(0) is the top node, which lists the folders whose Parent is 0, namely 10 and
            ' 12.
            Part(Of TreeView)(w, "tvFolders").SelectedNode = Part(Of TreeView)(w, "tvFolders").Nodes(0)
            Assert.Equal({"Folder:10", "Folder:12"}, Listed(w))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SearchBoxKeepsTheItemsWhoseNameHoldsTheText()
        Using db As New TestDatabase
            db.Execute(Contents)
            Dim w As frmWindow = OpenWindow("Folder:10")

            ' Among the names in folder 10, only "Daily Pack" holds "ily", so the filter ignores
            ' case.
            Part(Of DevComponents.DotNetBar.TextBoxItem)(w, "oTextBoxItem").ControlText = "ILY"

            Assert.Equal({"Package:40"}, Listed(w))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RenameSavesTheNameTypedOverTheItem()
        Using db As New TestDatabase
            db.Execute(Contents)
            Dim w As frmWindow = OpenWindow("Folder:10")
            Dim list As ListView = Part(Of ListView)(w, "lsvWindow")

            Choose(w, "Report:20", "mnuReportRename")
            Dim index As Integer = list.SelectedItems(0).Index
            ' The protected OnAfterLabelEdit is called with the new text, just as when a user ends
            ' an edit, and the handler must save that text as the report title.
            list.GetType.GetMethod("OnAfterLabelEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {New LabelEditEventArgs(index, "Invoices 2")})

            Assert.Equal("Invoices 2", db.Value("SELECT ReportTitle FROM ReportAttr WHERE ReportID = 20"))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DisableAndEnableASchedule()
        Using db As New TestDatabase
            db.Execute(Contents)
            Dim w As frmWindow = OpenWindow("Folder:10")

            Choose(w, "Package:40", "mnuPackageDisable")
            ' Disabling sets Status 0 and fills DisabledDate on the package's schedule only; the
            ' report's schedule keeps Status 1.
            Assert.Equal(0L, CLng(db.Value("SELECT Status FROM ScheduleAttr WHERE PackID = 40")))
            Assert.NotNull(db.Value("SELECT DisabledDate FROM ScheduleAttr WHERE PackID = 40"))
            Assert.Equal(1L, CLng(db.Value("SELECT Status FROM ScheduleAttr WHERE ReportID = 20")))

            ' The same menu item works as a toggle, and a second click sets Status back to 1.
            Choose(w, "Package:40", "mnuPackageDisable")
            Assert.Equal(1L, CLng(db.Value("SELECT Status FROM ScheduleAttr WHERE PackID = 40")))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheScheduleOnceConfirmed()
        Using db As New TestDatabase, answers As New Answerer
            db.Execute(Contents)
            Dim w As frmWindow = OpenWindow("Folder:10")

            Choose(w, "Automation:50", "mnuAutoDelete")

            ' The question names the automation in quotes, and the delete goes ahead afterwards,
            ' so both the automation row and its schedule row are removed.
            Assert.Contains("Delete the 'Cleanup' automation schedule?", answers.Shown)
            Assert.Empty(db.Values("SELECT AutoID FROM AutomationAttr"))
            Assert.Empty(db.Values("SELECT ScheduleID FROM ScheduleAttr WHERE AutoID = 50"))
            Assert.DoesNotContain("Automation:50", Listed(w))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndPasteAnAutomationSchedule()
        Using db As New TestDatabase, answers As New Answerer
            ' Pause tasks 70 and 71 belong to the automation's schedule 32, giving the paste two
            ' tasks to copy.
            db.Execute(Contents & ";INSERT INTO Tasks (TaskID, ScheduleID, TaskType, TaskName, OrderID) VALUES (70, 32, 'Pause', 'Wait', 1);" &
                "INSERT INTO Tasks (TaskID, ScheduleID, TaskType, TaskName, OrderID) VALUES (71, 32, 'Pause', 'Wait again', 2)")
            ' "Cleanup 2" is queued as the answer to the paste's name prompt, and frmAutoProp is
            ' added to Closes.
            answers.Inputs.Enqueue("Cleanup 2")
            answers.Closes.Add("frmAutoProp")
            Dim w As frmWindow = OpenWindow("Folder:10")

            Choose(w, "Automation:50", "mnuAutoCopy")
            Part(Of MenuItem)(w, "mnuAutoPaste").PerformClick()

            ' The copy is found by its new name in the same folder 10, and its schedule must carry
            ' the original's Daily frequency.
            Dim copy As Object = db.Value("SELECT AutoID FROM AutomationAttr WHERE AutoName = 'Cleanup 2' AND Parent = 10")
            Assert.Equal("Daily", db.Value("SELECT Frequency FROM ScheduleAttr WHERE AutoID = " & copy))
            ' Each copied task has an ID of its own.
            Assert.Equal(2, db.Values("SELECT DISTINCT TaskID FROM Tasks WHERE ScheduleID = (SELECT ScheduleID FROM ScheduleAttr WHERE AutoID = " & copy & ")").Count)
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MoveAFolderIntoTheFolderPicked()
        Using db As New TestDatabase, answers As New Answerer
            db.Execute(Contents)
            ' Folder 12 is set as the folder the move picks.
            answers.FolderTag = "Folder:12"
            Dim w As frmWindow = OpenWindow("Folder:10")

            Choose(w, "Folder:11", "mnuFolderMove")

            Assert.Equal(12L, CLng(db.Value("SELECT Parent FROM Folders WHERE FolderID = 11")))
            w.Close()

            ' The picker closed with its close box gives no folder.
            Dim picker As New frmFolders
            ' The picker is closed as soon as it shows, without any choice being made.
            AddHandler picker.Shown, Sub() picker.Close()
            Assert.Equal({"", "0"}, picker._GetFolder())
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndPasteAReportCopiesItsSubreportSettings()
        Using db As New TestDatabase, answers As New Answerer
            db.Execute(Contents)
            File.WriteAllText(Path.Combine(db.Folder, "sales.rpt"), "title: Sales")
            ' The report gets a definition file path, plus one sub-report parameter and one
            ' sub-report login, both for the sub report "Details".
            db.Execute("UPDATE ReportAttr SET DatabasePath = '" & Path.Combine(db.Folder, "sales.rpt") & "' WHERE ReportID = 20;" &
                "INSERT INTO SubReportParameters (SubParID, ReportID, SubName, ParName, ParValue, ParType) VALUES (70, 20, 'Details', 'Region', 'North', 0);" &
                "INSERT INTO SubReportLogin (SubLoginID, ReportID, SubName, RptServer, RptDatabase, RptUserID, RptPassword) VALUES (71, 20, 'Details', 'db1', 'sales', 'crd', '')")
            answers.Inputs.Enqueue("Invoices 2")
            Dim w As frmWindow = OpenWindow("Folder:10")

            Choose(w, "Report:20", "mnuReportCopy")
            Part(Of MenuItem)(w, "mnuReportPaste").PerformClick()

            Dim copy As Object = db.Value("SELECT ReportID FROM ReportAttr WHERE ReportTitle = 'Invoices 2'")
            ' Joining the copy's parameter and login rows on ReportID shows that both were carried
            ' over with their values. "||" is SQL string concatenation.
            Assert.Equal("Region=North|crd", db.Value("SELECT p.ParName || '=' || p.ParValue || '|' || l.RptUserID FROM SubReportParameters p INNER JOIN SubReportLogin l ON p.ReportID = l.ReportID WHERE p.ReportID = " & copy))
            w.Close()
        End Using
    End Sub

    ''' <summary>A packed report's title keeps all that follows its package number.</summary>
    <Fact>
    Public Sub SplitAPackageIntoSingleSchedules()
        Using db As New TestDatabase, answers As New Answerer
            ' Report 41 is packed into package 40 with PackOrderID 1, and its title starts with
            ' "1:" and holds a second colon.
            db.Execute(Contents & ";INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, PackOrderID, Dynamic, Bursting, Owner) VALUES (41, '1:Orders: North', 0, 40, 1, 0, 0, 'admin')")
            Dim w As frmWindow = OpenWindow("Folder:10")

            Choose(w, "Package:40", "mnuSplitPackage")

            ' Only the leading "1:" is removed, so "1:Orders: North" becomes "Orders: North". The
            ' report leaves the package (PackID 0) for the package's folder 10, and the package
            ' row is deleted.
            Assert.Equal("Orders: North|0|10", db.Value("SELECT ReportTitle || '|' || PackID || '|' || Parent FROM ReportAttr WHERE ReportID = 41"))
            Assert.Empty(db.Values("SELECT PackID FROM PackageAttr"))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DetailsViewListsThePackagesAndThePackedReportsOwners()
        Using db As New TestDatabase
            db.Execute(Contents & ";INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, PackOrderID, Dynamic, Bursting, Owner) VALUES (41, '1:Orders', 0, 40, 1, 0, 0, 'clerk');" &
                "INSERT INTO PackagedReportAttr (AttrID, PackID, ReportID, Status) VALUES (42, 40, 41, 1)")
            ' WindowViewStyle under the key named by the sKey global selects the view. Its earlier
            ' value is kept so Finally can restore it.
            Dim key As String = CStr(TestDatabase.GetGlobal("sKey"))
            Dim style As Object = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key).GetValue("WindowViewStyle")
            Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key).SetValue("WindowViewStyle", "Details")
            Try
                Dim w As frmWindow = OpenWindow("Folder:10")
                Assert.Contains("Package:40", Listed(w))

                Dim tree As TreeView = Part(Of TreeView)(w, "tvFolders")
                ' With the package node selected in details view, the first row is the packed
                ' report, tagged "Packed Report:41", with its owner "clerk" in the second column.
                tree.SelectedNode = Answerer.Nodes(tree.Nodes).First(Function(n) CStr(n.Tag) = "Package:40")
                Dim packed As ListViewItem = Part(Of ListView)(w, "lsvWindow").Items(0)
                Assert.Equal("Packed Report:41|clerk", packed.Tag & "|" & packed.SubItems(1).Text)
                w.Close()
            Finally
                Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
                    ' frmWindowColumns is removed, and the view style is put back, or removed if
                    ' there was none before.
                    k.DeleteValue("frmWindowColumns", False)
                    If style Is Nothing Then k.DeleteValue("WindowViewStyle", False) Else k.SetValue("WindowViewStyle", style)
                End Using
            End Try
        End Using
    End Sub

    ''' <summary>Starts an FTP server on 127.0.0.1:21 with the user "crd" (password "secret") and
    ''' the folder "reports".</summary>
    Shared Function StartFtp(ByVal root As String) As Process
        Directory.CreateDirectory(Path.Combine(root, "reports"))
        Dim python As String = If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3")
        ' Port 21 is fixed here, and -w gives the user write access under root.
        Dim server As Process = Process.Start(New ProcessStartInfo(python, "-m pyftpdlib -i 127.0.0.1 -p 21 -w -u crd -P secret -d """ & root & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Up to 50 connection tries, 200 ms apart. The process is returned after the first
        ' connection that succeeds, or after the last try either way.
        For n As Integer = 1 To 50
            Try
                Using c As New TcpClient("127.0.0.1", 21)
                End Using
                Return server
            Catch
                Threading.Thread.Sleep(200)
            End Try
        Next
        Return server
    End Function

    <Fact>
    Public Sub FtpTestLogsInAndChangesToTheFolder()
        Using db As New TestDatabase, answers As New Answerer
            Dim server As Process = StartFtp(db.Folder)
            Try
                Dim dest As New frmDestinationSelect
                Part(Of TextBox)(dest, "txtFTPServer").Text = "127.0.0.1"
                Part(Of TextBox)(dest, "txtFTPUsername").Text = "crd"
                Part(Of TextBox)(dest, "txtFTPPassword").Text = "secret"
                Part(Of TextBox)(dest, "txtFTPDir").Text = "/reports"
                Dim test As Button = Part(Of Button)(dest, "cmdFTPTest")
                ' OnClick is protected, so it is called by reflection to raise Click on a form
                ' that is never shown, where PerformClick would not raise it.
                Dim click As MethodInfo = GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)

                click.Invoke(test, {EventArgs.Empty})
                ' Shown.Last is the newest message. A good login to an existing folder gives the
                ' exact success text.
                Assert.Equal("FTP test succeeded.", answers.Shown.Last)

                ' A folder missing on the server fails the test, as does the wrong password below.
                Part(Of TextBox)(dest, "txtFTPDir").Text = "/missing"
                click.Invoke(test, {EventArgs.Empty})
                Assert.StartsWith("FTP test failed", answers.Shown.Last)

                Part(Of TextBox)(dest, "txtFTPDir").Text = "/reports"
                Part(Of TextBox)(dest, "txtFTPPassword").Text = "wrong"
                click.Invoke(test, {EventArgs.Empty})
                Assert.StartsWith("FTP test failed", answers.Shown.Last)
            Finally
                server.Kill()
            End Try
        End Using
    End Sub
End Class
