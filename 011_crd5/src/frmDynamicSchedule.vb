' A multi-step wizard that builds a dynamic report schedule: a parameterised report, its schedule,
' a key parameter, a data-source link that finds each value's destination, the destinations, login
' and blank-report options, and custom tasks. nStep records which of the eight step panels is
' showing. cmdNext validates that panel before it advances, and cmdBack steps back. Working rows
' are written under ReportID 99999 by this form and by the dialogs it opens. cmdFinish_Click then
' inserts ReportAttr and ScheduleAttr under fresh IDs and re-keys those rows. oRpt, opened in step
' 1, is read by the parameter, subreport and table-login handlers.
Imports System.Data.OleDb
Imports Microsoft.Win32

Public Class frmDynamicSchedule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used in cmdFinish_Click for the busy-progress bar, the view refresh and finding the new
    ''' folder node in the tree.
    ''' </summary>
    Dim oErr As New clsMarsUI
    ''' <summary>
    ''' Zero-based index of the visible step panel: 0 shows Step1 and 7 shows Step8. It rises only
    ''' at the end of a successful cmdNext_Click and falls in cmdBack_Click.
    ''' </summary>
    Dim nStep As Integer = 0
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Query text returned by the advanced linking dialog. Step 4 will not pass with
    ''' "&lt;Advanced&gt;" chosen while this is empty. cmdFinish_Click overwrites it with a
    ''' generated SELECT DISTINCT when "&lt;Advanced&gt;" is not chosen.
    ''' </summary>
    Dim sLink As String = String.Empty
    Dim oMsg As New clsMarsMessaging
    ''' <summary>
    ''' The report opened in cmdDbLoc_Click. It is Nothing before a report is chosen and is reset to
    ''' Nothing when the chosen report has no parameters.
    ''' </summary>
    Dim oRpt As CRAXDRT.Report
    ''' <summary>
    ''' The key parameter chosen last time, so cmbKey_SelectedIndexChanged warns only when an
    ''' earlier choice is being replaced.
    ''' </summary>
    Dim sTempKey As String = ""
    Dim oUI As New clsMarsUI

    ''' <summary>
    ''' Captions for lblStep; S1 through S8 pair with nStep 0 through 7.
    ''' </summary>
    Private Const S1 As String = "Step 1: Report Setup"
    Private Const S2 As String = "Step 2: Schedule Setup"
    Private Const S3 As String = "Step 3: Key Parameter"
    Private Const S4 As String = "Step 4: Parameter to Database Linking"
    Private Const S5 As String = "Step 5: Report Destination"
    Private Const S6 As String = "Step 6: Report Options"
    Private Const S7 As String = "Step 7: Exception Handling"
    Private Const S8 As String = "Step 8: Custom Tasks"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmDynamicSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Below edition 6 the upgrade notice is shown and the form closes before any panel is set
        ' up.
        If gnEdition < 6 Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Me.Close()
            Exit Sub
        End If

        FormatForWinXP(Me)

        Me.Step1.BringToFront()
        Me.lblStep.Text = S1

        ' Puts the shared destination control into dynamic mode, which this form needs before any
        ' destination is added in step 5.
        Me.UcDest.isDynamic = True

        ' Preselects the current parent folder only when both its ID and its name are set. The ID
        ' goes into Tag because cmdFinish_Click writes Tag as the Parent column.
        If gParentID > 0 And gParent.Length > 0 Then
            Me.txtFolder.Text = gParent
            Me.txtFolder.Tag = gParentID
        End If

        ' Run on every load, and again in cmdCancel_Click, before any rows are written under
        ' 99999.
        oData._CleanDB()

    End Sub

    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oFolder As New frmFolders
        Dim sFolder(1) As String

        ' _GetFolder returns a two-element array: element 0 is the display path and element 1 is
        ' the folder ID kept in Tag.
        sFolder = oFolder._GetFolder("Please select the folder")

        ' An empty choice or "Desktop" returns early, so the earlier folder and its Tag stay as
        ' they were.
        If sFolder(0) = "" Or sFolder(0) = "Desktop" Then Exit Sub

        Me.txtFolder.Text = sFolder(0)
        Me.txtFolder.Tag = sFolder(1)

    End Sub

    Private Sub cmdDbLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDbLoc.Click
        Dim sPath As String
        Dim oItem As ListViewItem
        Dim oPar As CRAXDRT.ParameterFieldDefinition

        Try
            ' A ReportsLoc value in the registry takes priority as the start directory; otherwise
            ' the last directory used (gPath) is offered.
            If oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "").Length > 0 Then
                Me.ofd.InitialDirectory = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ReportsLoc", "")
            Else
                Me.ofd.InitialDirectory = gPath
            End If

            Me.ofd.ShowDialog()

            ' The chosen file is converted with _CreateUNC, and an empty result stops here before
            ' any field or oRpt changes.
            sPath = _CreateUNC(Me.ofd.FileName)

            If sPath = "" Then Exit Sub

            ' The folder is remembered in gPath so the next browse starts there when no registry
            ' location is set.
            gPath = GetDirectory(Me.ofd.FileName)

            Me.txtDBLoc.Text = sPath

            ' The opened report fills the name, the description and the selection formula. The
            ' parameter list and the key list are emptied so no entries from an earlier report
            ' remain.
            oRpt = oApp.OpenReport(sPath)

            Me.txtName.Text = oRpt.ReportTitle
            Me.txtDesc.Text = oRpt.ReportComments
            Me.txtName.Focus()
            Me.txtName.SelectAll()
            Me.lsvParameters.Items.Clear()
            Me.cmbKey.Items.Clear()
            Me.txtFormula.Text = oRpt.RecordSelectionFormula

            ' Reports with no parameters are refused: the path is cleared and oRpt is dropped, so
            ' the later parameter handlers have no report.
            If oRpt.ParameterFields.Count = 0 Then
                MessageBox.Show("You must select a report that contains parameters", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtDBLoc.Text = String.Empty
                Me.oRpt = Nothing
                Exit Sub
            End If

            ' Only discrete parameters become key candidates, but every parameter is listed. Its
            ' DiscreteOrRangeKind is stored in Tag, and the parameter dialogs hand it back as
            ' sParType.
            For Each oPar In oRpt.ParameterFields
                If oPar.DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                    Me.cmbKey.Items.Add(oPar.ParameterFieldName)
                End If

                oItem = Me.lsvParameters.Items.Add(oPar.ParameterFieldName)
                oItem.Tag = oPar.DiscreteOrRangeKind
            Next

            Me.cmdNext.Enabled = True

        Catch ex As System.Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try


    End Sub

    Private Sub cmdAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvanced.Click
        Dim oAdvanced As New frmReportAdvanced
        Dim sFormula As String
        ' The advanced formula dialog gets the open report and the current formula. A Nothing
        ' result leaves txtFormula unchanged.
        oAdvanced.oRpt = Me.oRpt
        sFormula = oAdvanced.GetFormula(Me.txtFormula.Text, False, Nothing)

        If sFormula IsNot Nothing Then Me.txtFormula.Text = sFormula

    End Sub

    Private Sub cmdParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParameters.Click
        Dim oPar As New frmParameters
        Dim sVals() As String
        Dim I As Integer
        Dim oItem As ListViewItem


        I = 1
        Me.ep.SetError(Me.lsvParameters, "")
        oPar.isDynamic = True

        oPar.oRpt = Me.oRpt

        ' The four arrays run in parallel with the list items and are sized to its count, e.g.
        ' three parameters give indexes 0 to 2.
        ReDim oPar.sParName(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParType(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue2(Me.lsvParameters.Items.Count - 1)

        For Each oItem In Me.lsvParameters.Items
            oPar.sParName(oItem.Index) = oItem.Text

            Try
                ' An item that has never been given a value has no SubItems(1), and indexing it
                ' throws. The Catch below then leaves that parameter's value empty.
                If oItem.SubItems(1) IsNot Nothing Then
                    If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        oPar.sParValue(oItem.Index) = oItem.SubItems(1).Text
                    ElseIf oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                        ' Range values are held as "low|high", so "1|10" splits into sParValue "1"
                        ' and sParValue2 "10". Text without a "|" makes element 1 throw, which
                        ' blanks the value in the Catch.
                        oPar.sParValue(oItem.Index) = oItem.SubItems(1).Text.Split("|")(0)
                        oPar.sParValue2(oItem.Index) = oItem.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch ex As Exception
                oPar.sParValue(oItem.Index) = String.Empty
            End Try

            oPar.sParType(oItem.Index) = oItem.Tag

            I += 1
        Next

        ' The dialog is opened for ReportID 99999 with no preselected parameter. A Nothing result
        ' leaves the list untouched.
        sVals = oPar._SetParameters(99999, "")

        If sVals Is Nothing Then Exit Sub

        ' Results line up with list items by index. Writing to a missing value column throws, and
        ' the Catch adds the column instead.
        For I = 0 To Me.lsvParameters.Items.Count - 1
            Dim lsvItem As ListViewItem = Me.lsvParameters.Items(I)
            Try
                lsvItem.SubItems(1).Text = sVals(I)

            Catch e1 As Exception
                lsvItem.SubItems.Add(sVals(I))
            End Try
        Next

    End Sub


    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim I As Integer
        Dim X As Integer
        Dim sCols As String
        Dim sVals As String
        Dim oItem As ListViewItem
        Dim sTemp As String

        ' Each case validates the panel for the current nStep and brings the next one forward. Any
        ' Exit Sub skips the nStep increment at the end, so the wizard stays on the same panel.
        Select Case nStep


            Case 0
                If txtName.Text.Length = 0 Then
                    ep.SetError(txtName, "Please provide a name for this schedule")
                    txtName.Focus()
                    Exit Sub
                ElseIf txtFolder.Text.Length = 0 Then
                    ep.SetError(cmdLoc, "Please select the destination folder")
                    cmdLoc.Focus()
                    Exit Sub
                ElseIf txtDBLoc.Text.Length = 0 Then
                    ep.SetError(cmdDbLoc, "Please select the access database for the report")
                    cmdDbLoc.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("ReportAttr", "ReportTitle", txtName.Text, True) = True Then
                    ep.SetError(txtName, "A dynamic schedule already exist with this name")
                    txtName.Focus()
                    Exit Sub
                End If

                Me.Step2.BringToFront()
                cmdBack.Enabled = True
                Me.lblStep.Text = S2

            Case 1
                If ucSet.StartDate.Value > ucSet.EndDate.Value Then
                    ep.SetError(ucSet.EndDate, "Please select a valid date range")
                    Exit Sub
                ElseIf ucSet.chkRepeat.Checked = True Then
                    ' With repeat on, a repeat interval of zero is refused. The run time must also
                    ' not fall after the repeat-until time.
                    If ucSet.cmbRpt.Text = 0 Then
                        ep.SetError(ucSet.cmbRpt, "Please select the repeat interval")
                        Exit Sub
                    ElseIf ucSet.RunAt.Value > ucSet.RepeatUntil.Value Then
                        ep.SetError(ucSet.RunAt, "The execution time cannot be after the repeat until time")
                        Exit Sub
                    End If
                ElseIf ucSet.optCustom.Checked = True And (ucSet.cmbCustom.Text.Length = 0 Or ucSet.cmbCustom.Text = "[New...]") Then
                    ep.SetError(ucSet.cmbCustom, "Please select a valid calendar")
                    ucSet.cmbCustom.Focus()
                    Exit Sub
                End If

                If Me.cmbDestination.Text.Length = 0 Then
                    ep.SetError(Me.cmbDestination, "Please select the destination")
                    Me.cmbDestination.Focus()
                    Exit Sub
                End If

                ' The step 4 labels are reworded for the chosen destination by replacing
                ' placeholder words. Replace works on the current text, so once "xxx" and
                ' "information" are gone, a later pass through this step leaves the first wording
                ' in place.
                Select Case Me.cmbDestination.Text
                    Case "Email"
                        Me.Label11.Text = Me.Label11.Text.Replace("information", "the email address")
                        Me.Label9.Text = Me.Label9.Text.Replace("xxx", "email address")
                        Me.Label15.Text = Me.Label15.Text.Replace("xxx", "email address")
                    Case "Printer"
                        Me.Label11.Text = Me.Label11.Text.Replace("information", "the printer")
                        Me.Label9.Text = Me.Label9.Text.Replace("xxx", "printer")
                        Me.Label15.Text = Me.Label15.Text.Replace("xxx", "printer")
                    Case "Disk"
                        Me.Label11.Text = Me.Label11.Text.Replace("information", "the directory")
                        Me.Label9.Text = Me.Label9.Text.Replace("xxx", "directory")
                        Me.Label15.Text = Me.Label15.Text.Replace("xxx", "directory")
                End Select

                Me.Step3.BringToFront()
                cmdBack.Enabled = True
                Me.lblStep.Text = S3

            Case 2
                ' The key parameter must be chosen and one of the two ways of filling it must be
                ' selected before any parameter is saved.
                If cmbKey.Text.Length = 0 Then
                    ep.SetError(cmbKey, "Please select the key parameter")
                    cmbKey.Focus()
                    Exit Sub
                ElseIf optStatic.Checked = False And optDynamic.Checked = False Then
                    ep.SetError(optStatic, "Please select how the above key parameter is populated")
                    Exit Sub
                End If
                'make sure there are values in the listview
                For Each oItem In lsvParameters.Items
                    ' Every parameter needs a non-empty value. A missing value column throws, and
                    ' a blank one is turned into an exception. Both cases mark the list and reopen
                    ' the parameter dialog instead of advancing.
                    Try
                        sTemp = oItem.SubItems(1).Text

                        If sTemp.Length = 0 Then
                            Throw New Exception("blank parameter found man")
                        End If
                    Catch ex As Exception
                        ep.SetError(Me.lsvParameters, "Please provide values for all the parameters")
                        Me.cmdParameters_Click(sender, e)
                        Exit Sub
                    End Try
                Next

                ' Earlier rows under 99999 are deleted first, so passing this step again after
                ' going Back rewrites the parameters instead of adding duplicates.
                oData._WriteData("DELETE FROM ReportParameter WHERE ReportID =99999", True, False)

                I = 1

                sCols = "ParId, ReportID, ParName,ParValue, ParType"

                For Each oItem In lsvParameters.Items
                    If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        X = 0
                    Else
                        X = 111
                    End If

                    ' Row layout: new data ID, ReportID 99999, then the quoted name and value. A
                    ' range value keeps its "low|high" text in ParValue.
                    sVals = oData._CreateDataID & "," & 99999 & ",'" & SQLPrepare(oItem.Text) & "','" & _
                    SQLPrepare(oItem.SubItems(1).Text) & "'," & X


                    sTemp = "INSERT INTO ReportParameter (" & sCols & ") VALUES(" & sVals & ")"

                    oData._WriteData(sTemp, True, False)

                    I = I + 1
                Next

                Me.Step4.BringToFront()
                Me.lblStep.Text = S4
            Case 3
                With Me
                    ' With a static destination, the table and column choices are skipped.
                    ' Otherwise the key table, the key column and the value column must all be
                    ' set, and "<Advanced>" also needs the query from the advanced dialog.
                    If .chkStaticDest.Checked = False Then
                        If .cmbTable.Text.Length = 0 Then
                            ep.SetError(.cmbTable, "Please select the table that holds the value that must match the key parameter")
                            .cmbTable.Focus()
                            Exit Sub
                        ElseIf .cmbColumn.Text.Length = 0 Then
                            ep.SetError(.cmbColumn, "Please select the column that holds the value that must match the key parameter")
                            .cmbColumn.Focus()
                            Exit Sub
                        ElseIf .cmbValue.Text.Length = 0 Then
                            ep.SetError(.cmbValue, "Please select the column that will provide the report destination")
                            .cmbValue.Focus()
                            Exit Sub
                        ElseIf .cmbValue.Text = "<Advanced>" And Me.sLink = String.Empty Then
                            ep.SetError(.cmbValue, "Please set up the query for the value")
                            .cmbValue.Focus()
                            Exit Sub
                        End If
                    End If

                    .Step5.BringToFront()
                    Me.lblStep.Text = S5
                    ' Entering step 5 calls the destination control's add handler at once, so the
                    ' first destination is set up straight away.
                    .UcDest.cmdAdd_Click(sender, e)
                End With
            Case 4
                ' At least one destination is required before the report options step.
                If Me.UcDest.lsvDestination.Items.Count = 0 Then
                    Me.UcDest.ep.SetError(Me.UcDest.lsvDestination, "Please add a destination for the report(s)")
                    Exit Sub
                Else
                    Me.Step6.BringToFront()
                    Me.lblStep.Text = S6
                End If
            Case 5
                With Me.UcLogin
                    ' When a report login is used, both a password and a user ID are required.
                    If .chkLogin.Checked = True Then
                        If .txtPassword.Text.Length = 0 Then
                            .ep.SetError(.txtPassword, "Please enter the password")
                            .txtServer.Focus()
                            Exit Sub
                        ElseIf .txtUserID.Text.Length = 0 Then
                            .ep.SetError(.txtUserID, "Please provide a userid")
                            .txtUserID.Focus()
                            Exit Sub
                        End If
                    End If
                End With
                Me.Step7.BringToFront()
                Me.lblStep.Text = S7

            Case 6
                With Me.UcBlank
                    If .chkBlankReport.Checked = True Then
                        ' A blank-report alert that sends a message needs a recipient; the Ignore
                        ' choice needs none.
                        If (.optAlert.Checked = True Or .optAlertandReport.Checked = True) And .txtAlertTo.Text.Length = 0 Then
                            .ep.SetError(.txtAlertTo, "Please specify the alert recipient")
                            .txtAlertTo.Focus()
                            Exit Sub
                        End If
                    End If
                End With

                Me.Step8.BringToFront()
                Me.lblStep.Text = S8
                ' On the last panel, Finish takes the place of Next.
                Me.cmdNext.Visible = False
                Me.cmdFinish.Visible = True
        End Select

        nStep += 1

    End Sub

    Private Sub optStatic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStatic.Click
        Dim oStatic As frmKeyParameter
        Dim sVals As String = ""
        Dim sCols As String
        Dim sTemp As String
        Dim sColumn As String

        ' Setting the key's static values needs a chosen key parameter, because the dialog edits
        ' that parameter's values.
        If cmbKey.Text.Length = 0 Then
            ep.SetError(cmbKey, "Please select the key parameter")
            cmbKey.Focus()
            Exit Sub
        End If

        oStatic = New frmKeyParameter


        Dim oItem, oInv As ListViewItem

        ' The key parameter's current value is offered as the dialog's starting value. The empty
        ' Catch keeps "" when it has no value yet.
        For Each oItem In lsvParameters.Items
            If oItem.Text = cmbKey.Text Then
                Try
                    sVals = oItem.SubItems(1).Text
                Catch : End Try

                Exit For
            End If
        Next

        ' An empty result means no values were given, and nothing in the list or the database
        ' changes.
        sVals = oStatic._GetParameterValue(oRpt, cmbKey.Text, sVals)

        If sVals.Length = 0 Then
            Exit Sub
        End If

        ' The returned values become the key parameter's text in the list, and the column is added
        ' if the item has none.
        For Each oInv In lsvParameters.Items
            If oInv.Text = cmbKey.Text Then
                Try
                    oInv.SubItems(1).Text = sVals
                Catch
                    oInv.SubItems.Add(sVals)
                End Try

                Exit For
            End If
        Next

        ' DynamicAttr holds one row under 99999. It is replaced, not added to, each time static
        ' values are set.
        oData._WriteData("DELETE FROM DynamicAttr WHERE ReportID=99999", True, False)

        sColumn = "DynamicID,KeyParameter,KeyColumn,ConString,Query,ReportID"

        ' In the static case, KeyColumn holds the value text itself, and ConString and Query are
        ' both set to "_".
        sCols = oData._CreateDataID & ",'" & SQLPrepare(cmbKey.Text) & "','" & _
        SQLPrepare(sVals) & "','_','_'," & 99999


        sTemp = "INSERT INTO DynamicAttr(" & sColumn & ") VALUES (" & sCols & ")"

        oData._WriteData(sTemp, True, False)
    End Sub


    Private Sub optDynamic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDynamic.Click
        Dim sVals As String
        Dim oDyn As New frmDynamicParameter
        Dim oItem As ListViewItem


        If cmbKey.Text.Length = 0 Then
            ep.SetError(cmbKey, "Please select the key parameter")
            cmbKey.Focus()
            Exit Sub
        End If

        ' frmDynamicParameter is given the key name and ReportID 99999. Its returned text is shown
        ' as the key's value, and an empty result changes nothing.
        sVals = oDyn._AddParameterDynamicQuery(cmbKey.Text, 99999)

        If sVals.Length = 0 Then Exit Sub

        For Each oItem In lsvParameters.Items
            If oItem.Text = cmbKey.Text Then
                Try
                    oItem.SubItems(1).Text = sVals
                Catch
                    oItem.SubItems.Add(sVals)
                End Try

                Exit For
            End If
        Next
    End Sub

    Private Sub optStatic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optStatic.CheckedChanged
        ' The step 3 method error is always attached to optStatic, so both option buttons clear it
        ' there.
        Me.ep.SetError(optStatic, "")
    End Sub

    Private Sub cmdValidate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdValidate.Click
        ' The table and column combos are enabled and tables listed only after the data source on
        ' UcDSN validates, using its DSN, user ID and password.
        If Me.UcDSN._Validate Then
            cmbTable.Enabled = True
            cmbColumn.Enabled = True
            cmbValue.Enabled = True

            oData._GetTables(cmbTable, Me.UcDSN.cmbDSN.Text, Me.UcDSN.txtUserID.Text, Me.UcDSN.txtPassword.Text)
        Else
            ' When validation fails, the error is reported and all three combos are disabled
            ' again.
            _ErrorHandle("Could not connect to the selected data source", -2147636225, "ucDSN._Validate(frmDynamicSchedule.cmdValidate_Click)", 1226, "", False)
            cmbTable.Enabled = False
            cmbColumn.Enabled = False
            cmbValue.Enabled = False
        End If

    End Sub


    Private Sub cmbTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTable.SelectedIndexChanged
        ' Both column combos are filled from the chosen table: cmbColumn for the key match and
        ' cmbValue for the destination value.
        oData._GetColumns(cmbColumn, Me.UcDSN.cmbDSN.Text, cmbTable.Text, Me.UcDSN.txtUserID.Text, Me.UcDSN.txtPassword.Text)

        gTables(0) = Me.cmbTable.Text

        oData._GetColumns(cmbValue, Me.UcDSN.cmbDSN.Text, cmbTable.Text, Me.UcDSN.txtUserID.Text, Me.UcDSN.txtPassword.Text)
        ' "<Advanced>" is added to the value columns, and Sorted places it among them
        ' alphabetically.
        cmbValue.Items.Add("<Advanced>")
        cmbValue.Sorted = True
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        ' nStep is the panel now showing, so each case brings forward the panel before it. For
        ' example, from Step8 (nStep 7) Step7 returns with Next restored, and nStep becomes 6.
        ' Rows already written under 99999 are kept.
        Select Case nStep
            Case 7
                Me.Step7.BringToFront()
                Me.lblStep.Text = S7
                Me.cmdFinish.Visible = False
                Me.cmdNext.Visible = True
            Case 6
                Me.Step6.BringToFront()
                Me.lblStep.Text = S6
            Case 5
                Me.Step5.BringToFront()
                Me.lblStep.Text = S5
            Case 4
                Me.Step4.BringToFront()
                Me.lblStep.Text = S4
            Case 3
                Me.Step3.BringToFront()
                Me.lblStep.Text = S3
            Case 2
                Me.Step2.BringToFront()
                Me.lblStep.Text = S2
            Case 1
                Me.Step1.BringToFront()
                Me.lblStep.Text = S1
                ' Back is disabled only on returning to the first panel.
                Me.cmdBack.Enabled = False
        End Select

        nStep -= 1
    End Sub

    Private Sub Step8_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Step8.Paint

    End Sub

    Private Sub cmbValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValue.SelectedIndexChanged
        Dim oAdvanced As frmDynamicAdvanced
        ' gsCon is rebuilt as "dsn|user|password|" from UcDSN on every change of the value column,
        ' whether or not "<Advanced>" was chosen.
        gsCon = Me.UcDSN.cmbDSN.Text & "|" & Me.UcDSN.txtUserID.Text & "|" & Me.UcDSN.txtPassword.Text & "|"

        ' The match here ignores case. The link query, built from the table, the key column
        ' qualified by table and the key parameter, is kept in sLink for step 4 and for
        ' cmdFinish_Click.
        If Me.cmbValue.Text.ToLower = "<advanced>" Then
            oAdvanced = New frmDynamicAdvanced
            Me.sLink = oAdvanced._AdvancedDynamicLinking(Me.UcDSN.cmbDSN.Text, Me.UcDSN.txtUserID.Text, _
            Me.UcDSN.txtPassword.Text, Me.cmbTable.Text, Me.cmbTable.Text & "." & Me.cmbColumn.Text, Me.cmbKey.Text)
        End If
    End Sub


    Private Sub cmdFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        Dim SQL As String
        Dim sVal As String
        Dim oData As New clsMarsData
        Dim sCols, sVals, sTemp As String
        Dim oReport As New clsMarsReport
        Dim ScheduleID As Integer
        Dim ReportID As Integer

        ' With no end date, the end is set a thousand years ahead so the schedule window stays
        ' open.
        If Me.ucSet.chkNoEnd.Checked = True Then
            Me.ucSet.EndDate.Value = Now.AddYears(1000)
        End If

        oErr._BusyProgress(30, "Saving report data...", False)

        Me.cmdFinish.Enabled = False

        ' The new ReportID is the key for every re-keyed working row and for all the RollBack
        ' deletes.
        ReportID = oData._CreateDataID

        sCols = "ReportID,PackID,DatabasePath,ReportName,Parent,ReportTitle,Retry,AssumeFail," & _
        "CheckBlank,SelectionFormula,Dynamic,Owner,RptUserID,RptPassword,RptServer,RptDatabase,UseLogin," & _
        "UseSavedData,CachePath, LastRefreshed,StaticDest"

        With Me
            ' The folder Tag, the retry count and the assume-fail value go in without quotes, as
            ' numbers. Dynamic is fixed at 1 and UseSavedData at 0. The report password is
            ' encrypted with _EncryptDBValue, and CachePath comes from _CacheReport.
            sVal = ReportID & ",0,'" & SQLPrepare(Me.txtDBLoc.Text) & "','" & _
            SQLPrepare(Me.txtName.Text) & "'," & Me.txtFolder.Tag & ",'" & SQLPrepare(Me.txtName.Text) & "'," & _
            cmbRetry.Text & "," & cmbAssumeFail.Text & "," & Convert.ToInt32(.UcBlank.chkBlankReport.Checked) & ",'" & SQLPrepare(Me.txtFormula.Text) & "',1,'" & SQLPrepare(gUser) & _
            "','" & SQLPrepare(.UcLogin.txtUserID.Text) & _
            "','" & SQLPrepare(_EncryptDBValue(.UcLogin.txtPassword.Text)) & "','" & SQLPrepare(.UcLogin.txtServer.Text) & _
            "','" & SQLPrepare(.UcLogin.txtDatabase.Text) & "'," & Convert.ToInt32(.UcLogin.chkLogin.Checked) & ",0" & ",'" & SQLPrepare(oReport._CacheReport(Me.txtDBLoc.Text)) & _
            "', '" & ConDateTime(Date.Now) & "'," & Convert.ToInt32(Me.chkStaticDest.Checked)
        End With

        SQL = "INSERT INTO ReportAttr(" & sCols & ") VALUES (" & sVal & ")"

        ' A failed write of ReportAttr, of the destination update or of ScheduleAttr jumps to
        ' RollBack. The writes after ScheduleAttr do not check their results.
        If oData._WriteData(SQL, True, False) = False Then GoTo RollBack

        oErr._BusyProgress(50, "Saving destination data...", False)
        '//update the destination data
        SQL = "UPDATE DestinationAttr SET PackID =0, ReportID = " & ReportID & _
    " WHERE ReportID = 99999"

        ' Destinations added in step 5 under 99999 are moved to the new report, with PackID set to
        ' 0.
        If oData._WriteData(SQL, True, False) = False Then
            GoTo RollBack
        End If

        oErr._BusyProgress(60, "Saving schedule data...", False)

        '//save the schedule information
        ScheduleID = oData._CreateDataID
        sCols = "ScheduleID,Frequency,StartDate,EndDate,NextRun,StartTime,Repeat,RepeatInterval,RepeatUntil,Status,ReportID,Description,KeyWord,CalendarName"

        With Me.ucSet

            ' NextRun joins the start date with the run time. Frequency comes from the schedule
            ' control, and CalendarName holds the custom calendar text.
            sVals = ScheduleID & ",'" & .sFrequency & "','" & _
            ConDateTime(.StartDate.Value) & "','" & ConDateTime(.EndDate.Value) & "','" & _
            ConDate(.StartDate.Value.Date) & " " & ConTime(.RunAt.Value) & "','" & _
            ConTime(.RunAt.Value.ToShortTimeString()) & "'," & Convert.ToInt32(.chkRepeat.Checked) & ",'" & .cmbRpt.Value & "','" & .RepeatUntil.Value.ToShortTimeString & "'," & _
            Convert.ToInt32(.chkStatus.Checked) & "," & ReportID & ",'" & SQLPrepare(Me.txtDesc.Text) & "','" & SQLPrepare(Me.txtKeyWord.Text) & _
            "','" & SQLPrepare(.cmbCustom.Text) & "'"

        End With

        SQL = "INSERT INTO ScheduleAttr (" & sCols & ") VALUES (" & sVals & ")"

        If oData._WriteData(SQL, True, False) = False Then GoTo RollBack

        oErr._BusyProgress(80, "Saving custom tasks...", False)

        '//update any tasks and dynamic queries
        SQL = "UPDATE Tasks SET ScheduleID = " & ScheduleID & " WHERE ScheduleID = 99999"
        ' Custom tasks saved under ScheduleID 99999 move to the new schedule, and the DynamicAttr
        ' row for the key moves to the new report.
        oData._WriteData(SQL, True, False)

        SQL = "UPDATE DynamicAttr SET ReportID = " & ReportID & " WHERE ReportID = 99999"
        oData._WriteData(SQL, True, False)

        oErr._BusyProgress(95, "Saving dynamic queries...", False)

        ' With "<Advanced>", the DynamicLink row already written by the advanced dialog is only
        ' re-keyed.
        If Me.cmbValue.Text = "<Advanced>" Then
            SQL = "UPDATE DynamicLink SET ReportID = " & ReportID & " WHERE ReportID = 99999"
        Else
            ' Otherwise any 99999 link row is deleted and a simple link is generated. For example,
            ' table Reps with value column RepEmail gives "SELECT DISTINCT Reps.RepEmail FROM
            ' Reps".
            oData._WriteData("DELETE FROM DynamicLink WHERE ReportID = 99999", True, False)
            Me.sLink = "SELECT DISTINCT " & cmbTable.Text & "." & Me.cmbValue.Text & " FROM " & cmbTable.Text

            sCols = "LinkID,ReportID,LinkSQL,ConString,KeyColumn,KeyParameter,ValueColumn"
            ' ConString holds "dsn|user|password" without a trailing "|". KeyColumn and
            ' ValueColumn are qualified with the table name.
            sVals = oData._CreateDataID & "," & ReportID & ",'" & SQLPrepare(Me.sLink) & "','" & SQLPrepare(Me.UcDSN.cmbDSN.Text & "|" & Me.UcDSN.txtUserID.Text & "|" & Me.UcDSN.txtPassword.Text) & "','" & SQLPrepare(cmbTable.Text & "." & Me.cmbColumn.Text) & "','" & SQLPrepare(Me.cmbKey.Text) & "','" & SQLPrepare(Me.cmbTable.Text & "." & Me.cmbValue.Text) & "'"

            SQL = "INSERT INTO DynamicLink (" & sCols & ") VALUES (" & sVals & ")"
        End If

        ' Runs whichever statement was chosen above: the update or the insert.
        oData._WriteData(SQL, True, False)


        '//update the report's parameters

        SQL = "UPDATE ReportParameter SET ReportID =" & ReportID & _
        " WHERE ReportID = 99999"

        ' Report and subreport parameters, subreport logins and tables move from 99999 to the new
        ' ReportID.
        oData._WriteData(SQL, True, False)

        '//update the subreport parameters
        SQL = "UPDATE SubReportParameters SET ReportID =" & ReportID & _
        " WHERE ReportID = 99999"

        oData._WriteData(SQL, True, False)

        SQL = "UPDATE SubReportLogin SET ReportID = " & ReportID & " WHERE ReportID = 99999"
        oData._WriteData(SQL, True, False)

        ' ReportOptions rows under 99999 are given ReportID 0, not the new ReportID.
        oData._WriteData("UPDATE ReportOptions SET ReportID = 0 WHERE ReportID =99999", True, False)

        'update the tables
        SQL = "UPDATE ReportTable SET ReportID = " & ReportID & " WHERE ReportID = 99999"
        oData._WriteData(SQL, True, False)

        SQL = "UPDATE SubReportTable SET ReportID = " & ReportID & " WHERE ReportID = 99999"
        oData._WriteData(SQL, True, False)

        If Me.UcBlank.chkBlankReport.Checked = True Then
            Dim sFormat As String = ""

            ' The alert type follows the chosen option. If no option is checked, an empty Type is
            ' saved.
            If Me.UcBlank.optAlert.Checked = True Then
                sFormat = "Alert"
            ElseIf Me.UcBlank.optAlertandReport.Checked = True Then
                sFormat = "AlertandReport"
            ElseIf Me.UcBlank.optIgnore.Checked = True Then
                sFormat = "Ignore"
            End If

            oErr._BusyProgress(95, "Cleaning up...", False)

            sTemp = "INSERT INTO BlankReportAlert(BlankID,[Type],[To],Msg,ReportID,[Subject]) VALUES (" & _
            oData._CreateDataID & ",'" & sFormat & "','" & Me.UcBlank.txtAlertTo.Text.Replace("'", "''") & "','" & _
            Me.UcBlank.txtBlankMsg.Text.Replace("'", "''") & "'," & ReportID & ",'" & SQLPrepare(Me.UcBlank.txtSubject.Text) & "')"

            oData._WriteData(sTemp, True, False)
        End If


        ' Users whose role is not administrator are given a single view of the new report.
        If gRole.ToLower <> "administrator" Then
            Dim oUser As New clsMarsUsers

            oUser._AssignView(ReportID, gUser, clsMarsUsers.enViewType.ViewSingle)
        End If

        ' The form closes before the busy bar is reset and the current window's view is refreshed.
        Me.Close()

        oErr._BusyProgress(0, "Ready", True)

        oErr._RefreshView(oWindow(nWindowCurrent))

        Try
            Dim sFolder As String = Me.txtFolder.Text
            Dim x As Integer
            Dim oTree As TreeView

            x = sFolder.Split("\").GetUpperBound(0)

            oTree = oWindow(nWindowCurrent).tvFolders

            ' The new folder node is looked up by "Folder:" plus the folder ID. Any tree error is
            ' ignored because the schedule is already saved.
            oErr._FindNode("Folder:" & Me.txtFolder.Tag, oTree, oTree.Nodes(0))

        Catch : End Try


        Exit Sub

' Reached only from the three checked writes above. Rows under the new ReportID are deleted from
' five tables, and Finish is enabled again so the user can try again.
RollBack:

        oData._WriteData("DELETE FROM ReportAttr WHERE ReportID = " & ReportID, True, False)
        oData._WriteData("DELETE FROM ScheduleAttr WHERE ReportID = " & ReportID, True, False)
        oData._WriteData("DELETE FROM DestinationAttr WHERE ReportID = " & ReportID, True, False)
        oData._WriteData("DELETE FROM DynamicAttr WHERE ReportID = " & ReportID, True, False)
        oData._WriteData("DELETE FROM DynamicLink WHERE ReportID = " & ReportID, True, False)

        Me.cmdFinish.Enabled = True

        Exit Sub

    End Sub

    Private Sub cmbColumn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColumn.SelectedIndexChanged

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel runs the same database clean-up as Load.
        oData._CleanDB()
    End Sub

    Private Sub HelpLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles HelpLink.LinkClicked
        Dim KeyMsg As String

        ' Help text on key parameters, built in two parts and joined with line breaks.
        KeyMsg = "In a Dynamic Schedule, you tell CRD to" & vbCrLf & _
        "- Reel through a list of possible values for a 'Key' parameter." & vbCrLf & _
            "- For each value in the list, CRD must generate a unique report using that " & _
        "value as the parameter value, and then email the report to a recipient, or export i" & _
        "t to a specified folder." & vbCrLf & _
            "- For email, the recipient email address is read from a database (or can be entere" & _
        "d as a static value)" & vbCrLf & _
            "- For folder exports, the destination folder is read from a database (or can be en" & _
        "tered as a static value)" & vbCrLf & vbCrLf & _
        "The Key Parameter" & vbCrLf & vbCrLf & _
        "The Key Parameter is used by CRD to determine:" & vbCrLf & _
            "1. The list of parameter values to reel through" & vbCrLf & _
        "2. The corresponding recipient email address or destination output folder, for " & _
        "each value in the above list." & vbCrLf & vbCrLf


        KeyMsg &= "Example " & vbCrLf & vbCrLf & _
        "I want to send a report to all sales people telling them the number of cars the" & _
        "y sold.  Each sales person should get a unique report showing only that individual" & _
        "’s sales. The report should be emailed to that individual only." & vbCrLf & vbCrLf & _
        "In my database:" & vbCrLf & _
            "1. RepNo = Sales person’s id number" & vbCrLf & _
            "2. CarsSold = Number of cars sold" & vbCrLf & _
            "3. RepEmail = Rep’s email address" & vbCrLf & vbCrLf & _
            "In the MS Access report:" & vbCrLf & _
        "1. Create a parameter called {RepNumber}" & vbCrLf & _
        "2. In the Select Expert, set RepNo = {RepNumber}" & vbCrLf & _
        "3. In the report, show the field CarsSold." & vbCrLf & _
            "In the above report, if I manually enter a sales person’s number,it will show me t" & _
        "he number of cars sold." & vbCrLf & vbCrLf & _
            "The Key Parameter in the above example is {RepNumber} because I will instruct CRD" & _
        " with the list of possible values that CRD will enter into this parameter and gene" & _
        "rate reports. E.g. select RepNo where state = ‘Kansas’ will give CRD a list of all " & _
        "sales people in Kansas.- I will then instruct how, using each value, CRD can determ" & _
        "ine the email address to send the report to. E.g. select RepEmail where RepNo = {?" & _
        "RepNumber} will give CRD the RepEmail for each RepNo that is in the above list"


        Dim oHelp As New AlertCustom
        Dim workArea As Rectangle = System.Windows.Forms.Screen.GetWorkingArea(Me)

        ' The help pop-up is placed at the bottom-right of the screen working area that holds this
        ' form. It slides up and closes itself after its timeout.
        oHelp.Location = New Point(workArea.Right - oHelp.Width, workArea.Bottom - oHelp.Height)
        oHelp.AutoClose = True
        oHelp.Label1.Text = KeyMsg
        oHelp.AutoCloseTimeOut = 60
        oHelp.AlertAnimation = DevComponents.DotNetBar.eAlertAnimation.BottomToTop
        oHelp.AlertAnimationDuration = 300
        oHelp.Show(False)

    End Sub

    Private Sub cmbDestination_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDestination.SelectedIndexChanged

        ' Tells the destination control which kind of destination was chosen in step 2.
        Me.UcDest.DynamicDestination = Me.cmbDestination.Text

    End Sub

    Private Sub optDynamic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDynamic.CheckedChanged
        Me.ep.SetError(Me.optStatic, "")
    End Sub

    Private Sub cmdSubreports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubreports.Click
        Dim subs As New clsSubReports

        ' The subreport dialog is opened for the current report under ReportID 99999, and only
        ' when the report has subreports.
        If subs._HasSubReports(oRpt) = True Then
            Dim oSub As frmSubReports = New frmSubReports

            oSub.oRpt = oRpt
            oSub._SetUpSubReports(Me.txtDBLoc.Text, 99999)
        Else
            MessageBox.Show("This report does not have any subreports", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
    End Sub

    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvParameters.SelectedIndexChanged

    End Sub

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim sSql As String
        Dim sQuery As String
        Dim sCon As String
        Dim sDSN As String
        Dim sUser As String
        Dim sPassword As String
        Dim oRs As ADODB.Recordset
        Dim sValue As String
        Dim oCon As ADODB.Connection

        ' The sample key value is tried as an integer. Whole numbers go in bare, for example 42,
        ' and any other text is quoted after SQLPrepare.
        sValue = InputBox("Please provide a sample value for the parameter")

        If sValue.Length = 0 Then Exit Sub

        Try
            Integer.Parse(sValue)
        Catch ex As Exception
            ' A value already wrapped in single quotes loses that outer pair first, so 'Kansas'
            ' and Kansas both become 'Kansas'.
            If sValue.Length > 1 And sValue.StartsWith("'") And sValue.EndsWith("'") Then
                sValue = sValue.Substring(1, sValue.Length - 2)
            End If

            sValue = "'" & SQLPrepare(sValue) & "'"
        End Try

        Try

            ' The advanced test uses the DynamicLink row under 99999. It adds its KeyColumn test
            ' with AND when the query already contains "where", and with WHERE when it does not.
            If Me.cmbValue.Text = "<Advanced>" Then
                sQuery = "SELECT * FROM DynamicLink WHERE ReportID= 99999"

                oRs = oData._GetData(sQuery, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If oRs.EOF = False Then
                    sSql = oRs.Fields("linksql").Value
                    sCon = oRs.Fields("constring").Value
                End If

                If sSql.ToLower.IndexOf("where") > -1 Then
                    sSql &= " AND " & oRs.Fields("keycolumn").Value & " = " & sValue
                Else
                    sSql &= " WHERE " & oRs.Fields("keycolumn").Value & " = " & sValue
                End If

                oRs.Close()

                ' The saved ConString is split on "|" into DSN, user ID and password.
                sDSN = sCon.Split("|")(0)
                sUser = sCon.Split("|")(1)
                sPassword = sCon.Split("|")(2)
            Else
                ' The simple test builds "SELECT value FROM table WHERE column = sample" and
                ' connects with the DSN details on UcDSN.
                sSql = "SELECT " & Me.cmbValue.Text & " FROM " & Me.cmbTable.Text & _
                " WHERE " & Me.cmbColumn.Text & " = " & sValue

                sDSN = Me.UcDSN.cmbDSN.Text
                sUser = Me.UcDSN.txtUserID.Text
                sPassword = Me.UcDSN.txtPassword.Text
            End If

            oRs = New ADODB.Recordset
            oCon = New ADODB.Connection

            oCon.Open(sDSN, sUser, sPassword)

            oRs.Open(sSql, oCon, ADODB.CursorTypeEnum.adOpenForwardOnly, _
            ADODB.LockTypeEnum.adLockReadOnly)

            Dim oResults As New frmDBResults

            oResults._ShowResults(oRs)


        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), sSql, False)
        Finally
            ' The recordset and the connection are closed only when open. Errors while closing are
            ' ignored so they do not hide the first error.
            Try
                If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()
                If oCon IsNot Nothing AndAlso oCon.State <> ADODB.ObjectStateEnum.adStateClosed Then oCon.Close()
            Catch : End Try
        End Try
    End Sub

    Private Sub chkAssumeFail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAssumeFail.CheckedChanged
        ' The assume-fail count can be edited only while its check box is ticked.
        If chkAssumeFail.Checked = True Then
            cmbAssumeFail.Enabled = True
        Else
            cmbAssumeFail.Enabled = False
        End If
    End Sub

    Private Sub lsvParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick
        Dim oPar As frmParameters
        Dim sVals() As String
        Dim I As Integer
        Dim oItem As ListViewItem


        I = 1

        ' Double-clicking an empty list does nothing. Otherwise the same arrays as
        ' cmdParameters_Click are built, with the same 1-based ParameterFields index and
        ' "low|high" splitting.
        If Me.lsvParameters.Items.Count = 0 Then Exit Sub

        oPar = New frmParameters

        oPar.oRpt = Me.oRpt

        ReDim oPar.sParName(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParType(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue2(Me.lsvParameters.Items.Count - 1)

        For Each oItem In Me.lsvParameters.Items
            oPar.sParName(oItem.Index) = oItem.Text

            Try
                If oItem.SubItems(1) IsNot Nothing Then
                    If oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue Then
                        oPar.sParValue(oItem.Index) = oItem.SubItems(1).Text
                    ElseIf oRpt.ParameterFields.Item(I).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue Then
                        oPar.sParValue(oItem.Index) = oItem.SubItems(1).Text.Split("|")(0)
                        oPar.sParValue2(oItem.Index) = oItem.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch ex As Exception
                oPar.sParValue(oItem.Index) = String.Empty
            End Try

            oPar.sParType(oItem.Index) = oItem.Tag

            I += 1
        Next

        ' The double-clicked item's name is passed so the dialog opens on that parameter.
        sVals = oPar._SetParameters(99999, Me.lsvParameters.SelectedItems(0).Text)

        If sVals Is Nothing Then Exit Sub


        For I = 0 To Me.lsvParameters.Items.Count - 1
            Dim lsvItem As ListViewItem = Me.lsvParameters.Items(I)
            Try
                ' Values are written by index. The value column is added when missing, and the
                ' Catch covers indexing an item that has none.
                If lsvItem.SubItems(1) Is Nothing Then
                    lsvItem.SubItems.Add(sVals(I))
                Else
                    lsvItem.SubItems(1).Text = sVals(I)
                End If
            Catch e1 As Exception
                lsvItem.SubItems.Add(sVals(I))
            End Try
        Next

    End Sub

    Private Sub cmbKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbKey.SelectedIndexChanged
        ' With no parameters listed there is nothing to reset.
        If Me.lsvParameters.Items.Count = 0 Then Exit Sub

        Me.ep.SetError(sender, "")

        ' The warning shows only when a key was chosen before. Every change, the first one
        ' included, clears all parameter values.
        If Me.cmbKey.Text.Length > 0 And Me.sTempKey.Length > 0 Then
            MessageBox.Show("You are changing the key parameter. All your parameter values will be reset", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Me.sTempKey = Me.cmbKey.Text

        For Each oItem As ListViewItem In Me.lsvParameters.Items
            Try
                oItem.SubItems(1).Text = String.Empty
            Catch

            End Try
        Next
    End Sub

    Private Sub chkStaticDest_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkStaticDest.CheckedChanged
        ' A static destination disables the database-linking group and tells the destination
        ' control that destinations are static.
        Me.grpDynamicDest.Enabled = Not Me.chkStaticDest.Checked
        Me.UcDest.StaticDest = Me.chkStaticDest.Checked
    End Sub

    Private Sub cmdAdvancedLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdvancedLogin.Click
        ' Table logins need edition 6 or higher, as the form itself does.
        If gnEdition < 6 Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Exit Sub
        End If

        Try
            ' A report with no tables shows a message instead of the login dialog. Table logins
            ' are saved under ReportID 99999 for cmdFinish_Click to re-key.
            If oRpt.Database.Tables.Count = 0 Then
                MessageBox.Show("The selected report does not have any visible tables", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim oSet As New frmReportTables

            oSet._SetTableLogins(Me.oRpt, 99999)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub
End Class
