#Region "Imports"
Imports System.IO
Imports crd5.clsMarsUI
Imports System.Drawing
Imports System.Data.OleDb
Imports DevExpress.XtraNavBar
#End Region

Partial Public Class frmSingleProp
    Inherits System.Windows.Forms.Form

#Region "Parameters"
    ''' <summary>
    ''' Opens the parameter dialog over every report parameter and writes the values it returns into
    ''' column 1 of the list.
    ''' </summary>
    Private Sub cmdParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParameters.Click

        'display the lsvParameters for the user

        Dim I As Int32 = 1
        Dim oPar As frmParameters
        Dim sReturn() As String

        ' Fills the list from the report only on first use, so values already in the list are kept
        ' on later clicks.
        If lsvParameters.Items.Count = 0 Then
            If oRpt.ParameterFields.Count = 0 Then
                MessageBox.Show("This report does not contain any parameters", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' ParameterFields is 1-based, while list items are 0-based.
            For I = 1 To oRpt.ParameterFields.Count
                Dim oItem As ListViewItem
                With oRpt.ParameterFields.Item(I)
                    oItem = New ListViewItem

                    oItem.Text = .ParameterFieldName

                    lsvParameters.Items.Add(oItem)
                End With
            Next
        End If


        oPar = New frmParameters

        I = 1

        With oPar
            .oRpt = Me.oRpt
            ' Four parallel arrays, one slot per list item, all indexed by oItem.Index.
            ReDim .sParName(0 To lsvParameters.Items.Count - 1)
            ReDim .sParValue(0 To lsvParameters.Items.Count - 1)
            ReDim .sParType(0 To lsvParameters.Items.Count - 1)
            ReDim .sParValue2(0 To lsvParameters.Items.Count - 1)

            .isDynamic = Me.IsDynamic

            For Each oItem As ListViewItem In lsvParameters.Items
                .sParName(oItem.Index) = oItem.Text
                Try
                    If oItem.SubItems(1) IsNot Nothing Then
                        ' A discrete value takes the stored text whole; a range splits it on "|", so "10|20"
                        ' gives a first value of 10 and a second value of 20.
                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            .sParValue(oItem.Index) = oItem.SubItems(1).Text
                        ElseIf oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                            Dim sParts() As String = oItem.SubItems(1).Text.Split("|"c)
                            .sParValue(oItem.Index) = sParts(0)
                            If sParts.Length > 1 Then .sParValue2(oItem.Index) = sParts(1)
                        End If
                    End If
                Catch
                    .sParValue(oItem.Index) = String.Empty
                End Try

                .sParType(oItem.Index) = oItem.Tag

                I += 1
            Next

            ' An empty second argument means no parameter is preselected, unlike the double-click
            ' path.
            sReturn = ._SetParameters(Me.txtID.Text, "")


            ' A Nothing result leaves the list untouched.
            If sReturn Is Nothing Then Return

            ' sReturn is indexed by list position, and each value goes into column 1, which is
            ' added when the item lacks it.
            For I = 0 To lsvParameters.Items.Count - 1
                Dim oItem As ListViewItem = lsvParameters.Items(I)

                Try

                    If oItem.SubItems(1) Is Nothing Then
                        oItem.SubItems.Add(sReturn(I))
                    Else
                        oItem.SubItems(1).Text = sReturn(I)
                    End If
                Catch
                    oItem.SubItems.Add(sReturn(I))
                End Try
            Next
        End With

    End Sub
#End Region

#Region "Key Parameter"

    ''' <summary>
    ''' The Decimal value is turned into text and parsed; a value that does not parse as a whole
    ''' number, such as 2.5, is reset to 0.
    ''' </summary>
    Private Sub cmbRetry_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbRetry.Validating
        Try
            Integer.Parse(cmbRetry.Value)
        Catch ex As Exception
            cmbRetry.Value = 0
        End Try
    End Sub

    Private Sub cmbAssumeFail_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAssumeFail.ValueChanged

    End Sub

    ''' <summary>
    ''' Same whole-number check as cmbRetry, falling back to 0.
    ''' </summary>
    Private Sub cmbAssumeFail_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbAssumeFail.Validating
        Try
            Integer.Parse(cmbAssumeFail.Value)
        Catch ex As Exception
            cmbAssumeFail.Value = 0
        End Try
    End Sub
#End Region

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets the key parameter to one fixed value, saves it to ReportParameter, and replaces the
    ''' report's DynamicAttr row with a static entry.
    ''' </summary>
    Private Sub optStatic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStatic.Click
        'when we auto set the parameter value, we update the parameter value from the key parameter on THIS form
        'and we insert or update a DynamicAttr table with a fixed Query as '_'

        Dim sKeyValue As String
        Dim SQL As String
        Dim sCols As String
        Dim sVals As String
        Dim sCurrentValue As String = ""

        ' A key parameter must be chosen first; the error provider marks the combo box and nothing
        ' is written.
        If cmbKey.Text.Length = 0 Then
            ep.SetError(cmbKey, "Please select the key parameter")
            cmbKey.Focus()
            Return
        End If

        Dim oPar As frmKeyParameter = New frmKeyParameter

        'get the default value
        For Each item As ListViewItem In lsvParameters.Items
            If item.Text = cmbKey.Text Then
                Try
                    sCurrentValue = item.SubItems(1).Text
                Catch

                End Try

                Exit For
            End If
        Next
        sKeyValue = oPar._GetParameterValue(Me.oRpt, cmbKey.Text, sCurrentValue)

        ' An empty value from the dialog cancels the whole change, so neither table is touched.
        If sKeyValue.Length = 0 Then Return

        For Each item As ListViewItem In lsvParameters.Items
            If item.Text = cmbKey.Text Then
                ' The parameter row is matched by report ID and by name through LIKE.
                oData._WriteData("UPDATE ReportParameter SET ParValue = '" & _
                SQLPrepare(sKeyValue) & "' WHERE ReportID = " & Val(txtID.Text) & _
                " AND ParName LIKE  '" & SQLPrepare(cmbKey.Text) & "'", True, False)

                Try
                    item.SubItems(1).Text = sKeyValue
                Catch : item.SubItems.Add(sKeyValue)
                End Try

                Exit For
            End If
        Next

        'delete any entry in the DynamicAttr table
        'and then and a static one
        oData._WriteData("DELETE FROM DynamicAttr WHERE " & "ReportID=" & Val(txtID.Text), True, False)

        sCols = "DynamicID," & _
            "KeyParameter," & _
            "KeyColumn," & _
            "ConString," & _
            "Query," & _
        "ReportID"

        ' DynamicID comes from _CreateDataID, KeyColumn holds the chosen value, and ConString and
        ' Query are both "_", which marks the entry as static.
        sVals = oData._CreateDataID & ",'" & SQLPrepare(cmbKey.Text) & "','" & _
        SQLPrepare(sKeyValue) & "','" & _
        "_','_'," & _
         Val(txtID.Text)

        SQL = "INSERT INTO DynamicAttr(" & sCols & ") VALUES (" & sVals & ")"

        oData._WriteData(SQL, True, False)

    End Sub

    ''' <summary>
    ''' Gets a query-driven key value from frmDynamicParameter and copies the returned value into
    ''' the list and into ReportParameter.
    ''' </summary>
    Private Sub optDynamic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDynamic.Click
        'when the radio button is dynamic, we execute the _AddParameterDynamicQuery
        'and update the parameter value and DynamicAttr table as required.

        Dim oDyn As frmDynamicParameter = New frmDynamicParameter
        Dim sVal As String

        If cmbKey.Text.Length = 0 Then
            ep.SetError(cmbKey, "Please select the key parameter")
            cmbKey.Focus()
            Return
        End If

        ' The dynamic dialog receives the key name and schedule ID, and any DynamicAttr changes
        ' are left to it.
        sVal = oDyn._AddParameterDynamicQuery(cmbKey.Text, txtID.Text)

        ' An empty result means nothing was chosen, so no update is made.
        If sVal.Length = 0 Then Return

        For Each item As ListViewItem In lsvParameters.Items
            If item.Text = cmbKey.Text Then
                ' Column 1 is added when the item lacks it, as in optStatic_Click.
                If item.SubItems.Count > 1 Then
                    item.SubItems(1).Text = sVal
                Else
                    item.SubItems.Add(sVal)
                End If

                oData._WriteData("UPDATE ReportParameter SET ParValue = '" & _
                SQLPrepare(sVal) & "' WHERE ReportID = " & Val(txtID.Text) & _
                " AND ParName LIKE  '" & SQLPrepare(cmbKey.Text) & "'", True, False)

                Exit For
            End If
        Next


    End Sub

    ''' <summary>
    ''' Same flow as cmdParameters_Click, except that an empty list does nothing and the
    ''' double-clicked parameter's name is passed to the dialog.
    ''' </summary>
    Private Sub lsvParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick

        'display the lsvParameters for the user

        Dim I As Int32 = 1
        Dim oPar As frmParameters
        Dim sReturn() As String

        If lsvParameters.Items.Count = 0 Then Return

        oPar = New frmParameters

        I = 1

        With oPar
            .oRpt = Me.oRpt
            ReDim .sParName(0 To lsvParameters.Items.Count - 1)
            ReDim .sParValue(0 To lsvParameters.Items.Count - 1)
            ReDim .sParType(0 To lsvParameters.Items.Count - 1)
            ReDim .sParValue2(0 To lsvParameters.Items.Count - 1)

            .isDynamic = Me.IsDynamic

            For Each oItem As ListViewItem In lsvParameters.Items
                .sParName(oItem.Index) = oItem.Text
                Try
                    If oItem.SubItems(1) IsNot Nothing Then
                        If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                            .sParValue(oItem.Index) = oItem.SubItems(1).Text
                        ElseIf oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                            Dim sParts() As String = oItem.SubItems(1).Text.Split("|"c)
                            .sParValue(oItem.Index) = sParts(0)
                            If sParts.Length > 1 Then .sParValue2(oItem.Index) = sParts(1)
                        End If
                    End If
                Catch
                    .sParValue(oItem.Index) = String.Empty
                End Try

                .sParType(oItem.Index) = oItem.Tag

                I += 1
            Next

            ' A double-click has selected an item, so SelectedItems(0) is the parameter the user
            ' clicked.
            sReturn = ._SetParameters(Me.txtID.Text, Me.lsvParameters.SelectedItems(0).Text)


            If sReturn Is Nothing Then Return

            For I = 0 To lsvParameters.Items.Count - 1
                Dim oItem As ListViewItem = lsvParameters.Items(I)

                Try

                    If oItem.SubItems(1) Is Nothing Then
                        oItem.SubItems.Add(sReturn(I))
                    Else
                        oItem.SubItems(1).Text = sReturn(I)
                    End If
                Catch
                    oItem.SubItems.Add(sReturn(I))
                End Try
            Next
        End With
    End Sub

#Region "Snapshots"
    ''' <summary>
    ''' For each selected snapshot, deletes its SnapshotsAttr row and then its file, and removes the
    ''' item only when the delete succeeds.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        For Each oitem As ListViewItem In Me.lsvSnapshots.SelectedItems
            Try
                ' Tag holds the AttrID loaded by NavBarItem9_LinkClicked.
                Dim attr As Integer = oitem.Tag

                If oData._WriteData("DELETE FROM SnapshotsAttr WHERE AttrID =" & attr, True, False) Then
                    IO.File.Delete(oitem.SubItems(1).Text)

                    oitem.Remove()
                End If

            Catch ex As Exception
                _ErrorHandle(ex.Message, Err.Number, _
                "frmSingleProp.cmdDelete_Click", _
                _GetLineNumber(ex.StackTrace), "", False)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Starts each selected snapshot path as a process, so the file opens in whatever program the
    ''' shell links to its type.
    ''' </summary>
    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        For Each item As ListViewItem In Me.lsvSnapshots.SelectedItems
            Try
                Dim oProc As New Process

                oProc.StartInfo.FileName = item.SubItems(1).Text

                oProc.Start()
            Catch ex As Exception
                _ErrorHandle(ex.Message, Err.Number, "frmSingleProp.cmdView_Click", _
                _GetLineNumber(ex.StackTrace), "", False)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Shows the snapshots page and loads its list from SnapshotsAttr once.
    ''' </summary>
    Private Sub NavBarItem9_LinkClicked(ByVal sender As System.Object, ByVal e As NavBarLinkEventArgs) Handles NavBarItem9.LinkClicked
        _ShowGroupBox(grpSnapshots)

        Me.Label1.Text = "Snapshots"

        ' The list loads once: it is skipped when already filled or when snapshots are turned off.
        If lsvSnapshots.Items.Count > 0 Then Return

        If chkSnapshots.Checked = False Then Return

        Dim SQL As String
        Dim oRs As ADODB.Recordset

        SQL = "SELECT * FROM SnapshotsAttr WHERE ReportID = " & Val(Me.txtID.Text)

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try

            Do While oRs.EOF = False

                Dim lsvItem As ListViewItem

                lsvItem = New ListViewItem

                ' Column 0 shows the creation date, column 1 holds the file path used by view,
                ' delete and execute, and Tag keeps the AttrID.
                lsvItem.Text = oRs("datecreated").Value
                lsvItem.SubItems.Add(oRs("snappath").Value)
                lsvItem.Tag = oRs("attrid").Value
                lsvItem.ImageIndex = 0

                lsvSnapshots.Items.Add(lsvItem)

                oRs.MoveNext()

            Loop

            ' The recordset is closed when the loop finishes; on error the catch closes it.
            oRs.Close()

        Catch ex As Exception
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            _ErrorHandle(ex.Message, Err.Number, "frmSingleProp.NavBarItem9_LinkClicked", _
                _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Snapshots need the ENTERPRISEPROPLUS edition or higher; on a lower edition, checking the box
    ''' shows the upgrade prompt and unchecks it again.
    ''' </summary>
    Private Sub chkSnapshots_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSnapshots.CheckedChanged
        If chkSnapshots.Checked Then
            If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                ' Unchecking raises this handler once more with Checked False, and that pass
                ' disables txtSnapshots before this one returns.
                chkSnapshots.Checked = False
                Return
            End If
        End If

        Me.txtSnapshots.Enabled = chkSnapshots.Checked
    End Sub

    ''' <summary>
    ''' Runs the schedule against each selected snapshot file through clsMarsSnapshots.
    ''' </summary>
    Private Sub cmdExecute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExecute.Click
        Dim oSs As clsMarsSnapshots = New clsMarsSnapshots

        For Each item As ListViewItem In Me.lsvSnapshots.SelectedItems
            oSs._ExecuteSnapshot(txtID.Text, item.SubItems(1).Text)
        Next
    End Sub
#End Region

#Region "Login"

    ''' <summary>
    ''' Shows the login group and changes the header text.
    ''' </summary>
    Private Sub NavBarItem10_LinkClicked(ByVal sender As System.Object, ByVal e As NavBarLinkEventArgs) Handles NavBarItem10.LinkClicked
        _ShowGroupBox(grpLogin)

        Me.Label1.Text = "Report Options"
    End Sub
#End Region

#Region "Testing"

    ''' <summary>
    ''' Wired to both test buttons; applying first means the test uses the settings just saved.
    ''' </summary>
    Private Sub cmdTestRpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestRpt.Click, cmdTest.Click
        cmdApply_Click(sender, e)

        Dim rptView As clsMarsReport = New clsMarsReport

        'The UcLogin has the username information etc

        If Me.UcLogin.chkLogin.Checked = False Then
            rptView._ViewReport(Me.txtID.Text, True, "", "")
        Else
            rptView._ViewReport(Me.txtID.Text, True, Me.UcLogin.txtUserID.Text, Me.UcLogin.txtPassword.Text)
        End If
    End Sub

    ''' <summary>
    ''' Opens the subreport setup only when the report has subreports, passing the database location
    ''' and schedule ID.
    ''' </summary>
    Private Sub cmdSubreports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubreports.Click
        Dim oSub As clsSubReports = New clsSubReports


        If oSub._HasSubReports(oRpt) = True Then
            Dim oSubForm As frmSubReports
            oSubForm = New frmSubReports

            oSubForm.oRpt = Me.oRpt
            oSubForm._SetUpSubReports(txtDBLoc.Text, Me.txtID.Text)
        Else
            MessageBox.Show("This report does not have any subreports", _
            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub optStatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optStatic.CheckedChanged

    End Sub

    Private Sub optDynamic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDynamic.CheckedChanged

    End Sub

    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvParameters.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' After confirmation, drops all stored parameter values for the schedule and rebuilds the list
    ''' from the report's current parameters.
    ''' </summary>
    Private Sub cmdRequery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequery.Click
        Dim I As Integer
        Dim lsvItem As ListViewItem

        Dim res As DialogResult = MessageBox.Show("Requery the report for parameters? This is will delete your stored parameter values and custom record selection formula", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If res <> Windows.Forms.DialogResult.Yes Then Return

        Me.lsvParameters.Items.Clear()

        oData._WriteData("DELETE FROM ReportParameter " & "WHERE ReportID =" & Val(txtID.Text), True, False)

        For I = 1 To oRpt.ParameterFields.Count
            lsvItem = lsvParameters.Items.Add(oRpt.ParameterFields(I).ParameterFieldName)
            ' Each item gets an empty column 1, so later code can set SubItems(1).Text directly.
            lsvItem.SubItems.Add("")
        Next

        ' Only the textbox is reset to the report's own selection formula; nothing is saved here.
        Me.txtFormula.Text = oRpt.RecordSelectionFormula
    End Sub

    ''' <summary>
    ''' Deletes all ScheduleHistory rows for the report through a local clsMarsData instance that
    ''' hides the form field.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        If MessageBox.Show("Delete all history for this schedule?", _
        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
        Windows.Forms.DialogResult.Yes Then
            Dim oData As clsMarsData = New clsMarsData

            oData._WriteData("DELETE FROM ScheduleHistory " & _
            "WHERE ReportID =" & Val(txtID.Text), False, False)

            ' Pauses briefly, then reuses the refresh handler to redraw the emptied history.
            _Delay(1)

            cmdRefresh_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Redraws the history tree for this schedule, newest first when optDesc is checked and oldest
    ''' first otherwise.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        'refreshes the history

        If txtID.Text.Length = 0 Then Return

        ' The sort options are locked while the tree is redrawn.
        grSort.Enabled = False

        Dim oSched As clsMarsScheduler = New clsMarsScheduler

        If optDesc.Checked Then
            oSched._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.REPORT, txtID.Text, " DESC ", False)
        Else
            oSched._DrawScheduleHistory(tvHistory, clsMarsScheduler.enScheduleType.REPORT, txtID.Text, " ASC ", False)
        End If

        grSort.Enabled = True
    End Sub

    ''' <summary>
    ''' Enables the section list only while bursting is on, greying its background to match the
    ''' checkbox when off.
    ''' </summary>
    Private Sub chkBursting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBursting.CheckedChanged
        Me.lsvSections.Enabled = chkBursting.Checked

        If Me.lsvSections.Enabled = True Then
            Me.lsvSections.BackColor = Color.White
        Else
            Me.lsvSections.BackColor = Me.chkBursting.BackColor
        End If

        'load the sections

        If lsvSections.Items.Count = 0 Then
            Dim Sections As CRAXDRT.Sections = oRpt.Sections
            Dim I As Int32

            lsvSections.Items.Clear()

            ReDim ReportRestore(0 To Sections.Count - 1)

            For I = 1 To Sections.Count
                lsvSections.Items.Add("Section" & I)

                ReportRestore(I - 1) = Sections.Item(I).Suppress
            Next
        End If
    End Sub

    ''' <summary>
    ''' A static destination disables GroupBox6 and tells the destination control to work in static
    ''' mode.
    ''' </summary>
    Private Sub chkStaticDest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStaticDest.CheckedChanged
        Me.GroupBox6.Enabled = Not Me.chkStaticDest.Checked
        Me.UcDest.StaticDest = Me.chkStaticDest.Checked
    End Sub

    ''' <summary>
    ''' Runs the handler of whichever key-parameter option is selected and does nothing when neither
    ''' is selected.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        If Me.optStatic.Checked = True Then
            Me.optStatic_Click(sender, e)
        ElseIf Me.optDynamic.Checked = True Then
            Me.optDynamic_Click(sender, e)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Table logins need the ENTERPRISEPRO edition or higher; a report with no tables gets a
    ''' warning instead of the table dialog.
    ''' </summary>
    Private Sub cmdAdvancedLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdvancedLogin.Click
        If gnEdition < gEdition.ENTERPRISEPRO Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Return
        End If

        Try
            If oRpt.Database.Tables.Count = 0 Then
                MessageBox.Show("The selected report does not have any visible tables", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Dim oTables As New frmReportTables

            oTables._SetTableLogins(Me.oRpt, Me.txtID.Text)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, _
            System.Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try


    End Sub
End Class
