' Drives the task editor forms as a user would, then checks what the tasks do when they run. Fill
' hooks an editor's Shown event to type a name, run a per-test filler and press OK, so AddTask or
' EditTask saves a row to Tasks before it returns. The filler finds controls by their accessible
' names through Field, and Part reaches non-public controls by reflection. Each test reads the
' Tasks rows back through TestDatabase, runs clsMarsTask.ProcessTasks for the schedule, and checks
' the files, folders, registry keys, rows or FTP contents left behind. Each test works inside its
' own TestDatabase, whose folder also holds the files it creates.
Imports System.IO
Imports System.Reflection
Imports crd5

''' <summary>
''' Custom tasks added through their editors (AddTask with the fields filled and OK pressed) and
''' run by the schedule (clsMarsTask.ProcessTasks), and a stored task shown again by EditTask.
''' </summary>
Public Class TaskTests
    ''' <summary>
    ''' Schedule ID under which most tasks here are added. Several queries filter on the literal 30,
    ''' so those queries and this value must change together.
    ''' </summary>
    Const Schedule As Integer = 30

    ''' <summary>A Friend or Private member of a form.</summary>
    Shared Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        ' DeclaredOnly is applied one level at a time so that private members of base forms are
        ' found, which a single lookup on the derived type would skip. A property wins over a
        ' field at the same level, and derived levels come before their bases. An unknown name
        ' walks off the top of the chain, and the call then throws once type becomes Nothing.
        Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim type As Type = owner.GetType
        Do
            Dim prop As PropertyInfo = type.GetProperty(name, flags Or BindingFlags.DeclaredOnly)
            If prop IsNot Nothing Then Return prop.GetValue(owner)
            Dim field As FieldInfo = type.GetField(name, flags Or BindingFlags.DeclaredOnly)
            If field IsNot Nothing Then Return field.GetValue(owner)
            type = type.BaseType
        Loop
    End Function

    ''' <summary>The field an editor placed under the label given.</summary>
    Shared Function Field(Of T As Control)(ByVal editor As Form, ByVal label As String) As T
        ' Controls are matched by AccessibleName among Answerer.Children(editor), not by control
        ' name, so the tests depend on the editors' accessible labels. First throws if no control
        ' of type T carries the label.
        Return Answerer.Children(editor).OfType(Of T).First(Function(c) c.AccessibleName = label)
    End Function

    ''' <summary>Runs fill on the editor once it shows, then presses OK.</summary>
    Shared Sub Fill(ByVal editor As frmTaskEdit, ByVal name As String, ByVal fill As Action)
        ' The handler must be attached before AddTask or EditTask shows the form so that it runs
        ' while the editor is open. The name is set before fill, so a filler may overwrite it, and
        ' OK is pressed last so the editor saves everything typed in.
        AddHandler editor.Shown, Sub()
                                     Part(Of TextBox)(editor, "txtName").Text = name
                                     fill()
                                     Part(Of Button)(editor, "cmdOK").PerformClick()
                                 End Sub
    End Sub

    Shared Function Folder(ByVal db As TestDatabase, ByVal name As String) As String
        ' CreateDirectory does not fail on an existing folder, so calling this twice with one name
        ' returns the same path.
        Dim path As String = IO.Path.Combine(db.Folder, name)
        Directory.CreateDirectory(path)
        Return path
    End Function

    <Fact>
    Public Sub FileTasksAddedThroughTheirEditorsRunInTheirOrder()
        Using db As New TestDatabase
            ' source holds r.txt, target receives the copy, the log and the moved folder, and
            ' moved ("jan") is the folder the third task moves into target.
            Dim source As String = Folder(db, "in"), target As String = Folder(db, "out"), moved As String = Folder(db, "jan")
            File.WriteAllText(Path.Combine(source, "r.txt"), "report")

            Dim copy As New frmTaskCopyFile
            Fill(copy, "Copy", Sub()
                                   Field(Of ListView)(copy, "Files to copy").Items.Add(Path.Combine(source, "r.txt"))
                                   Field(Of TextBox)(copy, "Copy into folder").Text = target
                               End Sub)
            ' Each AddTask under the same schedule adds one row, and the order checked below must
            ' follow the order of these calls.
            copy.AddTask(Schedule, False)

            Dim write As New frmTaskWriteFile
            Fill(write, "Write", Sub()
                                     Field(Of TextBox)(write, "File").Text = Path.Combine(target, "log.txt")
                                     Field(Of TextBox)(write, "Text").Text = "done"
                                 End Sub)
            write.AddTask(Schedule, False)

            Dim move As New frmTaskFolderMove
            Fill(move, "Move", Sub()
                                   ' The folder paths are given with "\" in place of "/", so a
                                   ' path such as /tmp/x/jan reaches the editor as \tmp\x\jan,
                                   ' while the checks below use the real paths.
                                   Field(Of TextBox)(move, "Folder to move").Text = moved.Replace("/", "\")
                                   Field(Of TextBox)(move, "Move into folder").Text = target.Replace("/", "\")
                               End Sub)
            move.AddTask(Schedule, False)

            ' Reading TaskType in OrderID order checks both the type name each editor stores and
            ' that each new task is placed after the ones added before it.
            Assert.Equal({"CopyFile", "WriteFile", "MoveFolder"}, db.Values("SELECT TaskType FROM Tasks WHERE ScheduleID = 30 ORDER BY OrderID").Select(Function(v) CStr(v)).ToArray)

            ' True here, unlike the False in the next test where a task fails; the checks after it
            ' show that the copy, the write and the move all took effect.
            Assert.True(New clsMarsTask().ProcessTasks(Schedule))

            Assert.Equal("report", File.ReadAllText(Path.Combine(target, "r.txt")))
            ' Trim allows for a line ending written after the text.
            Assert.Equal("done", File.ReadAllText(Path.Combine(target, "log.txt")).Trim)
            Assert.True(Directory.Exists(Path.Combine(target, "jan")))
            ' The source folder is gone, so the folder was moved rather than copied.
            Assert.False(Directory.Exists(moved))
        End Using
    End Sub

    <Fact>
    Public Sub AFailingTaskStopsTheOnesAfterIt()
        Using db As New TestDatabase
            Dim source As String = Folder(db, "in"), target As String = Folder(db, "out")
            File.WriteAllText(Path.Combine(source, "r.txt"), "new")
            ' A file with the same name already sits in target. The test depends on the copy
            ' failing against it rather than overwriting it, since "old" must survive.
            File.WriteAllText(Path.Combine(target, "r.txt"), "old")

            Dim copy As New frmTaskCopyFile
            Fill(copy, "Copy", Sub()
                                   Field(Of ListView)(copy, "Files to copy").Items.Add(Path.Combine(source, "r.txt"))
                                   Field(Of TextBox)(copy, "Copy into folder").Text = target
                               End Sub)
            copy.AddTask(Schedule, False)
            Dim create As New frmTaskFolderCreate
            Fill(create, "Create", Sub() Field(Of TextBox)(create, "Folder").Text = Path.Combine(target, "new"))
            create.AddTask(Schedule, False)

            ' False means the list stopped at the failing copy, so the create task after it never
            ' ran and the "new" folder is absent.
            Assert.False(New clsMarsTask().ProcessTasks(Schedule))

            Assert.Equal("old", File.ReadAllText(Path.Combine(target, "r.txt")))
            Assert.False(Directory.Exists(Path.Combine(target, "new")))
        End Using
    End Sub

    <Fact>
    Public Sub RegistryTasksCreateAKeyAndSetItsValue()
        Using db As New TestDatabase
            ' A GUID in "N" format (32 hex digits, no dashes) makes the parent key unique for each
            ' run. The key is created before the tasks run, so the add-key task has an existing
            ' parent.
            Dim parent As String = "Software\crd5tasks" & Guid.NewGuid.ToString("N")
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(parent).Close()
            Try
                Dim add As New frmTaskAddKey
                Fill(add, "Key", Sub()
                                     ' The registry browser's path is set through its non-public
                                     ' lblPath text box. The path carries the "HKEY_CURRENT_USER\"
                                     ' prefix, whereas the .NET calls here take paths relative to
                                     ' CurrentUser.
                                     Part(Of TextBox)(Field(Of ucRegistryBrowser)(add, "Parent key"), "lblPath").Text = "HKEY_CURRENT_USER\" & parent
                                     Field(Of TextBox)(add, "New key name").Text = "Mail"
                                 End Sub)
                add.AddTask(Schedule, False)

                Dim value As New frmTaskSetKey
                Fill(value, "Value", Sub()
                                         Part(Of TextBox)(Field(Of ucRegistryBrowser)(value, "Key"), "lblPath").Text = "HKEY_CURRENT_USER\" & parent & "\Mail"
                                         Field(Of TextBox)(value, "Value name").Text = "Server"
                                         Field(Of TextBox)(value, "Value").Text = "smtp.local"
                                     End Sub)
                value.AddTask(Schedule, False)

                ' The set-value task needs the Mail key the add-key task makes, so success also
                ' shows that the two ran in the order they were added.
                Assert.True(New clsMarsTask().ProcessTasks(Schedule))

                Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(parent & "\Mail")
                    Assert.Equal("smtp.local", key.GetValue("Server"))
                End Using
            Finally
                ' Removes the whole test key tree even when an assertion above has failed.
                Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(parent)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DatabaseTaskRunsItsStatementOnTheDataSource()
        Using db As New TestDatabase
            Dim other As String = Path.Combine(db.Folder, "sales.dat")
            ' Writes an odbc.ini that defines a data source named Sales whose Database entry
            ' points at sales.dat. ODBCINI is pointed at this file further down so that a lookup
            ' of "Sales" finds it.
            File.WriteAllText(Path.Combine(db.Folder, "odbc.ini"), "[Sales]" & vbLf & "Driver=SQLite3" & vbLf & "Database=" & other & vbLf)
            ' sales.dat starts empty and is then opened with the Jet provider through ADODB to
            ' create the Orders table that the task's statement inserts into.
            File.WriteAllBytes(other, New Byte() {})
            Dim con As New ADODB.Connection
            con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & other)
            con.Execute("CREATE TABLE Orders (Item VARCHAR(50))")
            con.Close()
            ' The variable applies to the whole test process. It is set only after the table
            ' exists, and it is cleared in Finally so other tests do not see it.
            Environment.SetEnvironmentVariable("ODBCINI", Path.Combine(db.Folder, "odbc.ini"))
            Try
                Dim insert As New frmTaskDBInsert
                Fill(insert, "Insert", Sub()
                                           Part(Of ComboBox)(Field(Of ucDSN)(insert, "Database"), "cmbDSN").Text = "Sales"
                                           Field(Of TextBox)(insert, "SQL statement").Text = "INSERT INTO Orders (Item) VALUES ('pen')"
                                       End Sub)
                insert.AddTask(Schedule, False)

                ' For the data source "Sales", ProgramParameters holds the name followed by "|||".
                Assert.Equal("Sales|||", db.Value("SELECT ProgramParameters FROM Tasks"))
                Assert.True(New clsMarsTask().ProcessTasks(Schedule))

                con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & other)
                ' Reading back through the Jet connection shows that the insert reached sales.dat,
                ' the file named by the Sales entry.
                Assert.Equal("pen", con.Execute("SELECT Item FROM Orders")(0).Value)
                con.Close()
            Finally
                Environment.SetEnvironmentVariable("ODBCINI", Nothing)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ATaskSetToRunBeforeRunsOnlyBefore()
        Using db As New TestDatabase
            Dim target As String = Folder(db, "out")
            Dim answer As New Answerer
            Dim runWhen As Form = Nothing
            ' The test expects AddTask with its second argument True to show a frmTaskRunWhen box
            ' from inside the call. A Windows Forms timer ticks on the UI thread, so it fires
            ' within that box's message loop and polls for the box every 100 ms.
            Dim pick As New Timer With {.Interval = 100}
            AddHandler pick.Tick, Sub()
                                      Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso TypeOf f Is frmTaskRunWhen)
                                      If box Is Nothing Then Return
                                      ' Stopped first so that a later tick cannot act on the same
                                      ' box while it is closing.
                                      pick.Stop()
                                      Part(Of RadioButton)(box, "optBefore").Checked = True
                                      Part(Of Button)(box, "cmdOK").PerformClick()
                                      ' If OK left the box open, it is closed here so that AddTask
                                      ' cannot wait on it forever.
                                      If box.Visible Then box.Close()
                                  End Sub
            pick.Start()

            Dim create As New frmTaskFolderCreate
            Fill(create, "Create", Sub() Field(Of TextBox)(create, "Folder").Text = Path.Combine(target, "made"))
            create.AddTask(Schedule, True)
            pick.Stop()
            answer.Dispose()

            ' The choice is stored as the text "BEFORE" in RunWhen.
            Assert.Equal("BEFORE", db.Value("SELECT RunWhen FROM Tasks"))
            ' ProcessTasks takes the run time as text. The "AFTER" pass succeeds but leaves the
            ' BEFORE task unrun, and only the "BEFORE" pass creates the folder.
            Assert.True(New clsMarsTask().ProcessTasks(Schedule, "AFTER"))
            Assert.False(Directory.Exists(Path.Combine(target, "made")))
            Assert.True(New clsMarsTask().ProcessTasks(Schedule, "BEFORE"))
            Assert.True(Directory.Exists(Path.Combine(target, "made")))
        End Using
    End Sub

    ''' <summary>An edited zip task keeps its stored list, and a new one closed without OK is not saved.</summary>
    <Fact>
    Public Sub ZipTaskKeepsItsFileListWhenEditedAndSavesNothingWhenClosed()
        Using db As New TestDatabase
            ' The row is inserted directly: task 50 under the schedule, with a FileList of two
            ' paths, each followed by "|".
            db.Execute("INSERT INTO Tasks (TaskID,ScheduleID,TaskType,TaskName,ProgramPath,FileList,OrderID) VALUES (50," & Schedule & ",'ZipFiles','Zip','C:\out.zip','C:\a.txt|C:\b.txt|',1)")
            Dim edit As New frmTaskZip
            ' -1 means the Shown handler never ran, so a count of 2 shows the editor listed both
            ' stored files.
            Dim listed As Integer = -1
            AddHandler edit.Shown, Sub()
                                       listed = Part(Of ListView)(edit, "lsvFiles").Items.Count
                                       Part(Of Button)(edit, "cmdOK").PerformClick()
                                   End Sub
            ' EditTask loads task 50 into the editor, and pressing OK without touching the list
            ' must write the same FileList back, trailing "|" included.
            edit.EditTask(50, False)

            Assert.Equal(2, listed)
            Assert.Equal("C:\a.txt|C:\b.txt|", db.Value("SELECT FileList FROM Tasks WHERE TaskID = 50"))

            Dim add As New frmTaskZip
            AddHandler add.Shown, Sub()
                                      Part(Of TextBox)(add, "txtName").Text = "Closed"
                                      ' Closing without OK must make AddTask save nothing, which
                                      ' leaves only the one row inserted above.
                                      add.Close()
                                  End Sub
            add.AddTask(Schedule, False)

            Assert.Equal(1, db.Values("SELECT TaskID FROM Tasks").Count)
        End Using
    End Sub

    <Fact>
    Public Sub EditTaskShowsTheStoredTaskAndSavesTheChange()
        Using db As New TestDatabase
            Dim write As New frmTaskWriteFile
            Fill(write, "Write", Sub()
                                     Field(Of TextBox)(write, "File").Text = "C:\log.txt"
                                     Field(Of TextBox)(write, "Text").Text = "done"
                                     ' The first check box that Answerer.Children yields is ticked
                                     ' so that its saved state can be seen when the task is shown
                                     ' again.
                                     Answerer.Children(write).OfType(Of CheckBox).First.Checked = True
                                 End Sub)
            write.AddTask(Schedule, False)
            ' Tasks holds only the row just added, so its ID identifies the task.
            Dim id As Integer = CInt(db.Value("SELECT TaskID FROM Tasks"))

            Dim again As New frmTaskWriteFile
            Dim seen As String = ""
            AddHandler again.Shown, Sub()
                                        ' Name, file, text and check box state are joined with "|"
                                        ' so that one assertion compares all four values loaded
                                        ' from the stored row.
                                        seen = Part(Of TextBox)(again, "txtName").Text & "|" & Field(Of TextBox)(again, "File").Text & "|" &
                                            Field(Of TextBox)(again, "Text").Text & "|" & Answerer.Children(again).OfType(Of CheckBox).First.Checked
                                        ' The text is changed only after reading, so the saved
                                        ' change can be seen in the Msg column.
                                        Field(Of TextBox)(again, "Text").Text = "again"
                                        Part(Of Button)(again, "cmdOK").PerformClick()
                                    End Sub
            again.EditTask(id, False)

            Assert.Equal("Write|C:\log.txt|done|True", seen)
            Assert.Equal("again", db.Value("SELECT Msg FROM Tasks"))
            ' Still one row: editing updates the stored task instead of adding another.
            Assert.Equal(1, db.Values("SELECT TaskID FROM Tasks").Count)
        End Using
    End Sub
    <Fact>
    Public Sub FtpTasksUploadMakeAFolderAndDownload()
        Using db As New TestDatabase
            Dim root As String = Folder(db, "ftp"), local As String = Folder(db, "in"), fetched As String = Folder(db, "fetched")
            Directory.CreateDirectory(Path.Combine(root, "reports"))
            File.WriteAllText(Path.Combine(local, "r.txt"), "report")
            ' Binding to port 0 lets the system pick a free port. The listener is stopped at once
            ' so the FTP server can bind that port number.
            Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            listener.Start()
            Dim port As Integer = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
            listener.Stop()
            ' pyftpdlib is started as a Python module on loopback, with a user given write access
            ' (-w) and the ftp folder as its root. /usr/bin/python3 is used when it exists, and
            ' otherwise python3 is taken from the path.
            Dim server As Process = Process.Start(New ProcessStartInfo(If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3"), "-m pyftpdlib -i 127.0.0.1 -p " & port & " -w -u crd -P secret -d """ & root & """") With {.UseShellExecute = False, .RedirectStandardError = True})
            Try
                ' Waits for the server by trying to connect, up to 50 tries 200 ms apart (about 10
                ' seconds), and leaves on the first connection that succeeds. If none succeeds,
                ' the tasks below run anyway.
                For n As Integer = 1 To 50
                    Try
                        Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                        End Using
                        Exit For
                    Catch
                        Threading.Thread.Sleep(200)
                    End Try
                Next

                ' Filled into every FTP editor: the address, the port chosen above, the account
                ' and /reports, which exists under the server root.
                Dim login As Action(Of frmTaskFTP) = Sub(task)
                                                         Field(Of TextBox)(task, "FTP server").Text = "127.0.0.1"
                                                         Field(Of NumericUpDown)(task, "Port").Value = port
                                                         Field(Of TextBox)(task, "User name").Text = "crd"
                                                         Field(Of TextBox)(task, "Password").Text = "secret"
                                                         Field(Of TextBox)(task, "Folder on the server").Text = "/reports"
                                                     End Sub
                Dim editors As frmTaskFTP() = {New frmTaskFTPUpload, New frmTaskFTPCreateDirectory, New frmTaskFTPDownload}
                For Each editor As frmTaskFTP In editors
                    Dim task As frmTaskFTP = editor
                    ' Each editor's own window title is used as the task name.
                    Fill(task, task.Text, Sub()
                                              login(task)
                                              ' The TypeOf checks add each editor's own fields:
                                              ' the upload lists r.txt, the create-directory task
                                              ' names "archive", and the download fetches r.txt
                                              ' into the fetched folder.
                                              If TypeOf task Is frmTaskFTPUpload Then Field(Of ListView)(task, "Files to upload").Items.Add(Path.Combine(local, "r.txt"))
                                              If TypeOf task Is frmTaskFTPCreateDirectory Then Field(Of TextBox)(task, "New directory").Text = "archive"
                                              If TypeOf task Is frmTaskFTPDownload Then
                                                  Field(Of TextBox)(task, "File to download").Text = "r.txt"
                                                  Field(Of TextBox)(task, "Save into folder").Text = fetched
                                              End If
                                          End Sub)
                    task.AddTask(Schedule, False)
                Next

                ' The download can find r.txt only because the upload, added first, put it into
                ' /reports.
                Assert.True(New clsMarsTask().ProcessTasks(Schedule))

                Assert.Equal("report", File.ReadAllText(Path.Combine(root, "reports", "r.txt")))
                Assert.True(Directory.Exists(Path.Combine(root, "reports", "archive")))
                Assert.Equal("report", File.ReadAllText(Path.Combine(fetched, "r.txt")))

                ' An upload whose local file is gone fails the task list instead of the program.
                db.Execute("DELETE FROM Tasks")
                ' An upload of a file that was never written, which is the only task left after
                ' the DELETE.
                Dim broken As New frmTaskFTPUpload
                Fill(broken, broken.Text, Sub()
                                              login(broken)
                                              Field(Of ListView)(broken, "Files to upload").Items.Add(Path.Combine(local, "gone.txt"))
                                          End Sub)
                broken.AddTask(Schedule, False)
                Assert.False(New clsMarsTask().ProcessTasks(Schedule))
            Finally
                ' Ends the server process whether the test passed or failed.
                server.Kill()
            End Try
        End Using
    End Sub
    <Fact>
    Public Sub RunScheduleTaskRunsTheAutomationScheduleItNames()
        Using db As New TestDatabase
            Dim made As String = Path.Combine(db.Folder, "made")
            ' Automation 50 ("Cleanup") and its schedule 32 are inserted directly, and a
            ' folder-create task is added under schedule 32, so running that automation creates
            ' the folder.
            db.Execute("INSERT INTO AutomationAttr (AutoID, AutoName, Parent, Owner) VALUES (50, 'Cleanup', 0, 'admin');" &
                "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (32, 0, 0, 50, 1, 'Daily')")
            Dim create As New frmTaskFolderCreate
            Fill(create, "Create", Sub() Field(Of TextBox)(create, "Folder").Text = made)
            create.AddTask(32, False)

            Dim run As New frmTaskRunSchedule
            Fill(run, "Run cleanup", Sub()
                                         ' The test expects choosing "Automation" to fill the
                                         ' Schedule list with "Cleanup". IndexOf gives -1 if it is
                                         ' missing.
                                         Field(Of ComboBox)(run, "Schedule type").Text = "Automation"
                                         Dim schedules As ComboBox = Field(Of ComboBox)(run, "Schedule")
                                         schedules.SelectedIndex = schedules.Items.IndexOf("Cleanup")
                                     End Sub)
            run.AddTask(Schedule, False)

            ' The ID of the chosen automation, 50, is stored in PauseInt of the run-schedule task.
            Assert.Equal(50, CInt(db.Value("SELECT PauseInt FROM Tasks WHERE ScheduleID = 30")))
            Assert.True(New clsMarsTask().ProcessTasks(Schedule))

            Assert.True(Directory.Exists(made))
            ' A ScheduleHistory row with Success 1 for AutoID 50 shows that the run went through
            ' the automation schedule itself.
            Assert.Equal(1, CInt(db.Value("SELECT Success FROM ScheduleHistory WHERE AutoID = 50")))
        End Using
    End Sub
    <Fact>
    Public Sub ProgramTaskStartsTheProgramWithItsParameters()
        Using db As New TestDatabase
            Dim said As String = Path.Combine(db.Folder, "said.txt")
            Dim program As New frmTaskProgram
            Fill(program, "Say", Sub()
                                     Field(Of TextBox)(program, "Program or document").Text = "/bin/sh"
                                     ' sh -c runs the quoted command, which writes "started" into
                                     ' said.txt. The file path is wrapped in single quotes for the
                                     ' shell.
                                     Field(Of TextBox)(program, "Parameters").Text = "-c ""echo started > '" & said & "'"""
                                     Field(Of ComboBox)(program, "Window style").Text = "Hidden"
                                 End Sub)
            program.AddTask(Schedule, False)

            ' The window style is stored by its name.
            Assert.Equal("Hidden", db.Value("SELECT WindowStyle FROM Tasks"))
            Assert.True(New clsMarsTask().ProcessTasks(Schedule))

            ' ProcessTasks does not wait for the program here, so the file is polled up to 50
            ' times, 100 ms apart (about 5 seconds).
            For n As Integer = 1 To 50
                If File.Exists(said) AndAlso File.ReadAllText(said).Length > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal("started", File.ReadAllText(said).Trim)
        End Using
    End Sub
End Class
