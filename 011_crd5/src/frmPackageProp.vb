#Region "Imports"
Imports System.Data.OleDb
Imports DevExpress.XtraNavBar
#End Region

''' <summary>
''' Edits one existing package. EditPackage reads PackageAttr, BlankReportAlert, ScheduleAttr and
''' the packaged reports into the panels, then shows the form modally. cmdApply_Click checks the
''' panels and writes them back, and cmdOK_Click applies and then closes. The reorder buttons and
''' history clearing run their SQL as soon as they are used, and removal calls _DeleteReport at
''' once. All other fields wait for Apply. Every panel sits at the same location and size, so the
''' nav bar handlers pick the visible one by bringing it to the front and renaming Label1.
''' </summary>
Public Class frmPackageProp

    ''' <summary>
    ''' oUI clears ErrorProvider marks and deletes packaged reports; cmdOK_Click makes its own local
    ''' instance for the view refresh.
    ''' </summary>
    Private oUI As clsMarsUI = New clsMarsUI
    ''' <summary>
    ''' Runs the load queries in EditPackage and the writes in cmdApply_Click; cmdUp_Click,
    ''' cmdDown_Click and cmdClear_Click create their own instances instead.
    ''' </summary>
    Private oData As clsMarsData = New clsMarsData
    Private oMsg As clsMarsMessaging = New clsMarsMessaging
    Private ScheduleID As Integer
    ''' <summary>
    ''' Outcome of the last cmdApply_Click: False after any failed check or failed write and True
    ''' once the writes have run without error; cmdOK_Click closes the form only when it is True.
    ''' </summary>
    Private OkayToClose As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Each nav bar handler makes its panel visible, raises it above the others that share its
    ''' position, and sets Label1 to the panel heading.
    ''' </summary>
    Private Sub NavBarItem1_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem1.LinkClicked
        On Error Resume Next
        With grpGeneral
            .Visible = True
            .BringToFront()
            Label1.Text = "General"
        End With
    End Sub

    Private Sub NavBarItem2_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem2.LinkClicked
        On Error Resume Next

        With Me.grpSchedule
            .Visible = True
            .BringToFront()
            Me.Label1.Text = "Schedule"
        End With
    End Sub

    Private Sub NavBarItem3_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem3.LinkClicked
        On Error Resume Next
        With Me.grpReports
            .Visible = True
            .BringToFront()
            Me.Label1.Text = "Reports"
        End With
    End Sub

    Private Sub NavBarItem4_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem4.LinkClicked
        On Error Resume Next
        With Me.grpOutput
            .Visible = True
            .BringToFront()
            Me.Label1.Text = "Output"
        End With
    End Sub

    Private Sub NavBarItem5_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem5.LinkClicked
        On Error Resume Next
        With grpErrHandle
            .Visible = True
            .BringToFront()
            Label1.Text = "Exception Handling"
        End With
    End Sub

    ''' <summary>
    ''' Load runs when the ShowDialog call at the end of EditPackage first shows the form, so it
    ''' comes after every value has been loaded; the form always opens on the General panel.
    ''' </summary>
    Private Sub frmPackageProp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        UcDest.isPackage = True
        Me.Label1.Text = "General"
        Me.grpGeneral.Visible = True
        Me.grpGeneral.BringToFront()
        FormatForWinXP(Me)
    End Sub


    ''' <summary>
    ''' Fills every panel from the package with ID nPackID and then shows the form modally, so the
    ''' call returns only after the dialog closes. An exception not caught by the inner Try blocks
    ''' goes to _ErrorHandle, and the form is then never shown.
    ''' </summary>
    Public Function EditPackage(ByVal nPackID As Integer)
        Dim sPackid() As String
        Dim sTables() As String
        Dim sValues() As Object
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim searchStr As String
        Dim lsv As ListViewItem
        Dim counter As Integer = 0

        Try
            ' One filter serves PackageAttr, BlankReportAlert and ScheduleAttr, since all three
            ' are keyed by PackID.
            searchStr = " WHERE PackID = " & nPackID

            SQL = "SELECT * FROM PackageAttr " & _
                searchStr

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' With no PackageAttr row the General and Output fields keep their designer defaults
            ' and txtID stays empty, but the later queries still run.
            If oRs.EOF = False Then
                ' txtID is filled first because UcDest.nPackID here, and every later save, history
                ' and reorder query, read the package ID from its text.
                Me.txtID.Text = oRs("packid").Value
                UcDest.nReportID = 0
                UcDest.nPackID = txtID.Text
                UcDest.LoadAll()

                Me.txtName.Text = oRs("packagename").Value
                Me.Text = "Package Properties - " & Me.txtName.Text
                ' The folder ID lives in the Tag and is written back as Parent by cmdApply_Click;
                ' the visible text is only the name looked up in Folders, and cmdLoc_Click
                ' replaces both together.
                Me.txtFolder.Tag = oRs("parent").Value

                Dim oParent As ADODB.Recordset = oData._GetData("SELECT FolderName FROM Folders WHERE FolderID = " & oRs("Parent").Value, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Me.txtFolder.Text = oParent.Fields("FolderName").Value
                oParent.Close()

                Me.cmbRetry.Text = oRs("retry").Value
                Me.cmbAssumeFail.Text = oRs("assumefail").Value

                ' A stored value above 0 ticks the box, which fires chkAssumeFail_CheckedChanged
                ' and enables the spinner; any other value leaves the box clear.
                If cmbAssumeFail.Text > 0 Then
                    Me.chkAssumeFail.Checked = True
                Else
                    Me.chkAssumeFail.Checked = False
                End If

                Me.chkFailPackage.Checked = Convert.ToBoolean(oRs("failonone").Value)

                ' These Try blocks keep the merge controls at their defaults when a column cannot
                ' be converted, such as a NULL, rather than ending the load. Ticking chkMergePDF
                ' here fires its CheckedChanged, including the edition check.
                Try
                    Me.chkMergePDF.Checked = Convert.ToBoolean(oRs("mergepdf").Value)
                    Me.txtMergePDF.Text = oRs("mergepdfname").Value
                Catch : End Try

                Try
                    Me.chkMergeXL.Checked = oRs("mergexl").Value
                    Me.txtMergeXL.Text = oRs("mergexlname").Value
                Catch : End Try

                Me.UcBlank.chkBlankReport.Checked = oRs("checkblank").Value

                ' A NULL or unconvertible stamp flag is shown as unticked.
                Try
                    Me.chkDTStamp.Checked = Convert.ToBoolean(oRs("datetimestamp").Value)
                Catch
                    Me.chkDTStamp.Checked = False
                End Try

                ' A NULL stamp format is shown as an empty box.
                Me.cmbDateTime.Text = IsNull(oRs("stampformat").Value, "")
            End If

            oRs.Close()

            ' The alert row is read only when CheckBlank is set; otherwise UcBlank keeps its
            ' defaults, and Apply deletes any leftover row anyway.
            If UcBlank.chkBlankReport.Checked = True Then
                oRs = oData._GetData("SELECT * FROM BlankReportAlert " & searchStr, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Try
                    If oRs.EOF = False Then
                        Me.UcBlank.txtAlertTo.Text = oRs("to").Value
                        Me.UcBlank.txtBlankMsg.Text = oRs("msg").Value
                        Me.UcBlank.txtSubject.Text = IsNull(oRs("subject").Value, "")

                        ' The stored type text selects the radio button; any other text leaves
                        ' UcBlank's default option.
                        Select Case oRs("type").Value
                            Case "Alert"
                                UcBlank.optAlert.Checked = True
                            Case "AlertandReport"
                                UcBlank.optAlertandReport.Checked = True
                            Case "Ignore"
                                UcBlank.optIgnore.Checked = True
                        End Select

                    End If

                    oRs.Close()
                Catch ex As Exception
                    _ErrorHandle(ex.Message, Err.Number, "frmSingleProp.EditSchedule", _GetLineNumber(ex.StackTrace), "", False)
                End Try

            End If

            SQL = "SELECT * FROM ScheduleAttr " & searchStr

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing And oRs.EOF = False Then
                ' The frequency text is matched in lower case. The custom choice also restores the
                ' calendar name, and an unknown value leaves ucUpdate's default option.
                ScheduleID = oRs("scheduleid").Value

                'Set the schedule frequency if need be
                Select Case oRs("frequency").Value.ToLower
                    Case "daily"
                        Me.ucUpdate.optDaily.Checked = True
                    Case "weekly"
                        Me.ucUpdate.optWeekly.Checked = True
                    Case "week-daily"
                        Me.ucUpdate.optWeekDaily.Checked = True
                    Case "monthly"
                        Me.ucUpdate.optMonthly.Checked = True
                    Case "yearly"
                        Me.ucUpdate.optYearly.Checked = True
                    Case "custom"
                        Me.ucUpdate.optCustom.Checked = True
                        Me.ucUpdate.cmbCustom.Text = oRs("calendarname").Value
                End Select

                ' A status of 0 means disabled; any other value means enabled.
                If oRs("status").Value = 0 Then
                    Me.ucUpdate.chkStatus.Checked = False
                Else
                    Me.ucUpdate.chkStatus.Checked = True
                End If

                ' Both controls get the schedule ID before LoadTasks runs, so the task list
                ' belongs to this schedule.
                Me.oTask.ScheduleID = oRs("scheduleid").Value
                Me.ucUpdate.ScheduleID = oRs("scheduleid").Value

                Me.txtDesc.Text = IsNull(oRs("description").Value, "")

                Me.txtKeyWord.Text = IsNull(oRs("keyword").Value, "")

                Me.oTask.LoadTasks()

                ' An end date in year 3004 or later marks a schedule with no end. cmdApply_Click
                ' stores such a date as the current year plus 1000, so a save made in year 2010
                ' writes 3010, and this test reads that back as no end. A date that cannot be
                ' converted is ignored.
                Try
                    Dim dEndDate As Date = ConDate(oRs("enddate").Value)

                    If dEndDate.Year >= 3004 Then
                        Me.ucUpdate.EndDate.Enabled = False
                        Me.ucUpdate.chkNoEnd.Checked = True
                    End If
                Catch : End Try

                With Me.ucUpdate
                    .NextRun.Value = oRs("nextrun").Value
                    .EndDate.Value = oRs("enddate").Value
                    ' Only the time of RunAt matters; today's date is joined to the stored start
                    ' time just to build a full DateTime.
                    .RunAt.Value = Convert.ToDateTime(Date.Now.Date & " " & oRs("starttime").Value)
                    .NextRunTime.Value = oRs("nextrun").Value
                    .chkRepeat.Checked = Convert.ToBoolean(oRs("repeat").Value)
                    .cmbRpt.Text = oRs("repeatinterval").Value
                    .RepeatUntil.Value = oRs("repeatuntil").Value
                    .StartDate.Value = ConDate(oRs("startdate").Value)
                End With

            End If

            ' An empty repeat interval is shown as 0.
            If Me.ucUpdate.cmbRpt.Text = "" Then Me.ucUpdate.cmbRpt.Text = 0

            oRs.Close()

            ' Each title begins with the package order number and a colon, such as "2:Sales";
            ' cmdAddReport_Click and the Up and Down buttons depend on that prefix.
            SQL = "SELECT r.ReportTitle, r.ReportID, p.OutputFormat" & _
            " FROM ReportAttr r" & _
            " INNER JOIN PackagedReportAttr p ON r.ReportID = p.ReportID" & _
            " WHERE r.PackID =" & nPackID

            ' With a gConType of "DAT" the title is sorted as it is; other connections cast it to
            ' VARCHAR(50) first, so only its first 50 characters decide the order.
            If gConType = "DAT" Then
                SQL &= " ORDER BY r.ReportTitle"
            Else
                SQL &= " ORDER BY CAST (r.ReportTitle AS VARCHAR(50))"
            End If

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                Do While oRs.EOF = False
                    ' Row layout used across the form: Text is the title, Tag the ReportID, and
                    ' the first subitem the output format. Double-click, remove and the Up and
                    ' Down buttons all read these positions.
                    lsv = Me.lsvReports.Items.Add(oRs("reporttitle").Value)
                    lsv.Tag = oRs("reportid").Value
                    lsv.SubItems.Add(oRs("outputformat").Value)
                    oRs.MoveNext()
                Loop
            End If

            oRs.Close()

            ' Shown last so that the form appears already filled; this call blocks until the user
            ' closes it.
            Me.ShowDialog(oMain)

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try

    End Function

    ''' <summary>
    ''' Opens the report editor for the selected ReportID. It returns the new title and format, and
    ''' Nothing leaves the row as it was.
    ''' </summary>
    Private Sub lsvReports_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvReports.DoubleClick
        On Error Resume Next
        Dim oRpt As frmPackedReport
        Dim sCustom As String = ""
        Dim lsv As ListViewItem

        If lsvReports.SelectedItems.Count = 0 Then Return

        oRpt = New frmPackedReport

        lsv = lsvReports.SelectedItems(0)

        Dim sValue() As String = oRpt._EditReport(lsv.Tag)

        If Not sValue Is Nothing Then
            With lsv
                .Text = sValue(0)
                .SubItems(1).Text = sValue(1)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Checks the panels in a fixed order and stops at the first problem: it marks the control
    ''' through ep, shows its panel, sets OkayToClose to False and writes nothing. Only after that
    ''' does it write PackageAttr, ScheduleAttr and BlankReportAlert. Under On Error Resume Next, a
    ''' failing statement is skipped and the statements after it still run.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        On Error Resume Next
        Dim sCalendar As String
        Dim Interval As Double = 0
        Dim schedule As String = ""
        Dim tasks() As String = Nothing
        Dim t As Integer = 0
        Dim oTime As ucTime
        Dim oGrp As GroupBox
        Dim status As Integer

        ' Name and folder are checked first because PackageName and Parent go straight into the
        ' UPDATE below.
        If txtName.Text = "" Then
            ep.SetError(Me.txtName, "Please enter a name for the package")
            txtName.Focus()
            grpGeneral.Visible = True
            grpGeneral.BringToFront()
            Me.Label1.Text = "General"
            Me.OkayToClose = False
            Return
        ElseIf txtFolder.Text = "" Then
            oGrp = grpGeneral
            ep.SetError(Me.txtFolder, "Please select the parent folder")
            oGrp.Visible = True
            txtFolder.Focus()
            oGrp.BringToFront()
            Me.Label1.Text = "General"
            Me.OkayToClose = False
            Return
        End If

        grpOutput.BringToFront()
        Me.Label1.Text = "Output"

        'check for Repeating Schedule
        If Me.ucUpdate.chkRepeat.Checked = True Then
            ' With repeat on, an interval is required and the repeat-until time must not be
            ' earlier than the run time. Both are compared as times of day, so RunAt 09:00 with
            ' RepeatUntil 08:30 is rejected, while 09:00 to 17:00 passes.
            If Me.ucUpdate.cmbRpt.Text = "" Then
                Me.grpSchedule.Visible = True
                Me.grpSchedule.BringToFront()
                Me.Label1.Text = "Schedule"
                ep.SetError(Me.ucUpdate.cmbRpt, "Please set the repeat interval")
                Me.ucUpdate.cmbRpt.Focus()
                Me.OkayToClose = False
                Exit Sub
            ElseIf ConTime(Me.ucUpdate.RepeatUntil.Value) < ConTime(Me.ucUpdate.RunAt.Value) Then
                Me.grpSchedule.Visible = True
                Me.grpSchedule.BringToFront()
                Me.Label1.Text = "Schedule"
                ep.SetError(Me.ucUpdate.RepeatUntil, "The 'repeat until' time cannot be before the execution time")
                Me.ucUpdate.RepeatUntil.Focus()
                Me.OkayToClose = False
                Exit Sub
            End If

        End If  'Repeating Schedule

            If Me.chkAssumeFail.Checked = True And Me.cmbAssumeFail.Text = "" Then
                oGrp = Me.grpOutput
                Me.grpOutput.Visible = True
                Me.grpOutput.BringToFront()
                Me.Label1.Text = "Output"
                ep.SetError(Me.cmbAssumeFail, "Please select the amount before a schedule is assumed as failed")
                Me.cmbAssumeFail.Focus()
                Me.OkayToClose = False
                Exit Sub

            End If

            If Me.UcBlank.chkBlankReport.Checked = True Then
                ' Recipients are required only for the two options that send an alert; Ignore
                ' passes with an empty list.
                If (Me.UcBlank.optAlert.Checked = True Or Me.UcBlank.optAlertandReport.Checked = True) And Me.UcBlank.txtAlertTo.Text = "" Then
                    Me.grpOutput.Visible = True
                    Me.grpOutput.BringToFront()
                    ep.SetError(Me.UcBlank.txtAlertTo, "Please specify the blank report alert recipients")
                    Me.UcBlank.txtAlertTo.Focus()
                    Me.Label1.Text = "Output"
                    Me.OkayToClose = False
                    Exit Sub
                End If
            End If

            If Me.UcDest.lsvDestination.Items.Count = 0 Then
                ' Destinations are held in UcDest, so the mark goes on UcDest's own ErrorProvider
                ' rather than this form's.
                Me.UcDest.ep.SetError(Me.UcDest.lsvDestination, "Please add at least one destination")
                Me.grpOutput.BringToFront()
                Me.Label1.Text = "Output"
                Me.OkayToClose = False
                Exit Sub

            ElseIf Me.chkMergePDF.Checked = True And Me.txtMergePDF.Text.Length = 0 Then
                ep.SetError(Me.txtMergePDF, "Please enter the name of the resulting PDF file")
                Me.grpReports.BringToFront()
                Me.Label1.Text = "Reports"
                txtMergePDF.Focus()
                Me.OkayToClose = False
                Exit Sub

            ElseIf Me.chkMergeXL.Checked = True And Me.txtMergeXL.Text.Length = 0 Then
                ep.SetError(Me.txtMergeXL, "Please enter the name of the resulting Excel file")
                Me.grpReports.BringToFront()
                Me.Label1.Text = "Reports"
                txtMergeXL.Focus()
                Me.OkayToClose = False
                Exit Sub
            ElseIf Me.chkAssumeFail.Checked = True And Me.cmbAssumeFail.Value = 0 Then
                ep.SetError(Me.cmbAssumeFail, "Please provide a value greater than zero")
                Me.grpErrHandle.BringToFront()
                Me.Label1.Text = "Error Handling"
                Me.cmbAssumeFail.Focus()
                Me.OkayToClose = False
                Exit Sub
            End If

        Dim SQL As String
        Dim searchStr As String = " WHERE PackID = " & txtID.Text

        Err.Clear()

        ' Text values have single quotes doubled by Replace or SQLPrepare, so Sales 'Q1' is sent
        ' as Sales ''Q1''. Convert.ToInt32 turns True into 1 and False into 0. The spinner texts
        ' and the folder Tag are inserted without quotes.
        SQL = "UPDATE PackageAttr SET PackageName = '" & _
        txtName.Text.Replace("'", "''") & "'," & _
        "Parent = " & Me.txtFolder.Tag & "," & _
        "Retry = " & cmbRetry.Text.Replace("'", "''") & "," & _
        "AssumeFail = " & Me.cmbAssumeFail.Text & "," & _
        "CheckBlank = " & Convert.ToInt32(Me.UcBlank.chkBlankReport.Checked) & "," & _
        "FailOnOne = " & Convert.ToInt32(Me.chkFailPackage.Checked) & "," & _
        "MergePDF = " & Convert.ToInt32(Me.chkMergePDF.Checked) & "," & _
        "MergeXL = " & Convert.ToInt32(Me.chkMergeXL.Checked) & "," & _
        "MergePDFName = '" & SQLPrepare(txtMergePDF.Text) & "'," & _
        "MergeXLName = '" & SQLPrepare(txtMergeXL.Text) & "'," & _
        "DateTimeStamp =" & Convert.ToInt32(Me.chkDTStamp.Checked) & "," & _
        "StampFormat ='" & SQLPrepare(cmbDateTime.Text) & "'"

        SQL &= searchStr

        oData._WriteData(SQL, True, False)

        With ucUpdate
            If .chkRepeat.Checked = True Then
                ' The interval text is converted to Double; with repeat off, 0 is stored.
                Interval = .cmbRpt.Text
            End If

            'If the schedule has no end, set the enddate to be 1000 years from now
            If .chkNoEnd.Checked = True Then
                ' No end replaces the end date with today's month and day 1000 years ahead, which
                ' EditPackage recognises by its year of 3004 or later.
                .EndDate.Value = New Date(Now.Year + 1000, Now.Month, Now.Day)
            End If


            'Status
            status = .chkStatus.Checked

            ' NextRun joins the date of the NextRun picker to the time of RunAt. A next-run date
            ' with a 09:00 run time is therefore saved at 09:00, whatever time NextRun showed, and
            ' StartTime takes the same time.
            SQL = "UPDATE ScheduleAttr SET Frequency = '" & .sFrequency & "', " & _
            "EndDate = '" & ConDateTime(.EndDate.Value) & "', " & _
            "NextRun = '" & ConDate(.NextRun.Value) & " " & _
            ConTime(.RunAt.Value) & "', " & _
            "StartTime = '" & ConTime(.RunAt.Value) & "', " & _
            "StartDate = '" & ConDateTime(.StartDate.Value) & "'," & _
            "Repeat = " & Convert.ToInt32(.chkRepeat.Checked) & "," & _
            "RepeatInterval = '" & Interval & "'," & _
            "Status = " & Convert.ToInt32(.chkStatus.Checked) & "," & _
            "RepeatUntil = '" & .RepeatUntil.Value & "'," & _
            "Description = '" & SQLPrepare(txtDesc.Text) & "'," & _
            "KeyWord = '" & SQLPrepare(txtKeyWord.Text) & "', " & _
            "CalendarName ='" & SQLPrepare(.cmbCustom.Text) & "' "

            SQL &= searchStr

        End With

        oData._WriteData(SQL, True, False)

        ' The alert row is replaced rather than updated. The old row is always deleted, and a new
        ' one is inserted only when blank checking is on, so unticking leaves the package with no
        ' row.
        oData._WriteData("DELETE FROM BlankReportAlert WHERE PackID = " & Me.txtID.Text, True, False)

        If Me.UcBlank.chkBlankReport.Checked = True Then
            Dim sType As String

            If Me.UcBlank.optAlert.Checked = True Then
                sType = "Alert"
            ElseIf Me.UcBlank.optAlertandReport.Checked = True Then
                sType = "AlertandReport"
            ElseIf Me.UcBlank.optIgnore.Checked Then
                sType = "Ignore"
            End If

            ' BlankID comes from _CreateDataID; the type text written here is the same text
            ' EditPackage matches on reload.
            SQL = "INSERT INTO BlankReportAlert" & _
            "(BlankID,[Type],[To],Msg,PackID,Subject) VALUES " & _
            "(" & oData._CreateDataID() & ",'" & _
            sType & "','" & Me.UcBlank.txtAlertTo.Text.Replace("'", "''") & "','" & _
            UcBlank.txtBlankMsg.Text.Replace("'", "''") & "'," & Me.txtID.Text & ",'" & SQLPrepare(UcBlank.txtSubject.Text) & "')"

            oData._WriteData(SQL, True, False)
        End If

        If Err.Number <> 0 Then
            _ErrorHandle(Err.Description, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, Erl(), "", False)
            Me.OkayToClose = False
            Exit Sub
        End If

        ' Apply stays disabled until a change handler enables it again.
        Me.cmdApply.Enabled = False
        OkayToClose = True

    End Sub

    ''' <summary>
    ''' OK reuses the Apply logic and closes only when Apply set OkayToClose; it then refreshes
    ''' oWindow(nWindowCurrent) through _RefreshView.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error Resume Next
        Dim nID As Integer = 1
        Dim oUI As New clsMarsUI

        cmdApply_Click(sender, e)

        If OkayToClose = False Then Exit Sub

        Me.Close()

        oUI._RefreshView(oWindow(nWindowCurrent))
    End Sub

    ''' <summary>
    ''' Editing the name clears its error mark and enables Apply again.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        On Error Resume Next
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' The folder picker returns the folder name and then its ID. An empty name or "Desktop" is
    ''' rejected, which keeps the previous folder.
    ''' </summary>
    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        On Error Resume Next
        Dim oFolder As New frmFolders
        Dim sFolder(1) As String

        sFolder = oFolder._GetFolder("Please select the folder")

        If sFolder(0) <> "" And sFolder(0) <> "Desktop" Then
            txtFolder.Text = sFolder(0)
            txtFolder.Tag = sFolder(1)
        End If

        oUI._ResetError(sender, Me.ep)

    End Sub

    ''' <summary>
    ''' Adds each chosen .rpt file as a packaged report and lists it; an empty selection ends the
    ''' handler before any query.
    ''' </summary>
    Private Sub cmdAddReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddReport.Click
        On Error Resume Next
        oUI._ResetError(Me.lsvReports, ep)

        Me.cmdApply.Enabled = True

        With ofd
            .Title = "Please select the Crystal Reports to add to the package"
            .Filter = "Crystal Reports|*.rpt"
            .Multiselect = True
            .InitialDirectory = gPath
            .ShowDialog()
        End With

        If ofd.FileNames.Length = 0 Then Exit Sub

        For Each s As String In ofd.FileNames
            Dim sPath As String = s
            Dim sReport() As String
            Dim oRpt As New frmPackedReport
            Dim lsv As ListViewItem
            Dim LastReport As String
            Dim oRs As ADODB.Recordset
            Dim SQL As String
            Dim NextID As Integer

            ' Reads the titles of the package's reports; the highest numeric prefix plus one
            ' becomes the next order number. "3:Sales" as the highest gives 4, and a package with
            ' no reports starts at 1. The query runs again for every selected file.
            SQL = "SELECT ReportTitle FROM ReportAttr " & _
            "WHERE PackID =" & Me.txtID.Text

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            NextID = 1

            If Not oRs Is Nothing Then
                Do While oRs.EOF = False
                    LastReport = oRs.Fields(0).Value()

                    If LastReport.Split(":")(0) + 1 > NextID Then NextID = LastReport.Split(":")(0) + 1

                    oRs.MoveNext()
                Loop
            End If

            oRs.Close()

            ' _AddReport returns the title, ReportID and format in that order; an empty title
            ' means no row is listed.
            sReport = oRpt._AddReport(NextID, sPath, txtID.Text)

            If sReport(0).Length > 0 Then
                lsv = lsvReports.Items.Add(sReport(0))
                lsv.Tag = sReport(1)
                lsv.SubItems.Add(sReport(2))
            End If

        Next
    End Sub

    Private Sub txtFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        oUI._ResetError(sender, Me.ep)
        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' The spinner follows the checkbox. Unticking lowers the minimum and resets the value to 0, so
    ''' Apply saves AssumeFail as 0.
    ''' </summary>
    Private Sub chkAssumeFail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAssumeFail.CheckedChanged
        Me.cmbAssumeFail.Enabled = Me.chkAssumeFail.Checked

        If Me.chkAssumeFail.Checked = False Then
            Me.cmbAssumeFail.Minimum = 0
            Me.cmbAssumeFail.Value = 0
        End If

        Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' The report is deleted through _DeleteReport as soon as the user confirms, not at Apply. The
    ''' remaining reports keep their order numbers, so gaps can appear.
    ''' </summary>
    Private Sub cmdRemoveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveReport.Click
        Dim oRes As DialogResult

        If lsvReports.SelectedItems.Count = 0 Then Exit Sub

        oRes = MessageBox.Show("Delete the selected report from the package?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If oRes = Windows.Forms.DialogResult.Yes Then
            Me.oUI._DeleteReport(Me.lsvReports.SelectedItems(0).Tag, Me.txtID.Text)

            Me.lsvReports.Items.Remove(Me.lsvReports.SelectedItems(0))
        End If


    End Sub


    Private Sub NavBarItem7_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem7.LinkClicked
        Me.Label1.Text = "Custom Tasks"

        With Me.grpTasks
            .Visible = True
            .BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' The history tree is drawn again on every click, in the order chosen by optAsc or optDesc.
    ''' </summary>
    Private Sub NavBarItem6_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem6.LinkClicked
        Dim oSchedule As New clsMarsScheduler
        Dim Sort As String

        If Me.optAsc.Checked = True Then
            Sort = " ASC "
        Else
            Sort = " DESC"
        End If

        oSchedule._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.PACKAGE, Me.txtID.Text, Sort, False)

        Me.Label1.Text = e.Link.Caption

        With Me.grpHistory
            .BringToFront()
        End With

    End Sub

    ''' <summary>
    ''' CheckedChanged can run before EditPackage has filled txtID, and the empty check skips the
    ''' history query in that case. grpSort stays disabled while the tree is redrawn.
    ''' </summary>
    Private Sub optAsc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsc.CheckedChanged

        If Me.txtID.Text.Length = 0 Then Exit Sub

        Me.grpSort.Enabled = False

        Dim oSchedule As New clsMarsScheduler

        oSchedule._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.PACKAGE, Me.txtID.Text, " ASC ", False)

        Me.grpSort.Enabled = True
    End Sub

    ''' <summary>
    ''' Same as optAsc_CheckedChanged, but in descending order.
    ''' </summary>
    Private Sub optDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDesc.CheckedChanged

        If Me.txtID.Text.Length = 0 Then Exit Sub

        Me.grpSort.Enabled = False

        Dim oSchedule As New clsMarsScheduler

        oSchedule._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.PACKAGE, Me.txtID.Text, " DESC ", False)

        Me.grpSort.Enabled = True
    End Sub


    ''' <summary>
    ''' Merging needs a gnEdition of 7 or higher; below that the user is told to upgrade and the box
    ''' is forced back off. The options dialog opens only while the form is visible, so a merge
    ''' setting loaded by EditPackage before ShowDialog does not open it.
    ''' </summary>
    Private Sub chkMergePDF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMergePDF.CheckedChanged

        If gnEdition < 7 Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Me.chkMergePDF.Checked = False
            Return
        End If

        Me.txtMergePDF.Enabled = Me.chkMergePDF.Checked

        If Me.chkMergePDF.Checked = True And Me.Visible = True Then
            Dim oRpt As New frmRptOptions
            oRpt.PackageOptions("PDF", Me.txtID.Text)
        End If
    End Sub


    ''' <summary>
    ''' Same edition check as PDF merging; ticking opens the package options for the XLS format.
    ''' </summary>
    Private Sub chkMergeXL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMergeXL.CheckedChanged
        If gnEdition < 7 Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Me.chkMergeXL.Checked = False
            Return
        End If

        Me.txtMergeXL.Enabled = Me.chkMergeXL.Checked

        If Me.chkMergeXL.Checked = True And Me.Visible = True Then
            Dim oRpt As New frmRptOptions
            oRpt.PackageOptions("XLS", Me.txtID.Text)
        End If

    End Sub

    Private Sub txtMergePDF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ep.SetError(sender, String.Empty)
    End Sub

    Private Sub txtMergeXL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ep.SetError(sender, String.Empty)
    End Sub

    ''' <summary>
    ''' Unticking clears the format, so Apply saves an empty StampFormat.
    ''' </summary>
    Private Sub chkDTStamp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDTStamp.CheckedChanged
        Me.cmbDateTime.Enabled = Me.chkDTStamp.Checked

        If Me.chkDTStamp.Checked = False Then Me.cmbDateTime.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Deletes every ScheduleHistory row for this package right away, not at Apply, then pauses
    ''' with _Delay(1) and redraws the tree through cmdRefresh_Click.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Dim ans As DialogResult = MessageBox.Show("Delete all history for this schedule?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ans = Windows.Forms.DialogResult.Yes Then
            Dim oData As New clsMarsData

            oData._WriteData("DELETE FROM ScheduleHistory WHERE PackID =" & Me.txtID.Text, False, False)
            _Delay(1)
            cmdRefresh_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Redraws the history in the order of the selected option; nothing happens before a package ID
    ''' is loaded.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        If Me.txtID.Text.Length = 0 Then Exit Sub

        Me.grpSort.Enabled = False

        Dim oSchedule As New clsMarsScheduler

        If Me.optDesc.Checked = True Then
            oSchedule._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.PACKAGE, Me.txtID.Text, " DESC ", False)
        Else
            oSchedule._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.PACKAGE, Me.txtID.Text, " ASC ", False)
        End If

        Me.grpSort.Enabled = True
    End Sub

    ''' <summary>
    ''' Swaps the selected report with the one above it: each takes the other's order number, both
    ''' in the title prefix and in PackOrderID. "2:B" under "1:A" becomes "1:B", and the other row
    ''' becomes "2:A". The list is then reloaded by PackOrderID and the moved report is selected
    ''' again. The first row cannot move up.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        If Me.lsvReports.SelectedItems.Count = 0 Then Exit Sub

        Dim sName As String
        Dim oPrev, oCurrent As ListViewItem
        Dim oTag As Object
        Dim oData As clsMarsData
        Dim prevOrderID As Integer
        Dim currentOrderID As Integer
        Dim oRec As ADODB.Recordset
        Dim SQL As String

        oCurrent = Me.lsvReports.SelectedItems(0)

        oTag = oCurrent.Tag

        If oCurrent.Index = 0 Then Return

        oPrev = Me.lsvReports.Items(oCurrent.Index - 1)

        prevOrderID = oPrev.Text.Split(":")(0)
        currentOrderID = oCurrent.Text.Split(":")(0)

        oData = New clsMarsData

        sName = prevOrderID & ":" & oCurrent.Text.Split(New Char() {":"c}, 2)(1)

        ' Both rows are written before the list is rebuilt, so the ORDER BY PackOrderID query sees
        ' the swapped values.
        SQL = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sName) & "',PackOrderID = " & prevOrderID & " WHERE ReportID =" & oCurrent.Tag

        oData._WriteData(SQL, True, False)

        oCurrent.Text = sName

        sName = currentOrderID & ":" & oPrev.Text.Split(New Char() {":"c}, 2)(1)

        SQL = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sName) & "', PackOrderID = " & currentOrderID & " WHERE ReportID =" & oPrev.Tag

        oData._WriteData(SQL, True, False)

        oPrev.Text = sName

        SQL = "SELECT * FROM ReportAttr " & _
        "INNER JOIN PackagedReportAttr ON ReportAttr.ReportID = PackagedReportAttr.ReportID " & _
        "WHERE ReportAttr.PackID =" & Me.txtID.Text & " ORDER BY PackOrderID"

        oRec = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Me.lsvReports.Items.Clear()

        Do While oRec.EOF = False

            oCurrent = New ListViewItem

            oCurrent.Text = oRec("reporttitle").Value
            ' Tag comes from the first column of the joined row, and the loop below selects the
            ' row whose Tag equals the one saved before the swap.
            oCurrent.Tag = oRec(0).Value
            oCurrent.SubItems.Add(oRec("outputformat").Value)

            Me.lsvReports.Items.Add(oCurrent)
            oRec.MoveNext()
        Loop

        oRec.Close()

        For Each lsv As ListViewItem In Me.lsvReports.Items

            If lsv.Tag = oTag Then
                lsv.Selected = True
                Exit For
            End If

        Next

    End Sub


    ''' <summary>
    ''' Mirror of cmdUp_Click using the row below: with "1:A" above "2:B", moving A down gives "1:B"
    ''' above "2:A". The last row cannot move down.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        If Me.lsvReports.SelectedItems.Count = 0 Then Exit Sub

        Dim sName As String
        Dim oNext, oCurrent As ListViewItem
        Dim oTag As Object
        Dim oData As clsMarsData
        Dim nextOrderID As Integer
        Dim currentOrderID As Integer
        Dim oRec As ADODB.Recordset
        Dim SQL As String

        oCurrent = Me.lsvReports.SelectedItems(0)

        oTag = oCurrent.Tag

        If oCurrent.Index = Me.lsvReports.Items.Count - 1 Then Return

        oNext = Me.lsvReports.Items(oCurrent.Index + 1)

        nextOrderID = oNext.Text.Split(":")(0)
        currentOrderID = oCurrent.Text.Split(":")(0)

        oData = New clsMarsData

        sName = nextOrderID & ":" & oCurrent.Text.Split(New Char() {":"c}, 2)(1)

        SQL = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sName) & "', PackOrderID = " & nextOrderID & " WHERE ReportID =" & oCurrent.Tag

        oData._WriteData(SQL, True, False)

        oCurrent.Text = sName

        sName = currentOrderID & ":" & oNext.Text.Split(New Char() {":"c}, 2)(1)

        SQL = "UPDATE ReportAttr SET ReportTitle ='" & SQLPrepare(sName) & "', PackOrderID = " & currentOrderID & " WHERE ReportID =" & oNext.Tag

        oData._WriteData(SQL, True, False)

        oNext.Text = sName

        SQL = "SELECT * FROM ReportAttr " & _
        "INNER JOIN PackagedReportAttr ON ReportAttr.ReportID = PackagedReportAttr.ReportID " & _
        "WHERE ReportAttr.PackID =" & Me.txtID.Text & " ORDER BY PackOrderID"

        oRec = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Me.lsvReports.Items.Clear()

        Do While oRec.EOF = False

            oCurrent = New ListViewItem

            oCurrent.Text = oRec("reporttitle").Value
            oCurrent.Tag = oRec(0).Value
            oCurrent.SubItems.Add(oRec("outputformat").Value)

            Me.lsvReports.Items.Add(oCurrent)
            oRec.MoveNext()
        Loop

        oRec.Close()

        For Each lsv As ListViewItem In Me.lsvReports.Items

            If lsv.Tag = oTag Then
                lsv.Selected = True
                Exit For
            End If

        Next
    End Sub
End Class
