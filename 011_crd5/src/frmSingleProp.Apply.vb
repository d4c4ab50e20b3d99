' Lets the user move between the property panels and saves an edited single-report schedule. Each
' NavBar link sets the caption in Label1 and shows one group box. The browse buttons fill in the
' folder and the report path. cmdApply_Click checks the panels in a fixed order and returns at the
' first failure without writing anything. After that it rewrites the rows in ReportAttr,
' ScheduleAttr, BlankReportAlert, ReportSnapshots, DynamicAttr, DynamicLink and CustomSections for
' txtID. The shared OkayToClose flag records the result, and cmdOK_Click reads it after calling
' cmdApply_Click to decide whether to refresh the view and close.
Imports Microsoft.Win32

Partial Public Class frmSingleProp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each NavBar handler follows the same pattern: set the panel caption, then let _ShowGroupBox
    ''' bring the matching group forward.
    ''' </summary>
    Private Sub NavBarItem1_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem1.LinkClicked
        Label1.Text = "General"
        _ShowGroupBox(grpGeneral)
    End Sub

    Private Sub NavBarItem2_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem2.LinkClicked
        Label1.Text = "Schedule"
        _ShowGroupBox(grpSchedule)
    End Sub

    Private Sub NavBarItem3_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem3.LinkClicked
        Label1.Text = "Report"
        _ShowGroupBox(grpReport)
    End Sub

    Private Sub NavBarItem4_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem4.LinkClicked
        Label1.Text = "Report Output"
        _ShowGroupBox(grpOutput)
    End Sub

    Private Sub NavBarItem5_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem5.LinkClicked
        Label1.Text = "Exception Handling"
        _ShowGroupBox(grpErrHandle)
    End Sub

    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim Folder As frmFolders = New frmFolders
        Dim sFolder(1) As String

        ' _GetFolder returns a pair. Element 0 is the displayed folder name and element 1 is kept
        ' in Tag, which cmdApply_Click later writes unquoted as the ReportAttr Parent value.
        sFolder = Folder._GetFolder("Please select the folder")

        ' An empty result or "Desktop" leaves the previous folder and its Tag unchanged.
        If sFolder(0) <> "" And sFolder(0) <> "Desktop" Then
            txtFolder.Text = sFolder(0)
            txtFolder.Tag = sFolder(1)
        End If

        oUI._ResetError(sender, ep)

    End Sub

    Private Sub cmdDbLoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDbLoc.Click
        Try
            ' The dialog's starting folder is chosen in order: the folder of the current path,
            ' then the ReportsLoc registry value under sKey, then gPath.
            If txtDBLoc.Text.Length > 0 Then
                ofd.InitialDirectory = GetDirectory(txtDBLoc.Text)
            Else
                If oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "").Length > 0 Then
                    ofd.InitialDirectory = oUI._ReadRegistry(Registry.LocalMachine, sKey, _
                    "ReportsLoc", "")
                Else
                    ofd.InitialDirectory = gPath
                End If
            End If

            ofd.ShowDialog()

            ' The chosen file is converted by _CreateUNC. An empty result ends the handler at
            ' once, so the path is not changed and the _ResetError call at the end does not run.
            Dim sPath As String = _CreateUNC(ofd.FileName)

            If sPath = "" Then Return

            ' gPath keeps the chosen folder so the next browse can start there when no path is
            ' set.
            gPath = GetDirectory(ofd.FileName)

            txtDBLoc.Text = sPath

            Dim oResult As DialogResult

            oResult = MessageBox.Show("CRD will now refresh the schedule to reflect your changes." & vbCrLf & _
            "Click 'YES' to continue (recommended) or 'NO' to not refresh", Application.ProductName, _
            MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)

            ' Only a Yes answer refreshes the stored schedule through _RefreshReport. On False,
            ' the global error fields are passed to _ErrorHandle.
            If oResult = DialogResult.Yes Then
                Dim oReport As New clsMarsReport

                If oReport._RefreshReport(txtID.Text, txtDBLoc.Text) = False Then
                    _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
                Else
                    MessageBox.Show("The schedule has been refreshed successfully", Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' The report is reopened from the new path whatever the answer, so later formula
            ' editing works on the newly chosen file.
            oRpt = oApp.OpenReport(txtDBLoc.Text)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try
        oUI._ResetError(sender, ep)
    End Sub
    Private Sub chkAssumeFail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAssumeFail.CheckedChanged
        ' Unchecking also resets the value to 0, so the AssumeFail column that cmdApply_Click
        ' writes holds 0 while the option is off.
        If chkAssumeFail.Checked = True Then
            Me.cmbAssumeFail.Enabled = True
        Else
            Me.cmbAssumeFail.Enabled = False
            cmbAssumeFail.Value = 0
        End If
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        Try
            Dim sFreq As String
            Dim nInterval As Double
            Dim sWhere As String
            Dim sSQL As String
            Dim oRs As ADODB.Recordset
            Dim sBlank As String
            Dim oControl As Control

            sFreq = ""

            ' Each failed check follows one pattern: show the relevant panel, set the error on the
            ' control, clear OkayToClose and return before any database write.
            If txtName.Text = "" Then
                grpGeneral.Visible = True
                grpGeneral.BringToFront()
                Label1.Text = "General"
                ep.SetError(Me.txtName, "Please enter the name of the schedule")
                OkayToClose = False
                Return
            ElseIf txtFolder.Text = "" Then
                grpGeneral.Visible = True
                grpGeneral.BringToFront()
                Label1.Text = "General"
                ep.SetError(Me.txtFolder, "Please select the containing folder")
                txtFolder.Focus()
                OkayToClose = False
                Return
            ElseIf txtDBLoc.Text = "" Then
                grpGeneral.Visible = True
                grpGeneral.BringToFront()
                Label1.Text = "General"
                ep.SetError(Me.txtDBLoc, "Please select the MS Access database")
                Me.txtDBLoc.Focus()
                OkayToClose = False
                Return
            End If

            If ucUpdate.chkRepeat.Checked = True Then
                If ucUpdate.cmbRpt.Text = "" Then
                    grpSchedule.Visible = True
                    grpSchedule.BringToFront()
                    Label1.Text = "Schedule"
                    ep.SetError(ucUpdate.cmbRpt, "Please set the repeat interval")
                    ucUpdate.cmbRpt.Focus()
                    OkayToClose = False
                    Return
                ElseIf ConTime(ucUpdate.RepeatUntil.Value) < ConTime(ucUpdate.RunAt.Value) Then
                    grpSchedule.Visible = True
                    grpSchedule.BringToFront()
                    Label1.Text = "Schedule"
                    ep.SetError(ucUpdate.RepeatUntil, "The 'repeat until' time cannot be before " & _
                    "the execution time")
                    ucUpdate.RepeatUntil.Focus()
                    OkayToClose = False
                    Return
                End If
            End If

                ' An empty assume-fail value is caught here. A value of zero is caught only later,
                ' after the destination check.
                If chkAssumeFail.Checked = True And cmbAssumeFail.Text = "" Then
                    grpErrHandle.Visible = True
                    grpErrHandle.BringToFront()
                    Label1.Text = "Error Handling"
                    ep.SetError(Me.cmbAssumeFail, "Please select the amount before a schedule is " & _
                    "assumed as failed")
                    cmbAssumeFail.Focus()
                    OkayToClose = False
                    Return
                End If

                If UcBlank.chkBlankReport.Checked = True Then
                    If (UcBlank.optAlert.Checked = True Or UcBlank.optAlertandReport.Checked = True) _
                    And UcBlank.txtAlertTo.Text = "" Then
                        grpErrHandle.Visible = True
                        grpErrHandle.BringToFront()
                        Label1.Text = "Error Handling"
                        UcBlank.ep.SetError(UcBlank.txtAlertTo, "Please specify the blank report alert recipients")
                        UcBlank.txtAlertTo.Focus()
                        OkayToClose = False
                        Return
                    End If
                End If

                    ' The destination list must hold at least one entry. Its error goes to
                    ' UcDest's own ErrorProvider rather than the form's.
                    If UcDest.lsvDestination.Items.Count = 0 Then
                        UcDest.ep.SetError(Me.UcDest.lsvDestination, "Please add at least one destination")
                        grpOutput.BringToFront()
                        grpOutput.Visible = True
                        Me.Label1.Text = "Output"
                        OkayToClose = False
                        Return
                    ElseIf chkAssumeFail.Checked = True And cmbAssumeFail.Value = 0 Then
                        ep.SetError(Me.cmbAssumeFail, "Please provide a value greater than zero")
                        grpErrHandle.Visible = True
                        grpErrHandle.BringToFront()
                        Label1.Text = "Error Handling"
                        cmbAssumeFail.Focus()
                        OkayToClose = False
                        Return
                    End If

            ' Both UPDATE statements share this clause. PackID = 0 restricts them to the
            ' single-report row for txtID.
            sWhere = " WHERE PackID = 0 and ReportID = " & txtID.Text

            ' Text values have single quotes doubled before they are quoted. The numeric values
            ' and txtFolder.Tag are concatenated as they are. Each checkbox becomes 1 or 0 through
            ' Convert.ToInt32. The login password is passed through _EncryptDBValue, which
            ' EditSchedule undoes with _DecryptDBValue.
            sSQL = "UPDATE ReportAttr SET DatabasePath = '" & _
            txtDBLoc.Text.Replace("'", "''") & "', ReportName = '" & txtName.Text.Replace("'", "''") & _
            "', Parent = " & txtFolder.Tag & ", ReportTitle = '" & txtName.Text.Replace("'", "''") & "', retry = " & cmbRetry.Value & _
            ",AssumeFail = " & cmbAssumeFail.Value & ",CheckBlank = " & Convert.ToInt32(UcBlank.chkBlankReport.Checked) & _
            ",SelectionFormula = '" & txtFormula.Text.Replace("'", "''") & "',RptUserID = '" & UcLogin.txtUserID.Text.Replace("'", "''") & _
            "',RptPassword = '" & _EncryptDBValue(UcLogin.txtPassword.Text).Replace("'", "''") & "',RptServer = '" & UcLogin.txtServer.Text.Replace("'", "''") & _
            "',RptDatabase = '" & UcLogin.txtDatabase.Text.Replace("'", "''") & "',UseLogin = " & Convert.ToInt32(UcLogin.chkLogin.Checked) & _
            ",UseSavedData = " & Convert.ToInt32(chkSavedData.Checked) & ", AutoRefresh = " & Convert.ToInt32(chkAutorefresh.Checked) & _
            ",StaticDest = " & Convert.ToInt32(chkStaticDest.Checked)

            sSQL &= sWhere

            oData._WriteData(sSQL, True, False)

            ' A schedule that does not repeat stores an interval of 0. Otherwise the combo text is
            ' converted to a Double, so "0.25" gives 0.25. Non-numeric text throws into the Catch
            ' after ReportAttr has already been written.
            If ucUpdate.chkRepeat.Checked = False Then
                nInterval = 0
            Else
                nInterval = CType(ucUpdate.cmbRpt.Text, Double)
            End If

            With ucUpdate

                ' "No end" is stored as today's month and day 1000 years ahead. For example, a
                ' save made in 2025 stores 3025, and EditSchedule treats any end year of 3004 or
                ' later as "no end".
                If .chkNoEnd.Checked = True Then
                    Dim dDate As DateTime = New DateTime(Now().Year + 1000, Now().Month, Now().Day)

                    .EndDate.Value = dDate
                End If

                ' NextRun is built from the date of the NextRun picker joined to the time of
                ' RunAt. StartTime holds the RunAt time alone.
                sSQL = "UPDATE ScheduleAttr SET Frequency = '" & .sFrequency & "', EndDate = '" & ConDateTime(.EndDate.Value) & _
                "', StartDate = '" & ConDateTime(.StartDate.Value) & "',NextRun = '" & _
                ConDate(.NextRun.Value) & " " & ConTime(.RunAt.Value) & "', StartTime = '" & _
                ConTime(.RunAt.Value) & "', Repeat = " & Convert.ToInt32(.chkRepeat.Checked) & _
                ",RepeatInterval = '" & nInterval & "',Status = " & Convert.ToInt32(.chkStatus.Checked) & _
                ",RepeatUntil = '" & ConTime(.RepeatUntil.Value) & "', Description = '" & SQLPrepare(txtDesc.Text) & _
                "',KeyWord = '" & SQLPrepare(txtKeyWord.Text) & "', CalendarName = '" & _
                SQLPrepare(.cmbCustom.Text) & "' "


            End With


            sSQL = sSQL & sWhere

            oData._WriteData(sSQL, True, False)


            ' The blank-report row is always deleted and is written again only while the option is
            ' ticked, so unticking the option removes it.
            oData._WriteData("DELETE FROM BlankReportAlert WHERE ReportID = " & txtID.Text, True, False)


            If UcBlank.chkBlankReport.Checked = True Then
                Dim sType As String

                ' The three type names written here are the same strings that EditSchedule maps
                ' back to the radio buttons.
                If UcBlank.optAlert.Checked = True Then
                    sType = "Alert"
                ElseIf UcBlank.optAlertandReport.Checked = True Then
                    sType = "AlertandReport"
                ElseIf UcBlank.optIgnore.Checked = True Then
                    sType = "Ignore"
                End If

                sSQL = "INSERT INTO BlankReportAlert(BlankID,[Type],[To],Msg,ReportID,Subject) VALUES (" & _
                oData._CreateDataID() & ",'" & sType & "','" & UcBlank.txtAlertTo.Text.Replace("'", "''") & _
                "','" & UcBlank.txtBlankMsg.Text.Replace("'", "''") & "'," & Me.txtID.Text & "" & ",'" & _
                SQLPrepare(UcBlank.txtSubject.Text) & "')"

                oData._WriteData(sSQL, True, False)
            End If

            '//snapshots

            If chkSnapshots.Checked = True Then
                ' When snapshots are on, the row is replaced by one new row that holds the keep
                ' count.
                oData._WriteData("DELETE FROM ReportSnapshots WHERE ReportID =" & txtID.Text, True, False)

                sSQL = "INSERT INTO ReportSnapshots (SnapID,ReportID,KeepSnap) "

                sSQL &= "VALUES (" & oData._CreateDataID() & "," & txtID.Text & "," & txtSnapshots.Value & ")"

                oData._WriteData(sSQL, True, False)
            Else
                ' When snapshots are off, the row is removed and every file listed in
                ' SnapshotsAttr is deleted from disk. A file that cannot be deleted is skipped,
                ' and the SnapshotsAttr rows are removed afterwards.
                oData._WriteData("DELETE FROM ReportSnapshots WHERE ReportID =" & txtID.Text, True, False)

                oRs = oData._GetData("SELECT SnapPath FROM SnapshotsAttr WHERE ReportID =" & Me.txtID.Text, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Try

                    Do While oRs.EOF = False
                        Try
                            System.IO.File.Delete(oRs("snappath").Value)
                        Catch : End Try

                        oRs.MoveNext()
                    Loop

                    oRs.Close()

                Catch : End Try

                oData._WriteData("DELETE FROM SnapshotsAttr WHERE ReportID =" & txtID.Text, True, False)
            End If

            Dim sVal As String

            ' "<Advanced>" is matched without regard to case. Any other choice is stored in
            ' table.column form.
            If cmbValue.Text.ToLower = "<advanced>" Then
                sVal = "<Advanced>"

            Else
                sVal = cmbTable.Text & "." & cmbValue.Text
            End If

            ' The key parameter is written to DynamicAttr on every save, whether or not the value
            ' column is advanced.
            sSQL = "UPDATE DynamicAttr SET KeyParameter ='" & SQLPrepare(cmbKey.Text) & "' WHERE ReportID =" & txtID.Text

            oData._WriteData(sSQL, True, False)

            ' For a value column such as Email in table Customers, LinkSQL becomes "SELECT
            ' DISTINCT Customers.Email FROM Customers". ConString is stored as DSN, user and
            ' password joined by pipes with a trailing pipe, and EditSchedule splits it by
            ' position.
            If sVal <> "<Advanced>" Then
                Dim sLinkSQL As String = "SELECT DISTINCT " & cmbTable.Text & "." & cmbValue.Text & " FROM " & cmbTable.Text

                sSQL = "UPDATE DynamicLink SET KeyColumn ='" & SQLPrepare(cmbTable.Text & "." & cmbColumn.Text) & _
                "',KeyParameter ='" & SQLPrepare(cmbKey.Text) & "',LinkSQL ='" & SQLPrepare(sLinkSQL) & _
                "',ConString ='" & SQLPrepare(UcDSN.cmbDSN.Text & "|" & UcDSN.txtUserID.Text & "|" & _
                UcDSN.txtPassword.Text & "|") & "',ValueColumn ='" & SQLPrepare(sVal) & "' " & _
                "WHERE ReportID =" & txtID.Text

                oData._WriteData(sSQL, True, False)
            End If


            With UcDSN
                ' gsCon is kept in the same pipe-joined form, without the trailing pipe.
                gsCon = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text
            End With

            ' Section rows are always cleared and are written again only in bursting mode.
            ' SectionNo is the 1-based list position, and an unticked item is stored with Suppress
            ' 1. For example, the first item unticked gives section 1 with suppress 1.
            oData._WriteData("DELETE FROM CustomSections WHERE ReportID =" & txtID.Text, True, False)

            If chkBursting.Checked = True Then
                For I As Integer = 0 To lsvSections.Items.Count - 1
                    Dim bSuppress As Boolean = Not lsvSections.Items(I).Checked

                    sSQL = "INSERT INTO CustomSections (ReportID,SectionNo,Suppress) VALUES (" & txtID.Text & "," & _
                    (I + 1) & "," & Convert.ToInt32(bSuppress) & ")"

                    oData._WriteData(sSQL, True, False)

                Next
            End If

            ' A successful save disables Apply until one of the watched text boxes changes.
            cmdApply.Enabled = False
            OkayToClose = True
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmSingleProp.cmdApply_Click", _
            _GetLineNumber(ex.StackTrace), "", False)
            OkayToClose = False
        End Try

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Me.cmdApply.Enabled = True
        oUI._ResetError(sender, ep)
    End Sub

    Private Sub txtFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFolder.TextChanged
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtDBLoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBLoc.TextChanged
        Me.cmdApply.Enabled = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' OK runs the same save. The current window view is refreshed and the form closed only
        ' when the save set OkayToClose.
        cmdApply_Click(sender, e)

        If OkayToClose = False Then Exit Sub

        Dim oUI As clsMarsUI = New clsMarsUI
        oUI._RefreshView(oWindow(nWindowCurrent))

        Me.Close()
    End Sub


    Private Sub NavBarItem7_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem7.LinkClicked
        Label1.Text = "Custom Tasks"
        _ShowGroupBox(grpTasks)
    End Sub

    Private Sub cmdAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvanced.Click
        Dim oForm As New frmReportAdvanced

        ' The advanced form works on the report currently open here. A Nothing result keeps the
        ' existing formula.
        oForm.oRpt = oRpt

        Dim sFormula As String = oForm.GetFormula(txtFormula.Text, False, Nothing)

        If sFormula IsNot Nothing Then
            txtFormula.Text = sFormula
        End If
    End Sub

    Private Sub NavBarItem6_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem6.LinkClicked
        Dim oSched As clsMarsScheduler = New clsMarsScheduler
        Dim sSort As String

        ' The sort order comes from the radio buttons, and the history tree is drawn before its
        ' panel is shown.
        If optAsc.Checked = True Then
            sSort = " ASC "
        Else
            sSort = " DESC"
        End If

        oSched._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.REPORT, CType(txtID.Text, Integer), sSort, False)

        Label1.Text = e.Link.Caption
        _ShowGroupBox(grpHistory)
    End Sub

    Private Sub optAsc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAsc.CheckedChanged
        ' Each sort handler redraws in its own fixed order whenever its checked state changes.
        ' grSort is disabled during the redraw.
        If txtID.Text.Length = 0 Then Exit Sub

        grSort.Enabled = False

        Dim oSched As New clsMarsScheduler

        oSched._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.REPORT, CType(txtID.Text, Integer), " ASC ", False)

        grSort.Enabled = True
    End Sub

    Private Sub optDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDesc.CheckedChanged
        If txtID.Text.Length = 0 Then Exit Sub

        grSort.Enabled = False

        Dim oSched As New clsMarsScheduler

        oSched._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.REPORT, CType(txtID.Text, Integer), " DESC ", False)

        grSort.Enabled = True
    End Sub

    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click
        ' After a successful DSN check, the three pickers are enabled and gsCon is refreshed.
        ' Tables are loaded first, then the columns of whichever table is shown.
        If UcDSN._Validate = True Then
            Me.cmbTable.Enabled = True
            Me.cmbColumn.Enabled = True
            Me.cmbValue.Enabled = True

            With UcDSN
                gsCon = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text

            End With

            oData._GetTables(cmbTable, UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
            oData._GetColumns(cmbColumn, UcDSN.cmbDSN.Text, cmbTable.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
            oData._GetColumns(cmbValue, UcDSN.cmbDSN.Text, cmbTable.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)

            ' "<Advanced>" is added to the value columns, and sorting places it among the real
            ' column names.
            cmbValue.Items.Add("<Advanced>")
            cmbValue.Sorted = True
        Else
            ' When the connection fails, the error is reported and the table, column and value
            ' pickers are disabled again.
            _ErrorHandle("Could not connect to the selected data source", _
            -2147636225, "ucDSN._Validate(frmDynamicSchedule.cmdValidate_Click)", 1912, "", False)
            cmbTable.Enabled = False
            cmbColumn.Enabled = False
            cmbValue.Enabled = False
        End If
    End Sub

    Private Sub NavBarItem8_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarItem8.LinkClicked
        _ShowGroupBox(grpLinking)
        Me.Label1.Text = "Dynamic Linking"
    End Sub

    ''' <summary>
    ''' Changing the table reloads both column lists from the same DSN and adds "&lt;Advanced&gt;"
    ''' again, because the reload replaces the list.
    ''' </summary>
    Private Sub cmbTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTable.SelectedIndexChanged
        oData._GetColumns(cmbColumn, UcDSN.cmbDSN.Text, cmbTable.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
        oData._GetColumns(cmbValue, UcDSN.cmbDSN.Text, Me.cmbTable.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
        cmbValue.Items.Add("<Advanced>")
        cmbValue.Sorted = True
    End Sub

    Private Sub cmbValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValue.SelectedIndexChanged
        ' Choosing "<Advanced>" opens frmDynamicAdvanced with the key column in table.column form
        ' and the selected key parameter.
        If cmbValue.Text.ToLower = "<advanced>" Then
            Dim adv As New frmDynamicAdvanced
            adv._AdvancedDynamicEdit(txtID.Text, UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, _
            UcDSN.txtPassword.Text, cmbTable.Text & "." & cmbColumn.Text, cmbKey.Text)
        End If
    End Sub

End Class
