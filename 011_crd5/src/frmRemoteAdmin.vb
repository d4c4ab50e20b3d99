#Region "Options and Imports"
Option Explicit On

Imports ADODB
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Security.Cryptography
#End Region

Partial Public Class frmRemoteAdmin
    ''' <summary>
    ''' Every read and write of RemoteSysAttr goes through this instance, and cmdConnect_Click and
    ''' Disconnect also use it to close and reopen the application's main data connection.
    ''' </summary>
    Private oData As New clsMarsData
    ''' <summary>
    ''' Used only by ConnectRemote to report progress while it checks a remote installation.
    ''' </summary>
    Private oUI As New clsMarsUI

    Private Sub frmRemoteAdmin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
        LoadAll()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from RemoteSysAttr on load and after each auto-connect change. Each row is
    ''' the PC name, then the live path, then a 1 or 0 flag in the third column, with the RemoteID
    ''' in Tag. MenuItem1_Click reads that flag, and the other handlers read the ID.
    ''' </summary>
    Private Sub LoadAll()
        Dim SQL As String = "SELECT * FROM RemoteSysAttr"

        Dim oRs As ADODB.Recordset

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        lsvRemotes.Items.Clear()

        Try

            Do While oRs.EOF = False
                Dim oItem As ListViewItem

                oItem = New ListViewItem

                oItem.ImageIndex = 0

                oItem.Text = oRs("pcname").Value

                oItem.SubItems.Add(oRs("livepath").Value)

                ' Anything that does not compare equal to "1" is shown as 0, so the third column
                ' only ever holds 1 or 0.
                If IsNull(oRs("autoconnect").Value, "") = "1" Then
                    oItem.SubItems.Add("1")
                Else
                    oItem.SubItems.Add("0")
                End If

                oItem.Tag = oRs("remoteid").Value

                lsvRemotes.Items.Add(oItem)

                oRs.MoveNext()
            Loop

            ' If a read fails partway through, the rows already read stay in the list and no
            ' message is shown.
            oRs.Close()
        Catch : End Try

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lsvRemotes.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the selected remote system?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return

        ' Tag holds the RemoteID that LoadAll or cmdAdd_Click stored, so the DELETE targets
        ' exactly the selected row.
        Dim nID As Integer = CType(lsvRemotes.SelectedItems(0).Tag, Integer)

        Dim SQL As String = "DELETE FROM RemoteSysAttr WHERE RemoteID =" & nID

        ' The list item is removed only when the write succeeds, without reloading the table.
        If oData._WriteData(SQL, True, False) Then
            lsvRemotes.SelectedItems(0).Remove()
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim oFolder As New FolderBrowserDialog
        Dim sPath As String
        Dim sPCName As String
        Dim sCols As String
        Dim sVals As String
        Dim SQL As String
        Dim nID As Integer
        Dim oRs As New Recordset

        oFolder.Description = "Please select the CRD folder on the remote system"
        oFolder.ShowNewFolderButton = False
        ' The dialog result is not checked. A cancel is caught by the empty SelectedPath test
        ' below.
        oFolder.ShowDialog()

        sPath = oFolder.SelectedPath
        ' Only paths beginning with a double backslash are accepted. For example,
        ' \\Server\Share\App passes, but a mapped drive path such as Z:\App is rejected.
        If sPath.Length = 0 Then Return

        'is it using UNC
        If sPath.StartsWith("\\") = False Then
            MessageBox.Show("Remote Administration requires the full UNC path of" & _
            "the remote system " & vbCrLf & _
            "e.g \\MyServer\C\Program Files\SelreTor\CRD", Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' The folder must pass the same checks as a connect before it is stored. An empty name
        ' means those checks failed and nothing is inserted.
        sPCName = ConnectRemote(sPath)

        If sPCName.Length = 0 Then Return

        nID = CType(oData._CreateDataID(), Integer)

        'insert into the database
        sCols = "RemoteID,PCName,LivePath"
        ' The ID is numeric and is not quoted. Both text values go through SQLPrepare before being
        ' placed in quotes. AutoConnect is omitted, so LoadAll shows the new row as 0 after the
        ' next reload.
        sVals = nID & ",'" & SQLPrepare(sPCName) & "','" & SQLPrepare(sPath) & "'"

        SQL = "INSERT INTO RemoteSysAttr (" & sCols & ") VALUES (" & sVals & ")"

        ' The row is added to the list only when the insert reports success, so the list and the
        ' table do not drift apart.
        If oData._WriteData(SQL, True, False) Then

            Dim oItem As New ListViewItem

            oItem.Text = sPCName
            oItem.SubItems.Add(sPath)
            oItem.SubItems.Add("0")
            oItem.Tag = nID

            lsvRemotes.Items.Add(oItem)

        End If
    End Sub

    ''' <summary>
    ''' Checks that a folder holds a usable crdlive.dat and returns the machine name, or an empty
    ''' string on any failure. Both callers treat the empty string as a refusal. The check is gated
    ''' by edition: below ENTERPRISEPRO it prompts for an upgrade and returns empty before touching
    ''' the path.
    ''' </summary>
    Public Function ConnectRemote(ByVal sRemotePath As String) As String
        Dim oRs As New ADODB.Recordset
        Dim oCon As New ADODB.Connection
        Dim sUser As String
        Dim sPass As String
        Dim SQL As String
        Dim sCon As String
        Dim msg As String
        Dim sPC As String
        Dim ret As String
        Dim reg As New RemoteRegistry.clsRegistry

        If gnEdition < gEdition.ENTERPRISEPRO Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Return String.Empty
        End If

        Try

            Dim sDir As String = sRemotePath

            ' The third backslash-delimited word of the UNC path becomes both the registry target
            ' and the returned value.
            sPC = GetDelimitedWord(sDir, 3, "\")

            sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sRemotePath & "\crdlive.dat" _
            & ";Persist Security Info=False"


            oUI._BusyProgress(25, "Connecting to remote system...", False)

            ' Share-deny-none lets the remote installation keep using its own database while this
            ' check has it open.
            oCon.Mode = ConnectModeEnum.adModeShareDenyNone
            oCon.Open(sCon)

            oUI._BusyProgress(75, "Validating system catalog...", False)

            'try to query a value from report attr
            SQL = "SELECT TOP 1 * FROM ReportAttr"

            ' The cursor opens forward-only and read-only. A missing ReportAttr table
            ' throws into the Catch, so a folder that lacks the expected catalog returns empty.
            oRs.Open(SQL, oCon, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            oRs.Close()

            oRs = Nothing

            oUI._BusyProgress(80, "Reading registry from remote system...", False)

            Dim poll As String

            ' The Poll value is read from HKEY_LOCAL_MACHINE in server mode and from
            ' HKEY_CURRENT_USER otherwise, on the remote machine named by sPC.
            If MarsServerMode = True Then
                poll = CType(reg.GetValue(RemoteRegistry.HKEYs.HKEY_LOCAL_MACHINE, MarsGlobal.sKey, "Poll", sPC), String)
            Else
                poll = CType(reg.GetValue(RemoteRegistry.HKEYs.HKEY_CURRENT_USER, MarsGlobal.sKey, "Poll", sPC), String)
            End If

            ' An empty Poll value only raises a non-fatal warning. Execution continues and the
            ' machine name is still returned.
            If poll = "" Then
                msg = "The 'Remote Registry' service can be started from the services control panel; " & _
                    vbCrLf & _
                    "'Start -> Settings -> Control Panel -> Administrative Tools -> Services'" & vbCrLf & _
                    "You must have security rights to the registry and folders of the remote PC."
                _ErrorHandle("Could not read from " & sPC & "'s registry." & vbCrLf & _
                    "Please make sure you have admin right on the remote machine and" & vbCrLf & _
                    "that the remote registry service is running." & vbCrLf & _
                    "THIS ERROR IS NOT FATAL, YOU WILL STILL BE ABLE TO ACCESS THE REMOTE MACHINE'S SCHEDULES.", 23, _
                    "ConnectRemote", 363, msg, False)
            End If

            oUI._BusyProgress(100, "", True)

            oRs = Nothing

            oCon.Close()

            oCon = Nothing


            ret = sPC
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
            ' The progress display is reset here so a failed check does not leave it showing a
            ' partial percentage.
            oUI._BusyProgress(0, "Ready", True)
            If oCon IsNot Nothing AndAlso oCon.State = ObjectStateEnum.adStateOpen Then oCon.Close()
            ret = String.Empty
        End Try

        Return ret
    End Function

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        If lsvRemotes.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = CType(lsvRemotes.SelectedItems(0).Tag, Integer)

        Dim SQL As String = "SELECT * FROM RemoteSysAttr WHERE RemoteID =" & nID

        Dim oRs As ADODB.Recordset

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
        Dim sPC, sPath As String

        Try

            ' If the ID no longer exists, sPC and sPath are never assigned by this block.
            If oRs.EOF = False Then
                sPC = oRs("pcname").Value
                sPath = oRs("livepath").Value
            End If

            oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
            Return
        End Try

        Dim oLogin As New frmRemoteLogin

        ' The login is checked against the remote database file before ConnectRemote runs, and a
        ' failed login stops before any global state changes.
        If oLogin.CheckLogin(sPath & "\crdlive.dat") = False Then

            MessageBox.Show("Login to remote system failed. Please check the provided username and password.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim ok As String

        ok = ConnectRemote(sPath)

        If ok.Length = 0 Then Return

        ' All open desktop windows are closed and disposed, and the count is reset before the data
        ' connection is switched. The order is intended to keep windows from holding the old
        ' database while it changes.
        For Each oForm As frmWindow In oWindow
            oForm.Close()
            oForm.Dispose()
        Next

        nWindowCount = 0


        oData._CloseMainDataConnection()

        gPCName = sPC

        ' The global connection string is replaced only between closing and reopening the main
        ' connection, so the reopen points at the remote crdlive.dat.
        sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & "\crdlive.dat" _
        & ";Persist Security Info=False"

        oData._OpenMainDataConnection()

        'upgrade the remote db to
        'conform with the current version
        oData._UpgradeCRDDb("")

        'setup the appath
        sAppPath = sPath & "\"

        Try
            ' With nWindowCount at 0, ReDim gives a one-slot array (index 0). The single new
            ' desktop window fills that slot and becomes current.
            oWindow = Nothing
            ReDim oWindow(nWindowCount)
            oWindow(nWindowCount) = New frmWindow
            oWindow(nWindowCount).MdiParent = oMain
            oWindow(nWindowCount).Show()
            oWindow(nWindowCount).Tag = nWindowCount
            oWindow(nWindowCount).Text = "Desktop"
            nWindowCurrent = nWindowCount
            oMain.Text = "CRD 5 " & gsEdition & " Edition - on Machine:\\" & sPC
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try


        Try
            Dim gHelp As DevComponents.DotNetBar.ButtonItem
            Dim RemoteHelp As DevComponents.DotNetBar.ButtonItem

            ' The two toolbar items are looked up by ID and toggled in opposite directions.
            ' Disconnect reverses this, and any lookup or cast failure is ignored.
            gHelp = CType(oMain.DotNetBarManager1.GetItem("item_169"), DevComponents.DotNetBar.ButtonItem)
            RemoteHelp = CType(oMain.DotNetBarManager1.GetItem("item_201"), DevComponents.DotNetBar.ButtonItem)

            gHelp.Enabled = False
            RemoteHelp.Enabled = True
        Catch : End Try

        Me.Close()
    End Sub

    ''' <summary>
    ''' Reverses cmdConnect_Click. It clears the remote PC name, closes the desktop windows and
    ''' points the main connection back at the local database next to the executable. It then
    ''' recreates one desktop window and restores the title and toolbar state.
    ''' </summary>
    Public Sub Disconnect()
        Dim sPath As String

        gPCName = String.Empty
        For Each oForm As frmWindow In oWindow
            oForm.Close()
        Next

        nWindowCount = 0

        oData._CloseMainDataConnection()

        ' Lowercasing first makes the replace match regardless of case. For example,
        ' C:\App\CRD5.exe becomes c:\app\crdlive.dat.
        sPath = Application.ExecutablePath.ToLower.Replace("crd5.exe", "crdlive.dat")

        sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath _
                & ";Persist Security Info=False"

        'setup the appath
        sAppPath = Application.ExecutablePath.ToLower.Replace("crd5.exe", String.Empty)

        ' This guarantees one trailing backslash, for example c:\app becomes c:\app\ while c:\app\
        ' stays unchanged.
        If sAppPath.Substring(sAppPath.Length - 1, 1) <> "\" Then sAppPath &= "\"

        sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath _
        & ";Persist Security Info=False"

        oData._OpenMainDataConnection()

        Try
            ReDim oWindow(nWindowCount)
            oWindow(nWindowCount) = New frmWindow
            oWindow(nWindowCount).MdiParent = oMain
            oWindow(nWindowCount).Show()
            oWindow(nWindowCount).Tag = nWindowCount
            oWindow(nWindowCount).Text = "Desktop"
            nWindowCurrent = nWindowCount
            oMain.Text = "CRD 5 " & gsEdition & " Edition"
        Catch
        End Try


        Try
            Dim gHelp As DevComponents.DotNetBar.ButtonItem
            Dim RemoteHelp As DevComponents.DotNetBar.ButtonItem

            gHelp = CType(oMain.DotNetBarManager1.GetItem("item_169"), DevComponents.DotNetBar.ButtonItem)
            RemoteHelp = CType(oMain.DotNetBarManager1.GetItem("item_201"), DevComponents.DotNetBar.ButtonItem)

            gHelp.Enabled = True
            RemoteHelp.Enabled = False
        Catch : End Try

    End Sub

    ''' <summary>
    ''' Toggles auto-connect for the selected row. Turning it on also clears the flag on every other
    ''' row, so this handler leaves at most one row marked. For example, if row 5 is 0 and row 7 is
    ''' 1, clicking row 5 sets 5 to 1 and 7 to 0. Turning a row off clears only that row.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim autoconnect As Short
        Dim nID As Integer
        Dim sql As String
        Dim newdefault As String = ""

        If lsvRemotes.SelectedItems.Count = 0 Then Return

        ' The third column always holds 1 or 0 after LoadAll, which makes this conversion valid
        ' for reloaded rows.
        autoconnect = CShort(lsvRemotes.SelectedItems(0).SubItems(2).Text)
        nID = CType(lsvRemotes.SelectedItems(0).Tag, Integer)

        If autoconnect = 1 Then
            sql = "UPDATE RemoteSysAttr SET AutoConnect =0 WHERE RemoteID =" & nID
        Else
            sql = "UPDATE RemoteSysAttr SET AutoConnect =1 WHERE RemoteID =" & nID

            newdefault = "UPDATE RemoteSysAttr SET AutoConnect =0  WHERE RemoteID <>" & nID
        End If

        oData._WriteData(sql, True, False)

        ' The clearing update runs only after the selected row has been written.
        If newdefault.Length > 0 Then oData._WriteData(newdefault, True, False)

        LoadAll()
    End Sub
End Class
