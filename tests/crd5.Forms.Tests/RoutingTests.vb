Imports System.Reflection
Imports DevComponents.DotNetBar

''' <summary>
''' The desktop window's bar items (frmWindow.DotNetBarManager1.xml) reach frmWindow's ItemClick:
''' the toolbar by its captions, the context menus by their items' names; on a database holding a
''' folder (10) with a single schedule (20) and a package (40).
''' </summary>
Public Class RoutingTests
    Const Contents As String =
        "INSERT INTO Folders (FolderID, FolderName, Parent) VALUES (10, 'Sales', 0);" &
        "INSERT INTO ReportAttr (ReportID, ReportTitle, Parent, PackID, Dynamic, Bursting, Owner) VALUES (20, 'Invoices', 10, 0, 0, 0, 'admin');" &
        "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (30, 20, 0, 0, 1, 'Daily');" &
        "INSERT INTO PackageAttr (PackID, PackageName, Parent, Owner) VALUES (40, 'Daily Pack', 10, 'admin');" &
        "INSERT INTO ScheduleAttr (ScheduleID, ReportID, PackID, AutoID, Status, Frequency) VALUES (31, 0, 40, 0, 1, 'Daily')"

    Shared Function Member(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim prop As PropertyInfo = owner.GetType.GetProperty(name, flags)
        If prop IsNot Nothing Then Return prop.GetValue(owner)
        Return owner.GetType.GetField(name, flags).GetValue(owner)
    End Function

    ''' <summary>Opens a desktop window on folder 10, selects the listed item with the Tag given
    ''' and clicks the bar item with the name given.</summary>
    Shared Function Click(ByVal itemTag As String, ByVal barItem As String) As crd5.frmWindow
        Dim w As New crd5.frmWindow
        TestDatabase.SetGlobal("oWindow", New crd5.frmWindow() {w})
        TestDatabase.SetGlobal("nWindowCurrent", 0)
        w.Show()
        Dim tree As TreeView = Member(Of TreeView)(w, "tvFolders")
        tree.SelectedNode = Answerer.Nodes(tree.Nodes).First(Function(n) CStr(n.Tag) = "Folder:10")
        Member(Of ListView)(w, "lsvWindow").Items.Cast(Of ListViewItem).First(Function(i) CStr(i.Tag) = itemTag).Selected = True
        Dim item As BaseItem = Member(Of DotNetBarManager)(w, "DotNetBarManager1").GetItem(barItem)
        Member(Of ToolStripItem)(item, "Host").PerformClick()
        Return w
    End Function

    <Fact>
    Public Sub ToolbarDeleteRoutesOnItsCaption()
        Using db As New TestDatabase, answers As New Answerer
            db.Execute(Contents)
            Dim w = Click("Report:20", "tbDelete")

            Assert.Contains("Delete the 'Invoices' schedule?", answers.Shown)
            Assert.Empty(db.Values("SELECT ReportID FROM ReportAttr"))
            w.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenuStatusRoutesOnItsName()
        Using db As New TestDatabase
            db.Execute(Contents)
            Dim w = Click("Package:40", "mPackStatus")

            Assert.Equal(0L, CLng(db.Value("SELECT Status FROM ScheduleAttr WHERE PackID = 40")))
            Assert.Equal(1L, CLng(db.Value("SELECT Status FROM ScheduleAttr WHERE ReportID = 20")))
            w.Close()
        End Using
    End Sub
End Class
