Imports Microsoft.Win32
Imports System.IO
Imports System.ServiceProcess

Partial Public Class frmMain

    ''' <summary>
    ''' InitializeComponent must run before anything else so that DotNetBarManager1 and its four
    ''' dock sites exist when the Load handler looks up bar items by name.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Public progress status bar; only InitializeStatusBar gives it panels, sets its progress
    ''' range and adds it to the form.
    ''' </summary>
    Public StatusBar As New ProgressStatus
    ''' <summary>
    ''' Shared UI helper used by most handlers for registry reads and writes, view style,
    ''' refresh, folder creation and busy-progress updates.
    ''' </summary>
    Dim oUI As New clsMarsUI

    ''' <summary>
    ''' Builds a three-panel status bar: a "Ready" text panel, a blank fixed-width panel and a
    ''' date panel. The order of the Panels.Add calls sets their left-to-right order.
    ''' </summary>
    Private Sub InitializeStatusBar()
        Dim sbText As Object
        Dim sbTime As Object
        sbText = New StatusBarPanel
        sbTime = New StatusBarPanel
        Dim sbDate As New StatusBarPanel


        ' The text panel is fixed at 200 pixels; together with the 700-pixel middle panel,
        ' this sets where the date panel starts.
        With sbText
            .Text = "Ready"
            .Width = 200
        End With

        With sbDate
            ' Date.Now.Date has a midnight time, so its conversion to the panel's string text
            ' shows only the date.
            .Text = Date.Now.Date
            .Alignment = HorizontalAlignment.Right
        End With

        With sbTime
            .width = 700
        End With

        ' Spring makes the date panel take whatever width is left after the two fixed panels,
        ' so it stays right-aligned when the form is resized.
        sbDate.AutoSize = StatusBarPanelAutoSize.Spring

        With StatusBar
            .Panels.Add(sbText)
            .Panels.Add(sbTime)
            .Panels.Add(sbDate)
            .ShowPanels = True
            .setProgressBar = 1
            ' A 0–100 range lets callers pass progress as a percentage.
            .progressBar.Minimum = 0
            .progressBar.Maximum = 100
        End With

        Me.Controls.Add(StatusBar)

        ' The progress bar is hidden only after the status bar has been added, so it stays out
        ' of sight until busy work shows it.
        StatusBar.progressBar.Visible = False
    End Sub


    ''' <summary>
    ''' Opens the first desktop window, sets the toolbar to match the connection type, edition
    ''' and stored preferences, shows Options on first run, and then switches to a remote data
    ''' store if one is flagged for automatic connection.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oItem As DevComponents.DotNetBar.LabelItem = CType(DotNetBarManager1.GetItem("item_925"), DevComponents.DotNetBar.LabelItem)

        ' The label takes today's date once at load and is not updated later.
        oItem.Text = Now.Date

        ' The shared oWindow array must have a slot at index nWindowCount before the new
        ' window is stored there; Preserve keeps any windows already in it.
        ReDim Preserve oWindow(nWindowCount)

        oWindow(nWindowCount) = New frmWindow
        oWindow(nWindowCount).MdiParent = Me


        ' nWindowCurrent is the index that refresh, properties, report design, exit and logout
        ' use to find the active desktop window.
        nWindowCurrent = nWindowCount
        oWindow(nWindowCount).Show()
        ' Tag holds the window's own index into oWindow, so a window can be mapped back to its
        ' slot.
        oWindow(nWindowCount).Tag = nWindowCount
        oWindow(nWindowCount).Text = "Desktop"

        ' Defaults to "LargeIcon" when the WindowViewStyle value is missing from the registry.
        Dim ViewStyle As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "WindowViewStyle", "LargeIcon")

        ' The three view-style buttons are kept in the same order that the "icons", "list" and
        ' "details" cases in ItemClick check them: item_568, item_575, item_582.
        Dim oViews(2) As DevComponents.DotNetBar.ButtonItem

        oViews(0) = DotNetBarManager1.GetItem("item_568")
        oViews(1) = DotNetBarManager1.GetItem("item_575")
        oViews(2) = DotNetBarManager1.GetItem("item_582")

        'setup the tool bar info
        Dim oUser As DevComponents.DotNetBar.LabelItem = CType(DotNetBarManager1.GetItem("taskUser", True), DevComponents.DotNetBar.LabelItem)
        ' Shows the role and the user name separated by a backslash, taken from the global
        ' login values.
        oUser.Text = "User: " & gRole & "\" & gUser


        Dim oCon As DevComponents.DotNetBar.LabelItem = CType(DotNetBarManager1.GetItem("taskCon", True), DevComponents.DotNetBar.LabelItem)
        Dim oMUp As DevComponents.DotNetBar.ButtonItem = CType(DotNetBarManager1.GetItem("item_153"), DevComponents.DotNetBar.ButtonItem)
        ' The migrate button's caption is also its route. ItemClick matches the lowercased
        ' caption, so setting it here decides whether a click runs the "migrate to sql
        ' server/odbc" branch or the "migrate to file system" branch.
        If gConType = "DAT" Then
            oCon.Text = "Connection: File"
            oMUp.Text = "Migrate to SQL Server/ODBC"
        Else
            oCon.Text = "Connection : SQL Server/ODBC"
            oMUp.Text = "Migrate to File System"
        End If

        ' These toggles depend on gConType. item_166 and item_258 are on only for "DAT",
        ' item_247 only for anything else, item_163 only for "ODBC", and item_487 for anything
        ' but "ODBC". For example, "LOCAL" enables both item_247 and item_487 and disables
        ' item_163.
        Dim oView As DevComponents.DotNetBar.ButtonItem = CType(DotNetBarManager1.GetItem("item_166"), DevComponents.DotNetBar.ButtonItem)

        If gConType = "DAT" Then
            oView.Enabled = True
        Else
            oView.Enabled = False
        End If

        oView = CType(DotNetBarManager1.GetItem("item_247"), DevComponents.DotNetBar.ButtonItem)

        If gConType = "DAT" Then
            oView.Enabled = False
        Else
            oView.Enabled = True
        End If

        oView = CType(DotNetBarManager1.GetItem("item_258"), DevComponents.DotNetBar.ButtonItem)

        If gConType = "DAT" Then
            oView.Enabled = True
        Else
            oView.Enabled = False
        End If

        oView = CType(DotNetBarManager1.GetItem("item_163"), DevComponents.DotNetBar.ButtonItem)
        If gConType = "ODBC" Then
            oView.Enabled = True
        Else
            oView.Enabled = False
        End If


        oView = CType(DotNetBarManager1.GetItem("item_487"), DevComponents.DotNetBar.ButtonItem)
        If gConType = "ODBC" Then
            oView.Enabled = False
        Else
            oView.Enabled = True
        End If


        'set viewing style from user prefs
        Select Case ViewStyle.ToLower
            ' The match is case-insensitive. A stored value other than these three leaves the
            ' buttons in the state their bar definition gives them.
            Case "largeicon"
                oViews(0).Checked = True
                oViews(1).Checked = False
                oViews(2).Checked = False
            Case "list"
                oViews(0).Checked = False
                oViews(1).Checked = True
                oViews(2).Checked = False
            Case "details"
                oViews(0).Checked = False
                oViews(1).Checked = False
                oViews(2).Checked = True

        End Select


        Me.Text = "CRD - " & gsEdition & " Edition"

        ' For evaluation builds, the title shows the days left and item_314 is hidden;
        ' item_475 is hidden only once a customer number is stored. Every other edition always
        ' hides item_475.
        If gnEdition = gEdition.EVALUATION Then
            Dim sCust As String = oUI._ReadRegistry(Registry.LocalMachine, _
                sKey, "CustNo", "")

            Me.Text = Me.Text & " [" & nTimeLeft & " days left]"

            Dim o_Act As DevComponents.DotNetBar.ButtonItem = CType(DotNetBarManager1.GetItem("item_314"), DevComponents.DotNetBar.ButtonItem)
            o_Act.Visible = False
            o_Act = CType(DotNetBarManager1.GetItem("item_475"), DevComponents.DotNetBar.ButtonItem)
            If sCust <> "" Then o_Act.Visible = False
        Else
            Dim o_Act As DevComponents.DotNetBar.ButtonItem = CType(DotNetBarManager1.GetItem("item_475"), DevComponents.DotNetBar.ButtonItem)
            o_Act.Visible = False
        End If

        Dim FirstRun As Boolean

        Try
            ' The registry value defaults to 1 and converts to Boolean, so 1 means True and 0
            ' means False. A value that cannot convert falls into the Catch and is treated as
            ' a first run.
            FirstRun = oUI._ReadRegistry(Registry.LocalMachine, sKey, "FirstRun", 1)
        Catch ex As Exception
            FirstRun = True
        End Try

        If FirstRun = True Then
            ' The flag is cleared before the Options dialog opens, so the dialog appears only
            ' once even if the user cancels it.
            oUI._SaveRegistry(Registry.LocalMachine, _
                sKey, "FirstRun", 0)

            Dim frm As New frmOptions
            frm.ShowDialog()
        End If

        ' Showing and pumping messages here paints the main window before the remote
        ' auto-connect query and connection attempt, which may be slow.
        Me.Show()
        Application.DoEvents()

        Dim oData As New clsMarsData
        ' Only rows with AutoConnect = 1 are read, and only the first of them is used.
        Dim sSQL As String = "SELECT * FROM RemoteSysAttr WHERE AutoConnect =1"
        Dim oRs As ADODB.Recordset

        oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs.EOF = False Then
            Dim frmRemote As New frmRemoteAdmin
            Dim sPath As String

            ' An empty machine name means the remote connection did not happen, and the local
            ' setup is left untouched.
            gPCName = frmRemote.ConnectRemote(oRs("livepath").Value)

            If gPCName.Length > 0 Then
                ' Every open desktop window is closed and disposed so that none keeps showing
                ' local data; the array is then rebuilt from index 0.
                For Each Win As frmWindow In oWindow
                    Win.Close()
                    Win.Dispose()
                Next

                sPath = oRs("livepath").Value

                nWindowCount = 0

                ' The global connection string has to change between the close and the reopen
                ' so that the reopen targets the remote file. A livepath of \\PC\share gives
                ' Data Source=\\PC\share\crdlive.dat.
                oData._CloseMainDataConnection()

                sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "\crdlive.dat;Persist Security Info=False"

                oData._OpenMainDataConnection()

                oData._UpgradeCRDDb("")

                ' sAppPath now points at the remote folder, with a trailing backslash. Later
                ' paths built on it, such as the executable, help file and backups, then
                ' resolve there.
                sAppPath = sPath & "\"

                Try
                    ' Dropping the old array and redimensioning from zero leaves a single
                    ' fresh slot for the new desktop window.
                    oWindow = Nothing
                    ReDim oWindow(nWindowCount)

                    oWindow(nWindowCount) = New frmWindow
                    oWindow(nWindowCount).MdiParent = oMain

                    oWindow(nWindowCount).Show()
                    oWindow(nWindowCount).Tag = nWindowCount
                    oWindow(nWindowCount).Text = "Desktop"

                    nWindowCurrent = nWindowCount
                    oMain.Text = "CRD 5 " & gsEdition & " Edition - on Machine:\\" & gPCName
                Catch ex As Exception
                    Console.WriteLine(ex.ToString)
                End Try

                Try
                    ' While connected to a remote store, item_169 is disabled and item_201 is
                    ' enabled. The empty Catch ignores items that are missing from the bar
                    ' definition.
                    Dim oBrowse As DevComponents.DotNetBar.ButtonItem = CType(oMain.DotNetBarManager1.GetItem("item_169"), DevComponents.DotNetBar.ButtonItem)
                    Dim oClose As DevComponents.DotNetBar.ButtonItem = CType(oMain.DotNetBarManager1.GetItem("item_201"), DevComponents.DotNetBar.ButtonItem)

                    oBrowse.Enabled = False
                    oClose.Enabled = True
                Catch : End Try
            End If
        End If

        Try
            ' oViews(0) is reused here as a scratch reference. item_152 is enabled only when
            ' the mail type is SMTP.
            oViews(0) = CType(DotNetBarManager1.GetItem("item_152"), DevComponents.DotNetBar.ButtonItem)
            If MailType = gMailType.SMTP Then
                oViews(0).Enabled = True
            Else
                oViews(0).Enabled = False
            End If

            ' item_290's check state mirrors the task pane. item_109 sits on that pane's bar,
            ' and GetItemBar finds the bar so it can be shown or hidden as a whole.
            oViews(0) = CType(DotNetBarManager1.GetItem("item_290", True), DevComponents.DotNetBar.ButtonItem)
            Dim oTaskPane As DevComponents.DotNetBar.ButtonItem = CType(DotNetBarManager1.GetItem("item_109", True), DevComponents.DotNetBar.ButtonItem)


            ' ShowTaskPane defaults to 1, so the pane is visible unless a 0 has been saved.
            ' The enclosing empty Catch leaves the bar in its defined state on any failure.
            If oUI._ReadRegistry(Registry.LocalMachine, sKey, "ShowTaskPane", 1) = 1 Then
                oViews(0).Checked = True
                If Not oTaskPane Is Nothing Then
                    Dim oBar As DevComponents.DotNetBar.Bar = DotNetBarManager1.GetItemBar(oTaskPane)
                    oBar.Visible = True
                End If
            Else
                oViews(0).Checked = False
                If Not oTaskPane Is Nothing Then
                    Dim oBar As DevComponents.DotNetBar.Bar = DotNetBarManager1.GetItemBar(oTaskPane)
                    oBar.Visible = False
                End If
            End If

        Catch : End Try
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any error from the exit call is ignored.
        On Error Resume Next

        Application.Exit()
    End Sub

    ''' <summary>
    ''' The cascade, tile and arrange handlers call LayoutMdi directly; ItemClick has matching
    ''' caption cases that do the same.
    ''' </summary>
    Private Sub mnuCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub mnuTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub mnuTileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub mnuArrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub



    ''' <summary>
    ''' Refreshes only the window at nWindowCurrent, not every open desktop window.
    ''' </summary>
    Public Sub mnuViewRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oView As New clsMarsUI

        oView._RefreshView(oWindow(nWindowCurrent))
    End Sub
    ''' <summary>
    ''' Adds another desktop window using the same steps as the "show desktop" case in
    ''' ItemClick: grow the array, create, parent, show, tag, then make it current. The two
    ''' should be kept in step.
    ''' </summary>
    Private Sub mnuShowDesktop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        nWindowCount += 1


        ReDim Preserve oWindow(nWindowCount)

        oWindow(nWindowCount) = New frmWindow
        oWindow(nWindowCount).MdiParent = Me

        oWindow(nWindowCount).Show()
        oWindow(nWindowCount).Tag = nWindowCount

        oWindow(nWindowCount).Text = "Desktop"
        nWindowCurrent = nWindowCount
    End Sub

    Private Sub mnuSingleWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oWizard As New frmSingleScheduleWizard
        oWizard.ShowDialog(Me)
    End Sub

    Private Sub mnuPackWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oPack As New frmPackWizard
        oPack.ShowDialog(Me)
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmOptions
        frm.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Copies marslive.mdb from sAppPath into a folder the user picks. The dialog result is not
    ''' checked, so only an empty SelectedPath cancels.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sPath As String = ""

        With ofd
            .Description = "Please select the folder to backup to"
            .ShowNewFolderButton = True
            .ShowDialog()

        End With
        sPath = ofd.SelectedPath
        If sPath = "" Then
            Exit Sub
        Else
            ' Adds the separator so that "C:\Backup" becomes "C:\Backup\marslive.mdb".
            If sPath.Substring(sPath.Length - 1, 1) <> "\" Then
                sPath = sPath & "\"
            End If

            ' File.Copy without the overwrite flag throws an IOException when the target file
            ' already exists.
            File.Copy(sAppPath & "marslive.mdb", sPath & "marslive.mdb")


        End If
    End Sub

    ''' <summary>
    ''' Compacts the file store in this order: save a fresh marslive.bak, compact a copy into
    ''' temp1.tmp, then swap it in. The live file is deleted only after the compacted copy
    ''' exists, and the .bak keeps the state from before compaction.
    ''' </summary>
    Private Sub mnuCompactSys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim engine As New DAO.DBEngine

        ' An old backup is removed first because File.Copy cannot overwrite it.
        If File.Exists(sAppPath & "marslive.bak") = True Then
            File.Delete(sAppPath & "marslive.bak")
        End If

        File.Copy(sAppPath & "marslive.mdb", sAppPath & "marslive.bak")
        File.Copy(sAppPath & "marslive.mdb", sAppPath & "temp.tmp")

        engine.CompactDatabase(sAppPath & "temp.tmp", sAppPath & "temp1.tmp")

        File.Delete(sAppPath & "temp.tmp")
        File.Delete(sAppPath & "marslive.mdb")
        File.Move(sAppPath & "temp1.tmp", sAppPath & "marslive.mdb")
    End Sub

    ''' <summary>
    ''' Unlike the "icons", "list" and "details" cases in ItemClick, these menu handlers change
    ''' the view style without updating the check marks on the view buttons.
    ''' </summary>
    Private Sub mnuViewList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oUI._SetViewStyle(View.List)
    End Sub

    Private Sub mnuViewIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oUI._SetViewStyle(View.LargeIcon)
    End Sub

    Private Sub mnuViewDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oUI._SetViewStyle(View.Details)
    End Sub


    ''' <summary>
    ''' Shows frmSplash as the About box, while the "about crd" case in ItemClick shows
    ''' frmAbout.
    ''' </summary>
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oAbout As New frmSplash

        oAbout.ShowDialog()
    End Sub

    Private Sub mnuSysMon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oMon As New frmSystemMonitor
        ' Opened non-modally, so the main window stays usable.
        oMon.Show()
    End Sub

    ''' <summary>
    ''' Routes every bar item click by its caption, lowercased and with the ampersand removed,
    ''' so "&amp;Task Pane" becomes "task pane". Renaming an item in the bar definition changes
    ''' which case runs, or leaves it with none.
    ''' </summary>
    Private Sub DotNetBarManager1_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ItemClick
        Dim oViews(2) As DevComponents.DotNetBar.ButtonItem

        oViews(0) = CType(DotNetBarManager1.GetItem("item_568"), DevComponents.DotNetBar.ButtonItem)
        oViews(1) = CType(DotNetBarManager1.GetItem("item_575"), DevComponents.DotNetBar.ButtonItem)
        oViews(2) = CType(DotNetBarManager1.GetItem("item_582"), DevComponents.DotNetBar.ButtonItem)

        Dim oItem As DevComponents.DotNetBar.BaseItem = CType(sender, DevComponents.DotNetBar.BaseItem)
        Dim sCaption As String = oItem.Text.ToLower.Replace("&", "")

        Select Case sCaption
            ' Toggles the bar that holds item_109 and saves the new state as ShowTaskPane (1
            ' or 0), which Load reads at the next start.
            Case "task pane"
                Try
                    Dim oPane As DevComponents.DotNetBar.ButtonItem = CType(DotNetBarManager1.GetItem("item_109", True), DevComponents.DotNetBar.ButtonItem)
                    ' If the sender is not a ButtonItem, the cast throws and the empty Catch
                    ' leaves the pane unchanged.
                    Dim oItem2 As DevComponents.DotNetBar.ButtonItem = CType(sender, DevComponents.DotNetBar.ButtonItem)
                    If Not oPane Is Nothing Then
                        Dim oBar As DevComponents.DotNetBar.Bar = DotNetBarManager1.GetItemBar(oPane)
                        If oBar.Visible = True Then
                            oBar.Visible = False
                            oItem2.Checked = False
                            oUI._SaveRegistry(Registry.LocalMachine, sKey, "ShowTaskPane", 0)
                        Else
                            oBar.Visible = True
                            oItem2.Checked = True
                            oUI._SaveRegistry(Registry.LocalMachine, sKey, "ShowTaskPane", 1)

                        End If
                    End If
                Catch : End Try

            Case "update odbc login info"
                Dim oODBC As New frmODBCLogin
                oODBC._EditLogins()
            Case "to file system"
                ' The new connection type takes effect only after a restart: a fresh process
                ' is started from sAppPath and this one exits.
                oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConType", "DAT")

                MessageBox.Show("CRD will now exit so that you can log into the new system", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Process.Start(sAppPath & "crd5.exe")
                Application.Exit()

            Case "to odbc/local sql"
                ' This local sCon hides the global connection string; it holds only the saved
                ' ConString value. An empty value cancels the switch.
                Dim sCon As String = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ConString", "")

                If sCon.Length = 0 Then Exit Sub

                ' The connection type depends on the first segment of the saved string.
                ' "Provider=MSDASQL.1;DSN=x" gives "provider=msdasql.1", which saves ODBC; any
                ' other provider, such as SQLOLEDB.1, saves LOCAL.
                If sCon.Split(";")(0).ToLower = "provider=msdasql.1" Then
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConType", "ODBC")
                Else
                    oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConType", "LOCAL")
                End If

                MessageBox.Show("CRD will now exit so that you can log into the new system", _
            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Process.Start(sAppPath & "crd5.exe")
                Application.Exit()

            Case "activate crd"
                Dim oAct As New clsSystemTools

                oAct._ActivateSystem(True, True)

            Case "deactivate crd"
                Dim oTools As New clsSystemTools

                oTools._DeactivateSystem(True)
            Case "check for updates"
                Process.Start(sAppPath & "updatecheck.exe")

            ' Collects diagnostic files into one archive in a folder the user picks. An empty
            ' selection cancels, and a trailing backslash is added when the path lacks one.
            Case "create support files"

                ofd.Description = "Folder to deposit the support files"
                If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub

                Dim sPath As String = ofd.SelectedPath

                If sPath.Length = 0 Then Exit Sub

                If sPath.EndsWith("\") = False Then sPath += "\"

                Dim bResult As Boolean

                ' For a non-file store, the data is first written out as a dat file in the
                ' chosen folder. If that fails, an exception is thrown and no archive is made.
                If gConType <> "DAT" Then

                    Dim oForm As New frmSQLAdmin

                    bResult = oForm._ReturntoDat(False, sPath)

                    If bResult = False Then Throw New Exception("Could not create dat file")
                Else
                    bResult = True
                End If

                ' The file list is pipe-separated and always starts with crdlive.dat, taken
                ' from the chosen folder for a non-file store and from sAppPath otherwise. The
                ' error log, exported registry and system info file are appended only when
                ' they exist or were created, for example "...\crdlive.dat|...\crderror.log".
                Dim sFiles As String = sAppPath & "crdlive.dat"

                If gConType <> "DAT" Then sFiles = sPath & "crdlive.dat"

                If File.Exists(sAppPath & "crderror.log") Then
                    sFiles &= "|" & sAppPath & "crderror.log"
                End If

                If oUI._ExportRegistry(sKey, sAppPath & "crd5reg.txt") Then
                    sFiles &= "|" & sAppPath & "crd5reg.txt"
                End If

                Dim oTools As New clsSystemTools

                If oTools._CreateSysInfoFile(sAppPath & "crdinfo.txt") Then
                    sFiles &= "|" & sAppPath & "crdinfo.txt"
                End If

                ' The customer number defaults to 0, which gives an archive named
                ' CRD_SupportFiles_0.
                Dim sCustNo As String = oUI._ReadRegistry(Registry.LocalMachine, _
                sKey, "CustNo", 0)

                Dim oTask As New clsMarsTask
                Dim sName As String = "CRD_SupportFiles_" & sCustNo

                oTask._ZipFiles(sPath & sName, sFiles)

                ' bResult is always True at this point, because a False result threw earlier.
                If bResult = True Then
                    MessageBox.Show("Support files created successfully", _
                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If


            ' Backs up, makes sure a local SQL Server service exists and is running, asks
            ' before dropping an existing CRD database, and then builds and fills the new
            ' database.
            Case "migrate to local sql server"
                MessageBox.Show("CRD needs to perform a system backup before proceeding", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim oTools As New clsSystemTools
                oTools._BackupSystem("", True)

                Dim sCon As String
                Dim oSrv As New ServiceController("MSSQLSERVER")
                Dim bServer As Boolean

                ' Creating a ServiceController does not check that the service exists; reading
                ' ServiceName throws InvalidOperationException when it does not, and the Catch
                ' treats that as no local server.
                Try
                    Console.WriteLine(oSrv.ServiceName)
                    bServer = True
                Catch : bServer = False
                End Try

                If bServer = False Then
                    Dim sMsg As String = "You do not have a local installation of SQL Server on this machine." & _
                    "Please download MSDE from: " & vbCrLf & vbCrLf & _
                    "http://www.microsoft.com/downloads/details.aspx?familyid=413744d1-a0bc-479f-bafa-e4b278eb9147&displaylang=en" & vbCrLf & vbCrLf & _
                    "Once MSDE has been installed, please run this proccess again to migrate to the local SQL Server." & vbCrLf & vbCrLf & _
                    "Please note that SelreTor Software does not provide support for SQL Server installation therefore it is advisable to have the process carried out by an expert."

                    Dim oMsg As New frmCustomMsg
                    oMsg._ShowMsg(sMsg, "Migrate to local SQL Server")

                    Exit Sub
                Else
                    If oSrv.Status <> ServiceControllerStatus.Running Then
                        ' A stopped service is started, and the code then waits a fixed 3
                        ' seconds rather than waiting for the Running status.
                        oSrv.Start()
                        System.Threading.Thread.Sleep(3000)
                    End If
                End If

                Dim sMsg2 As String = "WARNING: If a database called 'CRD' currently exists in your local SQL Server, then it will be dropped and recreated. Proceed?"

                If MessageBox.Show(sMsg2, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Exit Sub

                Dim oForm As New frmSQLAdmin

                ' Integrated Windows security is used, with the CRD catalog on this machine's
                ' default instance.
                sCon = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=CRD;Data Source=" & Environment.MachineName

                ' All three steps (create the database, create the tables, copy the data) must
                ' return True before the registry is switched. Any failure leaves ConType and
                ' ConString unchanged, so the next start still uses the old store.
                If oForm._CreateDatabase = True Then
                    If oForm._CreateDataTables(sCon, True) = True Then
                        If oForm._CopyData(sCon) = True Then
                            oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConType", "LOCAL")
                            oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConString", sCon)

                            MessageBox.Show("CRD will now exit so that you may log into the new system", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            Process.Start(sAppPath & "crd5.exe")
                            Application.Exit()
                        End If
                    End If
                End If

            Case "migrate to file system"
                MessageBox.Show("CRD needs to perform a system backup before proceeding", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim oForm As New frmSQLAdmin

                ' Passing True with an empty path does the full return to the file store; the
                ' support-files case calls the same method with False and a target folder.
                oForm._ReturntoDat(True, "")

            Case "migrate to sql server/odbc"
                ' Edition values are compared as ordered levels: anything below the required
                ' level is sent to _NeedUpgrade and the case stops.
                If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                    _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                    Exit Sub
                End If

                Dim sMsg As String = "To Migrate to SQL Server (or some other ODBC compliant database):" & vbCrLf & vbCrLf & _
                "1.  Create a new empty database instance in your ODBC Compliant database." & vbCrLf & vbCrLf & _
                "2.  On the CRD PC, create a SYSTEM ODBC DSN. Windows integrated authentication is preferred.  Ensure you select the new database as the 'default database'." & vbCrLf & vbCrLf & _
                "3.  In CRD, go to Tools - System Tools - Migrate to SQL Server/ODBC" & vbCrLf & vbCrLf & _
                "4.  Select your new DSN from the dropdown list and enter your credentials (if you are not using Windows Authentication)" & vbCrLf & vbCrLf & _
                "5.  Click 'Go'." & vbCrLf & vbCrLf & _
                "Your local file system will be migrated to the new database, and CRD will " & _
                " use this new database as its default database." & vbCrLf & vbCrLf & _
                "Important:" & vbCrLf & vbCrLf & _
                "SelreTor Software does not provide support or instructions on how to use SQL Server or other databases." & _
                "  If you do not have any experience with databases, please contact your database administrator and arrange for the migration to be performed by an expert."

                Dim oMsg As New frmCustomMsg
                oMsg._ShowMsg(sMsg, "Migrate to SQL Server/ODBC")


                MessageBox.Show("CRD needs to perform a system backup before proceeding", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim oTools As New clsSystemTools
                ' A backup runs after the instructions are shown and before the migration
                ' dialog opens.
                oTools._BackupSystem("", True)

                Dim oForm As New frmSQLAdmin

                oForm.ShowDialog()

            Case "smtp servers manager"
                If gnEdition < gEdition.ENTERPRISEPRO Then
                    _NeedUpgrade(gEdition.ENTERPRISEPRO)
                    Exit Sub
                End If

                Dim oForm As New frmSMTPServers
                ' Opened as a non-dialog MDI child rather than a modal dialog.
                oForm.IsDialog = False
                oForm.MdiParent = Me
                oForm.Show()

            Case "view options"
                Dim oViewOpts As New frmViewOptons
                oViewOpts._ViewOptions()

            Case "register for support"
                System.Diagnostics.Process.Start("http://www.selretor.com/crd/purchase/preregister.htm")

            ' Creates a folder under a parent chosen from the selected tree node, or by
            ' prompting the user, then refreshes the view and reselects the parent node.
            Case "folder"

                Dim oWin As frmWindow = oWindow(nWindowCurrent)
                Dim nParent As Integer
                Dim sParent As String

                ' The node Tag is colon-delimited with the type first. A Tag of "folder:12"
                ' gives type "folder", and field 2 gives parent id 12.
                sParent = oWin.tvFolders.SelectedNode.Tag.Split(":")(0)

                If sParent.ToLower = "folder" Or sParent.ToLower = "new folder" Or sParent.ToLower = "desktop" Then
                    nParent = GetDelimitedWord(oWin.tvFolders.SelectedNode.Tag, 2, ":")
                    sParent = oWin.tvFolders.SelectedNode.Text
                Else
                    Dim oFolder As New frmFolders
                    Dim oStr() As String

                    oFolder.SelectDeskTop = True

                    ' The picker returns the folder path at index 0 and its id at index 1.
                    ' An empty path cancels.
                    oStr = oFolder._GetFolder("Please select the parent folder")

                    If oStr(0) = "" Then Exit Sub

                    nParent = oStr(1)

                    sParent = oStr(0)

                    If sParent.Length = 0 Then Exit Sub

                    ' Only the last path segment is kept as the node name, so
                    ' "Desktop\Sales\2005" gives "2005" for the later lookup in the tree.
                    sParent = sParent.Split("\")(sParent.Split("\").GetUpperBound(0))

                End If

                oUI._NewFolder(nParent)

                oUI._RefreshView(oWin)

                ' The search starts from the tree's root node.
                oUI._FindNode(sParent, oWin.tvFolders, oWin.tvFolders.Nodes(0))
            Case "smart folder"
                Dim oFolder As New frmSmartFolders

                oFolder.ShowDialog()

            Case "show desktop"
                ' Uses the same sequence as mnuShowDesktop_Click; the new window becomes the
                ' current one.
                nWindowCount += 1

                ReDim Preserve oWindow(nWindowCount)

                oWindow(nWindowCount) = New frmWindow
                oWindow(nWindowCount).MdiParent = Me

                oWindow(nWindowCount).Show()
                oWindow(nWindowCount).Tag = nWindowCount

                oWindow(nWindowCount).Text = "Desktop"
                nWindowCurrent = nWindowCount

            Case "exit"
                Try
                    ' The current window's column layout is saved before exiting. If saving or
                    ' exiting throws, End stops the process at once.
                    oWindow(nWindowCurrent).SaveColumnData()

                    Application.Exit()
                Catch ex As Exception
                    End
                End Try

            Case "logout"
                Dim oret As DialogResult

                oret = MessageBox.Show("Logout of CRD?", Application.ProductName, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If oret = DialogResult.Yes Then
                    ' A new instance is started before this one exits, so the user gets a
                    ' fresh login. Column data is saved, and the application exits even if
                    ' saving fails.
                    Dim oProc As New System.Diagnostics.Process

                    oProc.StartInfo.FileName = sAppPath & "crd5.exe"
                    oProc.Start()

                    Try
                        oWindow(nWindowCurrent).SaveColumnData()

                        Application.Exit()
                    Catch ex As Exception
                        Console.WriteLine(ex.Message)
                        Application.Exit()
                    End Try

                End If
            ' Each schedule wizard opens modally, owned by the main window.
            Case "single report schedule"
                Dim oWizard As New frmSingleScheduleWizard
                oWizard.ShowDialog(Me)
            Case "dynamic schedule"
                Dim frm As New frmDynamicSchedule
                frm.ShowDialog(Me)
            Case "packaged reports schedule"
                Dim oPack As New frmPackWizard
                oPack.ShowDialog(Me)
            Case "automation schedule"
                Dim oAuto As New frmAutoScheduleWizard
                oAuto.ShowDialog(Me)
            Case "event-based schedule"
                Dim oEvent As New frmEventWizard
                oEvent.ShowDialog(Me)
            Case "bursting schedule"
                Dim oBurst As New frmBurstSchedule
                oBurst.ShowDialog(Me)

            Case "options"
                Dim frm As New frmOptions

                frm.ShowDialog(Me)

            Case "system monitor"

                Dim oMon As New frmSystemMonitor
                oMon.Show()

            Case "properties"
                Dim oWin As frmWindow = oWindow(nWindowCurrent)
                Dim lsv As ListView = oWin.lsvWindow
                Dim nID As Integer
                Dim sType As String

                If lsv.SelectedItems.Count = 0 Then Exit Sub

                ' The list item Tag is "type:id". A Tag of "report:42" opens
                ' frmSingleProp.EditSchedule(42). Only the first selected item is used, and an
                ' unmatched type does nothing.
                sType = Convert.ToString(lsv.SelectedItems(0).Tag).Split(":")(0)
                nID = Convert.ToString(lsv.SelectedItems(0).Tag).Split(":")(1)

                Select Case sType.ToLower
                    Case "package"
                        Dim oProp As New frmPackageProp
                        oProp.EditPackage(nID)
                    Case "report"
                        Dim oProp As New frmSingleProp
                        oProp.EditSchedule(nID)
                    Case "automation"
                        Dim oProp As New frmAutoProp
                        oProp.EditSchedule(nID)
                    Case "event"
                        Dim oProp As New frmEventProp

                        oProp.EditSchedule(nID)
                    Case "packed report"
                        Dim oPack As New frmPackedReport
                        oPack._EditReport(nID)

                End Select
            Case "address book"
                ' The address book needs at least the ENTERPRISE edition and opens as an MDI
                ' child.
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Exit Sub
                End If

                Dim oAdd As New frmAddressBook
                oAdd.MdiParent = Me

                oAdd.Show()

            Case "custom calendar"
                Dim frm As New frmAddCalendar
                frm.ShowDialog()

            ' Backup, restore and compact are handed to clsSystemTools. This compact path does
            ' not use mnuCompactSys_Click.
            Case "backup system"
                Dim oTools As New clsSystemTools

                oTools._BackupSystem("", True)

            Case "restore system"
                Dim oTools As New clsSystemTools

                oTools._RestoreSystem()

            Case "compact system"
                Dim oTools As New clsSystemTools

                oTools._CompactSystem()

            Case "icons"
                ' The check marks are updated before the style is applied, so exactly one view
                ' button is checked.
                oViews(0).Checked = True
                oViews(1).Checked = False
                oViews(2).Checked = False

                oUI._SetViewStyle(View.LargeIcon)

            Case "list"
                oViews(0).Checked = False
                oViews(1).Checked = True
                oViews(2).Checked = False

                oUI._SetViewStyle(View.List)

            Case "details"
                oViews(0).Checked = False
                oViews(1).Checked = False
                oViews(2).Checked = True

                oUI._SetViewStyle(View.Details)

            Case "refresh"
                Dim oView As New clsMarsUI

                oView._RefreshView(oWindow(nWindowCurrent))

            Case "cascade"
                LayoutMdi(MdiLayout.Cascade)

            Case "tile horizontal"
                LayoutMdi(MdiLayout.TileHorizontal)

            Case "tile vertical"
                LayoutMdi(MdiLayout.TileVertical)

            Case "arrange icons"
                LayoutMdi(MdiLayout.ArrangeIcons)
            Case "about crd"
                Dim oAbout As New frmAbout

                oAbout.ShowDialog(Me)
            Case "report design"
                Dim oWin As frmWindow = oWindow(nWindowCurrent)
                Dim lsv As ListView = oWin.lsvWindow
                Dim nID As Integer

                If lsv.SelectedItems.Count = 0 Then Exit Sub

                ' The item id is the second colon-delimited field of the selected list item's
                ' Tag.
                nID = lsv.SelectedItems(0).Tag.Split(":")(1)

                Dim oReport As New clsMarsReport
                oReport._DesignReport(nID)

            Case "crd help", "crd &help"
                Try
                    ' A missing help file or a failed launch is ignored.
                    System.Diagnostics.Process.Start(sAppPath & "crd.chm")
                Catch

                End Try

            Case "crd"
                System.Diagnostics.Process.Start("http://www.selretor.com/products.htm")

            Case "technical support"
                ' Opens the support request page with the form fields filled in from local
                ' settings.
                RequestHelp("http://www.selretor.com/sup_req.htm")

            Case "search knowledge base"
                System.Diagnostics.Process.Start("http://www.selretor.com/knownissues.htm")

            Case "browse user forum"
                System.Diagnostics.Process.Start("http://www.selretor.com/userforum.htm")


            Case "cancel"
                Dim oReport As New clsMarsReport

                Try
                    ' The running job thread is aborted, and the code waits up to 10 seconds
                    ' for it to end before the progress display is reset.
                    If Not gThread Is Nothing Then
                        gThread.Abort()
                        gThread.Join(10000)

                        ' This local oUI hides the form-level helper inside the If block; the
                        ' Catch and the final reset use the form-level one.
                        Dim oUI As New clsMarsUI

                        oUI._BusyProgress(100, "Ready", True)

                        If Not gsID Is Nothing Then
                            Dim oSchedule As New clsMarsScheduler

                            ' gsID holds the job type in element 0 and its id in element 1.
                            ' The id goes into the history argument that matches its type:
                            ' report third, package fourth, automation fifth, with zeros in
                            ' the other two.
                            Select Case gsID(0).ToLower
                                Case "report"
                                    oSchedule._SetScheduleHistory(False, "User Cancelled", gsID(1), 0, 0)
                                Case "automation"
                                    oSchedule._SetScheduleHistory(False, "User Cancelled", 0, 0, gsID(1))
                                Case "package"
                                    oSchedule._SetScheduleHistory(False, "User Cancelled", 0, gsID(1), 0)
                            End Select

                            _ErrorHandle("User Cancelled", -1, "none", 652, "", False)
                        End If

                        ' The job identity is cleared so that a later cancel does not record
                        ' the same job again.
                        gsID(0) = ""
                        gsID(1) = ""
                    End If
                Catch
                    oUI._BusyProgress(100, "Ready", True)
                End Try

                ' The progress display is reset to "Ready" whether or not a thread was running
                ' or an error occurred.
                oUI._BusyProgress(100, "Ready", True)

            Case "user manager"
                ' The role check is case-insensitive; any role other than administrator gets a
                ' message instead of the module.
                If gRole.ToLower = "administrator" Then
                    Dim oUser As New frmUserManager
                    oUser.MdiParent = Me
                    oUser.Show()
                Else
                    MessageBox.Show("Only CRD administrators can access the User Manager module", _
                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            Case "license agreement"
                Try
                    Dim oProc As New System.Diagnostics.Process

                    ' A missing agreement file or a failed launch is ignored.
                    System.Diagnostics.Process.Start(sAppPath & "END USER LICENSE AGREEMENT.rtf")

                Catch : End Try

            Case "connect"
                Dim frm As New frmRemoteAdmin
                frm.MdiParent = Me

                frm.Show()

            Case "disconnect"
                ' Disconnect is called on a new frmRemoteAdmin instance, not on the window
                ' opened by "connect".
                Dim frm As New frmRemoteAdmin

                frm.Disconnect()
        End Select
    End Sub
    ''' <summary>
    ''' Reads customer and configuration values from the registry, loads sUrl in a hidden
    ''' browser while animating progress, fills the page's input and select fields by name, and
    ''' then shows the browser. Because of On Error Resume Next, any failing step, such as a
    ''' missing field, is skipped.
    ''' </summary>
    Private Sub RequestHelp(ByVal sUrl As String)
        On Error Resume Next
        Dim nProg As Integer = 0
        Dim oVers As FileVersionInfo = FileVersionInfo.GetVersionInfo(sAppPath & "crd5.exe")
        ' This local MailType hides the global MailType that Load checks; here it is the raw
        ' registry string.
        Dim XName, RegCo, RegNo, MailType As String
        Dim nName As String

        RegCo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegCo", "")
        RegNo = oUI._ReadRegistry(Registry.LocalMachine, sKey, "RegUser", "")
        XName = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CustNo", "")
        nName = oUI._ReadRegistry(Registry.LocalMachine, sKey, "CRDService", "")
        MailType = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MailType", "")


        Dim objIE As SHDocVw.InternetExplorer
        Dim colIEItem As Object

        objIE = New SHDocVw.InternetExplorerClass
        objIE.Visible = False
        objIE.Navigate(sUrl)

        ' Polls until the page stops loading. Progress rises 5, 10, … up to 100 and then wraps
        ' to 0. A one-unit delay happens only when nProg divides by 3, which for these steps
        ' means 15, 30, 45, 60, 75, 90 and 0. For nProg = 20, i is 6.67 while CInt gives 7, so
        ' there is no delay.
        Do Until objIE.Busy = False
            Dim i As Double

            If nProg < 100 Then
                nProg += 5
            Else
                nProg = 0
            End If

            oUI._BusyProgress(nProg, "Connecting to SelreTor Support Server...", False)

            i = nProg / 3

            If i = CInt(nProg / 3) Then
                _Delay(1)
            End If
        Loop

        oUI._BusyProgress(90, "Loading system configuration", False)

        _Delay(1)
        AppStatus(False)

        For Each colIEItem In objIE.Document.All.tags("input")
            If colIEItem.name = "Customer_Number" Then
                colIEItem.Value = XName
            ElseIf colIEItem.name = "Company_Name" Then
                colIEItem.Value = RegCo
            ElseIf colIEItem.name = "Customer_Name" Then
                colIEItem.Value = RegNo
            ElseIf colIEItem.name = "Product_Version" Then
                colIEItem.Value = "5"
            ElseIf colIEItem.name = "Build_Number" Then
                Console.WriteLine(oVers.Comments.ToLower)
                ' The build number is taken from the executable's version Comments, so "Build
                ' 123" becomes "123".
                colIEItem.Value = oVers.Comments.ToLower.Replace("build", String.Empty).Trim
            ElseIf colIEItem.name = "Operating_System" Then
                colIEItem.Value = Environment.OSVersion
            End If
        Next

        For Each colIEItem In objIE.Document.All.tags("select")

            ' Field names must match the page exactly, including the "Schduler_Type" spelling.
            ' CRDService maps WindowsNT to index 2, WindowsApp to 1, and anything else to 0.
            If colIEItem.name = "Schduler_Type" Then

                Select Case nName
                    Case "WindowsNT"
                        colIEItem.selectedIndex = 2
                    Case "WindowsApp"
                        colIEItem.selectedIndex = 1
                    Case "NONE"
                        colIEItem.selectedIndex = 0
                    Case Else
                        colIEItem.selectedIndex = 0
                End Select
            ElseIf colIEItem.name = "Email_Type" Then

                ' MAPI maps to index 0 when MAPIType is "single" and to 1 otherwise; smtp maps
                ' to 2; anything else maps to 3.
                Select Case MailType.ToLower
                    Case "mapi"
                        If oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIType", "").ToLower = "single" Then
                            colIEItem.selectedIndex = 0
                        Else
                            colIEItem.selectedIndex = 1
                        End If
                    Case "smtp"
                        colIEItem.selectedIndex = 2
                    Case "none"
                        colIEItem.selectedIndex = 3
                    Case Else
                        colIEItem.selectedIndex = 3

                End Select


            End If
        Next

        ' The browser is shown only after every field is filled, and the progress display is
        ' then cleared.
        objIE.Visible = True
        colIEItem = Nothing
        oUI._BusyProgress(100, "", True)
    End Sub

    ''' <summary>
    ''' This handler is empty, so adding items triggers no action.
    ''' </summary>
    Private Sub DotNetBarManager1_ItemAdded(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DotNetBarManager1.ItemAdded

    End Sub


End Class
