Imports Microsoft.Win32
Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the form first loads: it docks the form in the main MDI window, restores the saved
    ''' checkbox states from the registry, sizes the groups tagged "resize", starts the monitor
    ''' timer and finally marks the form as loaded.
    ''' </summary>
    Private Sub frmSystemMonitor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = oMain

        Dim f As frmWindow
        Dim I As Integer


        Try
            ' Each open frmWindow in oWindow is set back to normal size; any error while walking
            ' the collection is ignored so that loading goes on.
            For Each f In oWindow
                f.WindowState = FormWindowState.Normal
            Next
        Catch : End Try

        Me.WindowState = FormWindowState.Normal

        Application.DoEvents()

        grpTaskManager.BringToFront()

        Label1.Text = "Schedule Manager"

        ' IsLoaded is still False at this point, so this call returns at once without filling the
        ' list.
        ScheduleMonitor()

        FormatForWinXP(Me)

        cmbFilter.Text = "None"

        Try
            ' Reads AutoBackUp under sKey in HKEY_LOCAL_MACHINE with 0 as the default; any nonzero
            ' value checks the box, and a failed read leaves it unchecked.
            I = oUI._ReadRegistry(Registry.LocalMachine, sKey, "AutoBackUp", 0)
            chkBackups.Checked = CBool(I)
        Catch
            chkBackups.Checked = False
        End Try

        Try
            ' Each control is cast to GroupBox, so the loop stops at the first control of another
            ' type, and the Catch below swallows that exception.
            For Each oGRP As GroupBox In Me.Controls
                If oGRP.Tag = "resize" Then
                    oGRP.Width = 630
                    oGRP.Height = 502
                    oGRP.Top = 48
                    oGRP.Left = 152
                    oGRP.Anchor = AnchorStyles.Top
                    oGRP.Anchor = oGRP.Anchor Or AnchorStyles.Bottom
                    oGRP.Anchor = oGRP.Anchor Or AnchorStyles.Left
                    oGRP.Anchor = oGRP.Anchor Or AnchorStyles.Right
                End If
            Next
        Catch ex As Exception
        End Try

        tmScheduleMon.Enabled = True

        Try
            Me.NavBarGroup1.Expanded = True
        Catch

        End Try

        Try
            ' The registry value is converted to Boolean implicitly, with 0 as the default; if the
            ' read or the conversion fails, auto-refresh stays off.
            Me.chkAutoRefresh.Checked = oUI._ReadRegistry(Registry.LocalMachine, sKey, "AutoRefresh", 0)
        Catch ex As Exception
            Me.chkAutoRefresh.Checked = False
        End Try

        ' Set last, so ScheduleMonitor, EmailQueue and EmailLog do nothing until loading has
        ' finished.
        Me.IsLoaded = True
    End Sub
    ''' <summary>
    ''' Rebuilds lsvTaskManager from the database. Items in TaskManager come first, reports and then
    ''' packages. Items whose NextRun falls within the filter window follow, unless the filter is
    ''' "Being Processed". Tag prefixes and image indexes mark each row: Report is 1, Package is 0
    ''' and Automation is 2.
    ''' </summary>
    Public Sub ScheduleMonitor(Optional ByVal sFilter As String = "None")

        If Me.IsLoaded = False Then Return

        Dim I As Integer = 0
        Dim bProcessingOnly As Boolean = False
        Dim sInterval As String
        Dim X As Integer = 0
        Dim oItem As ListViewItem

        ' Any filter text not listed below keeps the "None" behaviour, which is days with I = 0.
        sInterval = "d"

        Select Case sFilter
            Case "None"
                sInterval = "d"
                I = 0
            Case "Being Processed"
                bProcessingOnly = True
            Case "DueToday -All"
                sInterval = "d"
                I = 0
            Case "Due Today - Next 5 Minutes"
                sInterval = "n"
                I = 5
            Case "Due Today - Next 30 Minutes"
                sInterval = "n"
                I = 30
            Case "Due Today - Next 60 Minutes"
                sInterval = "n"
                I = 60

        End Select

        ' For the DAT connection the interval goes in as a quoted string. The other connection
        ' takes it as a bare datepart.
        If gConType = "DAT" Then
            sInterval = "'" & sInterval & "'"
        End If

        Try
            lsvTaskManager.Items.Clear()

            Dim oRs As ADODB.Recordset
            Dim SQL(0) As String

            'get a list of the report(s) that have just finished
            SQL(0) = "SELECT * FROM TaskManager, ReportAttr WHERE (ReportAttr.ReportID = TaskManager.ReportID) AND ReportAttr.PackID = 0"

            ' Lists only reports that are not part of a package, which are the rows with PackID 0.
            oRs = oData._GetData(SQL(0), ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                Do While oRs.EOF = False

                    oItem = lsvTaskManager.Items.Add(oRs("reporttitle").Value)

                    ' Takes the ID by position, column 1 of the joined SELECT *, so the column
                    ' order of TaskManager decides which value ends up in the Tag.
                    oItem.Tag = "Report:" & oRs(1).Value

                    oItem.ImageIndex = 1

                    With oItem.SubItems
                        .Add(Convert.ToString(oRs("entrydate").Value))
                        .Add(IsNull(oRs("pcname").Value, ""))
                        .Add(IsNull(oRs("status").Value, ""))
                    End With

                    oRs.MoveNext()
                Loop

                oRs.Close()
            End If

            'get the list of packages that have finished

            SQL(0) = "SELECT * FROM TaskManager, PackageAttr WHERE (PackageAttr.PackID = TaskManager.PackID)"

            oRs = oData._GetData(SQL(0), ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                Do While oRs.EOF = False

                    oItem = New ListViewItem
                    oItem.Text = oRs("packagename").Value

                    ' Takes the ID by position as well, here column 2 of the joined row.
                    oItem.Tag = "Package:" & oRs(2).Value

                    oItem.ImageIndex = 0

                    With oItem.SubItems
                        .Add(Convert.ToString(oRs("entrydate").Value))
                        .Add(IsNull(oRs("pcname").Value, ""))
                        .Add(IsNull(oRs("status").Value, ""))
                    End With

                    lsvTaskManager.Items.Add(oItem)
                    oRs.MoveNext()
                Loop

                oRs.Close()
            End If

            ' The "Being Processed" filter stops here, so only items in TaskManager are shown.
            If bProcessingOnly = True Then Return
            'get the list of scheduled items for today
            ReDim SQL(2)

            ' Reports and packages that already appear in TaskManager are left out so they are not
            ' listed twice. Only schedules with Status 1 are included.
            SQL(0) = "SELECT ReportTitle,ReportAttr.ReportID, NextRun FROM ReportAttr, ScheduleAttr WHERE (ReportAttr.ReportID = ScheduleAttr.ReportID) AND DATEDIFF(" & sInterval & ", [CurrentDate], NextRun) <= " & I & " AND Status =1 AND ReportAttr.ReportID NOT IN (SELECT ReportID FROM TaskManager)"
            SQL(1) = "SELECT PackageName, PackageAttr.PackID, NextRun FROM PackageAttr, ScheduleAttr WHERE (PackageAttr.PackID = ScheduleAttr.PackID) AND DATEDIFF(" & sInterval & ", [CurrentDate], NextRun) <= " & I & " AND Status =1 AND PackageAttr.PackID NOT IN (SELECT PackID FROM TaskManager)"
            SQL(2) = "SELECT AutoName, AutomationAttr.AutoID, NextRun FROM AutomationAttr, ScheduleAttr WHERE (AutomationAttr.AutoID = ScheduleAttr.AutoID) AND DATEDIFF(" & sInterval & ", [CurrentDate], NextRun) <= " & I & " AND Status =1"

            ' Each query swaps the [CurrentDate] placeholder for its own dialect's clock function
            ' before it runs: Now() for DAT, GetDate() otherwise.
            For X = 0 To 2

                If gConType = "DAT" Then
                    SQL(X) = SQL(X).Replace("[CurrentDate]", "Now()")
                Else
                    SQL(X) = SQL(X).Replace("[CurrentDate]", "GetDate()")
                End If

                oRs = oData._GetData(SQL(X), ADODB.CursorTypeEnum.adOpenForwardOnly)

                If Not oRs Is Nothing Then
                    Do While oRs.EOF = False
                        ' All three queries return name, ID and NextRun in that order, so
                        ' positions 0 and 1 work the same for each; X picks the kind of item.
                        oItem = lsvTaskManager.Items.Add(oRs(0).Value)

                        If X = 0 Then
                            oItem.Tag = "Report:" & oRs(1).Value
                            oItem.ImageIndex = 1
                        ElseIf X = 1 Then
                            oItem.Tag = "Package:" & oRs(1).Value
                            oItem.ImageIndex = 0
                        ElseIf X = 2 Then
                            oItem.Tag = "Automation:" & oRs(1).Value
                            oItem.ImageIndex = 2
                        End If

                        With oItem.SubItems
                            ' Scheduled rows have no TaskManager entry, so they show the next run
                            ' time, this machine's name and a fixed "Waiting..." status.
                            .Add(Convert.ToString(oRs("NextRun").Value))
                            .Add(Environment.MachineName)
                            .Add("Waiting...")
                        End With

                        oRs.MoveNext()
                    Loop

                    oRs.Close()
                End If
            Next

            Try
                ' Selects the first row whose text equals sPersist. If sPersist is Nothing,
                ' .Length throws and the Catch skips the reselection.
                If sPersist.Length > 0 Then
                    For Each oItem In lsvTaskManager.Items
                        If oItem.Text = sPersist Then
                            oItem.Selected = True
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Any failure while querying or filling the list goes to _ErrorHandle, tagged with
            ' this method's name and the line taken from the stack trace.
            _ErrorHandle(ex.Message, Err.Number, "frmSystemMonitor.ScheduleMonitor", _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills lsvEmailQueue with every row of SendWait, showing the recipients, CC, subject and the
    ''' time and result of the last attempt. The queue number is kept in each row's Tag.
    ''' </summary>
    Public Sub EmailQueue()
        If Me.IsLoaded = False Then Return

        Try
            Dim SQL As String
            Dim oItem As ListViewItem
            Dim oSub As ListViewItem.ListViewSubItemCollection
            Dim oRs As ADODB.Recordset

            SQL = "SELECT * FROM SendWait"


            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' The list is cleared only after the query has returned, so a failed _GetData leaves
            ' the old rows on screen.
            lsvEmailQueue.Items.Clear()

            If oRs IsNot Nothing Then
                Do While oRs.EOF = False
                    oItem = lsvEmailQueue.Items.Add(oRs("sname").Value)
                    oItem.Tag = oRs("queuenumber").Value

                    oSub = oItem.SubItems

                    oSub.Add(IsNull(oRs("addresses").Value, ""))
                    oSub.Add(IsNull(oRs("sendcc").Value, ""))
                    oSub.Add(IsNull(oRs("subject").Value, ""))
                    oSub.Add(Convert.ToString(oRs("lastattempt").Value))
                    oSub.Add(IsNull(oRs("lastresult").Value, ""))

                    oRs.MoveNext()
                Loop

                oRs.Close()
            End If

            ' Called whether or not a recordset came back.
            oData._DisposeRecordset(oRs)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Fills lsvLog from EmailLog sorted by DateSent. Each row keeps its logid in the Tag.
    ''' </summary>
    Public Sub EmailLog(Optional ByVal OrderBy As String = "ASC")
        If Me.IsLoaded = False Then Return

        Try
            Dim oItem As ListViewItem
            Dim oSub As ListViewItem.ListViewSubItemCollection
            Dim oRs As ADODB.Recordset

            Dim SQL As String

            ' Stops the list from repainting while rows are added; EndUpdate below turns
            ' repainting back on.
            lsvLog.BeginUpdate()

            lsvLog.Items.Clear()

            ' Only DESC (any letter case) is passed through; any other value becomes ASC. For
            ' example, "desc" stays as it is, while "Name" becomes ASC, so nothing else is put
            ' into the ORDER BY clause.
            If String.Compare(OrderBy, "DESC", True) <> 0 Then OrderBy = "ASC"

            SQL = "SELECT * FROM EmailLog ORDER BY DateSent " & OrderBy

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs IsNot Nothing Then
                Do While oRs.EOF = False
                    oItem = lsvLog.Items.Add(oRs("schedulename").Value)
                    oItem.Tag = oRs("logid").Value

                    oSub = oItem.SubItems

                    oSub.Add(oRs("sendto").Value)
                    oSub.Add(oRs("subject").Value)
                    oSub.Add(Convert.ToString(oRs("datesent").Value))

                    oRs.MoveNext()
                Loop

            End If

            ' Unlike EmailQueue, the recordset is not closed before it is handed to
            ' _DisposeRecordset.
            oData._DisposeRecordset(oRs)
            lsvLog.EndUpdate()
        Catch ex As Exception
            lsvLog.EndUpdate()
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

End Class
