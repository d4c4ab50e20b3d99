Imports Microsoft.Win32
''' <summary>
''' Single-report schedule wizard. Seven panels, Step1 to Step7, sit at the same spot on the form
''' and one is visible at a time. nStep records which one is showing. Next validates the current
''' panel before moving on. Finish writes ReportAttr and ScheduleAttr rows under freshly created
''' IDs. It then moves the rows that the step controls and dialogs filed under 99999 over to those
''' IDs.
''' </summary>
Public Class frmSingleScheduleWizard

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Current step, from 1 to 7. cmdNext_Click raises it only after the visible panel passes its
    ''' checks, and cmdBack_Click lowers it. Both leave it unchanged in their Case Else, so it never
    ''' goes below 1 or above 7.
    ''' </summary>
    Dim nStep As Integer
    Dim sFrequency As String
    Dim oErr As New clsMarsUI
    Dim oMsg As New clsMarsMessaging
    ''' <summary>
    ''' Report opened from the chosen file in cmdDbLoc_Click. The parameter dialog, formula editor,
    ''' previews, subreport and table-login dialogs and UcDest all use this one object. A change
    ''' made by one preview therefore carries into the next. It is set before Next is first enabled.
    ''' </summary>
    Dim oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Each section's Suppress flag as it was when the report was opened. It is zero-based, so
    ''' section i of the report sits at index i - 1. cmdLoginTest_Click uses it to put the sections
    ''' back when bursting is off.
    ''' </summary>
    Dim ReportRestore() As Boolean
    Dim oUI As New clsMarsUI

#Region "Step Headers"
    ''' <summary>
    ''' Titles written to lblStep. Both cmdNext_Click and cmdBack_Click pick the title that matches
    ''' the panel they make visible.
    ''' </summary>
    Const S1 As String = "Step 1: Report Setup"
    Const S2 As String = "Step 2: Schedule Setup"
    Const S3 As String = "Step 3: Destination Setup"
    Const S4 As String = "Step 4: Report Parameters"
    Const S5 As String = "Step 5: Report Options"
    Const S6 As String = "Step 6: Exception Handling"
    Const S7 As String = "Step 7: Custom Tasks"
