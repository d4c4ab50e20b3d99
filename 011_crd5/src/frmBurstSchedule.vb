Imports Microsoft.Win32.Registry
Imports Microsoft.Win32.RegistryKey

''' <summary>
''' Guides the user through seven panels that build one burst-delivered report schedule, then writes
''' it to the application database in a single pass at Finish. nStep tracks the visible panel:
''' cmdNext_Click validates the current panel before moving on, and cmdBack_Click steps back without
''' validating. Opening a report in step 1 loads the shared CRAXDRT report object that the
''' parameter, preview, login, subreport and destination actions all work on. Helper dialogs and
''' user controls are handed the key 99999, and cmdFinish_Click re-points rows stored under that key
''' in several tables to the new report and schedule IDs. Loading and cancelling the form both call
''' _CleanDB, and finishing refreshes the main window and selects the target folder in its tree.
''' </summary>
Public Class frmBurstSchedule
    ''' <summary>
    ''' Current wizard panel, 1 to 7. Next and Back change it only after their panel switch has run,
    ''' so it always matches the visible Step panel.
    ''' </summary>
    Dim nStep As Integer
    Dim sFrequency As String
    Dim oErr As New clsMarsUI
    Dim oMsg As New clsMarsMessaging
    ''' <summary>
    ''' The report opened in step 1. Every later action works on this one object, so changes such as
    ''' a parsed selection formula or suppressed sections carry over from one preview to the next.
    ''' </summary>
    Dim oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Holds the original Suppress flag of each report section, 0-based, so element n belongs to
    ''' CRAXDRT section n + 1. A preview with bursting off copies these back onto the report.
    ''' </summary>
    Dim ReportRestore() As Boolean

    Private oUI As New clsMarsUI

    ''' <summary>
    ''' Captions shown in lblStep for each panel; the designer also uses S1 as the initial caption.
    ''' </summary>
    Private Const S1 As String = "Step 1: Report Setup"
    Private Const S2 As String = "Step 2: Schedule Setup"
    Private Const S3 As String = "Step 3: Report Parameters"
    Private Const S4 As String = "Step 4: Destination Bursting Setup"
    Private Const S5 As String = "Step 5: Report Options"
    Private Const S6 As String = "Step 6: Exception Handling"
    Private Const S7 As String = "Step 7: Custom Tasks"

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Lets the user pick the folder the schedule is created in.
    ''' </summary>
    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oFold As New frmFolders
        Dim sFol(1) As String

        ' _GetFolder returns the folder's display path in element 0 and its ID in element 1. The
        ' ID is kept in the Tag and later written as the report's Parent column.
        sFol = oFold._GetFolder("Please select the folder")

        ' An empty path means nothing was picked, and the Desktop entry is not accepted as a
        ' target. In both cases the previously chosen folder stays in place.
        If sFol(0) = "" Then Exit Sub
        If sFol(0) = "Desktop" Then Exit Sub

        Me.txtFolder.Text = sFol(0)
        Me.txtFolder.Tag = sFol(1)

    End Sub

    ''' <summary>
    ''' Picks the report file and loads everything later steps need from it: title, comments,
    ''' selection formula, parameters and the section list.
    ''' </summary>
    Private Sub cmdDbLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbLoc.Click
        Dim sPath As String
        Dim n As Integer

        Try

            With ofd
                ' When the ReportsLoc registry value is non-empty, it sets the starting directory.
                ' Otherwise the directory of the last report chosen, gPath, is used.
                If oUI._ReadRegistry(LocalMachine, sKey, "ReportsLoc", "").Length > 0 Then
                    ofd.InitialDirectory = oUI._ReadRegistry(LocalMachine, sKey, "ReportsLoc", "")
                Else
                    ofd.InitialDirectory = gPath
                End If
                ofd.ShowDialog()
                ' The chosen file name goes through _CreateUNC, and that result is what gets
                ' stored and opened. An empty result ends the method and leaves the form
                ' unchanged.
                sPath = MarsCommon._CreateUNC(ofd.FileName)
            End With

            If sPath = "" Then Exit Sub

            ' Remembers the chosen file's directory so the next browse starts there when no
            ' registry location is set.
            gPath = MarsCommon.GetDirectory(ofd.FileName)

            txtDBLoc.Text = sPath

            ' Everything below depends on this report opening. Any failure jumps to the handler
            ' before Next is enabled, so the wizard cannot leave step 1 without a loaded report.
            oRpt = oApp.OpenReport(sPath)

            Me.txtName.Text = Me.oRpt.ReportTitle
            Me.txtDesc.Text = Me.oRpt.ReportComments

            With Me.txtName
                .Focus()
                .SelectAll()
            End With

            Dim oItem As ListViewItem

            lsvParameters.Items.Clear()

            ' The selection formula is held in the hidden txtFormula, which the Advanced, Preview
            ' and Finish actions read and write.
            txtFormula.Text = Me.oRpt.RecordSelectionFormula

            If oRpt.ParameterFields.Count > 0 Then

                Dim oField As CRAXDRT.ParameterFieldDefinition

                For Each oField In oRpt.ParameterFields
                    ' Items are added in ParameterFields order, which the parameter editors rely
                    ' on when they pair list index i with field i + 1. The Tag keeps each field's
                    ' discrete or range kind.
                    oItem = lsvParameters.Items.Add(oField.ParameterFieldName)
                    oItem.Tag = oField.DiscreteOrRangeKind
                Next
            End If

            Dim oSections As CRAXDRT.Sections = oRpt.Sections

            lsvSections.Items.Clear()
            ' Sized to the section count, so element n - 1 holds the original Suppress flag of
            ' section n. For example, a report with 5 sections gives an array indexed 0 to 4.
            ReDim ReportRestore(oSections.Count - 1)

            For n = 1 To oSections.Count
                ' Rows are named Section1, Section2 and so on, one per report section in the same
                ' order. Row n therefore maps to section n + 1 when bursting is applied or saved.
                Me.lsvSections.Items.Add("Section" & n)
                Me.ReportRestore(n - 1) = oSections.Item(n).Suppress
            Next

            ' The destination control receives the same report object, and Next is enabled only
            ' once loading has succeeded.
            UcDest.oRpt = oRpt
            Me.cmdNext.Enabled = True

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    Private Sub txtFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        ' Typing in a field clears any validation marker that cmdNext_Click set on it.
        ep.SetError(CType(sender, Control), "")
    End Sub

    Private Sub txtDBLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBLoc.TextChanged
        ep.SetError(CType(sender, Control), "")
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ep.SetError(CType(sender, Control), "")
    End Sub

    ''' <summary>
    ''' Opens the parameter editor with the double-clicked parameter passed in, then writes the
    ''' returned values back into the list.
    ''' </summary>
    Private Sub lsvParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick
        'SET THE PARAMETERS
        Dim n As Integer = 1

        If Me.lsvParameters.Items.Count = 0 Then
            Exit Sub
        End If

        'populate the parameters
        Dim ofrm As New frmParameters

        ofrm.oRpt = Me.oRpt
        ReDim ofrm.sParName(Me.lsvParameters.Items.Count - 1)
        ReDim ofrm.sParValue(Me.lsvParameters.Items.Count - 1)
        ReDim ofrm.sParType(Me.lsvParameters.Items.Count - 1)
        ReDim ofrm.sParValue2(Me.lsvParameters.Items.Count - 1)

        For Each Item As ListViewItem In Me.lsvParameters.Items
            ofrm.sParName(Item.Index) = Item.Text
            Try
                ' A parameter with no value yet has no SubItems(1), so reading it throws, and the
                ' Catch sends an empty value instead.
                If Not Item.SubItems(1) Is Nothing Then

                    If Me.oRpt.ParameterFields.Item(n).DiscreteOrRangeKind = _
                    CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        ofrm.sParValue(Item.Index) = Item.SubItems(1).Text

                    ElseIf Me.oRpt.ParameterFields.Item(n).DiscreteOrRangeKind = _
                    CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                        ' Range values are kept as one "low|high" string. For example, "1|10"
                        ' gives sParValue "1" and sParValue2 "10".
                        ofrm.sParValue(Item.Index) = Item.SubItems(1).Text.Split("|")(0)
                        ofrm.sParValue2(Item.Index) = Item.SubItems(1).Text.Split("|")(1)

                    End If
                End If

            Catch
                ofrm.sParValue(Item.Index) = String.Empty
            End Try

            ' The Tag holds the field's discrete or range kind, saved when the report was opened.
            ofrm.sParType(Item.Index) = Item.Tag

            n += 1
        Next

        ' _SetParameters returns one value per parameter in list order. A Nothing result leaves
        ' the list unchanged.
        Dim sParValue() As String = ofrm._SetParameters(99999, Me.lsvParameters.SelectedItems(0).Text)

        If sParValue Is Nothing Then Exit Sub

        ' Writes each returned value to the item at the same index. Items that never had a value
        ' get a new sub-item through the Catch; the others are overwritten.
        For n = 0 To Me.lsvParameters.Items.Count - 1
            Dim Item As ListViewItem

            Item = Me.lsvParameters.Items(n)

            Try

                If Item.SubItems(1) Is Nothing Then
                    Item.SubItems.Add(sParValue(n))
                Else

                    Item.SubItems(1).Text = sParValue(n)

                End If
            Catch
                Item.SubItems.Add(sParValue(n))

            End Try

        Next

    End Sub

    Private Sub cmdTestRpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestRpt.Click
        Try
            Dim oParser As New clsMarsParser

            ' The formula text goes through _ParseString before the report gets it, so the preview
            ' uses the parsed form while txtFormula keeps the raw text.
            oRpt.RecordSelectionFormula = oParser._ParseString(Me.txtFormula.Text)
            Dim ofrm As New frmPreview

            ofrm._PreviewReport(oRpt, True)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    Private Sub cmdAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvanced.Click
        Dim ofrm As New frmReportAdvanced
        Dim sFormula As String

        ofrm.oRpt = Me.oRpt

        ' Hands the current formula to the advanced editor. A Nothing result keeps the existing
        ' formula.
        sFormula = ofrm.GetFormula(Me.txtFormula.Text, False, Nothing)

        If sFormula Is Nothing Then Exit Sub

        Me.txtFormula.Text = sFormula
    End Sub

    ''' <summary>
    ''' Works like the double-click handler, but reports when there are no parameters and passes an
    ''' empty name instead of a selected one. cmdNext_Click also calls it when blank parameters are
    ''' found.
    ''' </summary>
    Private Sub cmdParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParameters.Click
        'SET THE PARAMETERS
        Dim n As Integer = 1

        If Me.lsvParameters.Items.Count = 0 Then
            MessageBox.Show("This report does not have any parameters", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'populate the parameters
        Dim ofrm As New frmParameters
        Dim oItems As ListViewItem

        ofrm.oRpt = Me.oRpt
        ReDim ofrm.sParName(Me.lsvParameters.Items.Count - 1)
        ReDim ofrm.sParValue(Me.lsvParameters.Items.Count - 1)
        ReDim ofrm.sParType(Me.lsvParameters.Items.Count - 1)
        ReDim ofrm.sParValue2(Me.lsvParameters.Items.Count - 1)

        For Each oItems In Me.lsvParameters.Items
            ofrm.sParName(oItems.Index) = oItems.Text
            Try
                If Not oItems.SubItems(1) Is Nothing Then
                    If Me.oRpt.ParameterFields.Item(n).DiscreteOrRangeKind = _
                    CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        ofrm.sParValue(oItems.Index) = oItems.SubItems(1).Text
                    ElseIf Me.oRpt.ParameterFields.Item(n).DiscreteOrRangeKind = _
                    CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                        ofrm.sParValue(oItems.Index) = oItems.SubItems(1).Text.Split("|")(0)
                        ofrm.sParValue2(oItems.Index) = oItems.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch
                ofrm.sParValue(oItems.Index) = String.Empty
            End Try
            ofrm.sParType(oItems.Index) = oItems.Tag

            n += 1
        Next

        Dim sParValue() As String = ofrm._SetParameters(99999, "")

        If sParValue Is Nothing Then Exit Sub

        For n = 0 To Me.lsvParameters.Items.Count - 1
            Dim Item As ListViewItem

            Item = Me.lsvParameters.Items(n)

            Try

                If Item.SubItems(1) Is Nothing Then
                    Item.SubItems.Add(sParValue(n))
                Else

                    Item.SubItems(1).Text = sParValue(n)

                End If
            Catch
                Item.SubItems.Add(sParValue(n))

            End Try

        Next
    End Sub

    Private Sub cmdSubreports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubreports.Click
        Dim oSub As New clsSubReports

        ' Only reports that have subreports open the subreport setup. It receives the report path
        ' and the key 99999, which cmdFinish_Click later replaces with the real report ID in
        ' SubReportParameters and SubReportLogin.
        If oSub._HasSubReports(Me.oRpt) = True Then
            Dim ofrm As New frmSubReports

            ofrm.oRpt = Me.oRpt
            ofrm._SetUpSubReports(Me.txtDBLoc.Text, 99999)
        Else
            MessageBox.Show("This report does not have any subreports", _
            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If
    End Sub

    Private Sub chkSnapshots_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSnapshots.CheckedChanged
        If Me.chkSnapshots.Checked = True Then
            ' Unchecking the box here raises this event again with Checked False. That second pass
            ' disables txtSnapshots, so the number box never stays enabled after a refused
            ' upgrade.
            If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                Me.chkSnapshots.Checked = False
                Exit Sub
            End If
        End If

        txtSnapshots.Enabled = Me.chkSnapshots.Checked
    End Sub

    Private Sub chkBursting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBursting.CheckedChanged
        ' The section list is painted white only while enabled. When disabled it takes the
        ' checkbox's background colour.
        Me.lsvSections.Enabled = Me.chkBursting.Checked

        If Me.lsvSections.Enabled = True Then
            Me.lsvSections.BackColor = Color.White
        Else
            Me.lsvSections.BackColor = Me.chkBursting.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Previews the report with this panel's login and section choices applied to the shared report
    ''' object.
    ''' </summary>
    Private Sub cmdLoginTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoginTest.Click
        Try
            Dim n As Integer
            Dim oParse As New clsMarsParser

            Me.oRpt.RecordSelectionFormula = oParse._ParseString(Me.txtFormula.Text)

            Dim ofrm As New frmPreview

            ' With login enabled, every table in the report receives the typed user ID and
            ' password; CRAXDRT tables are 1-based.
            If UcLogin.chkLogin.Checked Then
                For n = 1 To Me.oRpt.Database.Tables.Count

                    With Me.oRpt.Database.Tables.Item(n).ConnectionProperties
                        .Item("User ID").Value = UcLogin.txtUserID.Text
                        .Item("Password").Value = UcLogin.txtPassword.Text
                    End With

                Next
            End If

            Dim ocls As New clsMarsReport

            ' Table and subreport logins stored under the key 99999 are applied after the typed
            ' credentials.
            Call ocls._SetTableLogin(oRpt, 99999)

            Dim osub As New clsSubReports

            osub._SetSubReportLogin(oRpt, 99999)

            ' With bursting on, unchecked sections are suppressed; for example, with three
            ' sections and only the second unchecked, section 2 is hidden while 1 and 3 print.
            ' With bursting off, each section's original flag comes back from ReportRestore,
            ' undoing an earlier bursting preview.
            If Me.chkBursting.Checked = True Then

                For n = 0 To Me.lsvSections.Items.Count - 1
                    Me.oRpt.Sections.Item(n + 1).Suppress = (Not Me.lsvSections.Items(n).Checked)
                Next
            Else
                For n = 0 To Me.lsvSections.Items.Count - 1
                    Me.oRpt.Sections.Item(n + 1).Suppress = Me.ReportRestore(n)
                Next
            End If

            ofrm._PreviewReport(Me.oRpt, True)

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    Private Sub chkAssumeFail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAssumeFail.CheckedChanged
        ' The time-out minutes can be edited only while the checkbox is ticked.
        If chkAssumeFail.Checked = True Then
            Me.cmbAssumeFail.Enabled = True
        Else
            Me.cmbAssumeFail.Enabled = False
        End If
    End Sub

    Private Sub frmBurstSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The whole wizard needs at least the ENTERPRISEPROPLUS edition. Lower editions are
        ' offered the upgrade, and the form closes before any setup.
        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Me.Close()
            Exit Sub
        End If

        Dim nI As Integer = 0

        ' A False result from _CheckScheduleCount closes the form without preparing the wizard.
        If _CheckScheduleCount() = False Then
            Me.Close()
            Exit Sub
        End If

        FormatForWinXP(Me)

        nStep = 1

        Me.lblStep.Text = S1

        ' The default end date is 100 years ahead. The no-end option replaces it with 1000 years
        ' at Finish.
        Me.UcSet.EndDate.Value = Date.Now.AddYears(100)

        ' A parent folder is preselected only when both its ID and path are known. The ID goes
        ' into the Tag, just as cmdLoc_Click does.
        If gParentID > 0 And gParent.Length > 0 Then

            Me.txtFolder.Text = gParent
            Me.txtFolder.Tag = gParentID

        End If


        'clean the database of any junk
        Dim oData As New clsMarsData

        ' Cancel makes the same call before closing.
        oData._CleanDB()

    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' Each case hides the current panel and shows the previous one. Step 1 falls to Case Else
        ' and exits before the decrement, so nStep never goes below 1.
        Select Case nStep
            ' Leaving the last panel swaps Finish back to Next and makes Next the Enter-key button
            ' again.
            Case 7
                Me.Step7.Visible = False
                Me.Step6.Visible = True
                Me.Step6.BringToFront()
                Me.lblStep.Text = S6
                Me.cmdNext.Visible = True

                Me.cmdFinish.Visible = False

                Me.AcceptButton = Me.cmdNext
            Case 6
                Me.Step6.Visible = False

                Me.Step5.Visible = True
                Me.lblStep.Text = S5
                Me.Step5.BringToFront()
            Case 5
                Me.Step5.Visible = False
                Me.Step4.Visible = True
                Me.Step4.BringToFront()
                Me.lblStep.Text = S4

            Case 4
                Me.Step4.Visible = False
                Me.Step3.Visible = True
                Me.lblStep.Text = S3
                Me.Step3.BringToFront()
            Case 3

                Me.Step3.Visible = False
                Me.Step2.Visible = True
                Me.Step2.BringToFront()
                Me.lblStep.Text = S2
            Case 2
                Me.Step2.Visible = False
                Me.Step1.Visible = True
                Me.Step1.BringToFront()
                Me.lblStep.Text = S1

            Case Else
                Exit Sub

        End Select

        nStep -= 1

    End Sub

    ''' <summary>
    ''' Saves the schedule in order: the report row, then the schedule row, then the rows collected
    ''' under 99999, then the optional alert, snapshot, user view and section rows.
    ''' </summary>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click

        ' Any runtime error before the On Error Resume Next near the end jumps to L0. L0 only
        ' re-enables Finish so the user can try again.
        On Error GoTo L0

        Dim nID As Integer
        Dim sCols As String
        Dim sVals As String
        Dim SQL As String
        Dim nSched As Integer
        Dim WriteSuccess As Boolean
        Dim sPath As String = ""
        Dim oCls As New clsMarsReport

        oErr._BusyProgress(10, "Validating user data...", False)

        'Insert the Report Attributes
        Dim oData As New clsMarsData

        ' A schedule with no end is stored with an end date 1000 years from now.
        If UcSet.chkNoEnd.Checked = True Then
            UcSet.EndDate.Value = Date.Now.AddYears(1000)
        End If

        ' Finish is disabled while saving so a second click cannot start another save; L0 turns it
        ' back on after an error.
        Me.cmdFinish.Enabled = False

        oErr._BusyProgress(30, "Saving report data...", False)

        ' nID is the new report's key, and every row tied to this report uses it.
        nID = oData._CreateDataID()

        ' The value list below must follow this column order exactly. PackID is 0 for a single
        ' report, the name fills both ReportName and ReportTitle, the password is encrypted, and
        ' Bursting is always 1.
        sCols = "ReportID,PackID,DatabasePath,ReportName,Parent,ReportTitle,Retry,AssumeFail,CheckBlank,SelectionFormula,Owner,RptUserID,RptPassword,RptServer,RptDatabase,UseLogin,UseSavedData,CachePath,LastRefreshed,AutoRefresh,Bursting"

        sVals = nID & ",0,'" & SQLPrepare(Me.txtDBLoc.Text) & "','" & SQLPrepare(Me.txtName.Text) & "'," & Me.txtFolder.Tag & _
        ",'" & SQLPrepare(Me.txtName.Text) & "'," & Me.cmbRetry.Value & "," & Me.cmbAssumeFail.Value & "," & Convert.ToInt32(UcBlank.chkBlankReport.Checked) & _
        ",'" & SQLPrepare(Me.txtFormula.Text) & _
        "','" & SQLPrepare(gUser) & "','" & SQLPrepare(Me.UcLogin.txtUserID.Text) & "','" & SQLPrepare(_EncryptDBValue(UcLogin.txtPassword.Text)) & _
        "','" & SQLPrepare(Me.UcLogin.txtServer.Text) & "','" & SQLPrepare(Me.UcLogin.txtDatabase.Text) & "'," & _
        Convert.ToInt32(Me.UcLogin.chkLogin.Checked) & "," & Convert.ToInt32(Me.chkSavedData.Checked) & ",'" & SQLPrepare(oCls._CacheReport(Me.txtDBLoc.Text)) _
        & "', '" & ConDateTime(Now) & "'," & _
        Convert.ToInt32(Me.chkAutorefresh.Checked) & ",1"

        SQL = "INSERT INTO ReportAttr(" & sCols & ") VALUES (" & sVals & ")"

        Dim sSQL() As String

        If oData._WriteData(SQL, True, False) = True Then

            ' The schedule gets its own ID and links back to the report through its ReportID
            ' column.
            nSched = oData._CreateDataID()

            oErr._BusyProgress(50, "Saving schedule data...", False)

            With UcSet

                sCols = "ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,ReportID,Description,KeyWord,CalendarName"

                ' NextRun joins the start date's day with the RunAt time, so a 09:30 run time
                ' first runs at 09:30 on the start day. StartTime and RepeatUntil store only short
                ' time strings.
                sVals = nSched & ",'" & .sFrequency & "','" & ConDateTime(.StartDate.Value) & _
                "','" & ConDateTime(.EndDate.Value) & "','" & ConDate(.StartDate.Value.Date) & " " & ConTime(.RunAt.Value) & "','" & .RunAt.Value.ToShortTimeString & "'," & _
                Convert.ToInt32(.chkRepeat.Checked) & ",'" & .cmbRpt.Value & "','" & .RepeatUntil.Value.ToShortTimeString & "'," & _
                Convert.ToInt32(.chkStatus.Checked) & "," & nID & ",'" & SQLPrepare(Me.txtDesc.Text) & "','" & SQLPrepare(txtKeyWord.Text) & "'," & _
                "'" & SQLPrepare(.cmbCustom.Text) & "'"

            End With

            SQL = "INSERT INTO ScheduleAttr(" & sCols & ") VALUES (" & sVals & ")"

            WriteSuccess = oData._WriteData(SQL, True, False)

            ' If the schedule insert failed, the report row just inserted is deleted so no report
            ' is left without a schedule.
            If WriteSuccess = False Then
                oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & nID & " AND PackID = 0", True, False)
                Me.cmdFinish.Enabled = True
                oErr._BusyProgress(0, "Ready", True)
                Exit Sub
            End If

            'update the destinationattr table with the report data
            oErr._BusyProgress(75, "Saving destination data...", False)

            ' Destination rows saved under 99999 move to this report. If that update fails, both
            ' the schedule and report rows are deleted, undoing the two inserts.
            SQL = "UPDATE DestinationAttr SET ReportID =" & nID & ",PackID = 0 WHERE ReportID = 99999"

            If oData._WriteData(SQL, True, False) = False Then
                oData._WriteData("DELETE FROM ScheduleAttr WHERE ReportID = " & nID & " AND PackID = 0", True, False)
                oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & nID & " AND PackID = 0", True, False)
                Me.cmdFinish.Enabled = True
                oErr._BusyProgress(0, "Ready", True)
                Exit Sub
            End If

            'Update the scheduleoptions table
            oData._WriteData("UPDATE ScheduleOptions SET ScheduleID = " & nSched & _
            " WHERE ScheduleID = 99999", True, False)

            'update the ReportParameter table with the report data
            oErr._BusyProgress(90, "Saving report parameters...", False)

            ' From here on, write results are not checked. Parameters, subreport data, burst
            ' settings and table logins move from 99999 to nID.
            SQL = "UPDATE ReportParameter SET ReportID =" & nID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            ' Tasks are keyed by schedule rather than by report, so they take nSched.
            SQL = "UPDATE Tasks SET ScheduleID = " & nSched & " WHERE ScheduleID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE SubReportParameters SET ReportID =" & nID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE SubReportLogin SET ReportID = " & nID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE BurstAttr SET ReportID = " & nID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE ReportTable SET ReportID = " & nID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE SubReportTable SET ReportID = " & nID & " WHERE ReportID = 99999"

            oData._WriteData(SQL, True, False)

            'insert the blankreport data

            If UcBlank.chkBlankReport.Checked = True Then

                Dim RecipType As String = ""

                ' RecipType follows the selected option and stays empty if none is selected.
                If UcBlank.optAlert.Checked = True Then
                    RecipType = "Alert"
                ElseIf UcBlank.optAlertandReport.Checked = True Then
                    RecipType = "AlertandReport"
                ElseIf UcBlank.optIgnore.Checked = True Then
                    RecipType = "Ignore"
                End If

                oErr._BusyProgress(95, "Cleaning up...", False)


                ' The alert row gets its own ID from _CreateDataID. Single quotes in the recipient
                ' and message are doubled to keep the SQL string intact, and the subject goes
                ' through SQLPrepare.
                sSQL = New String() {"INSERT INTO BlankReportAlert(BlankID,[Type],[To],Msg,ReportID,[Subject]) VALUES (" & _
                    oData._CreateDataID() & ",'" & _
                    RecipType & "','" & UcBlank.txtAlertTo.Text.Replace("'", "''") & "','" & _
                    UcBlank.txtBlankMsg.Text.Replace("'", "''") & "'," & nID & _
                    ",'" & SQLPrepare(UcBlank.txtSubject.Text) & "')"}

                SQL = sSQL(0)

                oData._WriteData(SQL, True, False)

            End If


            'create the snapshot if needed
            If Me.chkSnapshots.Checked = True Then
                sCols = "SnapID,ReportID,KeepSnap"

                ' KeepSnap is the txtSnapshots count, which the control limits to 1 to 365.
                sVals = oData._CreateDataID() & "," & nID & "," & Me.txtSnapshots.Value

                SQL = "INSERT INTO ReportSnapshots (" & sCols & ") VALUES (" & sVals & ")"

                oData._WriteData(SQL, True, False)
            End If
        Else
            Me.cmdFinish.Enabled = True
            oErr._BusyProgress(0, "Ready", True)
            Exit Sub
        End If
        'update the report options
        oData._WriteData("UPDATE ReportOptions SET ReportID =0 WHERE ReportID =99999", True, False)


        ' Any role other than administrator, compared case-insensitively, gets a single-report
        ' view assigned for the new report.
        If gRole.ToLower <> "administrator" Then
            Dim oUser As New clsMarsUsers

            oUser._AssignView(nID, gUser, clsMarsUsers.enViewType.ViewSingle)
        End If

        'insert the burst attributes

        If Me.chkBursting.Checked = True Then
            Dim n As Integer
            Dim sCol As String
            Dim sVal As String
            Dim bSuppress As Boolean


            ' Writes one CustomSections row per list row, with 1-based section numbers and
            ' Suppress 1 for unchecked rows. For example, three rows with only the first checked
            ' give (nID,1,0), (nID,2,1) and (nID,3,1).
            For n = 0 To Me.lsvSections.Items.Count - 1
                bSuppress = Not Me.lsvSections.Items.Item(n).Checked

                sCol = "ReportID,SectionNo,Suppress"
                sVal = nID & "," & (n + 1) & "," & Convert.ToInt32(bSuppress)

                SQL = "INSERT INTO CustomSections (" & sCol & ") VALUES (" & sVal & ")"

                oData._WriteData(SQL, True, False)
            Next

        End If

        ' From here errors are ignored, so a failure while refreshing or locating the folder
        ' cannot stop the form from closing.
        On Error Resume Next

        ' Refreshes the current main window so the new schedule appears there.
        oErr._RefreshView(oWindow(nWindowCurrent))

        Me.Close()

        oErr._BusyProgress(0, "Ready", True)

        sPath = Me.txtFolder.Text

        On Error Resume Next

        Dim oTree As TreeView
        Dim Index As Integer = sPath.Split("\").GetUpperBound(0)

        oTree = oWindow(nWindowCurrent).tvFolders

        ' Selects the target folder in the main window's tree by searching from the root node for
        ' the key "Folder:" plus the folder ID.
        oErr._FindNode("Folder:" & Me.txtFolder.Tag, oTree, oTree.Nodes(0))
        Exit Sub

' Reached only on an error before the Resume Next point. The wizard stays open with Finish enabled
' again.
L0:
        cmdFinish.Enabled = True
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim oData As New clsMarsData

        ' Each case validates the visible panel. Any failure sets an error marker, focuses the
        ' field and exits before nStep changes.
        Select Case nStep
            Case 1
                'necessary reporting information
                If txtName.Text = "" Then
                    ep.SetError(txtName, "Please provide a name for this schedule")
                    txtName.Focus()
                    Exit Sub
                ElseIf txtFolder.Text = "" Then
                    ep.SetError(cmdLoc, "Please select the destination folder")
                    cmdLoc.Focus()
                    Exit Sub
                ElseIf txtDBLoc.Text = "" Then
                    ep.SetError(cmdDbLoc, "Please select the access database for the report")
                    cmdDbLoc.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("ReportAttr", "ReportTitle", txtName.Text, True) = True Then
                    ep.SetError(txtName, "A single report schedule already exist with this name")
                    txtName.Focus()
                    Exit Sub
                End If


                Me.Step1.Visible = False
                Me.Step2.Visible = True
                Me.lblStep.Text = S2
                Me.cmdBack.Enabled = True
            Case 2
                'check that the startdate is not higher than the end date
                With Me.UcSet
                    If .StartDate.Value > .EndDate.Value Then
                        ep.SetError(.StartDate, "Please select a valid date range")
                        .StartDate.Focus()
                        Exit Sub
                    ' Because these are ElseIf branches, the start-after-end, repeat-until and
                    ' custom-calendar checks are exclusive. With repeat ticked, the calendar
                    ' choice is not checked.
                    ElseIf .chkRepeat.CheckState = CheckState.Checked Then
                        'check that the repeat until is not before the execution time
                        If .RepeatUntil.Value < .RunAt.Value Then
                            ep.SetError(.RepeatUntil, "The 'repeat until' time cannot be " & _
                                "before the execution time")
                            .RepeatUntil.Focus()
                            Exit Sub
                        End If
                    ' The "[New...]" entry is refused as well as an empty calendar choice.
                    ElseIf .optCustom.Checked = True Then
                        'check the custom calendar
                        If .cmbCustom.Text.Length = 0 Or _
                        .cmbCustom.Text = "[New...]" Then
                            ep.SetError(.cmbCustom, "Please select a valid calendar")
                            .cmbCustom.Focus()
                            Exit Sub
                        End If
                    End If
                End With


                Me.Step2.Visible = False
                Me.Step3.Visible = True
                Me.lblStep.Text = S3
            Case 3
                'check that the user has entered parameters where necessary
                For Each oItem As ListViewItem In lsvParameters.Items
                    Try
                        If oItem.SubItems(1).Text.Length = 0 Then

                            Dim oButton As DialogResult

                            oButton = MessageBox.Show("One or more parameters has been left blank. " & _
                            "Edit the parameters?", Application.ProductName, MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question)

                            If oButton = DialogResult.Yes Then
                                Me.cmdParameters_Click(sender, e)
                                Exit Sub
                            End If

                        End If
                    Catch
                        Dim oButton As DialogResult = MessageBox.Show("One or more parameters has been left blank. " & _
                        "Edit the parameters?", Application.ProductName, MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question)

                        If oButton = DialogResult.Yes Then
                            Me.cmdParameters_Click(sender, e)
                            Exit Sub
                        End If
                    End Try
                Next

                Me.Step3.Visible = False
                Me.Step4.Visible = True
                ' _GetGroupValues runs each time step 4 is entered from step 3, after the
                ' parameter values are settled.
                Me.UcDest._GetGroupValues()
                Me.lblStep.Text = S4
            Case 4

                'check that at least one destination is present

                If Me.UcDest.lsvBursting.Items.Count = 0 Then
                    ' At least one bursting destination must exist before moving on.
                    ep.SetError(UcDest.lsvBursting, "Please set up a destination")
                    Exit Sub
                End If

                Me.Step4.Visible = False
                Me.Step5.Visible = True
                Me.lblStep.Text = S5


            Case 5
                'check that the user has entered sufficient information
                With UcLogin
                    ' With login enabled, the password is checked before the user ID, so an empty
                    ' password is reported first. Both messages go to the login control's own
                    ' ErrorProvider.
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
                Me.Step5.Visible = False
                Me.Step6.Visible = True
                Me.Step6.BringToFront()
                Me.lblStep.Text = S6
            Case 6
                'validate the alert selection

                If Me.UcBlank.chkBlankReport.Checked = True Then
                    ' An alert recipient is required only when the blank-report option sends an
                    ' alert. The Ignore option needs none.
                    If Me.UcBlank.optAlert.Checked = True Or Me.UcBlank.optAlertandReport.Checked = True Then
                        If Me.UcBlank.txtAlertTo.Text.Length = 0 Then
                            Me.UcBlank.ep.SetError(UcBlank.txtAlertTo, "Please specify the alert recipient")
                            Me.UcBlank.txtAlertTo.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                Me.Step6.Visible = False
                Me.Step7.Visible = True
                Me.lblStep.Text = S7

                ' On the last panel Finish replaces Next and becomes the Enter-key button.
                Me.cmdNext.Visible = False

                Me.cmdFinish.Visible = True

                Me.AcceptButton = Me.cmdFinish
            Case Else
                Exit Sub
        End Select

        ' Reached only after a panel passed validation and was swapped.
        nStep += 1

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        'clean the database of any junk
        Dim oData As New clsMarsData

        oData._CleanDB()

        Me.Close()
    End Sub

    Private Sub cmdAdvancedLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdvancedLogin.Click

        ' Per-table logins need at least the ENTERPRISEPRO edition.
        If gnEdition < gEdition.ENTERPRISEPRO Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Exit Sub
        End If

        Try
            ' A report with no tables shows a warning instead of opening the table login dialog.
            If Me.oRpt.Database.Tables.Count = 0 Then
                MessageBox.Show("The selected report does not have any visible tables", _
                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim oT As New frmReportTables

            ' The key 99999 is the same one that cmdFinish_Click replaces with the new report ID
            ' in ReportTable and SubReportTable.
            oT._SetTableLogins(Me.oRpt, 99999)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub
End Class
