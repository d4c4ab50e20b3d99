' Fills folder trees and list views from the database, builds smart-folder queries, deletes stored
' items and folders with their dependent rows, reads and writes registry values locally or on a
' remote PC, and archives long-disabled schedules. All SQL is concatenated text run through the
' oData field, and many listings add a UserView subquery on gUser for roles other than
' administrator. Node and item Tags follow a "Type:ID" pattern that later calls split with
' GetDelimitedWord. In Details view the folder openers pass their queries to _BuildFolderDetails.
' SQL differs by gConType: "DAT" uses Now() and a quoted 'd', others GetDate(), d and CAST.
Imports crd5.clsMarsData
Imports Microsoft.Win32

Public Class clsMarsUI
    ''' <summary>
    ''' Shared data-access object for every query in the class. _BuildTree, _AddChildren,
    ''' _CreateDeskTop and _OpenWindow replace it with a new clsMarsData before querying; all other
    ''' methods use whichever instance is current at the time.
    ''' </summary>
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal, e.g. it's
    ''' becomes it''s. Used for gUser wherever it is embedded in a query here.
    ''' </summary>
    Private Function _SqlText(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds a folder tree from scratch. It adds a single Desktop root and one child per
    ''' top-level folder (Parent = 0). Through _AddChildren it then adds every nested folder and
    ''' package, plus reports and automation items when AllDetail is True. ShowSmart adds the smart
    ''' folders as further root nodes after Desktop. Top-level folders are not filtered by UserView
    ''' here, while deeper folders are filtered in _AddChildren. Any runtime error shows its
    ''' description in a message box and leaves the tree as far as it was built.
    ''' </summary>
    Public Sub _BuildTree(ByVal oTree As TreeView, Optional ByVal AllDetail As Boolean = False, Optional ByVal ShowSmart As Boolean = True)
        On Error GoTo L0


        oTree.Nodes.Clear()
        oTree.HideSelection = False
        oTree.ShowLines = False
        oTree.ShowRootLines = False

        Dim nodChild As TreeNode
        Dim rsTemp As ADODB.Recordset
        Dim nID As String

        'populate tree
        Dim SQL As String = "SELECT FolderName, FolderID FROM Folders WHERE Parent = 0"

        ' DAT connections order by the name directly; others cast it to VARCHAR(55) first, so the
        ' sort is applied to a string form of the name in which only the first 55 characters take
        ' part.
        If gConType = "DAT" Then
            SQL &= " ORDER BY FolderName"
        Else
            SQL &= " ORDER BY CAST(FolderName AS VARCHAR(55))"
        End If

        '//Add Desktop Node
        Dim nodDeskTop As New TreeNode
        nodDeskTop.Text = "Desktop"
        ' The part after the colon is 0, the Parent value of top-level folders, so splitting this
        ' tag with GetDelimitedWord(Tag, 2, ":") gives 0 in the same way a "Folder:<id>" tag gives
        ' its ID.
        nodDeskTop.Tag = "Desktop:0"
        nodDeskTop.ImageIndex = 0
        oTree.Nodes.Add(nodDeskTop)

        oData = New clsMarsData()
        ' Forward-only cursor: rows are read once, in order, with MoveNext, which is all the loop
        ' below needs.
        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                nID = rsTemp("FolderID").Value

                ' TreeNodeCollection.Add(text) returns the node it created, so the Tag and icons
                ' are set on a node already attached to the tree.
                nodChild = nodDeskTop.Nodes.Add(rsTemp("FolderName").Value)

                nodChild.Tag = "Folder:" & nID
                nodChild.ImageIndex = 1
                nodChild.SelectedImageIndex = 2

                ' Recursion is depth-first: the whole subtree of this folder is loaded before the
                ' next top-level row is read, and this recordset stays open meanwhile, so one
                ' recordset is open per tree level being built.
                _AddChildren(nodChild, AllDetail)

                rsTemp.MoveNext()
            Loop

            rsTemp.Close()
        End If


        '//Add the smart folders

        If ShowSmart Then _AddSmartFolders(oTree, False)


        ' Nodes(0) is the Desktop node, since the collection was cleared and Desktop was added
        ' before any smart folder; expanding it shows the top-level folders.
        oTree.Nodes(0).Expand()

        rsTemp = Nothing

        Exit Sub
' Reached only through On Error; the tree keeps whatever nodes were added before the failure.
L0:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Appends one root node per smart folder, tagged "SmartFolder:&lt;SmartID&gt;" and ordered by
    ''' SmartName; for roles other than administrator only smart folders listed in UserView for
    ''' gUser appear. ClearAll empties the tree first, which _RefreshView uses for its separate
    ''' smart-folder tree, while _BuildTree passes False so they follow Desktop. The method then
    ''' seeds SystemFolders when that table has no rows; it adds no system-folder nodes itself,
    ''' which is the job of _AddSystemFolders.
    ''' </summary>
    Public Sub _AddSmartFolders(ByVal oTree As TreeView, ByVal ClearAll As Boolean)
        Dim nodChild As TreeNode
        Dim rs As New ADODB.Recordset
        Dim sWh As String
        Dim SQL As String

        If ClearAll = True Then oTree.Nodes.Clear()

        SQL = "SELECT * FROM SmartFolders"

        If gRole.ToLower <> "administrator" Then
            sWh = " WHERE SmartID IN (SELECT SmartID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"
            SQL &= sWh
        End If

        SQL &= " ORDER BY SmartName"

        ' Runs on the oData instance the caller left in place; no new clsMarsData is created here.
        rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rs Is Nothing = False And rs.EOF = False Then
            Do While rs.EOF = False
                nodChild = New TreeNode
                nodChild.Text = rs("smartname").Value
                nodChild.Tag = "SmartFolder:" & rs("smartid").Value
                nodChild.SelectedImageIndex = 5
                nodChild.ImageIndex = 5

                oTree.Nodes.Add(nodChild)
                rs.MoveNext()
            Loop
        End If

        rs.Close()

        ' The seed block runs only while SystemFolders is completely empty; once any row exists
        ' nothing below executes, so changes to these seed texts do not reach tables already
        ' filled. The names seeded here are the ones _ViewSystemFolder matches by lowercase text.
        rs = oData._GetData("SELECT * FROM SystemFolders", ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rs.EOF = True Then
            Dim sCols As String
            Dim sVals As String

            ' Every seed row fills the same three columns: a fixed ID from 1 to 4, a display name
            ' and the stored query text as a string literal.
            sCols = "FolderID,FolderName,FolderSQL"

            '\\Add Packages Due SQL
            sVals = "1,'Packages Due','SELECT * FROM PackageAttr INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE ScheduleAttr.NextRun <= Now() AND Status =1'"

            SQL = "INSERT INTO SystemFolders (" & sCols & _
            ") VALUES (" & sVals & ")"

            oData._WriteData(SQL, False, False)

            '\\Add Single Schedules Due SQL
            sVals = "2,'Single Schedules Due','SELECT * FROM ReportAttr INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID WHERE ScheduleAttr.NextRun <= Now() AND Status =1'"

            SQL = "INSERT INTO SystemFolders (" & sCols & _
            ") VALUES (" & sVals & ")"

            oData._WriteData(SQL, False, False)

            '\\Add Todays Failed Packages
            SQL = "SELECT * FROM (PackageAttr INNER JOIN ScheduleHistory ON PackageAttr.PackID = ScheduleHistory.PackID) INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE Success =0 AND (Year(entrydate) & '-' & month(entrydate) & '-' & day(entrydate)) = Year(Now()) & '-' & month(now()) & '-' & day(now())"

            ' This stored query contains quoted '-' separators, so it goes through SQLPrepare
            ' before being wrapped in quotes; the first two seed queries contain no quote
            ' characters and are embedded as they are. The query compares year-month-day strings
            ' built from EntryDate and from Now(), so it matches history rows written on the
            ' current calendar day.
            sVals = "3,'Todays Failed Packages','" & SQLPrepare(SQL) & "'"

            SQL = "INSERT INTO SystemFolders (" & sCols & _
            ") VALUES (" & sVals & ")"

            oData._WriteData(SQL, False, False)

            '\\Add Todays Failed Single Schedules
            SQL = "SELECT * FROM (ReportAttr INNER JOIN ScheduleHistory ON ReportAttr.ReportID = ScheduleHistory.ReportID) INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID WHERE Success =0 AND (Year(entrydate) & '-' & month(entrydate) & '-' & day(entrydate)) = Year(Now()) & '-' & month(now()) & '-' & day(now())"

            sVals = "4,'Todays Failed Single Schedules','" & SQLPrepare(SQL) & "'"

            SQL = "INSERT INTO SystemFolders (" & sCols & _
            ") VALUES (" & sVals & ")"

            oData._WriteData(SQL, False, False)

        End If

        rs.Close()
    End Sub

    ''' <summary>
    ''' Clears the tree and adds one root node per SystemFolders row, tagged
    ''' "SystemFolder:&lt;FolderID&gt;" with image 11 for both states, in the order the database
    ''' returns them. The rows normally come from the seed insert in _AddSmartFolders, and no
    ''' UserView filter applies.
    ''' </summary>
    Public Sub _AddSystemFolders(ByVal oTree As TreeView)
        oTree.Nodes.Clear()

        Dim rs As ADODB.Recordset
        Dim nodChild As TreeNode

        rs = oData._GetData("SELECT * FROM SystemFolders", ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While rs.EOF = False

            nodChild = New TreeNode

            With nodChild
                .Text = rs("foldername").Value
                .Tag = "SystemFolder:" & rs("folderid").Value
                .SelectedImageIndex = 11
                .ImageIndex = 11
            End With

            oTree.Nodes.Add(nodChild)

            rs.MoveNext()
        Loop

        rs.Close()
    End Sub

    ''' <summary>
    ''' Fills a node's children using the numeric part of its Tag as the Parent key, e.g.
    ''' "Folder:12" gives 12 and "Desktop:0" gives 0. Subfolders come first and are recursed into at
    ''' once, then packages, then, when AllDetail is True, reports and automation items. Folders and
    ''' packages are filtered by UserView for roles other than administrator; reports and automation
    ''' items are not. A Tag whose second part is not numeric makes CInt raise, and with no handler
    ''' here the error reaches the caller.
    ''' </summary>
    Public Sub _AddChildren(ByVal oParent As TreeNode, Optional ByVal AllDetail As Boolean = False)
        Dim sTag As String
        Dim nParent As Integer
        Dim nodChild As TreeNode
        Dim rsTemp As ADODB.Recordset
        Dim nID, nReportID As String

        sTag = oParent.Tag

        nParent = CInt(GetDelimitedWord(sTag, 2, ":"))

        Dim SQL As String = "SELECT FolderName, FolderID FROM Folders WHERE Parent = " & nParent

        ' Limits subfolders to the FolderIDs granted to gUser in UserView.
        If gRole.ToLower <> "administrator" Then
            Dim sWh As String

            sWh = " AND FolderID IN (SELECT FolderID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

            SQL &= sWh
        End If

        ' Only DAT connections get an ORDER BY here; other connection types list subfolders in
        ' whatever order the database returns.
        If gConType = "DAT" Then SQL &= " ORDER BY FolderName"

        ' A new data object is created on every call, including each recursive one, replacing the
        ' field the caller was using.
        oData = New clsMarsData()

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                nID = rsTemp("FolderID").Value

                nodChild = oParent.Nodes.Add(rsTemp("FolderName").Value)

                nodChild.Tag = "Folder:" & nID
                nodChild.ImageIndex = 1
                nodChild.SelectedImageIndex = 2

                ' Depth-first recursion as in _BuildTree; it stops at folders that have no
                ' subfolder rows.
                _AddChildren(nodChild, AllDetail)

                rsTemp.MoveNext()
            Loop

            rsTemp.Close()
        End If


        ' The inner join with ScheduleAttr means a package only appears when it has a schedule
        ' row; the Status tested below comes from that join.
        SQL = "SELECT PackageAttr.PackID, PackageName, Status FROM PackageAttr INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE Parent = " & nParent

        If gRole.ToLower <> "administrator" Then
            Dim sWh As String

            sWh = " AND PackageAttr.PackID IN (SELECT PackID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

            SQL &= sWh
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                nID = rsTemp("PackID").Value
                nodChild = oParent.Nodes.Add(rsTemp("PackageName").Value)
                nodChild.Tag = "Package:" & nID

                ' Status 1 is the enabled state: the enabled pair is 3/4 (normal/selected) and any
                ' other value gets 9/10.
                If rsTemp("status").Value = 1 Then
                    nodChild.ImageIndex = 3
                    nodChild.SelectedImageIndex = 4
                Else
                    nodChild.ImageIndex = 9
                    nodChild.SelectedImageIndex = 10
                End If

                rsTemp.MoveNext()
            Loop

            rsTemp.Close()
        End If

        ' Reports and automation items are leaves: no _AddChildren call is made for them, and each
        ' uses one image for both selected and unselected states.
        If AllDetail = True Then
            SQL = "SELECT ReportID, ReportTitle FROM ReportAttr WHERE Parent = " & nParent

            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsTemp Is Nothing = False Then
                Do While rsTemp.EOF = False
                    nReportID = rsTemp("ReportID").Value
                    nodChild = oParent.Nodes.Add(rsTemp("ReportTitle").Value)
                    nodChild.Tag = "Report:" & nReportID

                    nodChild.ImageIndex = 6
                    nodChild.SelectedImageIndex = 6

                    rsTemp.MoveNext()
                Loop

                rsTemp.Close()
            End If

            SQL = "SELECT AutoID, AutoName FROM AutomationAttr WHERE Parent = " & nParent

            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsTemp Is Nothing = False Then
                Do While rsTemp.EOF = False
                    nID = rsTemp("AutoID").Value

                    nodChild = oParent.Nodes.Add(rsTemp("autoname").Value)

                    nodChild.Tag = "Automation:" & nID

                    nodChild.ImageIndex = 7
                    nodChild.SelectedImageIndex = 7

                    rsTemp.MoveNext()
                Loop

                rsTemp.Close()
            End If
        End If

        rsTemp = Nothing
    End Sub

    ''' <summary>
    ''' Opens one of the system folders by its FolderID. The FolderName found sets the window
    ''' caption and chooses a hard-coded query, whose [CurrentDate] and [d] tokens are then replaced
    ''' to suit gConType. A caption containing "package" marks the result as packages, anything else
    ''' as single schedules. In Details view the query goes to _BuildFolderDetails and the method
    ''' returns; otherwise oList is cleared and filled with icon items. Errors jump to L0, which
    ''' resets the progress bar.
    ''' </summary>
    Public Sub _ViewSystemFolder(ByVal nID As Integer, ByVal oList As ListView)
        On Error GoTo L0
        Dim oRes As New clsMarsUI
        Dim nNoDel, nReportID, nPackID, nAutoID, i As Integer
        Dim sWindowStyle, sCaption As String
        Dim rsTemp As ADODB.Recordset
        Dim sSQL As String

        ' Read through a separate clsMarsUI instance; "LargeIcon" applies when the value is
        ' missing, and the string compared with "Details" below is what _SetViewStyle saves from
        ' View.ToString.
        sWindowStyle = oRes._ReadRegistry(Registry.LocalMachine, _
        sKey, "WindowViewStyle", "LargeIcon")

        sCaption = ""

        'find out which system folder is being opened
        nPackID = 0
        nReportID = 0
        nAutoID = 0
        nNoDel = 0

        rsTemp = oData._GetData("SELECT * FROM SystemFolders WHERE FolderID = " & nID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            If rsTemp.EOF = False Then
                oWindow(nWindowCurrent).Text = rsTemp("foldername").Value

                ' The query is chosen from the folder name, not from the FolderSQL column stored
                ' with the row; only these four names produce a query.
                Select Case rsTemp("foldername").Value.ToLower
                    Case "packages due"
                        sSQL = "SELECT * FROM PackageAttr INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE Status = 1 AND DATEDIFF([d], [CurrentDate], NextRun) <=0"
                    Case "single schedules due"
                        sSQL = "SELECT * FROM ReportAttr INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID WHERE Status = 1 AND DATEDIFF([d], [CurrentDate],NextRun) <= 0"
                    Case "todays failed packages"
                        sSQL = "SELECT * FROM (PackageAttr INNER JOIN ScheduleHistory ON PackageAttr.PackID = ScheduleHistory.PackID) INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE Success =0 AND DATEDIFF([d], [CurrentDate],EntryDate) = 0"
                    Case "todays failed single schedules"
                        sSQL = "SELECT * FROM (ReportAttr INNER JOIN ScheduleHistory ON ReportAttr.ReportID = ScheduleHistory.ReportID) INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID WHERE Success =0 AND DATEDIFF([d], [CurrentDate],EntryDate) = 0"
                End Select

                ' Tokens are filled per connection type: DAT turns DATEDIFF([d], [CurrentDate],
                ' NextRun) into DATEDIFF('d', Now(), NextRun), other types into DATEDIFF(d,
                ' GetDate(), NextRun). A result of 0 or less means NextRun falls today or earlier,
                ' which is how "due" is tested; the failed-today queries require exactly 0 days
                ' between now and EntryDate.
                If gConType = "DAT" Then
                    sSQL = sSQL.Replace("[CurrentDate]", "Now()").Replace("[d]", "'d'")
                Else
                    sSQL = sSQL.Replace("[CurrentDate]", "GetDate()").Replace("[d]", "d")
                End If

            End If

            rsTemp.Close()
        End If

        Dim sWhat As String

        'determine if System folder currently open is showing single or package subreports
        If oWindow(nWindowCurrent).Text.ToLower.IndexOf("package") > -1 Then
            ' "Packages Due" and "Todays Failed Packages" contain "package" and take this branch;
            ' the two single-schedule captions do not and fall to "single".
            sWhat = "package"
        Else
            sWhat = "single"
        End If

        _BusyProgress(10, "Generating queries for action...")

        ' _BuildFolderDetails gets both SmartFolder and SysFolder as True, which suppresses its
        ' subfolder listing and makes it use the passed query for this kind. It finishes by
        ' resetting the progress bar, so the early Return still leaves the status line at "Ready".
        If sWindowStyle = "Details" Then
            If sWhat = "single" Then
                _BuildFolderDetails(0, oWindow(nWindowCurrent), sSQL, , , , True, True)
            Else
                _BuildFolderDetails(0, oWindow(nWindowCurrent), , sSQL, , , True, True)
            End If
            Return
        End If

        oList.Items.Clear()


        rsTemp = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then

            'get the field index of the reportid
            For I = 0 To rsTemp.Fields.Count - 1
                ' Column positions are found by substring, so any column whose name contains
                ' "reportid" matches and, when several do, the last one wins; a column that is
                ' never found leaves its index at 0. The ElseIf chain gives each column to at most
                ' one index, tested in the order reportid, packid, autoid, eventid.
                If rsTemp.Fields(I).Name.ToLower.IndexOf("reportid") > -1 Then
                    nReportID = I
                ElseIf rsTemp.Fields(I).Name.ToLower.IndexOf("packid") > -1 Then
                    nPackID = I
                ElseIf rsTemp.Fields(I).Name.ToLower.IndexOf("autoid") > -1 Then
                    nAutoID = I
                ElseIf rsTemp.Fields(I).Name.ToLower.IndexOf("eventid") > -1 Then
                    nNoDel = I
                End If
            Next

            Dim lsv As ListViewItem
            Do While rsTemp.EOF = False

                ' Progress is set to 90 on every row; the DoEvents inside _BusyProgress lets the
                ' window repaint while the loop runs.
                _BusyProgress(90, "Adding items to smart folder...")
                If sWhat = "single" Then
                    lsv = New ListViewItem

                    ' Icon 1 marks an enabled single schedule and 3 a disabled one, the same pair
                    ' _BuildFolderDetails uses for plain reports.
                    lsv.Text = rsTemp("reporttitle").Value
                    lsv.Tag = "Report:" & rsTemp.Fields(nReportID).Value

                    If rsTemp("status").Value = 1 Then
                        lsv.ImageIndex = 1
                    Else
                        lsv.ImageIndex = 3
                    End If
                Else
                    lsv = New ListViewItem

                    lsv.Text = rsTemp("packagename").Value
                    lsv.Tag = "Package:" & rsTemp.Fields(nPackID).Value

                    If rsTemp("status").Value = 1 Then
                        lsv.ImageIndex = 2
                    Else
                        lsv.ImageIndex = 4
                    End If
                End If


                If lsv Is Nothing = False Then oList.Items.Add(lsv)
                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If

        _BusyProgress(100, "Closing...", True)
' L0 is reached both by an error and by normal flow falling through after the call above, so the
' progress bar ends reset to "Ready" on either path.
L0:
        _BusyProgress(100, "Closing...", True)
    End Sub
    ''' <summary>
    ''' Opens a smart folder. Its SmartName becomes the window caption, and _SmartQueryBuilder
    ''' supplies four queries in the fixed order report, package, automation, event. In Details view
    ''' all four go to _BuildFolderDetails with SmartFolder True, and the method returns. Otherwise
    ''' each non-empty query is run, and its rows become list items whose text, tag and icon depend
    ''' on the query's position. Errors jump to L0, which resets the progress bar.
    ''' </summary>
    Public Sub _OpenSmartFolder(ByVal nID As Integer, ByVal oList As ListView)
        On Error GoTo L0
        Dim lsv As ListViewItem
        Dim oRes As New clsMarsUI
        Dim nNoDel, nReportID, nPackID, nAutoID, nField As Integer
        Dim sWindowStyle, sCaption As String
        Dim sSQL() As String
        Dim rsTemp As ADODB.Recordset

        sWindowStyle = oRes._ReadRegistry(Registry.LocalMachine, _
        sKey, "WindowViewStyle", "LargeIcon")

        sCaption = ""

        'find out which smart folder is being opened
        nPackID = 0
        nReportID = 0
        nAutoID = 0
        nNoDel = 0

        rsTemp = oData._GetData("SELECT * FROM SmartFolders WHERE SmartID =" & nID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            If rsTemp.EOF = False Then
                oWindow(nWindowCurrent).Text = rsTemp("smartname").Value
            End If

            rsTemp.Close()
        End If

        _BusyProgress(10, "Generating queries for action...")

        ' sSQL(0) to sSQL(3) hold the report, package, automation and event queries; a slot is
        ' empty when no criterion applied to that kind.
        sSQL = _SmartQueryBuilder(nID)

        If sWindowStyle = "Details" Then
            _BuildFolderDetails(0, oWindow(nWindowCurrent), sSQL(0), sSQL(1), sSQL(2), sSQL(3), True, False)
            Return
        End If

        oList.Items.Clear()

        Dim i As Integer = 0


        ' The counter i advances for every slot, including skipped empty ones, so the Select Case
        ' below always matches the kind of query that produced the rows.
        For Each s As String In sSQL
            If s.Length > 0 Then
                _BusyProgress(65, "Retrieving query data...")
                rsTemp = oData._GetData(s, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If rsTemp Is Nothing = False Then

                    'get the field index of the reportid
                    For nField = 0 To rsTemp.Fields.Count - 1
                        ' Column positions are located again for each result set with the same
                        ' substring rules as _ViewSystemFolder; the last matching column wins.
                        If rsTemp.Fields(nField).Name.ToLower.IndexOf("reportid") > -1 Then
                            nReportID = nField
                        ElseIf rsTemp.Fields(nField).Name.ToLower.IndexOf("packid") > -1 Then
                            nPackID = nField
                        ElseIf rsTemp.Fields(nField).Name.ToLower.IndexOf("autoid") > -1 Then
                            nAutoID = nField
                        ElseIf rsTemp.Fields(nField).Name.ToLower.IndexOf("eventid") > -1 Then
                            nNoDel = nField
                        End If
                    Next

                    Do While rsTemp.EOF = False

                        _BusyProgress(90, "Adding items to smart folder...")


                        ' Case 0 reads reporttitle, 1 packagename, 2 autoname and 3 eventname, so
                        ' each query must return the name column for its kind. Icons follow the
                        ' enabled/disabled pairs 1/3, 2/4, 5/6 and 9/10.
                        Select Case i
                            Case 0
                                lsv = New ListViewItem

                                lsv.Text = rsTemp("reporttitle").Value
                                lsv.Tag = "Report:" & rsTemp.Fields(nReportID).Value

                                If rsTemp("status").Value = 1 Then
                                    lsv.ImageIndex = 1
                                Else
                                    lsv.ImageIndex = 3
                                End If
                            Case 1
                                lsv = New ListViewItem

                                lsv.Text = rsTemp("packagename").Value
                                lsv.Tag = "Package:" & rsTemp.Fields(nPackID).Value

                                If rsTemp("status").Value = 1 Then
                                    lsv.ImageIndex = 2
                                Else
                                    lsv.ImageIndex = 4
                                End If
                            Case 2
                                lsv = New ListViewItem

                                lsv.Text = rsTemp("autoname").Value
                                lsv.Tag = "Automation:" & rsTemp.Fields(nAutoID).Value

                                If rsTemp("status").Value = 1 Then
                                    lsv.ImageIndex = 5
                                Else
                                    lsv.ImageIndex = 6
                                End If
                            Case 3
                                lsv = New ListViewItem

                                lsv.Text = rsTemp("eventname").Value
                                ' Event items here are tagged with the bare EventID value, without
                                ' the "Event:" prefix that _CreateDeskTop and _BuildFolderDetails
                                ' use.
                                lsv.Tag = rsTemp("eventid").Value

                                If rsTemp("status").Value = 1 Then
                                    lsv.ImageIndex = 9
                                Else
                                    lsv.ImageIndex = 10
                                End If

                        End Select


                        If lsv Is Nothing = False Then oList.Items.Add(lsv)
                        rsTemp.MoveNext()
                    Loop
                    rsTemp.Close()
                End If
            End If

            i += 1
        Next

        _BusyProgress(100, "Closing...", True)
L0:
        _BusyProgress(100, "Closing...", True)
    End Sub


    ''' <summary>
    ''' Turns a smart folder's stored criteria into four SELECT statements for reports, packages,
    ''' automation and events. Each SmartFolderAttr row gives a column name and a criteria fragment,
    ''' an operator and value, appended after the column. Every criterion goes into the report
    ''' query, while the other three keep only the columns listed for them. Each query's clauses are
    ''' joined by AND when SmartType is "All", by OR otherwise, wrapped in parentheses and, for
    ''' roles other than administrator, restricted through UserView. A query with no applicable
    ''' clause is left as an empty string.
    ''' </summary>
    Public Function _SmartQueryBuilder(ByVal SmartID As Integer) As String()
        Dim i As Integer
        Dim rsTemp, rsCrit As ADODB.Recordset
        Dim sWhat As String
        Dim sWhere() As String
        Dim sTgtCols() As String
        Dim sRows() As String
        Dim sResult() As String
        Dim sWhatTable As String

        ' Four slots: 0 report, 1 package, 2 automation, 3 event; _OpenSmartFolder and
        ' _BuildFolderDetails rely on this order.
        ReDim sResult(3)

        Dim b As Integer = 0


        sWhat = "SELECT * FROM SmartFolders WHERE SmartID =" & SmartID

        rsTemp = oData._GetData(sWhat, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' When the smart folder row or its criteria rows are missing, sTgtCols stays Nothing and
        ' the GetUpperBound call below raises an error that this function does not catch, so it
        ' reaches the caller.
        If rsTemp Is Nothing = False And rsTemp.EOF = False Then
            i = 0
            Dim SmarID As Integer = rsTemp("smartid").Value
            sWhatTable = rsTemp("smarttype").Value

            sWhat = "SELECT * FROM SmartFolderAttr WHERE SmartID = " & SmarID

            rsCrit = oData._GetData(sWhat, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsCrit Is Nothing = False Then
                Do While rsCrit.EOF = False
                    ' The two arrays grow together, one slot per criteria row, so sTgtCols(i) and
                    ' sRows(i) always describe the same criterion.
                    ReDim Preserve sTgtCols(i)
                    ReDim Preserve sRows(i)

                    sTgtCols(i) = rsCrit("smartcolumn").Value
                    sRows(i) = rsCrit("smartcriteria").Value

                    rsCrit.MoveNext()
                    i += 1
                Loop
            End If
            rsCrit.Close()
        End If

        rsTemp.Close()

        Dim sReport(), sPackage(), sAuto() As String
        ' Builds the report clauses, one for every criterion. Status has its quotes stripped so a
        ' numeric comparison results, e.g. "= '1'" gives "Status = 1"; schedulename is mapped to
        ' ReportTitle; any other column is used by its own name, e.g. Description with "LIKE
        ' '%sales%'" gives "Description LIKE '%sales%'".
        For i = 0 To sTgtCols.GetUpperBound(0)
            ReDim Preserve sWhere(i)

            Select Case sTgtCols(i).ToLower
                Case "status"
                    sWhere(i) = sTgtCols(i) & " " & sRows(i).Replace("'", String.Empty)
                Case "schedulename"
                    ' Any criteria text containing "empty" is treated as an emptiness test:
                    ' exactly "is empty" after trimming and lowering gives a NULL-or-empty check,
                    ' and anything else containing the word, such as "is not empty", gives the NOT
                    ' NULL and non-empty check.
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sWhere(i) = "ReportTitle " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sWhere(i) = "(ReportTitle IS NULL OR ReportTitle LIKE '')"
                        Else
                            sWhere(i) = "ReportTitle IS NOT NULL AND ReportTitle NOT LIKE ''"
                        End If
                    End If
                Case Else
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sWhere(i) = sTgtCols(i) & " " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sWhere(i) = "(" & sTgtCols(i) & " IS NULL OR " & sTgtCols(i) & " LIKE '')"
                        Else
                            sWhere(i) = sTgtCols(i) & " IS NOT NULL AND " & sTgtCols(i) & " NOT LIKE ''"
                        End If
                    End If
            End Select
        Next

        'packages portion
        For i = 0 To sTgtCols.GetUpperBound(0)
            ' Clauses for the package query, slot 1: only the listed schedule, destination,
            ' description and keyword columns, schedulename mapped to PackageName, and status.
            ' Criteria on any other column are left out of this query, so they do not narrow
            ' packages. b counts the clauses kept.
            Select Case sTgtCols(i).ToLower
                Case "frequency", "startdate", "enddate", "nextrun", "starttime", _
                "destinationtype", "sendto", "cc", "bcc", "subject", "message", _
                "printername", "ftpserver", "ftpusername", "description", "keyword"
                    ReDim Preserve sReport(b)
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sReport(b) = sTgtCols(i) & " " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sReport(b) = "(" & sTgtCols(i) & " IS NULL OR " & sTgtCols(i) & " LIKE '')"
                        Else
                            sReport(b) = sTgtCols(i) & " IS NOT NULL AND " & sTgtCols(i) & " NOT LIKE ''"
                        End If
                    End If
                    b += 1
                Case "schedulename"
                    ReDim Preserve sReport(b)
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sReport(b) = "PackageName " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sReport(b) = "(PackageName IS NULL OR PackageName LIKE '')"
                        Else
                            sReport(b) = "PackageName IS NOT NULL AND PackageName NOT LIKE ''"
                        End If
                    End If
                    b += 1
                Case "status"
                    ReDim Preserve sReport(b)
                    sReport(b) = sTgtCols(i) & " " & sRows(i).Replace("'", String.Empty)
                    b += 1

            End Select
        Next

        'automation portion
        b = 0
        ' Clauses for the automation query, slot 2: a shorter list of schedule columns plus
        ' description and keyword, with schedulename mapped to AutoName. b was reset so this array
        ' also starts at index 0.
        For i = 0 To sTgtCols.GetUpperBound(0)
            Select Case sTgtCols(i).ToLower
                Case "frequency", "startdate", "enddate", "nextrun", "starttime", _
                "description", "keyword"
                    ReDim Preserve sPackage(b)
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sPackage(b) = sTgtCols(i) & " " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sPackage(b) = "(" & sTgtCols(i) & " IS NULL OR " & sTgtCols(i) & " LIKE '')"
                        Else
                            sPackage(b) = sTgtCols(i) & " IS NOT NULL AND " & sTgtCols(i) & " NOT LIKE ''"
                        End If
                    End If
                    b += 1
                Case "schedulename"
                    ReDim Preserve sPackage(b)
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sPackage(b) = "AutoName " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sPackage(b) = "(AutoName IS NULL OR AutoName LIKE '')"
                        Else
                            sPackage(b) = "AutoName IS NOT NULL AND AutoName NOT LIKE ''"
                        End If
                    End If
                    b += 1
                Case "status"
                    ReDim Preserve sPackage(b)
                    sPackage(b) = sTgtCols(i) & " " & sRows(i).Replace("'", String.Empty)
                    b += 1
            End Select
        Next

        b = 0
        ' Clauses for the event query, slot 3: only description, keyword, schedulename mapped to
        ' EventName, and status.
        For i = 0 To sTgtCols.GetUpperBound(0)
            Select Case sTgtCols(i).ToLower
                Case "description", "keyword"
                    ReDim Preserve sAuto(b)
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sAuto(b) = sTgtCols(i) & " " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sAuto(b) = "(" & sTgtCols(i) & " IS NULL OR " & sTgtCols(i) & " LIKE '')"
                        Else
                            sAuto(b) = sTgtCols(i) & " IS NOT NULL AND " & sTgtCols(i) & " NOT LIKE ''"
                        End If
                    End If
                    b += 1
                Case "schedulename"
                    ReDim Preserve sAuto(b)
                    If sRows(i).ToLower.IndexOf("empty") = -1 Then
                        sAuto(b) = "EventName " & sRows(i)
                    Else
                        If sRows(i).ToLower.Trim = "is empty" Then
                            sAuto(b) = "(EventName IS NULL OR EventName LIKE '')"
                        Else
                            sAuto(b) = "EventName IS NOT NULL AND EventName NOT LIKE ''"
                        End If
                    End If
                    b += 1
                Case "status"
                    ReDim Preserve sAuto(b)
                    sAuto(b) = sTgtCols(i) & " " & sRows(i).Replace("'", String.Empty)
                    b += 1
            End Select
        Next

        ' The SmartType comparison is case-sensitive; only the exact value "All" gives AND, every
        ' other value gives OR. From here on sWhatTable holds the connector text.
        If sWhatTable = "All" Then
            sWhatTable = " AND "
        Else
            sWhatTable = " OR "
        End If

        ' sLib starts as Nothing; the & operator treats Nothing as an empty string, so the first
        ' append works.
        Dim sLib As String

        Try
            ' The connector is placed after every clause except the last, e.g. clauses A, B and C
            ' with OR give "A OR B OR C".
            For i = 0 To sWhere.GetUpperBound(0)

                If i < sWhere.GetUpperBound(0) Then
                    sLib &= sWhere(i) & sWhatTable
                Else
                    sLib &= sWhere(i)
                End If
            Next

            ' The parentheses keep OR-joined criteria together, so the UserView condition appended
            ' next applies to the whole set and not only to the last criterion, e.g. "(Status = 1
            ' OR Frequency = 'Daily') AND ReportAttr.ReportID IN (...)".
            sResult(0) = "SELECT * FROM ReportAttr INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID WHERE (" & sLib & ")"

            If gRole.ToLower <> "administrator" Then
                Dim sReps As String

                sReps = " AND ReportAttr.ReportID IN (SELECT ReportID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                sResult(0) &= sReps
            End If
        Catch : sResult(0) = String.Empty : End Try

        sLib = String.Empty
        Try
            ' When no criterion applied to packages, sReport is Nothing, GetUpperBound raises, and
            ' the Catch leaves slot 1 empty, which _OpenSmartFolder then skips.
            For i = 0 To sReport.GetUpperBound(0)

                If i < sReport.GetUpperBound(0) Then
                    sLib &= sReport(i) & sWhatTable
                Else
                    sLib &= sReport(i)
                End If
            Next

            sResult(1) = "SELECT * FROM PackageAttr INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE (" & sLib & ")"

            If gRole.ToLower <> "administrator" Then
                Dim sReps As String

                sReps = " AND PackageAttr.PackID IN (SELECT PackID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                sResult(1) &= sReps
            End If
        Catch : sResult(1) = String.Empty : End Try

        sLib = String.Empty
        Try
            For i = 0 To sPackage.GetUpperBound(0)

                If i < sPackage.GetUpperBound(0) Then
                    sLib &= sPackage(i) & sWhatTable
                Else
                    sLib &= sPackage(i)
                End If
            Next

            sResult(2) = "SELECT * FROM AutomationAttr INNER JOIN ScheduleAttr ON AutomationAttr.AutoID = ScheduleAttr.AutoID WHERE (" & sLib & ")"

            If gRole.ToLower <> "administrator" Then
                Dim sReps As String

                sReps = " AND AutomationAttr.AutoID IN (SELECT AutoID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                sResult(2) &= sReps
            End If
        Catch : sResult(2) = String.Empty : End Try


        sLib = String.Empty
        Try
            For i = 0 To sAuto.GetUpperBound(0)

                If i < sAuto.GetUpperBound(0) Then
                    sLib &= sAuto(i) & sWhatTable
                Else
                    sLib &= sAuto(i)
                End If
            Next

            ' The event query reads EventAttr alone, without joining ScheduleAttr, so its Status
            ' and other columns come from EventAttr.
            sResult(3) = "SELECT * FROM EventAttr WHERE (" & sLib & ")"

            If gRole.ToLower <> "administrator" Then
                Dim sReps As String

                sReps = " AND EventAttr.EventID IN (SELECT EventID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                sResult(3) &= sReps
            End If
        Catch : sResult(3) = String.Empty : End Try

        Return sResult
    End Function
    ''' <summary>
    ''' Lists the reports of the package whose ID is in the node's Tag, joining ReportAttr with
    ''' PackagedReportAttr. Each item is tagged "Packed Report:&lt;ReportID&gt;" from the first
    ''' selected column, and its icon is 1 when Status is 1 and 3 otherwise.
    ''' </summary>
    Public Sub _OpenPackage(ByVal oParent As System.Windows.Forms.TreeNode, ByVal olist As ListView)
        Dim nParent As Integer
        Dim lsvitem As ListViewItem
        Dim rsTemp As ADODB.Recordset

        nParent = CInt(GetDelimitedWord(oParent.Tag, 2, ":"))

        olist.Items.Clear()

        Dim SQL As String = "SELECT R.ReportID, ReportTitle, Status " & _
        "FROM ReportAttr R INNER JOIN PackagedReportAttr P ON R.ReportID = P.ReportID WHERE R.PackID = " & nParent

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                ' The image index given to Add is only a starting value; the status test below
                ' sets the final one.
                lsvitem = olist.Items.Add(rsTemp("ReportTitle").Value, 1)
                lsvitem.Tag = "Packed Report:" & rsTemp.Fields(0).Value

                If rsTemp("status").Value = 1 Then
                    lsvitem.ImageIndex = 1
                Else
                    lsvitem.ImageIndex = 3
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the icon view for the folder in oParent's Tag. Subfolders are always listed, with no
    ''' UserView filter; reports, packages and automation items only when the ID is above 0; events
    ''' always, filtered by UserView for roles other than administrator. Disabled items are drawn in
    ''' DimGray. Reports take their icon from the Dynamic and Bursting flags as well as their
    ''' schedule status.
    ''' </summary>
    Public Sub _CreateDeskTop(ByVal oParent As TreeNode, ByVal oList As ListView)
        Dim nParent As Integer
        Dim lsvAdd As ListViewItem
        Dim rsTemp As ADODB.Recordset
        Dim SQL As String
        Dim sWhere As String

        'Get the ID of the current folder 
        nParent = CInt(GetDelimitedWord(oParent.Tag, 2, ":"))

        oList.Items.Clear()

        SQL = "SELECT FolderID, FolderName FROM Folders WHERE Parent = " & nParent

        oData = New clsMarsData

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("FolderName").Value, 0)
                lsvAdd.Tag = "Folder:" & rsTemp("FolderID").Value
                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If

        ' The Desktop node's tag "Desktop:0" gives 0, so at the top level only folders and events
        ' are listed.
        If nParent > 0 Then
            'reports
            SQL = "SELECT ReportAttr.ReportID, ReportAttr.ReportTitle, ScheduleAttr.Status, ReportAttr.Dynamic, ReportAttr.Bursting FROM ReportAttr INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID WHERE Parent=" & nParent


            If gRole.ToLower <> "administrator" Then
                sWhere = " AND ReportAttr.ReportID IN (SELECT ReportID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                SQL &= sWhere
            End If

            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
            Console.WriteLine(SQL)
            If rsTemp Is Nothing = False Then
                Dim oState As Integer

                Do While rsTemp.EOF = False
                    lsvAdd = oList.Items.Add(rsTemp("ReportTitle").Value, 1)
                    lsvAdd.Tag = "Report:" & rsTemp("ReportID").Value

                    ' Fields(2) is ScheduleAttr.Status by its place in the SELECT list; IsNull is
                    ' given 1 as the fallback, so a report with no status value is drawn with the
                    ' enabled icons and normal colour.
                    oState = IsNull(rsTemp.Fields(2).Value, 1)

                    Dim nDynamic As Integer
                    Dim nBursting As Integer

                    Try
                        ' A value that cannot be converted to Integer, including an empty string,
                        ' raises an error here, which is caught and leaves nDynamic at 0.
                        nDynamic = CType(IsNull(rsTemp("dynamic").Value, ""), Integer)
                    Catch ex As Exception
                        nDynamic = 0
                    End Try

                    Try
                        nBursting = CType(IsNull(rsTemp("bursting").Value, 0), Integer)
                    Catch ex As Exception
                        ' Unlike the Dynamic conversion above, a failure here shows the exception
                        ' text in a message box before falling back to 0.
                        MsgBox(ex.ToString)
                        nBursting = 0
                    End Try

                    ' Dynamic takes priority over Bursting, which takes priority over a plain
                    ' report; each kind has its own enabled/disabled pair, 7/8, 11/12 and 1/3.
                    ' Example: Dynamic 1, Bursting 1 and status 0 give image 8.
                    If nDynamic = 1 Then
                        If oState = 1 Then
                            lsvAdd.ImageIndex = 7
                        Else
                            lsvAdd.ImageIndex = 8
                        End If
                    ElseIf nBursting = 1 Then
                        If oState = 1 Then
                            lsvAdd.ImageIndex = 11
                        Else
                            lsvAdd.ImageIndex = 12
                        End If
                    Else
                        If oState = 1 Then
                            lsvAdd.ImageIndex = 1
                        Else
                            lsvAdd.ImageIndex = 3
                        End If
                    End If

                    ' Only an explicit 0 greys the item; other values, including the fallback 1,
                    ' keep the default colour.
                    If oState = 0 Then
                        lsvAdd.ForeColor = Color.DimGray
                    End If

                    rsTemp.MoveNext()
                Loop
                rsTemp.Close()
            End If

            'packages
            SQL = "SELECT ScheduleAttr.Status, PackageAttr.PackID, PackageAttr.PackageName FROM ScheduleAttr INNER JOIN PackageAttr ON ScheduleAttr.PackID = PackageAttr.PackID WHERE Parent=" & nParent

            If gRole.ToLower <> "administrator" Then
                sWhere = " AND PackageAttr.PackID IN (SELECT PackID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"


                SQL &= sWhere
            End If

            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsTemp Is Nothing = False Then
                Do While rsTemp.EOF = False
                    ' Packages use image 2 when Status is 1 and 4 otherwise, and disabled ones are
                    ' greyed as well.
                    lsvAdd = oList.Items.Add(rsTemp("PackageName").Value, 2)
                    lsvAdd.Tag = "Package:" & rsTemp("PackID").Value

                    If rsTemp("status").Value = 1 Then
                        lsvAdd.ImageIndex = 2
                    Else
                        lsvAdd.ImageIndex = 4
                        lsvAdd.ForeColor = Color.DimGray
                    End If

                    rsTemp.MoveNext()
                Loop
                rsTemp.Close()
            End If

            'automation
            SQL = "SELECT ScheduleAttr.Status, AutomationAttr.AutoID, AutomationAttr.AutoName FROM ScheduleAttr INNER JOIN AutomationAttr ON AutomationAttr.AutoID = ScheduleAttr.AutoID WHERE Parent =" & nParent

            If gRole.ToLower <> "administrator" Then
                sWhere = " AND AutomationAttr.AutoID IN (SELECT AutoID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"


                SQL &= sWhere
            End If

            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsTemp Is Nothing = False Then
                Do While rsTemp.EOF = False
                    ' Automation items use 5/6 and events below use 9/10, with the same greying
                    ' rule for disabled ones.
                    lsvAdd = oList.Items.Add(rsTemp("autoname").Value, 5)
                    lsvAdd.Tag = "Automation:" & rsTemp("AutoID").Value

                    If rsTemp("status").Value = 1 Then
                        lsvAdd.ImageIndex = 5
                    Else
                        lsvAdd.ImageIndex = 6
                        lsvAdd.ForeColor = Color.DimGray
                    End If

                    rsTemp.MoveNext()
                Loop
                rsTemp.Close()
            End If
        End If

        'events

        SQL = "SELECT * FROM EventAttr WHERE Parent = " & nParent

        If gRole.ToLower <> "administrator" Then
            sWhere = " AND EventAttr.EventID IN (SELECT EventID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"


            SQL &= sWhere
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                ' Events here read Status from EventAttr itself, since the query does not join
                ' ScheduleAttr.
                lsvAdd = oList.Items.Add(rsTemp("eventname").Value)
                lsvAdd.Tag = "Event:" & rsTemp("eventid").Value

                If rsTemp("status").Value = 1 Then
                    lsvAdd.ImageIndex = 9
                Else
                    lsvAdd.ImageIndex = 10
                    lsvAdd.ForeColor = Color.DimGray
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If

    End Sub

    ''' <summary>
    ''' A simpler listing of a folder's subfolders and reports by ID, with fixed icons 0 and 1 and
    ''' no UserView filter or status check.
    ''' </summary>
    Public Sub _OpenWindow(ByVal nFolderID As Integer, ByVal oList As ListView)
        Dim lsvAdd As ListViewItem
        Dim rsTemp As ADODB.Recordset
        Dim SQL As String

        oList.Items.Clear()

        SQL = "SELECT FolderID, FolderName FROM Folders WHERE Parent = " & nFolderID

        oData = New clsMarsData


        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("FolderName").Value, 0)
                lsvAdd.Tag = "Folder:" & rsTemp("FolderID").Value
                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If

        SQL = "SELECT ReportID, ReportTitle FROM ReportAttr WHERE Parent = " & nFolderID

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("ReportTitle").Value, 1)
                lsvAdd.Tag = "Report:" & rsTemp("ReportID").Value
                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If
    End Sub

    ''' <summary>
    ''' Searches the tree depth-first for a node whose Tag equals sSearch, then expands and selects
    ''' it; inside a branch the containing node is expanded too. Exit For only ends the loop at the
    ''' current level, so sibling branches are still searched after a match, and when several nodes
    ''' share the tag the last one found ends up selected. Any error is swallowed.
    ''' </summary>
    Public Sub _FindNode(ByVal sSearch As String, ByVal oTree As TreeView, Optional ByVal oSearchNode As TreeNode = Nothing)

        Dim iChild As Integer
        Dim nodX As TreeNode

        'the object of this procedure is to locate the selected node
        Try
            If oSearchNode Is Nothing Then
                For Each nodX In oTree.Nodes
                    If nodX.Tag = sSearch Then
                        nodX.Expand()
                        oTree.SelectedNode = nodX
                        Exit For
                    Else
                        If nodX.GetNodeCount(False) > 0 Then _FindNode(sSearch, oTree, nodX)
                    End If
                Next
            Else
                For Each node As TreeNode In oSearchNode.Nodes

                    If node.Tag = sSearch Then
                        oSearchNode.Expand()
                        node.Expand()
                        oTree.SelectedNode = node
                        Exit For
                    Else
                        If node.GetNodeCount(False) > 0 Then _FindNode(sSearch, oTree, node)
                    End If

                Next
            End If
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Setting an empty message clears the error icon and text that the ErrorProvider shows beside
    ''' the control.
    ''' </summary>
    Public Sub _ResetError(ByVal oSender As Object, ByVal ErrProv As ErrorProvider)
        ErrProv.SetError(oSender, "")
    End Sub

    ''' <summary>
    ''' Writes the values of one HKEY_LOCAL_MACHINE key to a file in registry-export text format: a
    ''' version header, the key path in brackets, then one "name"=value line per value. Int32 values
    ''' become dword entries, arrays and bytes are skipped, and everything else is written as a
    ''' quoted string. Subkeys are not included. Any error, such as a missing key, makes it return
    ''' False.
    ''' </summary>
    Public Function _ExportRegistry(ByVal sKeyToRead As String, ByVal sFilePath As String) As Boolean
        Try
            Dim RegKey As Microsoft.Win32.RegistryKey

            RegKey = Registry.LocalMachine.OpenSubKey(sKeyToRead, False)

            Dim sSource As String
            Dim sTemp() As String = RegKey.GetValueNames
            Dim sName As String
            Dim oValue As Object
            Dim sKeyContents As String

            For Each sName In sTemp

                oValue = RegKey.GetValue(sName)

                ' ToString("x8") gives eight lowercase hex digits with leading zeros, e.g. 255
                ' becomes dword:000000ff and -1 becomes dword:ffffffff.
                If TypeOf oValue Is Int32 Then
                    sKeyContents &= """" & sName & """" & "=dword:" & CInt(oValue).ToString("x8") & vbCrLf
                ElseIf TypeOf oValue Is Array Or TypeOf oValue Is Byte Then
                    Application.DoEvents()
                Else
                    ' Backslashes are doubled before quotes are escaped, so the backslash added
                    ' for a quote is not doubled again, e.g. C:\a"b is written as "C:\\a\"b".
                    ' Values of other types, such as Int64, are written here in their string form.
                    sKeyContents &= """" & sName & """" & "=" & Chr(34) & CStr(RegKey.GetValue(sName, "")).Replace("\", "\\").Replace("""", "\""") & Chr(34) & vbCrLf
                End If
            Next

            RegKey.Close()

            ' The header and bracketed key line are prepended after the loop, so they come first
            ' in the file.
            sSource = "Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf & "[HKEY_LOCAL_MACHINE\" & sKeyToRead & "]" & vbCrLf

            sKeyContents = sSource & sKeyContents

            SaveTextToFile(sKeyContents, sFilePath, "", False)


            Return True

        Catch : Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns False when nTarget is found anywhere beneath nMoved in the Folders hierarchy, True
    ''' otherwise. It checks each child, then each grandchild, and recurses from every grandchild,
    ''' closing its recordsets before returning. Example: with folders 1 &gt; 2 &gt; 3,
    ''' _IsNotChild(1, 3) finds 2 as a child, then 3 as a child of 2, and returns False. nTarget
    ''' equal to nMoved itself is not compared, and any error returns True.
    ''' </summary>
    Public Function _IsNotChild(ByVal nMoved As Integer, ByVal nTarget As Integer) As Boolean
        Dim rs, rsChild As ADODB.Recordset

        Try
            rs = oData._GetData("SELECT FolderID FROM Folders WHERE Parent  =" & nMoved, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' A folder without subfolders cannot contain nTarget.
            If rs.EOF = True Then rs.Close() : Return True

            Do While rs.EOF = False
                If rs(0).Value = nTarget Then
                    rs.Close()
                    Return False
                End If

                rsChild = oData._GetData("SELECT FolderID FROM Folders WHERE Parent = " & rs(0).Value, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Do While rsChild.EOF = False
                    If rsChild(0).Value = nTarget Then
                        rsChild.Close()
                        rs.Close()
                        Return False
                    End If

                    ' Recursing from the grandchild covers every deeper level; a False from below
                    ' closes both open recordsets before it is passed up.
                    If _IsNotChild(rsChild(0).Value, nTarget) = False Then rsChild.Close() : rs.Close() : Return False

                    rsChild.MoveNext()
                Loop

                rsChild.Close()
                rs.MoveNext()
            Loop

            rs.Close()

            Return True
        Catch : Return True
        End Try
    End Function


    ''' <summary>
    ''' Returns a registry value, or the value passed in Value as the default. With gPCName empty it
    ''' reads the local key read-only, falling back to the default when the key or value is missing
    ''' or an error occurs. With gPCName set it asks the remote helper for HKEY_LOCAL_MACHINE or
    ''' HKEY_CURRENT_USER, chosen from the text of ParentKey.ToString before any "[", and reads the
    ''' module-level sKey instead of the SubKey argument. Because Value is ByRef, a variable passed
    ''' for it is overwritten with what was read.
    ''' </summary>
    Public Function _ReadRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String, Optional ByRef Value As Object = "") As Object
        ' Si keeps the default before Value is reused to hold the result.
        Dim Si As Object = Value
        Dim RegKey As Microsoft.Win32.RegistryKey
        Dim oReg As New RemoteRegistry.clsRegistry

        '//default value
        If gPCName.Length = 0 Then
            Try
                RegKey = ParentKey.OpenSubKey(SubKey, False)
                If RegKey Is Nothing Then
                    Return Si
                Else
                    Value = RegKey.GetValue(ValueName)
                    RegKey.Close()
                    If Value Is Nothing Then
                        Return Si
                    Else
                        Return Value
                    End If
                End If
            Catch ex As Exception
                Return Si
            End Try
        Else
            Try
                ' A hive matching neither name skips both calls, so Value keeps the default passed
                ' in and is returned.
                If ParentKey.ToString.ToLower.Split("[")(0).Trim = "hkey_local_machine" Then
                    Value = oReg.GetValue(RemoteRegistry.HKEYs.HKEY_LOCAL_MACHINE, _
                    sKey, ValueName, gPCName)
                ElseIf ParentKey.ToString.ToLower.Split("[")(0).Trim = "hkey_current_user" Then
                    Value = oReg.GetValue(RemoteRegistry.HKEYs.HKEY_CURRENT_USER, _
                    sKey, ValueName, gPCName)
                End If
            Catch : Value = Si
            End Try

            If Value Is Nothing Then Value = Si

            Return Value
        End If
    End Function

    ''' <summary>
    ''' Deletes one registry value and reports success. Locally, a missing key returns False, while
    ''' a missing value still returns True because DeleteValue is called with throwOnMissingValue
    ''' False. Remotely the value is removed under the module-level sKey of the hive named by
    ''' ParentKey, and True is returned unless an error occurs, including for hives that match
    ''' neither name.
    ''' </summary>
    Public Function _DeleteRegistry(ByVal ParentKey As RegistryKey, ByVal SubKey As String, ByVal ValueName As String) As Boolean
        Dim RegKey As Microsoft.Win32.RegistryKey

        '//default value
        If gPCName.Length = 0 Then
            Try
                RegKey = ParentKey.OpenSubKey(SubKey, True)
                If RegKey Is Nothing Then
                    Return False
                Else
                    RegKey.DeleteValue(ValueName, False)
                    RegKey.Close()
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Try
                Dim oReg As New RemoteRegistry.clsRegistry

                If ParentKey.ToString.ToLower.Split("[")(0).Trim = "hkey_local_machine" Then
                    oReg.DeleteValueReg(RemoteRegistry.HKEYs.HKEY_LOCAL_MACHINE, sKey, ValueName, gPCName)
                ElseIf ParentKey.ToString.ToLower.Split("[")(0).Trim = "hkey_current_user" Then
                    oReg.DeleteValueReg(RemoteRegistry.HKEYs.HKEY_CURRENT_USER, sKey, ValueName, gPCName)
                End If

                Return True
            Catch
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Writes a registry value, creating the key when it does not exist; a Nothing value is stored
    ''' as an empty string. Locally the key is opened writable and SetValue infers the registry type
    ''' from the .NET type, e.g. an Integer becomes a DWORD and a String a string value. Remotely
    ''' the value goes to the module-level sKey of the matching hive. True means no error was
    ''' raised.
    ''' </summary>
    Public Function _SaveRegistry(ByVal ParentKey As Microsoft.Win32.RegistryKey, ByVal SubKey As String, ByVal ValueName As String, ByRef Value As Object) As Boolean
        If Value Is Nothing Then Value = ""
        Dim Si As Object = Value
        Dim RegKey As Microsoft.Win32.RegistryKey

        '//default value
        If gPCName.Length = 0 Then
            Try
                RegKey = ParentKey.OpenSubKey(SubKey, True)
                If RegKey Is Nothing Then
                    ' CreateSubKey is called on ParentKey itself, so the new key is created under
                    ' the same root the failed lookup used.
                    RegKey = ParentKey
                    RegKey = RegKey.CreateSubKey(SubKey)
                End If
                RegKey.SetValue(ValueName, Value)
                RegKey.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Try
                Dim oReg As New RemoteRegistry.clsRegistry

                If ParentKey.ToString.ToLower.Split("[")(0).Trim = "hkey_local_machine" Then
                    oReg.SetValue(RemoteRegistry.HKEYs.HKEY_LOCAL_MACHINE, _
                    sKey, ValueName, Value, gPCName)
                ElseIf ParentKey.ToString.ToLower.Split("[")(0).Trim = "hkey_current_user" Then
                    oReg.SetValue(RemoteRegistry.HKEYs.HKEY_CURRENT_USER, _
                    sKey, ValueName, Value, gPCName)
                End If

                Return True
            Catch
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Reads a whole text file; any failure, such as a missing path, jumps to L0 and returns an
    ''' empty string. The normal path returns before L0 is reached.
    ''' </summary>
    Public Function _ReadTextFile(ByVal sPath As String) As String
        Dim sContent As String
        On Error GoTo L0
        Dim oRead As New System.IO.StreamReader(sPath)

        sContent = oRead.ReadToEnd

        oRead.Close()

        Return sContent
L0:
        Return ""
    End Function

    ''' <summary>
    ''' Deletes an event: first its cache folder under sAppPath "Cached Data", named after the event
    ''' with \ / ? | * : removed, e.g. "Daily: A/B" becomes folder "Daily AB"; then its EventAttr
    ''' and EventSchedule rows. Errors while finding or deleting the folder are ignored, so the
    ''' database rows are removed even when the folder is missing.
    ''' </summary>
    Public Sub _DeleteEvent(ByVal nEventID As Integer)
        Dim SQL As String
        Dim sWhere As String = " WHERE EventID =" & nEventID

        Try
            Dim sName As String

            Dim rs As ADODB.Recordset

            rs = oData._GetData("SELECT EventName FROM EventAttr " & sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rs.EOF = False Then
                sName = rs(0).Value

                sName = sName.Replace("\", "").Replace("/", "").Replace("?", "").Replace("|", "").Replace("*", "").Replace(":", "")

                Dim sPath As String = sAppPath & "Cached Data\" & sName


                System.IO.Directory.Delete(sPath, True)
            End If
        Catch : End Try

        SQL = "DELETE FROM EventAttr " & sWhere

        oData._WriteData(SQL, True, False)

        SQL = "DELETE FROM EventSchedule " & sWhere

        oData._WriteData(SQL, True, False)
    End Sub
    ''' <summary>
    ''' Deletes a report and its dependent rows. nPackID must match the report's PackID for the
    ''' ReportAttr, ScheduleAttr, DestinationAttr and BlankReportAlert deletes, which filter on both
    ''' IDs; the default 0 matches a report outside any package. Tables keyed only on ReportID or on
    ''' the schedule ID are cleared regardless. The cache file is removed last, and only when its
    ''' path contains both braces.
    ''' </summary>
    Public Sub _DeleteReport(ByVal nReportID As Integer, Optional ByVal nPackID As Integer = 0)
        Dim SQL, sWhere As String
        Dim nSchedule As Integer

        Dim rsReport As ADODB.Recordset
        Dim nCache As String = ""

        rsReport = oData._GetData("SELECT CachePath FROM ReportAttr WHERE ReportID =" & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            ' Reading field 0 of an empty recordset raises, so a missing report leaves nCache
            ' empty and the cache-file step does nothing.
            nCache = IsNull(rsReport(0).Value, "")
            rsReport.Close()
        Catch : End Try

        Dim rsTemp As ADODB.Recordset

        sWhere = " WHERE ReportID = " & nReportID & " AND PackID = " & nPackID

        SQL = "DELETE FROM ReportAttr " & sWhere
        oData._WriteData(SQL, False, False)

        'check if theres a schedule for it
        rsTemp = oData._GetData("SELECT ScheduleID FROM ScheduleAttr " & sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' The schedule ID is read after the ReportAttr row is gone but before ScheduleAttr is
        ' cleared; when no schedule row exists, reading field 0 raises and nSchedule becomes 0.
        If rsTemp Is Nothing = False Then
            Try
                nSchedule = rsTemp(0).Value
            Catch
                nSchedule = 0
            End Try
        End If

        rsTemp.Close()

        '//delete tasks
        SQL = "DELETE FROM Tasks WHERE ScheduleID = " & nSchedule
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM ScheduleAttr " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM ReportParameter WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        ' These option, printer, PGP and housekeeping deletes find their rows through a
        ' DestinationAttr subquery, so they must run before DestinationAttr itself is cleared
        ' further down.
        SQL = "DELETE FROM ReportOptions WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE ReportID = " & nReportID & ")"
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM ReportOptions WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM PrinterAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE ReportID = " & nReportID & ")"
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM PGPAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE ReportID = " & nReportID & ")"
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM HouseKeepingAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE ReportID = " & nReportID & ")"
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM DestinationAttr " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM BlankReportAlert " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM UserView WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM DynamicAttr WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM DynamicLink WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM PackagedReportAttr WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM Tasks WHERE ScheduleID =" & nSchedule
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM ScheduleOptions WHERE ScheduleID = " & nSchedule
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM SubReportParameters WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM SubReportLogin WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM CustomSections WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM RefresherAttr WHERE ObjectType = 'Report' AND ObjectID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM BurstAttr WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        '//delete the report tables
        SQL = "DELETE FROM ReportTable WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM SubReportTable WHERE ReportID = " & nReportID
        oData._WriteData(SQL, False, False)

        '//physically delete the cache path
        Try
            ' Only a path containing both "{" and "}" is deleted from disk; any error during
            ' deletion is ignored.
            If nCache.IndexOf("{") > -1 And nCache.IndexOf("}") > -1 Then
                System.IO.File.Delete(nCache)
            End If
        Catch : End Try
    End Sub
    ''' <summary>
    ''' Deletes a package: its schedule ID is fetched first, every report with this PackID is
    ''' removed through _DeleteReport, and then the package's own rows are cleared from the
    ''' schedule, destination, package, UserView, packaged-report, task, schedule-option and
    ''' refresher tables.
    ''' </summary>
    Public Sub _DeletePackage(ByVal nPackID As Integer)
        Dim rsTemp As ADODB.Recordset
        Dim oSched As New clsMarsScheduler
        Dim nSchedule As Integer
        Dim sWhere As String
        Dim SQL As String

        ' The schedule ID is taken before the package's ScheduleAttr rows are deleted below, and
        ' is used later for the Tasks and ScheduleOptions deletes.
        nSchedule = oSched.GetScheduleID(0, nPackID, 0)

        rsTemp = oData._GetData("SELECT ReportID FROM ReportAttr WHERE PackID = " & nPackID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp Is Nothing = False Then
            Do While rsTemp.EOF = False
                ' Passing nPackID lets _DeleteReport's ReportID-and-PackID filter match these
                ' packaged reports.
                _DeleteReport(rsTemp("reportid").Value, nPackID)
                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        End If

        sWhere = " WHERE PackID = " & nPackID

        SQL = "DELETE FROM ReportAttr " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM ScheduleAttr " & sWhere
        oData._WriteData(SQL, False, False)

        ' Printer and housekeeping rows are found through DestinationAttr, so these run before the
        ' DestinationAttr delete.
        SQL = "DELETE FROM PrinterAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE PackID =" & nPackID & ")"
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM HouseKeepingAttr WHERE DestinationID IN (SELECT DestinationID FROM DestinationAttr WHERE PackID =" & nPackID & ")"
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM DestinationAttr " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM BlankReportAlert " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM PackageAttr " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM UserView " & sWhere
        oData._WriteData(SQL, False, False)


        SQL = "DELETE FROM PackagedReportAttr " & sWhere
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM Tasks WHERE ScheduleID =" & nSchedule
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM ScheduleOptions WHERE ScheduleID =" & nSchedule
        oData._WriteData(SQL, False, False)

        SQL = "DELETE FROM RefresherAttr WHERE ObjectType = 'Package' AND ObjectID = " & nPackID
        oData._WriteData(SQL, False, False)
    End Sub

    ''' <summary>
    ''' On leaving the combo, selects the item whose text exactly matches what was typed, ignoring
    ''' case, or clears the selection when none does. Setting -1 first forces a real change even if
    ''' nIndex is already selected, so the combo applies the item's own text, e.g. typed "monthly"
    ''' becomes "Monthly".
    ''' </summary>
    Public Sub _AutoCompleteLeave(ByVal oCombo As ComboBox)
        Dim nIndex As Integer
        nIndex = oCombo.FindStringExact(oCombo.Text)
        oCombo.SelectedIndex = -1
        oCombo.SelectedIndex = nIndex
    End Sub

    ''' <summary>
    ''' Completes the typed text with the first item that starts with it and selects the added part,
    ''' so the next keystroke replaces it. Example: the user types "Mo" and the first item starting
    ''' with it is "Monthly": restofit is "nthly", the text becomes "Monthly", and the selection
    ''' starts at 2 with length 5. The typed characters keep their own case because only the
    ''' remainder is taken from the item.
    ''' </summary>
    Public Sub _AutoCompleteKeyUp(ByVal oCombo As ComboBox, ByVal e As KeyEventArgs)
        Dim locidx As Integer
        Dim locitem As Object
        Dim showstr As String
        Dim restofit As String
        Dim fullstr As String

        'Backspace poses a problem during the autocompletion. 

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back, Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.CapsLock
                'For these keys, don't try to do the autocomplete, just let these events happen 
                'normally. 
            Case Else
                'fullstr holds the whole string, including highlighted part 
                fullstr = oCombo.Text

                'Find a match for whatever is in the field now 
                locidx = oCombo.FindString(fullstr)

                ' FindString returns -1 when no item starts with the text, and the typed text is
                ' then left as it is.
                If locidx >= 0 Then
                    'locitem holds the Data that is matched 
                    locitem = oCombo.Items.Item(locidx)
                    'Ok, get what's displayed for locitem 
                    showstr = oCombo.GetItemText(locitem)
                    'Now need to find what is the extra stuff on the end. 
                    restofit = showstr.Substring(fullstr.Length)
                    oCombo.Text = fullstr & restofit
                    'the cursor should go right after the original full string 
                    'so it is immediately followed by the highlighted part. 
                    oCombo.Text = fullstr & restofit
                    oCombo.SelectionStart = fullstr.Length
                    oCombo.SelectionLength = restofit.Length
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Shows progress on the main form's status bar: the progress item, status label and stop
    ''' button are looked up by their item names, and nothing is shown while gVisible is False.
    ''' DoEvents lets the form repaint during long loops. Finish resets the bar to 0, the label to
    ''' "Ready" and disables the stop button, but leaves the bar visible. On Error Resume Next makes
    ''' a missing item or form skip silently.
    ''' </summary>
    Public Sub _BusyProgress(Optional ByVal nValue As Integer = 0, _
    Optional ByVal sMsg As String = "Ready", Optional ByVal Finish As Boolean = False)
        On Error Resume Next
        Dim oProg As DevComponents.DotNetBar.ProgressBarItem = oMain.DotNetBarManager1.GetItem("item_116")
        Dim oStep As DevComponents.DotNetBar.LabelItem = oMain.DotNetBarManager1.GetItem("label105")
        Dim oStop As DevComponents.DotNetBar.ButtonItem = oMain.DotNetBarManager1.GetItem("item_264")

        ' The item lookups above still run when gVisible is False; only their use is skipped.
        If gVisible = False Then Exit Sub

        oProg.Visible = True
        oStop.Enabled = True

        oProg.Value = nValue
        oStep.Text = sMsg
        System.Windows.Forms.Application.DoEvents()

        If Finish = True Then
            oProg.Value = 0
            oStep.Text = "Ready"
            oStop.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the chosen view style to the registry and applies it to every open window. For
    ''' Details, the list is rebuilt by the type in the tree's selected node: folders and Desktop
    ''' through _BuildFolderDetails, smart folders through _OpenSmartFolder, packages through
    ''' _BuildPackageDetails; other node types leave the window as it is. For other styles only the
    ''' list's View changes. An error in one window is swallowed so the rest are still updated.
    ''' </summary>
    Public Sub _SetViewStyle(ByVal oView As System.Windows.Forms.View)
        Dim sType As String
        Dim nFolderID As Integer
        Dim oWin As frmWindow
        Dim oList As ListView
        Dim oCol As ListView.ColumnHeaderCollection

        ' The style is stored under a key path built here from Application.ProductName; this local
        ' sKey hides any class-level sKey within this method.
        Dim sKey As String = "Software\SelreTor\" & Application.ProductName

        _SaveRegistry(Registry.LocalMachine, _
        sKey, "WindowViewStyle", oView.ToString)

        For Each oWin In oWindow
            Try
                If oView = View.Details Then
                    If oWin.tvFolders.SelectedNode Is Nothing Then
                        nFolderID = 0
                        sType = "Desktop"
                    Else
                        ' Example: a tag "Folder:42" gives ID 42 and type "Folder"; the Desktop
                        ' tag "Desktop:0" gives 0 and "Desktop".
                        nFolderID = CInt(GetDelimitedWord(oWin.tvFolders.SelectedNode.Tag, 2, ":"))
                        sType = GetDelimitedWord(oWin.tvFolders.SelectedNode.Tag, 1, ":")
                    End If

                    If sType.ToLower = "folder" Or sType.ToLower = "desktop" Then
                        _BuildFolderDetails(nFolderID, oWin)
                    ElseIf sType.ToLower = "smartfolder" Then
                        oList = oWin.lsvWindow

                        With oList
                            .View = View.Details
                            .Items.Clear()
                            .Columns.Clear()

                            oCol = .Columns
                            oCol.Add("Name", 100, HorizontalAlignment.Left)
                            oCol.Add("Frequency", 100, HorizontalAlignment.Left)
                            oCol.Add("Next Run", 100, HorizontalAlignment.Left)
                            oCol.Add("Owner", 100, HorizontalAlignment.Left)

                            oCol = Nothing
                        End With

                        ' The registry now holds Details, so _OpenSmartFolder takes its Details
                        ' branch and builds the list through _BuildFolderDetails.
                        _OpenSmartFolder(nFolderID, oWin.lsvWindow)
                    ElseIf sType.ToLower = "package" Then
                        _BuildPackageDetails(nFolderID, oWin)
                    End If
                Else
                    oWin.lsvWindow.View = oView
                End If
            Catch : End Try
        Next

    End Sub

    ''' <summary>
    ''' Creates a folder under nParent after asking for its name. An ID is reserved once from
    ''' _CreateDataID; an empty name or Cancel returns Nothing, and a name already used under the
    ''' same parent offers Retry, which asks again, or Cancel. The new row is inserted and a view
    ''' grant for gUser is added through _AssignView.
    ''' </summary>
    Public Function _NewFolder(ByVal nParent As Integer)
        Dim nFolderID As Long
        Dim SQL As String
        Dim rs As ADODB.Recordset
        Dim oUI As clsMarsUsers
        Dim sFolderName As String = ""

        nFolderID = oData._CreateDataID

' Retry jumps back here, so every attempt reuses the ID reserved above.
L0:
        sFolderName = InputBox("Please enter the new folder name", Application.ProductName, "Untitled Folder")

        ' InputBox returns an empty string on Cancel, so Cancel and a blank name end the same way.
        If sFolderName = "" Then Return Nothing
        SQL = "SELECT * FROM Folders WHERE FolderName ='" & SQLPrepare(sFolderName) & "' AND Parent =" & nParent

        rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If rs.EOF = False Then
                If MessageBox.Show("A folder with the provided name already exists in this folder", Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Retry Then
                    rs.Close()
                    GoTo L0
                End If

                rs.Close()
                Return Nothing
            Else
                rs.Close()
            End If
        Catch : End Try

        Dim sCols, sVals As String

        sCols = "FolderID,FolderName, Parent"

        sVals = nFolderID & ",'" & SQLPrepare(sFolderName) & "'," & nParent

        SQL = "INSERT INTO Folders (" & sCols _
            & ") VALUES (" & sVals & ")"

        oData._WriteData(SQL, True, False)

        oUI = New clsMarsUsers

        oUI._AssignView(nFolderID, gUser, clsMarsUsers.enViewType.ViewFolder)
    End Function
    ''' <summary>
    ''' Moves a folder under the destination the user picks in frmFolders, where Desktop is allowed;
    ''' an empty first element means nothing was chosen, otherwise the second element is the new
    ''' parent ID written to Parent.
    ''' </summary>
    Public Function _MoveFolder(ByVal nFolderID As Integer)
        Dim objFolders As New frmFolders
        objFolders.SelectDeskTop = True

        Dim sVals() As String
        Dim nParent As Integer

        sVals = objFolders._GetFolder("Please select the folder")

        If sVals(0) = "" Then
            Return Nothing
        Else
            nParent = CInt(sVals(1))
        End If

        Dim SQL As String

        SQL = "UPDATE Folders SET Parent = " & nParent & " WHERE FolderID = " & nFolderID

        oData._WriteData(SQL, True, False)
    End Function
    ''' <summary>
    ''' Deletes a folder depth-first: every subfolder recursively, then its packages through
    ''' _DeletePackage, its reports through _DeleteReport, its refresher rows and finally the folder
    ''' row. If the subfolder query returns Nothing, the method returns before deleting anything.
    ''' </summary>
    Public Function _DeleteFolder(ByVal nFolderID As Integer)
        Dim rs As ADODB.Recordset
        Dim SQL As String

        rs = oData._GetData("SELECT FolderID FROM Folders WHERE Parent = " & nFolderID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rs Is Nothing Then Return Nothing
        'delete all the subfolders
        Do While rs.EOF = False
            _DeleteFolder(rs("folderid").Value)

            rs.MoveNext()
        Loop
        rs.Close()

        'delete the packages
        rs = oData._GetData("SELECT PackID FROM PackageAttr WHERE Parent = " & nFolderID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While rs.EOF = False
            _DeletePackage(rs("packid").Value)
            rs.MoveNext()
        Loop
        rs.Close()

        'delete reports
        rs = oData._GetData("SELECT ReportID FROM ReportAttr WHERE Parent = " & nFolderID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While rs.EOF = False
            ' No PackID is passed, so _DeleteReport's filter uses 0 and matches reports that are
            ' not inside a package.
            _DeleteReport(rs("reportid").Value)
            rs.MoveNext()
        Loop
        rs.Close()


        SQL = "DELETE FROM RefresherAttr WHERE ObjectType = 'Folder' AND ObjectID = " & nFolderID
        oData._WriteData(SQL, True, False)

        SQL = "DELETE FROM Folders WHERE FolderID = " & nFolderID
        oData._WriteData(SQL, True, False)
    End Function

    ''' <summary>
    ''' Rebuilds a window's folder and smart-folder trees while keeping the user's place. It records
    ''' which top-level folders are expanded, the selected list item's text and the selected folder
    ''' tag, then rebuilds both trees. It reselects the folder through _FindNode, copies the list
    ''' items into gItemList for RestoreColumnData, reselects the item by text and re-expands the
    ''' recorded folders. Only expansion of folders directly under Desktop is restored.
    ''' </summary>
    Public Sub _RefreshView(ByVal oForm As frmWindow)
        Dim pos As Integer = 0
        Dim currentFolder As String
        Dim expansion() As String
        Dim oDesk As TreeNode
        Dim selectedItem As String

        For Each oDesk In oForm.tvFolders.Nodes(0).Nodes
            If oDesk.IsExpanded Then
                ReDim Preserve expansion(pos)
                expansion(pos) = oDesk.Tag
                pos += 1
            End If
        Next

        If oForm.lsvWindow.SelectedItems.Count > 0 Then
            selectedItem = oForm.lsvWindow.SelectedItems(0).Text
        End If

        If oForm.tvFolders.SelectedNode Is Nothing Then
            currentFolder = "Desktop"
        ElseIf oForm.tvFolders.SelectedNode.Tag.IndexOf("Desktop") > -1 Then
            currentFolder = "Desktop"
        Else
            currentFolder = oForm.tvFolders.SelectedNode.Tag
        End If

        ' BeginUpdate and EndUpdate stop the tree repainting for every node added during the
        ' rebuild.
        oForm.tvFolders.BeginUpdate()
        _BuildTree(oForm.tvFolders, False)
        oForm.tvFolders.EndUpdate()

        'rebuild smart folders
        oForm.tvSmartFolders.BeginUpdate()

        _AddSmartFolders(oForm.tvSmartFolders, True)

        oForm.tvSmartFolders.EndUpdate()


        If currentFolder = "Desktop" Then
            oForm.tvFolders.SelectedNode = oForm.tvFolders.Nodes(0)
        Else
            ' The search starts from Desktop's children, so a folder at any depth can be found
            ' again; if it no longer exists nothing is selected.
            _FindNode(currentFolder, oForm.tvFolders, oForm.tvFolders.Nodes(0))

        End If

        Try
            ' Count - 1 is -1 for an empty list, which gives a zero-length array.
            ReDim oForm.gItemList(oForm.lsvWindow.Items.Count - 1)

            For pos = 0 To oForm.lsvWindow.Items.Count - 1
                oForm.gItemList(pos) = oForm.lsvWindow.Items(pos)
            Next

            oForm.RestoreColumnData()
        Catch : End Try

        Try
            For Each oItem As ListViewItem In oForm.lsvWindow.Items
                ' The first item with the same text is selected; items with duplicate names cannot
                ' be told apart here.
                If oItem.Text = selectedItem Then
                    oItem.Selected = True
                    Exit For
                End If
            Next
        Catch : End Try

        Try
            ' When no folder was expanded, expansion is Nothing, the loop raises and the Catch
            ' skips re-expansion.
            For Each s As String In expansion
                For Each oNode As TreeNode In oForm.tvFolders.Nodes(0).Nodes
                    If oNode.Tag = s Then
                        oNode.Expand()
                    End If
                Next
            Next
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Returns the latest EntryDate in ScheduleHistory for the first positive ID among report,
    ''' package and automation, followed by the duration of the run with the highest HistoryID, e.g.
    ''' start 10:00:00 and entry 10:00:45 give "&lt;date&gt; (Duration: 45 sec)". With no history
    ''' the maximum is Null, assigning it to a String raises, and the Catch returns an empty string.
    ''' With all IDs at 0 there is no WHERE clause and the whole history is used.
    ''' </summary>
    Private Function _GetLastRun(Optional ByVal nReportID As Integer = 0, _
    Optional ByVal nPackID As Integer = 0, Optional ByVal nAutoID As Integer = 0) As String

        Dim sCriteria As String
        Dim SQL As String
        Dim rsTemp As ADODB.Recordset
        Dim sLastRun As String

        If nReportID > 0 Then
            sCriteria = " WHERE ReportID = " & nReportID
        ElseIf nPackID > 0 Then
            sCriteria = " WHERE PackID = " & nPackID
        ElseIf nAutoID > 0 Then
            sCriteria = " WHERE AutoID = " & nAutoID
        End If

        SQL = "SELECT MAX(EntryDate) FROM ScheduleHistory" & sCriteria

        Try
            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsTemp.EOF = False Then
                sLastRun = rsTemp(0).Value
            Else
                sLastRun = ""
            End If

            rsTemp.Close()

            If sLastRun.Length > 0 Then
                SQL = "SELECT StartDate, EntryDate FROM ScheduleHistory WHERE HistoryID = " & _
                    "(SELECT MAX (HistoryID) FROM ScheduleHistory" & sCriteria & ")"

                rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
                Dim dtStart As Date = rsTemp(0).Value
                Dim dtEntry As Date = rsTemp(1).Value

                sLastRun &= " (Duration: " & DateDiff(DateInterval.Second, dtStart, dtEntry) & " sec)"

                rsTemp.Close()
            End If

            Return sLastRun
        Catch ex As Exception

            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "Success" or "Failed: &lt;ErrMsg&gt;" from the newest ScheduleHistory row by
    ''' EntryDate for the first positive ID, or an empty string when there is no row or an error
    ''' occurs.
    ''' </summary>
    Private Function _GetLastResult(Optional ByVal nReportID As Integer = 0, _
        Optional ByVal nPackID As Integer = 0, Optional ByVal nAutoID As Integer = 0) As String

        Dim SQL As String
        Dim rsTemp As ADODB.Recordset

        If nReportID > 0 Then
            SQL = "SELECT Success,ErrMsg FROM ScheduleHistory WHERE ReportID = " & nReportID & " ORDER BY EntryDate DESC"
        ElseIf nPackID > 0 Then
            SQL = "SELECT Success,ErrMsg FROM ScheduleHistory WHERE PackID = " & nPackID & " ORDER BY EntryDate DESC"
        ElseIf nAutoID > 0 Then
            SQL = "SELECT Success,ErrMsg FROM ScheduleHistory WHERE AutoID = " & nAutoID & " ORDER BY EntryDate DESC"
        End If

        Try
            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Dim sLastResult As String

            If rsTemp.EOF = False Then
                If rsTemp(0).Value = 1 Then
                    sLastResult = "Success"
                Else
                    sLastResult = "Failed: " & rsTemp("errmsg").Value
                End If
            Else
                sLastResult = ""
            End If

            rsTemp.Close()

            Return sLastResult
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the values of one column as a comma-separated list. A report outside a package reads
    ''' DestinationAttr by ReportID; with a package ID, OutputFormat comes from PackagedReportAttr
    ''' by ReportID and any other column from DestinationAttr by PackID. Example: rows Email and
    ''' Printer build "Email,Printer," and the trailing comma is cut to give "Email,Printer"; with
    ''' no rows Substring raises and the result is empty.
    ''' </summary>
    Private Function _GetDestinationValues(ByVal sColumn As String, Optional ByVal nReportID As Integer = 0, _
    Optional ByVal nPackID As Integer = 0) As String

        Dim SQL As String
        Dim rsTemp As ADODB.Recordset
        Dim sTemp As String = ""

        If nReportID > 0 And nPackID = 0 Then
            SQL = "SELECT " & sColumn & " FROM DestinationAttr WHERE ReportID =" & nReportID
        ElseIf nPackID > 0 Then
            If sColumn.ToLower = "outputformat" Then
                SQL = "SELECT OutputFormat FROM PackagedReportAttr WHERE ReportID =" & nReportID
            Else
                SQL = "SELECT " & sColumn & " FROM DestinationAttr WHERE PackID =" & nPackID
            End If
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While rsTemp.EOF = False
            sTemp &= rsTemp(0).Value & ","
            rsTemp.MoveNext()
        Loop
        rsTemp.Close()

        Try
            sTemp = sTemp.Substring(0, sTemp.Length - 1)
        Catch : sTemp = ""
        End Try

        Return sTemp
    End Function

    ''' <summary>
    ''' Fills the window's list in Details view. Columns are Name, then the user's custom columns
    ''' from UserColumns ordered by ColumnID, then Owner; arr keeps the matching data-column names
    ''' so each row's sub-items line up with the headers. Rows follow in the order folders,
    ''' packages, reports, automation items and events, each from a Parent-based query or from the
    ''' query passed in. Each section has its own Try, so a failure stops only that section. The
    ''' progress bar is reset at the end.
    ''' </summary>
    Public Sub _BuildFolderDetails(ByVal nParent As Integer, ByVal oForm As frmWindow, _
    Optional ByVal SingleSQL As String = "", _
    Optional ByVal PackageSQL As String = "", _
    Optional ByVal AutoSQL As String = "", _
    Optional ByVal EventSQL As String = "", _
    Optional ByVal SmartFolder As Boolean = False, _
    Optional ByVal SysFolder As Boolean = False)

        Dim SQL, sWhere As String
        Dim lsvAdd As ListViewItem
        Dim oList As ListView
        Dim rsTemp As ADODB.Recordset
        Dim nPosition As Integer
        Dim arr() As String

        sWhere = " WHERE Parent = " & nParent


        nPosition = 0


        oList = oForm.lsvWindow

        SQL = "SELECT * FROM UserColumns WHERE Owner ='" & _SqlText(gUser) & "' ORDER BY ColumnID"

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Dim IsCustom As Boolean

        ' Without custom columns only Name and Owner exist, and IsCustom False makes every row get
        ' just the Owner sub-item.
        If rsTemp.EOF = True Then

            With oList
                .View = View.Details
                .Items.Clear()
                .Columns.Clear()
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Owner", 100, HorizontalAlignment.Left)
            End With
            rsTemp.Close()
            IsCustom = False
        Else
            Dim oCol As ColumnHeader

            IsCustom = True

            ReDim arr(0)

            With oList
                .View = View.Details
                .Items.Clear()
                .Columns.Clear()
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                Do While rsTemp.EOF = False
                    oCol = New ColumnHeader

                    ' arr(k) belongs to column k+1, since column 0 is Name; e.g. with custom
                    ' columns NextRun and Frequency, arr is {"NextRun", "Frequency"} and Owner
                    ' becomes column 3.
                    ReDim Preserve arr(nPosition)

                    arr(nPosition) = rsTemp("datacolumn").Value

                    oCol.Text = rsTemp("caption").Value
                    oCol.TextAlign = HorizontalAlignment.Left
                    oCol.Width = 100
                    .Columns.Add(oCol)
                    nPosition += 1
                    rsTemp.MoveNext()
                Loop
                .Columns.Add("Owner", 100, HorizontalAlignment.Left)
            End With


            rsTemp.Close()
        End If

        ' Smart and system folder views show only the items their queries return, never
        ' subfolders.
        If SmartFolder = False And SysFolder = False Then
            'add the folders
            SQL = "SELECT foldername, folderid FROM folders " & sWhere

            If gConType = "DAT" Then
                SQL &= " ORDER BY FolderName"
            Else
                SQL &= " ORDER BY CAST(FolderName AS VARCHAR(50))"
            End If

            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If rsTemp Is Nothing = False Then
                Do While rsTemp.EOF = False
                    lsvAdd = oList.Items.Add(rsTemp("foldername").Value)

                    lsvAdd.Tag = "Folder:" & rsTemp("folderid").Value
                    lsvAdd.ImageIndex = 0


                    rsTemp.MoveNext()
                Loop
            End If
            rsTemp.Close()
        End If

        'add the packages
        If PackageSQL.Length = 0 And SysFolder = False And SmartFolder = False Then
            ' The default query is built only when no PackageSQL is passed and neither flag is
            ' set; otherwise PackageSQL is used as given.
            SQL = "SELECT * FROM PackageAttr INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID" & _
                " WHERE PackageAttr.Parent =" & nParent

            If gRole.ToLower <> "administrator" Then
                Dim sUsers As String

                sUsers = " AND PackageAttr.PackID IN (SELECT PackID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"


                SQL &= sUsers
            End If

        Else
            SQL = PackageSQL
        End If

        ' ORDER BY is appended to whichever query was chosen, so a query passed in must end where
        ' an ORDER BY clause can follow.
        If gConType = "DAT" Then
            SQL &= " ORDER BY PackageName"
        Else
            SQL &= " ORDER BY CAST(PackageName AS VARCHAR(50))"
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("packagename").Value)
                ' Fields(0) is the first column of PackageAttr in the joined SELECT * and is used
                ' as the package ID for the tag and for the lookups below.
                lsvAdd.Tag = "Package:" & rsTemp.Fields(0).Value
                ' A Null owner is shown as "sys".
                Dim sOwner As String = IsNull(rsTemp("owner").Value, "sys")

                If rsTemp("status").Value = 1 Then
                    lsvAdd.ImageIndex = 2
                Else
                    lsvAdd.ImageIndex = 4
                End If

                ' Each custom column adds one sub-item: NextRun shows "Disabled" for disabled
                ' items, start and end dates show only the date part, RepeatUntil goes through
                ' ConTime, DatabasePath, OutputFormat and LastRefreshed show "Various",
                ' DestinationType lists the package's destinations, EntryDate shows the last run
                ' and Success the last result; any other name is read straight from the row.
                If IsCustom = True Then
                    For Each s As String In arr
                        If s.Length > 0 Then
                            Select Case s.ToLower
                                Case "nextrun"
                                    If rsTemp("status").Value = 1 Then
                                        lsvAdd.SubItems.Add(IsNull(rsTemp(s).Value, ""))
                                    Else
                                        lsvAdd.SubItems.Add("Disabled")
                                    End If
                                Case "startdate", "enddate"
                                    lsvAdd.SubItems.Add(rsTemp(s).Value.Date)
                                Case "repeatuntil"
                                    lsvAdd.SubItems.Add(ConTime(IsNull(rsTemp(s).Value, "")))
                                Case "databasepath", "outputformat", "lastrefreshed"
                                    lsvAdd.SubItems.Add("Various")
                                Case "destinationtype"
                                    lsvAdd.SubItems.Add(_GetDestinationValues("destinationtype", , IsNull(rsTemp.Fields(0).Value, "")))
                                Case "entrydate"
                                    lsvAdd.SubItems.Add(_GetLastRun(, rsTemp.Fields(0).Value))
                                Case "success"
                                    lsvAdd.SubItems.Add(_GetLastResult(, rsTemp.Fields(0).Value))
                                Case Else
                                    lsvAdd.SubItems.Add(IsNull(rsTemp(s).Value, ""))
                            End Select
                        End If
                    Next

                End If

                lsvAdd.SubItems.Add(sOwner)

                ' Status 0 greys every sub-item of the row, including the Owner just added.
                If IsNull(rsTemp("status").Value, "") = 0 Then
                    Dim oSub As ListViewItem.ListViewSubItem

                    For Each oSub In lsvAdd.SubItems
                        oSub.ForeColor = Color.DimGray
                    Next
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        Catch : End Try

        'add the singles
        If SingleSQL.Length = 0 And SysFolder = False And SmartFolder = False Then
            ' Same rule as for packages: a default query by Parent, narrowed by UserView for roles
            ' other than administrator, unless SingleSQL or a folder flag is given.
            SQL = "SELECT * FROM ReportAttr INNER JOIN ScheduleAttr ON ReportAttr.ReportID = ScheduleAttr.ReportID" & _
                " WHERE ReportAttr.Parent =" & nParent

            If gRole.ToLower <> "administrator" Then
                Dim sUsers As String

                sUsers = " AND ReportAttr.ReportID IN (SELECT ReportID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                SQL &= sUsers

            End If
        Else
            SQL = SingleSQL
        End If

        If gConType = "DAT" Then
            SQL &= " ORDER BY ReportTitle"
        Else
            SQL &= " ORDER BY CAST(ReportTitle AS VARCHAR(50))"
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Console.WriteLine(SQL)

        Try
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("reporttitle").Value)
                lsvAdd.Tag = "Report:" & rsTemp.Fields(0).Value
                Dim sOwner As String = IsNull(rsTemp("owner").Value, "sys")
                Dim nBursting As Integer
                Dim nDynamic As Integer

                Try
                    nBursting = CType(IsNull(rsTemp("bursting").Value, 0), Integer)
                Catch ex As Exception
                    nBursting = 0
                End Try

                Try
                    nDynamic = CType(IsNull(rsTemp("dynamic").Value, ""), Integer)
                Catch ex As Exception
                    nDynamic = 0
                End Try

                ' Icon priority is Dynamic, then Bursting, then plain, with enabled images 7, 11,
                ' 1 and disabled images 8, 12, 3.
                If rsTemp("status").Value = 1 Then
                    If nDynamic = 1 Then
                        lsvAdd.ImageIndex = 7
                    ElseIf nBursting = 1 Then
                        lsvAdd.ImageIndex = 11
                    Else
                        lsvAdd.ImageIndex = 1
                    End If
                Else
                    If nDynamic = 1 Then
                        lsvAdd.ImageIndex = 8
                    ElseIf nBursting = 1 Then
                        lsvAdd.ImageIndex = 12
                    Else
                        lsvAdd.ImageIndex = 3
                    End If
                End If

                If IsCustom = True Then
                    For Each s As String In arr
                        If s.Length > 0 Then
                            Select Case s.ToLower
                                Case "nextrun"
                                    If IsNull(rsTemp("status").Value, "") = 1 Then
                                        lsvAdd.SubItems.Add(IsNull(rsTemp(s).Value, ""))
                                    Else
                                        lsvAdd.SubItems.Add("Disabled")
                                    End If
                                Case "startdate", "enddate", "lastrefreshed"
                                    lsvAdd.SubItems.Add(IsNull(rsTemp(s).Value, ""))
                                Case "repeatuntil"
                                    lsvAdd.SubItems.Add(ConTime(IsNull(rsTemp(s).Value, "")))
                                Case "outputformat", "destinationtype"
                                    ' Only the report ID is passed, so _GetDestinationValues reads
                                    ' DestinationAttr by ReportID.
                                    lsvAdd.SubItems.Add(_GetDestinationValues(s, IsNull(rsTemp.Fields(0).Value, "")))
                                Case "entrydate"
                                    lsvAdd.SubItems.Add(_GetLastRun(rsTemp.Fields(0).Value))
                                Case "success"
                                    lsvAdd.SubItems.Add(_GetLastResult(rsTemp.Fields(0).Value))
                                Case Else
                                    lsvAdd.SubItems.Add(IsNull(rsTemp(s).Value, ""))
                            End Select
                        End If

                    Next
                End If

                lsvAdd.SubItems.Add(sOwner)

                If rsTemp("status").Value = 0 Then
                    Dim oSub As ListViewItem.ListViewSubItem

                    For Each oSub In lsvAdd.SubItems
                        oSub.ForeColor = Color.DimGray
                    Next
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        Catch ex As Exception
        End Try

        'add the automation
        If AutoSQL.Length = 0 And SysFolder = False And SmartFolder = False Then
            ' Default automation query by Parent, with the same UserView rule; automation rows use
            ' icon 5 when enabled and 6 otherwise.
            SQL = "SELECT * FROM AutomationAttr INNER JOIN ScheduleAttr ON AutomationAttr.AutoID = ScheduleAttr.AutoID WHERE AutomationAttr.Parent = " & nParent

            If gRole.ToLower <> "administrator" Then
                Dim sUsers As String

                sUsers = " AND AutomationAttr.AutoID IN (SELECT AutoID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                SQL &= sUsers
            End If
        Else
            SQL = AutoSQL
        End If

        If gConType = "DAT" Then
            SQL &= " ORDER BY AutoName"
        Else
            SQL &= " ORDER BY CAST(AutoName AS VARCHAR(50))"
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("autoname").Value)
                lsvAdd.Tag = "Automation:" & rsTemp.Fields(0).Value
                Dim sOwner As String = IsNull(rsTemp("owner").Value, "sys")

                If rsTemp("status").Value = 1 Then
                    lsvAdd.ImageIndex = 5
                Else
                    lsvAdd.ImageIndex = 6
                End If


                If IsCustom = True Then
                    'populate with custom values
                    For Each s As String In arr
                        If s.Length > 0 Then
                            Select Case s.ToLower
                                Case "nextrun"
                                    If rsTemp("status").Value = 1 Then
                                        lsvAdd.SubItems.Add(rsTemp(s).Value)
                                    Else
                                        lsvAdd.SubItems.Add("Disabled")
                                    End If
                                Case "startdate", "enddate"
                                    lsvAdd.SubItems.Add(rsTemp(s).Value.date)
                                Case "repeatuntil"
                                    lsvAdd.SubItems.Add(ConTime(rsTemp(s).Value))
                                Case "outputformat", "destinationtype", "databasepath", "lastrefreshed"
                                    ' These report-oriented columns do not apply to automation and
                                    ' show the fixed text "N/A".
                                    lsvAdd.SubItems.Add("N/A")
                                Case "entrydate"
                                    lsvAdd.SubItems.Add(_GetLastRun(, , rsTemp.Fields(0).Value))
                                Case "success"
                                    lsvAdd.SubItems.Add(_GetLastResult(, , rsTemp.Fields(0).Value))
                                Case Else
                                    lsvAdd.SubItems.Add(rsTemp(s).Value)
                            End Select
                        End If
                    Next
                End If

                lsvAdd.SubItems.Add(sOwner)
                If rsTemp("status").Value = 0 Then
                    Dim oSub As ListViewItem.ListViewSubItem

                    For Each oSub In lsvAdd.SubItems
                        oSub.ForeColor = Color.DimGray
                    Next
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        Catch : End Try


        'add events
        If EventSQL.Length = 0 And SysFolder = False And SmartFolder = False Then
            ' Events take their Status from EventAttr; NextRun shows "On-Event" when enabled,
            ' Description is read from the row, and every other custom column shows "Event-Based".
            SQL = "SELECT * FROM EventAttr WHERE Parent = " & nParent

            If gRole.ToLower <> "administrator" Then
                Dim sUsers As String

                sUsers = " AND EventAttr.EventID IN (SELECT EventID FROM UserView WHERE UserID = '" & _SqlText(gUser) & "')"

                SQL &= sUsers
            End If
        Else
            SQL = EventSQL
        End If

        If gConType = "DAT" Then
            SQL &= " ORDER BY EventName"
        Else
            SQL &= " ORDER BY CAST(EventName AS VARCHAR(50))"
        End If

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("eventname").Value)
                lsvAdd.Tag = "Event:" & rsTemp("eventid").Value
                Dim sOwner As String = IsNull(rsTemp("owner").Value, "sys")

                If rsTemp("status").Value = 1 Then
                    lsvAdd.ImageIndex = 9
                Else
                    lsvAdd.ImageIndex = 10
                End If


                If IsCustom = True Then
                    'populate with custom values
                    For Each s As String In arr
                        If s.Length > 0 Then
                            Select Case s.ToLower
                                Case "nextrun"
                                    If rsTemp("status").Value = 1 Then
                                        lsvAdd.SubItems.Add("On-Event")
                                    Else
                                        lsvAdd.SubItems.Add("Disabled")
                                    End If
                                Case "description"
                                    lsvAdd.SubItems.Add(rsTemp(s).Value)
                                Case Else
                                    lsvAdd.SubItems.Add("Event-Based")
                            End Select
                        End If

                    Next
                End If

                lsvAdd.SubItems.Add(sOwner)

                If rsTemp("status").Value = 0 Then
                    Dim oSub As ListViewItem.ListViewSubItem

                    For Each oSub In lsvAdd.SubItems
                        oSub.ForeColor = Color.DimGray
                    Next
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        Catch : End Try

        ' Called with defaults and Finish True, this puts the status line back to "Ready" after
        ' any earlier progress steps.
        _BusyProgress(, , True)
    End Sub

    ''' <summary>
    ''' Fills the list in Details view with the reports of one package, using the same column layout
    ''' as _BuildFolderDetails. The query joins PackageAttr, ReportAttr and ScheduleAttr with SELECT
    ''' *, and reads the report ID and owner at fixed positions 14 and 27, so adding or removing
    ''' columns in those tables shifts what these positions read. The icon comes from
    ''' PackagedReportAttr.Status per report and is forced to the disabled image when the package
    ''' schedule is disabled. Errors go to _ErrorHandle.
    ''' </summary>
    Public Sub _BuildPackageDetails(ByVal nPackID As Integer, ByVal oForm As frmWindow)
        Dim lsvAdd As ListViewItem
        Dim oList As ListView
        Dim sWhere As String
        Dim SQL As String
        Dim rsTemp As ADODB.Recordset
        Dim nPosition As Integer
        Dim arr() As String

        sWhere = " WHERE PackID = " & nPackID

        Dim IsCustom As Boolean = False

        oList = oForm.lsvWindow


        SQL = "SELECT * FROM UserColumns WHERE Owner ='" & _SqlText(gUser) & "' ORDER BY ColumnID"

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If rsTemp.EOF = True Then


            With oList
                .View = View.Details
                .Items.Clear()
                .Columns.Clear()
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                .Columns.Add("Owner", 100, HorizontalAlignment.Left)
            End With

            rsTemp.Close()
            IsCustom = False
        Else
            Dim oCol As ColumnHeader

            IsCustom = True

            ReDim arr(0)

            With oList
                .View = View.Details
                .Items.Clear()
                .Columns.Clear()
                .Columns.Add("Name", 100, HorizontalAlignment.Left)
                Do While rsTemp.EOF = False
                    oCol = New ColumnHeader

                    ReDim Preserve arr(nPosition)

                    arr(nPosition) = rsTemp("datacolumn").Value

                    oCol.Text = rsTemp("caption").Value
                    oCol.TextAlign = HorizontalAlignment.Left
                    oCol.Width = 100
                    .Columns.Add(oCol)
                    nPosition += 1
                    rsTemp.MoveNext()
                Loop
                .Columns.Add("Owner", 100, HorizontalAlignment.Left)
            End With

            rsTemp.Close()
        End If


        'add the reports
        SQL = "SELECT * FROM (PackageAttr INNER JOIN ReportAttr ON PackageAttr.PackID = ReportAttr.PackID) INNER JOIN ScheduleAttr ON PackageAttr.PackID = ScheduleAttr.PackID WHERE PackageAttr.PackID=" & nPackID

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Console.WriteLine(SQL)

        Try
            Do While rsTemp.EOF = False
                lsvAdd = oList.Items.Add(rsTemp("reporttitle").Value)
                lsvAdd.Tag = "Packed Report:" & rsTemp.Fields(14).Value
                Dim sOwner As String = IsNull(rsTemp.Fields(27).Value, "sys")
                Dim rs As ADODB.Recordset

                Try

                    rs = oData._GetData("SELECT Status FROM PackagedReportAttr WHERE ReportID =" & rsTemp.Fields(14).Value, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    If rs Is Nothing = False Then
                        If rs.EOF = False Then
                            ' Report-level status: 1 gives the enabled icon 1, any other value the
                            ' disabled icon 3.
                            If rs(0).Value = 1 Then lsvAdd.ImageIndex = 1 Else lsvAdd.ImageIndex = 3
                        End If

                        rs.Close()
                    End If
                Catch : End Try

                ' A disabled package schedule overrides the report's own status.
                If rsTemp("status").Value = 0 Then lsvAdd.ImageIndex = 3

                If IsCustom = True Then
                    '//populate with custom columns
                    For Each s As String In arr
                        If s.Length > 0 Then
                            Select Case s.ToLower
                                Case "nextrun"
                                    If rsTemp("status").Value = 1 Then
                                        lsvAdd.SubItems.Add(rsTemp(s).Value)
                                    Else
                                        lsvAdd.SubItems.Add("Disabled")
                                    End If
                                Case "startdate", "enddate", "lastrefreshed"
                                    lsvAdd.SubItems.Add(IsNull(rsTemp(s).Value.date, ""))
                                Case "repeatuntil"
                                    Try
                                        lsvAdd.SubItems.Add(ConTime(rsTemp(s).Value))
                                    Catch
                                    End Try

                                Case "outputformat", "destinationtype"
                                    ' With the package ID present, OutputFormat comes from
                                    ' PackagedReportAttr by report and DestinationType from
                                    ' DestinationAttr by package.
                                    lsvAdd.SubItems.Add(_GetDestinationValues(s, rsTemp.Fields(14).Value, rsTemp.Fields(0).Value))
                                Case "entrydate"
                                    ' The report ID is positive, so _GetLastRun and _GetLastResult
                                    ' filter by ReportID only and nPackID does not affect the
                                    ' result.
                                    lsvAdd.SubItems.Add(_GetLastRun(rsTemp.Fields(14).Value, nPackID))
                                Case "success"
                                    lsvAdd.SubItems.Add(_GetLastResult(rsTemp.Fields(14).Value, nPackID))
                                Case Else
                                    lsvAdd.SubItems.Add(rsTemp(s).Value)
                            End Select

                        End If
                    Next
                End If

                lsvAdd.SubItems.Add(sOwner)

                If rsTemp("status").Value = 0 Then
                    Dim oSub As ListViewItem.ListViewSubItem

                    For Each oSub In lsvAdd.SubItems
                        oSub.ForeColor = Color.DimGray
                    Next
                End If

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodBase.GetCurrentMethod.Name, _
                _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a named context menu at the current mouse position; the name must exist in
    ''' oDotNetBar.ContextMenus.
    ''' </summary>
    Public Sub _PopUpMenu(ByVal oDotNetBar As DevComponents.DotNetBar.DotNetBarManager, ByVal sMenuName As String)
        Dim Menu As DevComponents.DotNetBar.ButtonItem = oDotNetBar.ContextMenus.Item(sMenuName)
        Menu.Displayed = False
        Menu.PopupMenu(Control.MousePosition)
    End Sub
    ''' <summary>
    ''' Deletes an automation schedule: the schedule ID is looked up first, then the AutomationAttr,
    ''' ScheduleAttr, Tasks and UserView rows are removed in that order. All four statements are
    ''' set, so the length check lets each one run.
    ''' </summary>
    Public Sub _DeleteAutoSchedule(ByVal nID As Integer)
        Dim nSchedule As Integer
        Dim SQL(3) As String

        Dim oSched As New clsMarsScheduler
        nSchedule = oSched.GetScheduleID(0, 0, nID)
        Dim oTask As New clsMarsTask

        SQL(0) = "DELETE FROM AutomationAttr WHERE AutoID = " & nID
        SQL(1) = "DELETE FROM ScheduleAttr WHERE AutoID =" & nID
        SQL(2) = "DELETE FROM Tasks WHERE ScheduleID =" & nSchedule
        SQL(3) = "DELETE FROM UserView WHERE AutoID = " & nID

        Dim s As String
        For Each s In SQL
            If s.Length > 0 Then oData._WriteData(s, True, False)
        Next
    End Sub
    ''' <summary>
    ''' Removes a smart folder's criteria rows before the folder row itself.
    ''' </summary>
    Public Sub _DropSmartFolder(ByVal nID As Integer)
        Dim SQL(1) As String

        SQL(0) = "DELETE FROM SmartFolderAttr WHERE SmartID = " & nID
        SQL(1) = "DELETE FROM SmartFolders WHERE SmartID =" & nID

        Dim s As String

        For Each s In SQL
            If s.Length > 0 Then oData._WriteData(s, True, False)
        Next
    End Sub

    ''' <summary>
    ''' Moves long-disabled items into an Archive folder when the registry Archive flag is on. The
    ''' folder is created at top level with FolderID 90210 if none named Archive exists, and
    ''' ArchiveAfter gives the minimum number of days since DisabledDate. Each disabled ScheduleAttr
    ''' row moves its report, package or automation item under 90210, and each disabled event is
    ''' moved the same way. Any error during the moves ends the run silently.
    ''' </summary>
    Public Sub _Archive()
        Dim nArchSince As Integer
        Dim nArchReportID, nArchPackID, nArchAutoID As Integer
        Dim nArchEventID As Integer
        Dim bArchive As Boolean

        Dim sBasis As String

        ' DAT needs the interval as a quoted string and other connections as a bare keyword,
        ' matching the token handling in _ViewSystemFolder.
        If gConType = "DAT" Then
            sBasis = "'d'"
        Else
            sBasis = "d"
        End If

        Try
            ' Convert.ToBoolean accepts numbers and the strings "True" or "False": a DWORD 1 gives
            ' True, while a string such as "1" raises and archiving stays off. The default 0 gives
            ' False.
            bArchive = Convert.ToBoolean(_ReadRegistry(Registry.LocalMachine, sKey, "Archive", 0))
        Catch
            bArchive = False
        End Try

        If bArchive = False Then Return

        Dim SQL As String

        If oData._IsDuplicate("Folders", "FolderName", "Archive", False) = False Then
            Dim sCols, sVals As String

            sCols = "FolderID,FolderName,Parent"

            sVals = "90210,'Archive',0"

            SQL = "INSERT INTO Folders (" & sCols & _
            ") VALUES (" & sVals & ")"

            ' A failed insert stops archiving before any item is moved.
            If oData._WriteData(SQL, False, False) = False Then Exit Sub
        End If

        ' With the default 0, every disabled schedule whose DisabledDate is today or earlier
        ' qualifies.
        nArchSince = _ReadRegistry(Registry.LocalMachine, sKey, "ArchiveAfter", 0)

        Dim rsTemp As ADODB.Recordset

        ' DateDiff counts days from DisabledDate to now; e.g. disabled 10 days ago with
        ' ArchiveAfter 7 gives 10 >= 7 and the item is archived. A Null DisabledDate makes the
        ' comparison fail, so such rows are not selected.
        SQL = "SELECT * FROM ScheduleAttr WHERE Status =0 AND DateDiff(" & sBasis & ",DisabledDate,'" & ConDateTime(Date.Now) & "') >=" & nArchSince

        rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            Do While rsTemp.EOF = False
                nArchReportID = rsTemp("reportid").Value
                nArchPackID = rsTemp("packid").Value
                nArchAutoID = rsTemp("autoid").Value

                ' The first positive ID decides which table is updated: report, then package, then
                ' automation.
                If nArchReportID > 0 Then
                    SQL = "UPDATE ReportAttr SET Parent = 90210 WHERE ReportID = " & nArchReportID
                ElseIf nArchPackID > 0 Then
                    SQL = "UPDATE PackageAttr SET Parent = 90210 WHERE PackID = " & nArchPackID
                ElseIf nArchAutoID > 0 Then
                    SQL = "UPDATE AutomationAttr SET Parent = 90210 WHERE AutoID = " & nArchAutoID
                End If

                oData._WriteData(SQL, False, False)

                rsTemp.MoveNext()
            Loop

            rsTemp.Close()

            ' Events keep Status and DisabledDate in EventAttr itself, so they are selected there
            ' with the same day test.
            SQL = "SELECT * FROM EventAttr WHERE Status =0 AND DateDiff(" & sBasis & ",DisabledDate,'" & ConDateTime(Date.Now) & "') >=" & nArchSince
            rsTemp = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Do While rsTemp.EOF = False
                nArchEventID = rsTemp("eventid").Value

                SQL = "UPDATE EventAttr SET Parent = 90210 WHERE EventID =" & nArchEventID

                oData._WriteData(SQL, False, False)

                rsTemp.MoveNext()
            Loop
            rsTemp.Close()
        Catch ex As Exception
        End Try

    End Sub
End Class