#End Region

    ''' <summary>
    ''' Picks the report file and loads its title, comments, selection formula, parameter list and
    ''' section list into the wizard. This is the only place that enables Next, so the wizard cannot
    ''' leave step 1 until a report has opened without error.
    ''' </summary>
    Private Sub cmdDbLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbLoc.Click
        Try
            ' The ReportsLoc registry value, when present and not empty, takes priority as the
            ' starting folder. Otherwise the last folder browsed to is used.
            If oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "").Length > 0 Then
                ofd.InitialDirectory = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "")
            Else
                ofd.InitialDirectory = gPath
            End If

            ofd.ShowDialog()

            Dim sReportPath As String

            sReportPath = _CreateUNC(ofd.FileName)

            ' An empty result from _CreateUNC ends the handler before any control or field on the
            ' form is changed.
            If sReportPath = "" Then Exit Sub

            Dim sFolder As String

            sFolder = GetDirectory(ofd.FileName)

            ' Remembered so the next browse starts in this folder when the registry has no
            ' ReportsLoc.
            gPath = sFolder

            txtDBLoc.Text = sReportPath

            oRpt = oApp.OpenReport(sReportPath)

            txtName.Text = oRpt.ReportTitle
            txtDesc.Text = oRpt.ReportComments
            txtName.Focus()
            txtName.SelectAll()

            ' Cleared so picking a second report replaces the first report's parameters instead of
            ' adding to them.
            lsvParameters.Items.Clear()

            txtFormula.Text = oRpt.RecordSelectionFormula

            If oRpt.ParameterFields.Count > 0 Then
                Dim oParField As CRAXDRT.ParameterFieldDefinition
                Dim oItem As ListViewItem

                For Each oParField In oRpt.ParameterFields
                    oItem = lsvParameters.Items.Add(oParField.ParameterFieldName)

                    ' The Tag keeps the parameter's discrete/range kind. The parameter editors
                    ' later copy it into sParType. Items are added in ParameterFields order, and
                    ' the editors rely on that order when they match list rows to fields.
                    oItem.Tag = oParField.DiscreteOrRangeKind
                Next
            End If

            Dim oSections As CRAXDRT.Sections
            Dim i As Integer

            oSections = oRpt.Sections

            lsvSections.Items.Clear()

            ' Sized to the section count. For example, a report with 5 sections gives indexes 0 to
            ' 4.
            ReDim ReportRestore(0 To oSections.Count - 1)

            For i = 1 To oSections.Count
                ' Rows are named Section1 to SectionN in report order and start unchecked. With
                ' bursting on, an unchecked row means that section is suppressed.
                lsvSections.Items.Add("Section" & i)

                ReportRestore(i - 1) = oSections.Item(i).Suppress
            Next

            cmdNext.Enabled = True

            UcDest.oRpt = oRpt
        Catch ex As Exception
            ' Errors are reported through _ErrorHandle with the method name and stack line. The
            ' form stays open and Next stays in whatever state it was in.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same _CleanDB call as the Load handler before closing. Leaving without finishing
    ''' goes through the same cleanup as entering.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim oData As New clsMarsData

        oData._CleanDB()

        Me.Close()
    End Sub


    ''' <summary>
    ''' Opens the parameter editor focused on the double-clicked parameter. Values are passed in per
    ''' list row and the edited display strings are written back afterwards. Apart from the selected
    ''' name and early exit, this matches cmdParameters_Click.
    ''' </summary>
    Private Sub lsvParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick
        ' One-based index into oRpt.ParameterFields. It advances with each list row, which works
        ' because the list was filled in field order.
        Dim x As Integer = 1

        If lsvParameters.Items.Count = 0 Then Exit Sub

        Dim oPar As New frmParameters

        oPar.oRpt = oRpt

        ReDim oPar.sParName(lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue(lsvParameters.Items.Count - 1)
        ReDim oPar.sParType(lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue2(lsvParameters.Items.Count - 1)

        For Each item As ListViewItem In lsvParameters.Items
            oPar.sParName(item.Index) = item.Text
            Try
                ' Before a value has been set, the row holds only its name. Reading SubItems(1)
                ' then throws, and the Catch passes an empty value.
                If Not item.SubItems(1) Is Nothing Then
                    ' A discrete parameter is a single value. A range parameter is stored as "low|high": for
                    ' example "1|10" passes "1" as sParValue and "10" as sParValue2. Any other
                    ' kind passes no value.
                    If oRpt.ParameterFields.Item(x).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        oPar.sParValue(item.Index) = item.SubItems(1).Text
                    ElseIf oRpt.ParameterFields.Item(x).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                        oPar.sParValue(item.Index) = item.SubItems(1).Text.Split("|")(0)
                        oPar.sParValue2(item.Index) = item.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch
                oPar.sParValue(item.Index) = String.Empty
            End Try

            oPar.sParType(item.Index) = item.Tag

            x += 1
        Next

        ' _SetParameters receives 99999 and the selected name, and returns one display string per
        ' parameter. Nothing ends the handler with the list left as it was.
        Dim sReturn() As String = oPar._SetParameters(99999, lsvParameters.SelectedItems(0).Text)

        If sReturn Is Nothing Then Exit Sub

        For x = 0 To lsvParameters.Items.Count - 1
            Dim oItem As ListViewItem = lsvParameters.Items(x)

            Try
                ' Adds the value column when the row has none yet. Otherwise it overwrites the
                ' value. The Catch covers rows where reading SubItems(1) throws.
                If oItem.SubItems(1) Is Nothing Then
                    oItem.SubItems.Add(sReturn(x))
                Else
                    oItem.SubItems(1).Text = sReturn(x)
                End If
            Catch
                oItem.SubItems.Add(sReturn(x))
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Applies the parsed selection formula to the shared report and previews it. The formula stays
    ''' on oRpt afterwards.
    ''' </summary>
    Private Sub cmdTestRpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestRpt.Click

        Try

            Dim oParse As New clsMarsParser

            oRpt.RecordSelectionFormula = oParse._ParseString(txtFormula.Text)


            Dim oPreview As New frmPreview

            oPreview._PreviewReport(oRpt, True)

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the wizard on step 1. If _CheckScheduleCount returns False, the form closes before
    ''' any other setup.
    ''' </summary>
    Private Sub frmSingleScheduleWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oData As New clsMarsData

        Dim x As Integer = 0

        oData._CleanDB()

        If _CheckScheduleCount() = False Then
            Me.Close()
            Exit Sub
        End If

        FormatForWinXP(Me)

        nStep = 1

        lblStep.Text = S1

        ' Gives the schedule an end date 100 years ahead unless the user changes it.
        UcSet.EndDate.Value = Now.AddYears(100)

        ' The folder is filled in only when both the parent ID and name globals are set. Otherwise
        ' the user must choose one with cmdLoc.
        If gParentID > 0 And gParent.Length > 0 Then
            txtFolder.Text = gParent
            txtFolder.Tag = gParentID
        End If
    End Sub

    ''' <summary>
    ''' Checks the visible panel, then shows the next one. Any failed check exits before the nStep
    ''' += 1 at the end, so the wizard stays on the same step with the error shown.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim oData As New clsMarsData

        Select Case nStep
            Case 1
                If txtName.Text = "" Then
                    ErrProv.SetError(txtName, "Please provide a name for this schedule")
                    txtName.Focus()
                    Exit Sub
                ElseIf txtFolder.Text = "" Then
                    ErrProv.SetError(cmdLoc, "Please select the destination folder")
                    cmdLoc.Focus()
                    Exit Sub
                ElseIf txtDBLoc.Text = "" Then
                    ErrProv.SetError(cmdDbLoc, "Please select the access database for the report")
                    cmdDbLoc.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("ReportAttr", "ReportTitle", txtName.Text, True) = True Then
                    ErrProv.SetError(txtName, "A single report schedule already exist with this name")
                    txtName.Focus()
                    Exit Sub
                End If

                Step1.Visible = False
                Step2.Visible = True

                lblStep.Text = S2

                ' Back becomes usable the first time the wizard leaves step 1.
                cmdBack.Enabled = True
            Case 2
                ' The date and repeat checks form an ElseIf chain, so only the first matching
                ' branch runs. The custom-calendar check below runs separately.
                If UcSet.StartDate.Value > UcSet.EndDate.Value Then
                    ErrProv.SetError(UcSet.StartDate, "Please select a valid date range")
                    UcSet.StartDate.Focus()
                    Exit Sub
                ElseIf UcSet.chkRepeat.CheckState = CheckState.Checked Then
                    If UcSet.RepeatUntil.Value < UcSet.RunAt.Value Then
                        ErrProv.SetError(UcSet.RepeatUntil, "The 'repeat until' time cannot be before the execution time")
                        UcSet.RepeatUntil.Focus()
                        Exit Sub
                    End If
                End If

                If UcSet.optCustom.Checked = True And (UcSet.cmbCustom.Text.Length = 0 Or _
                UcSet.cmbCustom.Text = "[New...]") Then
                    ErrProv.SetError(UcSet.cmbCustom, "Please select a valid calendar")
                    UcSet.cmbCustom.Focus()
                    Exit Sub
                End If


                Step2.Visible = False
                Step3.Visible = True

                lblStep.Text = S3
            Case 3
                ' At least one destination row must exist in UcDest before moving on.
                If UcDest.lsvDestination.Items.Count = 0 Then
                    ErrProv.SetError(UcDest.lsvDestination, "Please set up a destination")
                    Exit Sub
                End If

                Step3.Visible = False
                Step4.Visible = True

                lblStep.Text = S4

            Case 4
                ' For every parameter without a value, the user is asked whether to edit. Yes
                ' opens the parameter editor and stays on step 4. No moves on to the next row, so
                ' the question can appear once for each blank parameter.
                For Each item As ListViewItem In lsvParameters.Items
                    Try
                        If item.SubItems(1).Text.Length = 0 Then
                            Dim ans As DialogResult

                            ans = MessageBox.Show("One or more parameters has been left blank. Edit the parameters?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                            If ans = Windows.Forms.DialogResult.Yes Then
                                cmdParameters_Click(sender, e)
                                Exit Sub
                            End If
                        End If
                    Catch
                        ' Reached for rows with no value column at all, which are treated the same
                        ' as a blank value.
                        Dim ans As DialogResult

                        ans = MessageBox.Show("One or more parameters has been left blank. Edit the parameters?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If ans = Windows.Forms.DialogResult.Yes Then
                            cmdParameters_Click(sender, e)
                            Exit Sub
                        End If
                    End Try
                Next
                Step4.Visible = False
                Step5.Visible = True

                lblStep.Text = S5

            Case 5
                With UcLogin
                    ' Credentials are checked only when chkLogin is on. The password is checked
                    ' before the user ID.
                    If .chkLogin.Checked = True Then
                        If .txtPassword.Text.Length = 0 Then
                            .ep.SetError(.txtPassword, "Please enter the  password")
                            .txtPassword.Focus()
                            Exit Sub
                        ElseIf .txtUserID.Text.Length = 0 Then
                            .ep.SetError(.txtUserID, "Please provide a userid")
                            .txtUserID.Focus()
                            Exit Sub
                        End If
                    End If

                End With
                Step5.Visible = False
                Step6.Visible = True
                ' All step panels share one location. BringToFront makes sure this panel is drawn
                ' over the others.
                Step6.BringToFront()


                lblStep.Text = S6
            Case 6
                ' A recipient is needed only when blank-report handling is on and an option that
                ' sends an alert is selected.
                If UcBlank.chkBlankReport.Checked = True Then
                    If UcBlank.optAlert.Checked = True Or UcBlank.optAlertandReport.Checked = True Then
                        If UcBlank.txtAlertTo.Text.Length = 0 Then
                            UcBlank.ep.SetError(UcBlank.txtAlertTo, "Please specify the alert recipient")
                            UcBlank.txtAlertTo.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                Step6.Visible = False
                Step7.Visible = True

                lblStep.Text = S7

                ' On the last step, Finish replaces Next and becomes the AcceptButton, so Enter
                ' finishes the wizard.
                cmdNext.Visible = False
                cmdFinish.Visible = True
                Me.AcceptButton = cmdFinish
            Case Else
                Exit Sub
        End Select

        nStep += 1
    End Sub

    ''' <summary>
    ''' Clears the name error and passes the name to UcDest as the report title.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles txtName.TextChanged
        oErr._ResetError(sender, ErrProv)

        UcDest.sReportTitle = txtName.Text
    End Sub

    ''' <summary>
    ''' _GetFolder returns the folder name at index 0 and its ID at index 1. An empty name ends the
    ''' handler. "Desktop" leaves the current folder unchanged. The ID kept in Tag becomes
    ''' ReportAttr.Parent on Finish.
    ''' </summary>
    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oFolder As New frmFolders
        Dim sFolders(1) As String

        sFolders = oFolder._GetFolder("Please select the folder")

        If sFolders(0) = "" Then Exit Sub

        If sFolders(0) <> "Desktop" Then
            txtFolder.Text = sFolders(0)
            txtFolder.Tag = sFolders(1)
        End If
    End Sub

    Private Sub txtFolder_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    txtFolder.TextChanged
        oErr._ResetError(sender, ErrProv)
    End Sub

    ''' <summary>
    ''' Only enables the minutes box. On Finish, cmbAssumeFail.Value is saved whether or not this
    ''' box is checked.
    ''' </summary>
    Private Sub chkAssumeFail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAssumeFail.CheckedChanged
        If chkAssumeFail.Checked = True Then
            cmbAssumeFail.Enabled = True
        Else
            cmbAssumeFail.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reverses cmdNext_Click one step without any validation. Going back from step 7 restores Next
    ''' as the visible button and as the AcceptButton.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        Select Case nStep
            Case 7
                Step7.Visible = False
                Step6.Visible = True
                Step6.BringToFront()

                lblStep.Text = S6

                cmdNext.Visible = True
                cmdFinish.Visible = False

                Me.AcceptButton = cmdNext
            Case 6
                Step6.Visible = False
                Step5.Visible = True

                lblStep.Text = S5

                Step5.BringToFront()
            Case 5
                Step5.Visible = False
                Step4.Visible = True

                Step4.BringToFront()

                lblStep.Text = S4
            Case 4
                Step4.Visible = False
                Step3.Visible = True

                lblStep.Text = S3

                Step3.BringToFront()
            Case 3
                Step3.Visible = False
                Step2.Visible = True

                Step2.BringToFront()

                lblStep.Text = S2
            Case 2
                Step2.Visible = False
                Step1.Visible = True

                Step1.BringToFront()

                lblStep.Text = S1
            Case Else
                Exit Sub
        End Select

        nStep = nStep - 1
    End Sub

    ''' <summary>
    ''' Saves the schedule in order. It first inserts ReportAttr, then ScheduleAttr. Next it moves
    ''' rows filed under 99999 in the option, destination, parameter, task, subreport and table
    ''' tables to the new IDs. Finally it adds blank-report, snapshot and custom-section rows, then
    ''' refreshes the main window.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        ' Until the On Error Resume Next further down, any runtime error jumps to eInsert.
        On Error GoTo eInsert
        Dim x As Integer
        Dim sRpt As String = ""
        Dim oReport As New clsMarsReport
        Dim oTree As TreeView

        ' Disabled so a second click cannot insert the same schedule twice while saving.
        cmdFinish.Enabled = False

        oErr._BusyProgress(10, "Validating user data...", False)

        Dim oData As New clsMarsData

        ' A schedule with no end gets an end date 1000 years ahead.
        If UcSet.chkNoEnd.Checked = True Then
            UcSet.EndDate.Value = Now.AddYears(1000)
        End If

        oErr._BusyProgress(30, "Saving report data...", False)

        ' New ID for the report. It becomes ReportID in every row written below.
        Dim nReportID As Integer = oData._CreateDataID
        Dim sCols As String = _
        "ReportID,PackID,DatabasePath,ReportName,Parent,ReportTitle,Retry,AssumeFail,CheckBlank,SelectionFormula,Owner,RptUserID,RptPassword,RptServer,RptDatabase,UseLogin,UseSavedData,CachePath,LastRefreshed,AutoRefresh,Bursting,Dynamic"

        ' Values must stay in the same order as sCols. PackID 0 marks a single report, and the
        ' name fills both ReportName and ReportTitle. The password goes through _EncryptDBValue,
        ' and each check box is stored as 0 or 1 through Convert.ToInt32. Bursting and Dynamic are
        ' always written as 0.
        Dim sVals As String = nReportID & ",0,'" & SQLPrepare(txtDBLoc.Text) & "','" & SQLPrepare(txtName.Text) & _
        "'," & txtFolder.Tag & ",'" & SQLPrepare(txtName.Text) & "'," & cmbRetry.Value & "," & cmbAssumeFail.Value & "," & _
        Convert.ToInt32(UcBlank.chkBlankReport.Checked) & ",'" & SQLPrepare(txtFormula.Text) & "','" & SQLPrepare(gUser) & "','" & _
        SQLPrepare(UcLogin.txtUserID.Text) & "','" & SQLPrepare(_EncryptDBValue(UcLogin.txtPassword.Text)) & "','" & _
        SQLPrepare(UcLogin.txtServer.Text) & "','" & SQLPrepare(UcLogin.txtDatabase.Text) & "'," & _
        Convert.ToInt32(UcLogin.chkLogin.Checked) & "," & Convert.ToInt32(chkSavedData.Checked) & ",'" & _
        SQLPrepare(oReport._CacheReport(txtDBLoc.Text)) & "', '" & _
        ConDateTime(Date.Now) & "'," & Convert.ToInt32(chkAutorefresh.Checked) & ",0,0"

        Dim SQL As String = "INSERT INTO ReportAttr(" & sCols & ") VALUES (" & sVals & ")"

        Dim bInsert As Boolean

        ' When this insert fails, every child write inside the If below is skipped and the
        ' handler leaves before the writes after End If.
        bInsert = oData._WriteData(SQL, True, False)

        If bInsert = True Then
            Dim nScheduleID As Integer = oData._CreateDataID

            oErr._BusyProgress(50, "Saving schedule data...", False)

            'save schedule data

            With UcSet
                sCols = "ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,ReportID,Description,KeyWord,CalendarName"

                ' NextRun joins the StartDate's day with the RunAt time. StartTime and RepeatUntil
                ' are stored as short time strings, and the schedule points back to the report
                ' through nReportID.
                sVals = nScheduleID & ",'" & .sFrequency & "','" & _
                ConDateTime(.StartDate.Value) & "','" & _
                ConDateTime(.EndDate.Value) & "','" & _
                ConDate(.StartDate.Value.Date) & " " & ConTime(.RunAt.Value) & "','" & _
                .RunAt.Value.ToShortTimeString & "'," & Convert.ToInt32(.chkRepeat.Checked) & "," & .cmbRpt.Value & _
                ",'" & .RepeatUntil.Value.ToShortTimeString & "'," & Convert.ToInt32(.chkStatus.Checked) & "," & nReportID & ",'" & _
                SQLPrepare(txtDesc.Text) & "','" & SQLPrepare(txtKeyWord.Text) & "','" & SQLPrepare(.cmbCustom.Text) & "'"

                SQL = "INSERT INTO ScheduleAttr(" & sCols & ") VALUES(" & sVals & ")"
            End With

            bInsert = oData._WriteData(SQL, True, False)

            ' Removes the report row just written, so no report is left without a schedule.
            If bInsert = False Then
                'delete the report attr
                oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & nReportID & " AND PackID = 0", True, False)

                cmdFinish.Enabled = True
                oErr._BusyProgress(0, "Ready", True)
                Exit Sub
            End If


            oErr._BusyProgress(75, "Saving destination data...", False)

            'save destinations
            SQL = "UPDATE DestinationAttr SET ReportID =" & nReportID & ",PackID = 0 WHERE ReportID = 99999"
            bInsert = oData._WriteData(SQL, True, False)

            ' If destinations cannot be moved, both rows inserted above are deleted before
            ' leaving.
            If bInsert = False Then
                'remove the schedule attr
                oData._WriteData("DELETE FROM ScheduleAttr WHERE ReportID = " & nReportID & " AND PackID = 0", True, False)

                'delete the report attr
                oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & nReportID & " AND PackID = 0", True, False)

                cmdFinish.Enabled = True
                oErr._BusyProgress(0, "Ready", True)
                Exit Sub
            End If

            ' ScheduleOptions rows move to the new schedule once the schedule and destinations are saved.
            oData._WriteData("UPDATE ScheduleOptions SET ScheduleID = " & nScheduleID & " WHERE ScheduleID = 99999", True, False)

            oErr._BusyProgress(90, "Saving report parameters...", False)

            ' The results of the remaining moves are not checked. Tasks are keyed by the schedule
            ' ID, and the parameter, subreport and table rows by the report ID.
            SQL = "UPDATE ReportParameter SET ReportID =" & nReportID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE Tasks SET ScheduleID = " & nScheduleID & _
            " WHERE ScheduleID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE SubReportParameters SET ReportID =" & nReportID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE SubReportLogin SET ReportID = " & nReportID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE ReportTable SET ReportID = " & nReportID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE SubReportTable SET ReportID = " & nReportID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            ' If none of the three options is selected, the row is stored with an empty type.
            If UcBlank.chkBlankReport.Checked = True Then
                Dim sBlank As String = ""


                If UcBlank.optAlert.Checked = True Then
                    sBlank = "Alert"
                ElseIf UcBlank.optAlertandReport.Checked = True Then
                    sBlank = "AlertandReport"
                ElseIf UcBlank.optIgnore.Checked = True Then
                    sBlank = "Ignore"
                End If


                oErr._BusyProgress(95, "Cleaning up...", False)

                ' The recipient and message have single quotes doubled before insertion, while the
                ' subject goes through SQLPrepare.
                SQL = "INSERT INTO BlankReportAlert(BlankID,[Type],[To],Msg,ReportID,[Subject]) VALUES (" & _
                oData._CreateDataID & ",'" & sBlank & "','" & UcBlank.txtAlertTo.Text.Replace("'", "''") & _
                "','" & UcBlank.txtBlankMsg.Text.Replace("'", "''") & "'," & nReportID & ",'" & SQLPrepare(UcBlank.txtSubject.Text) & "')"

                oData._WriteData(SQL, True, False)
            End If

            If chkSnapshots.Checked = True Then
                sCols = "SnapID,ReportID,KeepSnap"

                ' KeepSnap takes txtSnapshots, which the designer limits to 1 to 365.
                sVals = oData._CreateDataID & "," & nReportID & "," & txtSnapshots.Value

                SQL = "INSERT INTO ReportSnapshots (" & sCols & ") VALUES (" & sVals & ")"

                oData._WriteData(SQL, True, False)
            End If

        Else
            cmdFinish.Enabled = True
            oErr._BusyProgress(0, "Ready", True)
            Exit Sub
        End If

        oData._WriteData("UPDATE ReportOptions SET ReportID =0 WHERE ReportID =99999", True, False)


        ' Users who are not administrators get a view of the new report assigned to them.
        If gRole.ToLower <> "administrator" Then
            Dim oUser As New clsMarsUsers

            oUser._AssignView(nReportID, gUser, clsMarsUsers.enViewType.ViewSingle)
        End If

        ' Writes one row per section, with SectionNo counting from 1 and Suppress set to 1 for
        ' unchecked rows. For example, with three sections and only Section2 checked, the rows are
        ' (1,1), (2,0) and (3,1).
        If chkBursting.Checked = True Then
            Dim bSuppress As Boolean

            For x = 0 To lsvSections.Items.Count - 1
                bSuppress = Not lsvSections.Items(x).Checked

                SQL = "INSERT INTO CustomSections (ReportID,SectionNo,Suppress) VALUES (" & nReportID & "," & x + 1 & "," & _
                Convert.ToInt32(bSuppress) & ")"

                oData._WriteData(SQL, True, False)
            Next
        End If

        _Delay(2)

        ' From here on, errors are ignored instead of jumping to eInsert, so the form still closes
        ' if the refresh or node search fails.
        On Error Resume Next

        oErr._RefreshView(oWindow(nWindowCurrent))

        Me.Close()

        oErr._BusyProgress(0, "Ready", True)

        On Error Resume Next

        'find our new entry
        Dim nCount As Integer = txtFolder.Text.Split("\").GetUpperBound(0)

        oTree = oWindow(nWindowCurrent).tvFolders

        ' Looks up the node keyed "Folder:" plus the folder ID in the current window's folder
        ' tree, starting from its first root node.
        oErr._FindNode("Folder:" & txtFolder.Tag, oTree, oTree.Nodes(0))


        Exit Sub
' Reached on any runtime error before error handling switches to Resume Next. It re-enables Finish
' so the user can try again.
eInsert:
        cmdFinish.Enabled = True
    End Sub


    ''' <summary>
    ''' Opens the selection-formula editor on the current formula. A Nothing result means the
    ''' formula is left unchanged.
    ''' </summary>
    Private Sub cmdAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvanced.Click
        Dim sFormula As String

        Dim oForm As New frmReportAdvanced

        oForm.oRpt = oRpt

        sFormula = oForm.GetFormula(txtFormula.Text, False, Nothing)

        If Not sFormula Is Nothing Then
            txtFormula.Text = sFormula
        End If
    End Sub

    ''' <summary>
    ''' Parameter editor for the Parameters button. Step 4 validation also calls it when the user
    ''' agrees to fill in blank parameters. It builds and writes back the same arrays as the
    ''' double-click handler, but passes no selected parameter name.
    ''' </summary>
    Private Sub cmdParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParameters.Click
        Dim x As Integer = 1

        If lsvParameters.Items.Count = 0 Then
            MessageBox.Show("This report does not have any parameters", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim oPar As New frmParameters

        oPar.oRpt = oRpt

        ReDim oPar.sParName(lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue(lsvParameters.Items.Count - 1)
        ReDim oPar.sParType(lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue2(lsvParameters.Items.Count - 1)


        For Each item As ListViewItem In lsvParameters.Items
            oPar.sParName(item.Index) = item.Text

            Try
                If Not item.SubItems(1) Is Nothing Then
                    If oRpt.ParameterFields.Item(x).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        oPar.sParValue(item.Index) = item.SubItems(1).Text
                    ElseIf oRpt.ParameterFields.Item(x).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                        oPar.sParValue(item.Index) = item.SubItems(1).Text.Split("|")(0)
                        oPar.sParValue2(item.Index) = item.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch
                oPar.sParValue(item.Index) = String.Empty
            End Try

            oPar.sParType(item.Index) = item.Tag

            x += 1
        Next

        Dim sReturn() As String = oPar._SetParameters(99999, "")

        If sReturn Is Nothing Then Return

        For x = 0 To lsvParameters.Items.Count - 1
            Dim oItem As ListViewItem = lsvParameters.Items.Item(x)

            Try
                If oItem.SubItems(1) Is Nothing Then
                    oItem.SubItems.Add(sReturn(x))
                Else
                    oItem.SubItems(1).Text = sReturn(x)
                End If
            Catch
                oItem.SubItems.Add(sReturn(x))
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Snapshots need edition 7 or above. Setting Checked back to False fires this handler again.
    ''' In that nested call the box is unchecked, so the edition check is skipped and txtSnapshots
    ''' is disabled.
    ''' </summary>
    Private Sub chkSnapshots_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSnapshots.CheckedChanged
        If chkSnapshots.Checked = True Then
            If gnEdition < 7 Then
                _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)

                chkSnapshots.Checked = False

                Exit Sub
            End If
        End If

        txtSnapshots.Enabled = chkSnapshots.Checked
    End Sub


    ''' <summary>
    ''' Subreport settings are set up under 99999. Finish later moves the SubReportParameters and
    ''' SubReportLogin rows to the new report ID.
    ''' </summary>
    Private Sub cmdSubreports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubreports.Click
        Dim oSub As New clsSubReports

        If oSub._HasSubReports(oRpt) = True Then
            Dim oSubForm As New frmSubReports

            oSubForm.oRpt = oRpt
            oSubForm._SetUpSubReports(txtDBLoc.Text, 99999)
        Else
            MessageBox.Show("This report does not have any subreports", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Previews the report the way the schedule will run it. The steps are: parsed formula,
    ''' optional login on every table, table and subreport logins stored under 99999, then section
    ''' suppression.
    ''' </summary>
    Private Sub cmdLoginTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoginTest.Click
        Try
            Dim oParse As New clsMarsParser
            Dim oReport As New clsMarsReport
            Dim oSub As New clsSubReports
            Dim i As Integer

            oRpt.RecordSelectionFormula = oParse._ParseString(txtFormula.Text)

            Dim oPreview As New frmPreview

            If UcLogin.chkLogin.Checked = True Then
                ' Database.Tables is one-based. The same user ID and password are written to every
                ' table.
                For i = 1 To oRpt.Database.Tables.Count
                    With oRpt.Database.Tables(i).ConnectionProperties
                        .Item("User ID").Value = UcLogin.txtUserID.Text
                        .Item("Password").Value = UcLogin.txtPassword.Text
                    End With
                Next
            End If

            oReport._SetTableLogin(oRpt, 99999)

            oSub._SetSubReportLogin(oRpt, 99999)

            If chkBursting.Checked = True Then

                ' Sections are one-based while list rows are zero-based, so row i drives section i
                ' + 1.
                For i = 0 To lsvSections.Items.Count - 1
                    oRpt.Sections(i + 1).Suppress = Not lsvSections.Items(i).Checked
                Next
            Else

                ' With bursting off, restores the Suppress flags saved when the report was opened.
                ' This undoes any bursting applied by an earlier preview of the shared report.
                For i = 0 To lsvSections.Items.Count - 1
                    oRpt.Sections(i + 1).Suppress = ReportRestore(i)
                Next
            End If

            oPreview._PreviewReport(oRpt, True)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    Private Sub chkBurst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvParameters.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The section list can be used only while bursting is on. When disabled, it takes the check
    ''' box's background color.
    ''' </summary>
    Private Sub chkBursting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBursting.CheckedChanged
        lsvSections.Enabled = chkBursting.Checked

        If lsvSections.Enabled = True Then
            lsvSections.BackColor = Color.White
        Else
            lsvSections.BackColor = chkBursting.BackColor
        End If
    End Sub

    Private Sub cmdNext_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles cmdNext.ChangeUICues

    End Sub

    Private Sub cmbGroupColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ErrProv.SetError(sender, "")
    End Sub

    ''' <summary>
    ''' Per-table logins need edition 6 or above and a report with at least one table. They are
    ''' stored under 99999.
    ''' </summary>
    Private Sub cmdAdvancedLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvancedLogin.Click
        If gnEdition < 6 Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Exit Sub
        End If

        Try
            If oRpt.Database.Tables.Count = 0 Then
                MessageBox.Show("The selected report does not have any visible tables", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim ofrm As New frmReportTables

            ofrm._SetTableLogins(oRpt, 99999)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub
End Class
