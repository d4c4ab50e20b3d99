Public Class frmPackedReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True only by cmdCancel_Click and read after ShowDialog returns. _AddReport resets it
    ''' after reading it; _EditReport leaves it as it is.
    ''' </summary>
    Dim UserCancel As Boolean
    ''' <summary>
    ''' Used only to clear the ErrorProvider mark on a control when the user changes its value.
    ''' </summary>
    Dim oErr As New clsMarsUI
    ''' <summary>
    ''' Shared handle for every read and write against the scheduling tables, from both _EditReport
    ''' and _AddReport.
    ''' </summary>
    Dim oData As New clsMarsData
    Public sDestination As String
    ''' <summary>
    ''' Starts at 99999. _EditReport replaces it with the edited report's ID, and _AddReport
    ''' replaces it with a newly created ID before the dialog opens. It is then passed to the
    ''' parameter, options, subreport and table-login dialogs, so rows they write are keyed to this
    ''' report.
    ''' </summary>
    Dim ReportID As Integer = 99999
    ''' <summary>
    ''' The last of txtCustomName or txtCustomExt to receive focus; the context-menu handlers act on
    ''' it. It stays Nothing until one of them is focused, and the handlers' On Error Resume Next
    ''' then skips the call.
    ''' </summary>
    Dim oField As TextBox
    ''' <summary>
    ''' The open report object shared by every handler. The preview buttons write the parsed
    ''' selection formula, section suppression and logins straight onto it, so those changes carry
    ''' over between previews.
    ''' </summary>
    Dim oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Original Suppress flag of each report section, zero-based, so section i is stored at index i
    ''' - 1. Filled by _AddReport or by chkBursting_CheckedChanged, and read by cmdTest_Click to
    ''' undo bursting when bursting is off.
    ''' </summary>
    Dim ReportRestore() As Boolean

    ''' <summary>
    ''' Loads the saved settings from ReportAttr, PackagedReportAttr, ReportParameter and
    ''' CustomSections into the controls, then shows the form modally. On OK it writes the controls
    ''' back and returns {"count:name", format}; on cancel it returns Nothing and writes nothing.
    ''' </summary>
    Public Function _EditReport(ByVal nReportID As Integer) As String()
        Dim SQL As String
        Dim Rs As ADODB.Recordset
        Dim sCriteria As String
        Dim nCount As Integer
        Dim reportPath As String
        Dim r() As String
        Dim i As Integer

        ' One criterion reused by the ReportAttr and PackagedReportAttr selects and both closing
        ' UPDATEs, so every statement targets the same report.
        sCriteria = " WHERE ReportID = " & nReportID

        ReDim r(1)

        SQL = "SELECT * FROM ReportAttr" & sCriteria

        Rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Set before any sub-dialog can open, so parameter, options and login rows written from
        ' this form use the existing report ID.
        ReportID = nReportID

        ' Requery is only offered when editing; the designer leaves it disabled for new reports.
        Me.cmdRequery.Enabled = True

        Try
            If Rs.EOF = False Then
                ' ReportTitle is stored as "count:name". For "3:Sales", word 1 gives nCount = 3
                ' and word 2 gives "Sales" as the editable name. nCount is written back unchanged,
                ' so the prefix survives a rename.
                nCount = MarsCommon.GetDelimitedWord(Rs("reporttitle").Value, 1, ":")
                Me.txtReportName.Text = MarsCommon.GetDelimitedWord(Rs("reporttitle").Value, 2, ":")
                Me.txtDBLocation.Text = Rs("databasepath").Value
                Me.txtFormula.Text = MarsCommon.IsNull(Rs("selectionformula").Value, "")
                reportPath = Rs("cachepath").Value
                With UcLogin
                    ' If any of these three conversions throws, the remaining ones are skipped
                    ' silently. The login fields below still follow whatever state chkLogin has by
                    ' then.
                    Try
                        .chkLogin.Checked = Rs("uselogin").Value
                        Me.chkSavedData.Checked = Rs("usesaveddata").Value
                        Me.chkAutorefresh.Checked = Convert.ToBoolean(Rs("autorefresh").Value)
                    Catch

                    End Try

                    ' Login fields are only loaded when UseLogin is set; the stored password goes
                    ' through _DecryptDBValue before display.
                    If .chkLogin.Checked = True Then
                        .txtUserID.Text = Rs("rptuserid").Value
                        .txtPassword.Text = _DecryptDBValue(Rs("rptpassword").Value)
                        .txtServer.Text = Rs("rptserver").Value
                        .txtDatabase.Text = Rs("rptdatabase").Value
                    End If
                End With
            End If
        Catch

        End Try

        Rs.Close()

        Try
            ' The report is opened from CachePath, not from the location shown in txtDBLocation.
            ' On failure the error is logged and oRpt keeps its previous value, so later steps
            ' that touch it can fail into their own catches.
            oRpt = oApp.OpenReport(reportPath)
        Catch ex As Exception
            MarsGlobal._ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

        SQL = "SELECT * FROM PackagedReportAttr " & sCriteria

        Rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If Rs.EOF = False Then
                Me.cmbFormat.Text = Rs("outputformat").Value

                ' A non-empty stored extension ticks chkCustomExt. Its CheckedChanged handler only
                ' enables the box, so the text set just above is kept.
                If Rs("customext").Value.Length > 0 Then
                    Me.txtCustomExt.Text = Rs("customext").Value
                    Me.chkCustomExt.Checked = True
                End If

                ' AppendDateTime is stored as a number, so it goes through Int32 before Boolean.
                Me.chkAppendDateTime.Checked = Convert.ToBoolean(Convert.ToInt32(Rs("appenddatetime").Value))

                ' The date/time format is only restored when appending is on; ticking the box
                ' already enabled the combo.
                If chkAppendDateTime.Checked = True Then
                    Me.cmbDateTime.Text = Rs("datetimeformat").Value
                End If

                ' A stored custom name selects the custom-name option, and its handler then clears
                ' txtDefault. An empty name selects the default naming convention instead.
                If Rs("customname").Value.Length > 0 Then
                    Me.txtCustomName.Text = Rs("customname").Value
                    Me.optCustomName.Checked = True
                Else
                    Me.optNaming.Checked = True
                End If

                Try
                    ' Rows with no usable Status value land in the catch and are shown as enabled.
                    Me.chkStatus.Checked = Convert.ToBoolean(Rs("status").Value)
                Catch 'not set? so assume enabled
                    Me.chkStatus.Checked = True
                End Try
            End If

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        Finally
            If Rs IsNot Nothing Then Rs.Close()
        End Try

        ' Ordering by ParID lines up row n with the report's nth parameter field, which the name
        ' fallback below relies on.
        SQL = "SELECT * FROM ReportParameter WHERE ReportID =" & _
            ReportID & " ORDER BY ParID"

        Rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Starts at 1 because the report's ParameterFields collection is indexed from 1.
        i = 1

        Try
            Do While Rs.EOF = False

                Dim oItem As ListViewItem = New ListViewItem

                With oItem
                    'report param name
                    If MarsCommon.IsNull(Rs("parname").Value, "") = "" Then
                        ' A blank stored name falls back to the report's own field at the same
                        ' position. If oRpt did not open, this throws, the loop ends, and later
                        ' parameters are not listed.
                        .Text = oRpt.ParameterFields(i).ParameterFieldName
                    Else
                        .Text = Rs("parname").Value
                    End If

                    'dataItem/discrete/range etc
                    .Tag = Rs("partype").Value

                    'datavalue
                    .SubItems.Add(Rs("parvalue").Value)

                    'add it
                    Me.lsvParameters.Items.Add(oItem)
                End With

                ' The stored type goes into Tag and the value into the second column. cmdOK_Click
                ' and the parameter editors read both back by position.
                Rs.MoveNext()

                'next param...
                i += 1
            Loop

        Catch ex As Exception

        Finally
            If Rs IsNot Nothing Then Rs.Close()
        End Try

        SQL = "SELECT * FROM CustomSections WHERE ReportID =" & nReportID

        Rs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            ' Any stored row turns bursting on. That handler first fills the list with all of the
            ' report's sections and sets ReportRestore from them. The list is then cleared so only
            ' the stored rows are shown.
            If Rs.EOF = False Then
                Try
                    Me.chkBursting.Checked = True
                Catch
                End Try
                Me.lsvSections.Items.Clear()
            End If

            Do While Rs.EOF = False
                Dim olstItem As ListViewItem

                ' Each row appears as "Section" plus its stored number. It is ticked when the
                ' section is not suppressed.
                olstItem = Me.lsvSections.Items.Add("Section" & Rs("sectionno").Value)
                olstItem.Checked = Not Convert.ToBoolean(Rs("suppress").Value)

                Rs.MoveNext()
            Loop

        Catch
        Finally
            If Rs IsNot Nothing Then Rs.Close()
        End Try

        ' OK starts disabled in the designer; the edit path enables it even if opening the report
        ' failed above.
        Me.cmdOK.Enabled = True

        ' Blocks until cmdOK_Click or cmdCancel_Click closes the form; all writes below depend on
        ' that outcome.
        Me.ShowDialog()

        If UserCancel = True Then
            Return Nothing
        End If


        With UcLogin

            ' Writes ReportName plain and ReportTitle with the original count prefix, e.g.
            ' "3:Sales Q2". The login columns are written whether or not UseLogin is ticked, with
            ' the password encrypted before quoting.
            SQL = "UPDATE ReportAttr SET DatabasePath = '" & _
                    SQLPrepare(txtDBLocation.Text) & "'," & _
                    "ReportName = '" & SQLPrepare(txtReportName.Text) & "',ReportTitle = '" & _
                    nCount & ":" & SQLPrepare(Me.txtReportName.Text) & _
                    "',SelectionFormula = '" & SQLPrepare(Me.txtFormula.Text) & "', UseSavedData = " & _
                    Convert.ToInt32(chkSavedData.Checked) & "," & _
                    "RptUserID = '" & SQLPrepare(.txtUserID.Text) & "'," & _
                    "RptPassword = '" & SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "'," & _
                    "RptServer = '" & SQLPrepare(.txtServer.Text) & "'," & _
                    "RptDatabase = '" & SQLPrepare(.txtDatabase.Text) & _
                    "',UseLogin = " & Convert.ToInt32(.chkLogin.Checked) & "," & _
                    "AutoRefresh =" & Convert.ToInt32(chkAutorefresh.Checked)

        End With

        SQL &= sCriteria

        oData._WriteData(SQL, True, False)

        ' DateTimeFormat and CustomExt are saved even when their options are off. The
        ' CheckedChanged handlers clear those controls, so the saved values are then empty
        ' strings.
        SQL = "UPDATE PackagedReportAttr SET OutputFormat ='" & _
            SQLPrepare(Me.cmbFormat.Text) & "'," & _
            "CustomExt = '" & SQLPrepare(Me.txtCustomExt.Text) & "'," & _
            "AppendDateTime =" & Convert.ToInt32(Me.chkAppendDateTime.Checked) & "," & _
            "DateTimeFormat ='" & SQLPrepare(Me.cmbDateTime.Text) & "'," & _
            "CustomName ='" & SQLPrepare(Me.txtCustomName.Text) & "'," & _
            "Status = " & Convert.ToInt32(Me.chkStatus.Checked)


        SQL &= sCriteria

        oData._WriteData(SQL, True, False)

        ' All stored sections are deleted first and only re-inserted when bursting is on, so
        ' unticking bursting leaves no rows. On the next load, bursting then stays off.
        SQL = "DELETE FROM CustomSections WHERE " & _
            "ReportID =" & nReportID

        oData._WriteData(SQL, True, False)

        If chkBursting.Checked = True Then
            ' SectionNo is written as list position + 1, not parsed from the item text.
            For i = 0 To lsvSections.Items.Count - 1
                Dim bSuppress As Boolean

                bSuppress = Not lsvSections.Items(i).Checked

                SQL = "INSERT INTO CustomSections (ReportID,SectionNo,Suppress) VALUES (" & _
                    nReportID & "," & i + 1 & "," & Convert.ToInt32(bSuppress) & ")"

                oData._WriteData(SQL, True, False)
            Next
        End If

        ' Same shape the caller received when the report was first added, minus the ID.
        r(0) = nCount & ":" & Me.txtReportName.Text
        r(1) = Me.cmbFormat.Text

        Return r

    End Function

    ''' <summary>
    ''' nCount is the report's position in the package; it becomes the title prefix and PackOrderID.
    ''' nPackID defaults to 99999 when not supplied.
    ''' </summary>
    Public Function _AddReport(ByVal nCount As Integer, ByVal sFile As String, Optional ByVal nPackID As Integer = 99999) As String()
        Dim i As Integer
        Dim ReportPath As String
        Dim oReport As clsMarsReport = New clsMarsReport
        Dim SQL As String
        Dim sVals As String
        Dim rs As ADODB.Recordset
        Dim lsvItem As ListViewItem
        ' Three slots: "count:name", new report ID and format. The early exits and cancel return
        ' this array with every slot Nothing, unlike _EditReport, which returns Nothing itself.
        Dim r(2) As String
        Dim Sections As CRAXDRT.Sections

        If _CheckScheduleCount() = False Then
            Return r
        End If

        If sFile.Length = 0 Then
            Return r
        End If

        ' The new ID is taken before the dialog opens so options, subreport and parameter dialogs
        ' can write rows under it.
        ReportID = oData._CreateDataID

        Try
            ' The UNC form of the chosen path is what gets stored as DatabasePath; gPath keeps the
            ' plain directory.
            ReportPath = _CreateUNC(sFile)

            gPath = GetDirectory(sFile)

            Me.txtDBLocation.Text = ReportPath

            oRpt = oApp.OpenReport(ReportPath)

            Me.txtReportName.Text = oRpt.ReportTitle

            Me.txtReportName.Focus()
            Me.txtReportName.SelectAll()

            Me.lsvParameters.Items.Clear()

            Me.txtFormula.Text = oRpt.RecordSelectionFormula

            Try
                If oRpt.ParameterFields.Count > 0 Then
                    ' New rows carry the field's DiscreteOrRangeKind in Tag but no value column.
                    ' cmdOK_Click's access to the second column then throws, and it treats the
                    ' parameter as blank.
                    For Each oParField As CRAXDRT.ParameterFieldDefinition In oRpt.ParameterFields
                        lsvItem = Me.lsvParameters.Items.Add(oParField.ParameterFieldName)
                        lsvItem.Tag = oParField.DiscreteOrRangeKind
                    Next
                End If
            Catch

            End Try

            'Add Sections
            Sections = oRpt.Sections

            Me.lsvSections.Items.Clear()
            ' One slot per section, zero-based; section i goes to index i - 1.
            ReDim ReportRestore(Sections.Count - 1)

            For i = 1 To Sections.Count
                Me.lsvSections.Items.Add("Section" & i)
                ReportRestore(i - 1) = Sections(i).Suppress
            Next

            ' Only reached when the report opened and was read without error. Otherwise OK stays
            ' disabled from the designer and the user can only cancel.
            Me.cmdOK.Enabled = True
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

        Me.ShowDialog()

        If UserCancel = True Then
            ' Cleared so the next call on the same form instance does not see a stale cancel.
            UserCancel = False
            Return r
        End If

        Dim ParentID As Integer = nPackID
        Dim Child As Integer = ReportID

        ' Column list for the INSERT. Its order must match the value list built in sVals.
        SQL = "ReportID,PackID,DatabasePath,ReportName,Parent,ReportTitle,Retry,SelectionFormula," & _
                    "Owner,RptUserID,RptPassword,RptServer,RptDatabase,UseLogin,UseSavedData,CachePath,AutoRefresh,PackOrderID"

        With Me.UcLogin

            ' Parent and Retry are written as 0 and Owner as gUser. CachePath stores whatever
            ' _CacheReport returns for the location, which is the path _EditReport later opens.
            ' PackOrderID repeats nCount.
            sVals = Child & "," & nPackID & ",'" & _
                SQLPrepare(Me.txtDBLocation.Text) & "','" & SQLPrepare(Me.txtReportName.Text) & "'," & _
                0 & ",'" & nCount & ":" & SQLPrepare(Me.txtReportName.Text) & _
                "'," & 0 & ",'" & SQLPrepare(Me.txtFormula.Text) & "','" & _
                SQLPrepare(gUser) & "','" & SQLPrepare(.txtUserID.Text) & "','" & _
                SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "','" & _
                SQLPrepare(.txtServer.Text) & "','" & SQLPrepare(.txtDatabase.Text) & "'," & _
                Convert.ToInt32(.chkLogin.Checked) & "," & Convert.ToInt32(chkSavedData.Checked) & ",'" & _
                SQLPrepare(oReport._CacheReport(Me.txtDBLocation.Text)) & "'," & Convert.ToInt32(chkAutorefresh.Checked) & "," & nCount

        End With

        SQL = "INSERT INTO ReportAttr(" & SQL & ") VALUES (" & sVals & ")"

        ' The PackagedReportAttr row is only inserted when the ReportAttr insert reports success.
        ' The re-keying and section inserts below run either way.
        If oData._WriteData(SQL, True, False) = True Then
            SQL = "AttrID,PackID,ReportID,OutputFormat,CustomExt,AppendDateTime,DateTimeFormat,CustomName,Status,DisabledDate"

            ' AttrID gets its own freshly created ID. DisabledDate is stamped with the current
            ' time through ConDateTime.
            sVals = oData._CreateDataID & "," & nPackID & "," & Child & ",'" & _
                SQLPrepare(Me.cmbFormat.Text) & "','" & SQLPrepare(Me.txtCustomExt.Text) & "'," & _
                Convert.ToInt32(Me.chkAppendDateTime.Checked) & ",'" & SQLPrepare(Me.cmbDateTime.Text) & _
                "','" & SQLPrepare(Me.txtCustomName.Text) & "'," & Convert.ToInt32(Me.chkStatus.Checked) & ",'" & ConDateTime(Now) & "'"

            SQL = "INSERT INTO PackagedReportAttr(" & SQL & ") VALUES (" & sVals & ")"

            oData._WriteData(SQL, True, False)

        End If

        ' Option rows still keyed with ReportID or DestinationID 99999 are moved onto the new
        ' report, with DestinationID set to 0. This call passes False where the others pass True.
        SQL = "UPDATE ReportOptions SET ReportID = " & Child & "," & _
            "DestinationID = 0 WHERE ReportID = 99999 OR DestinationID = 99999"

        oData._WriteData(SQL, False, False)

        ' Subreport parameter and login rows saved under 99999 are re-keyed to the new report in
        ' the same way.
        SQL = "UPDATE SubReportParameters SET ReportID = " & _
            Child & " WHERE ReportID = 99999"

        oData._WriteData(SQL, True, False)

        SQL = "UPDATE SubReportLogin SET ReportID = " & _
            Child & " WHERE ReportID = 99999"

        oData._WriteData(SQL, True, False)

        ' Same section rule as _EditReport: position + 1 as SectionNo, and unticked means
        ' suppressed.
        If chkBursting.Checked = True Then
            For i = 0 To lsvSections.Items.Count - 1
                Dim bSuppress As Boolean

                bSuppress = Not lsvSections.Items(i).Checked

                SQL = "INSERT INTO CustomSections (ReportID,SectionNo,Suppress) VALUES (" & _
                    Child & "," & i + 1 & "," & Convert.ToInt32(bSuppress) & ")"

                oData._WriteData(SQL, True, False)
            Next
        End If

        r(0) = nCount & ":" & Me.txtReportName.Text
        ' The new ID is stored into a String array, so callers receive it as text.
        r(1) = Child
        r(2) = Me.cmbFormat.Text

        Return r

    End Function

    ''' <summary>
    ''' Checks run in order. The first failure marks its control, focuses it and returns with the
    ''' dialog still open. Closing without setting UserCancel is what callers read as OK.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim lsv As ListViewItem
        Dim ans As DialogResult


        If txtReportName.Text = "" Then
            ErrProv.SetError(txtReportName, "Please provide a name for this report")
            txtReportName.Focus()
            Exit Sub
        ElseIf Me.txtDBLocation.Text = "" Then
            ErrProv.SetError(txtDBLocation, "Please select the Access database containing the report")
            txtDBLocation.Focus()
            Exit Sub
        ElseIf cmbFormat.Text = "" Then
            ErrProv.SetError(Me.cmbFormat, "Please select the output format")
            Me.cmbFormat.Focus()
            Exit Sub
        ElseIf Me.optCustomName.Checked = True And Me.txtCustomName.Text = "" Then
            ErrProv.SetError(Me.txtCustomName, "Please specify the custom output name")
            Me.txtCustomName.Focus()
            Exit Sub
        ElseIf Me.chkCustomExt.Checked = True And Me.txtCustomExt.Text = "" Then
            ErrProv.SetError(Me.txtCustomExt, "Please specify the custom extenstion")
            Me.txtCustomExt.Focus()
            Exit Sub
        ElseIf Me.chkAppendDateTime.Checked = True And Me.cmbDateTime.Text = "" Then
            ErrProv.SetError(Me.cmbDateTime, "Please select a date/time format")
            Me.cmbDateTime.Focus()
            Exit Sub
        End If

        ' TabPages(3) is the "Report Options" tab that hosts UcLogin, so the user is taken to the
        ' missing field.
        If UcLogin.chkLogin.Checked = True Then
            With UcLogin
                If .txtUserID.Text.Length = 0 Then
                    .ep.SetError(.txtUserID, "Please provide the database userid")
                    .txtUserID.Focus()
                    Me.tbPack.SelectedTab = Me.tbPack.TabPages(3)
                    Exit Sub
                ElseIf .txtPassword.Text.Length = 0 Then
                    .ep.SetError(.txtPassword, "Please provide the password")
                    .txtPassword.Focus()
                    Me.tbPack.SelectedTab = Me.tbPack.TabPages(3)
                    Exit Sub
                End If
            End With
        End If

        ' A missing value column throws rather than returning empty, so the catch asks the same
        ' question. Choosing No moves on to the next parameter, so the prompt can repeat once per
        ' blank one. Yes opens the editor and keeps the dialog open.
        For Each lsv In Me.lsvParameters.Items
            Try
                If lsv.SubItems(1).Text.Length = 0 Then
                    ans = MessageBox.Show("One or more parameters has been left blank. Edit the parameters?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    If ans = DialogResult.Yes Then
                        Me.cmdParameters_Click(sender, e)
                        Exit Sub
                    End If
                End If
            Catch
                ans = MessageBox.Show("One or more parameters has been left blank. Edit the parameters?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If ans = DialogResult.Yes Then
                    Me.cmdParameters_Click(sender, e)
                    Exit Sub
                End If
            End Try
        Next

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the default file name from the name and the extension inside the format text. "Sales"
    ''' with "Acrobat Format (*.pdf)" splits on "*" to ".pdf)", drops ")", and gives "Sales.pdf".
    ''' Errors are swallowed.
    ''' </summary>
    Private Sub txtReportName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReportName.TextChanged
        Try
            oErr._ResetError(sender, Me.ErrProv)

            If Me.optNaming.Checked = True And Me.cmbFormat.Text.Length > 0 Then
                Me.txtDefault.Text = Me.txtReportName.Text & Me.cmbFormat.Text.Split("*")(1).Replace(")", String.Empty).Trim
            End If
        Catch : End Try
    End Sub

    Private Sub txtCustomName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomName.TextChanged
        oErr._ResetError(sender, Me.ErrProv)
    End Sub

    Private Sub txtCustomExt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomExt.TextChanged
        oErr._ResetError(sender, Me.ErrProv)
    End Sub

    Private Sub cmbDateTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDateTime.SelectedIndexChanged
        oErr._ResetError(sender, Me.ErrProv)
    End Sub

    Private Sub cmbDateTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDateTime.Click
        oErr._ResetError(sender, Me.ErrProv)
    End Sub

    Private Sub cmdDBLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDBLoc.Click

    End Sub

    ''' <summary>
    ''' Turning the custom name off clears its text, so an empty CustomName is saved and the next
    ''' load selects default naming.
    ''' </summary>
    Private Sub optCustomName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCustomName.CheckedChanged
        If optCustomName.Checked = True Then
            txtCustomName.Enabled = True
            Me.txtDefault.Text = String.Empty
        Else
            txtCustomName.Enabled = False
            txtCustomName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clearing on uncheck keeps CustomExt empty in the database, which is what the loader tests to
    ''' leave the option off.
    ''' </summary>
    Private Sub chkCustomExt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomExt.CheckedChanged
        If Me.chkCustomExt.Checked = True Then
            Me.txtCustomExt.Enabled = True
        Else
            Me.txtCustomExt.Enabled = False
            Me.txtCustomExt.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the date/time format: unchecked means an empty DateTimeFormat is saved.
    ''' </summary>
    Private Sub chkAppendDateTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAppendDateTime.CheckedChanged
        If Me.chkAppendDateTime.Checked = True Then
            Me.cmbDateTime.Enabled = True
        Else
            Me.cmbDateTime.Enabled = False
            Me.cmbDateTime.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies every listed parameter into frmParameters' arrays and opens it on the first selected
    ''' parameter. The results are then written back into the list by position.
    ''' </summary>
    Private Sub lsvParameters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick
        If Me.lsvParameters.Items.Count = 0 Then
            Return
        End If
        'puts thes parameters

        Dim oPar As frmParameters = New frmParameters
        ' Counts from 1 to match ParameterFields, assuming list order equals the report's field
        ' order.
        Dim X As Integer = 1
        Dim lsv As ListViewItem

        oPar.oRpt = Me.oRpt

        ReDim oPar.sParName(lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue(lsvParameters.Items.Count - 1)
        ReDim oPar.sParType(lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue2(lsvParameters.Items.Count - 1)

        For Each lsv In Me.lsvParameters.Items
            oPar.sParName(lsv.Index) = lsv.Text


            Try
                If Not lsv.SubItems(1) Is Nothing Then
                    ' Discrete values are passed whole. Range values are stored as "low|high", so
                    ' "1|10" gives sParValue "1" and sParValue2 "10". A value without "|" throws
                    ' and the catch blanks the first value. Other kinds leave both unset.
                    If (oRpt.ParameterFields(X).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue) Then
                        oPar.sParValue(lsv.Index) = lsv.SubItems(1).Text
                    ElseIf (oRpt.ParameterFields(X).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue) Then
                        oPar.sParValue(lsv.Index) = lsv.SubItems(1).Text.Split("|")(0)
                        oPar.sParValue2(lsv.Index) = lsv.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch
                oPar.sParValue(lsv.Index) = String.Empty
            End Try

            oPar.sParType(lsv.Index) = lsv.Tag

            X += 1
        Next

        Dim vPar() As String

        ' A Nothing result means the editor was cancelled, and the list is left untouched.
        vPar = oPar._SetParameters(Me.ReportID, Me.lsvParameters.SelectedItems(0).Text)

        If vPar Is Nothing Then Exit Sub

        ' Entry X of the returned array maps to list row X. A missing second column throws on
        ' access, so the catch adds it.
        For X = 0 To lsvParameters.Items.Count - 1
            Dim lsvItem As ListViewItem = lsvParameters.Items(X)

            Try
                If lsvItem.SubItems(1) Is Nothing Then
                    lsvItem.SubItems.Add(vPar(X))
                Else
                    lsvItem.SubItems(1).Text = vPar(X)
                End If
            Catch
                lsvItem.SubItems.Add(vPar(X))
            End Try
        Next
    End Sub

    Private Sub frmPackedReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MarsGlobal.FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' The advanced editor works on the current formula against the open report. A Nothing result
    ''' leaves txtFormula unchanged.
    ''' </summary>
    Private Sub cmdAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvanced.Click
        Dim oForm As frmReportAdvanced = New frmReportAdvanced
        Dim sFormula As String

        oForm.oRpt = Me.oRpt

        sFormula = oForm.GetFormula(Me.txtFormula.Text, False, Nothing)

        If Not sFormula Is Nothing Then Me.txtFormula.Text = sFormula
    End Sub

    ''' <summary>
    ''' Same hand-off as lsvParameters_DoubleClick without a preselected parameter. cmdOK_Click also
    ''' calls it when a parameter is blank.
    ''' </summary>
    Private Sub cmdParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParameters.Click
        'puts the parameters to the rpt
        Dim oPar As frmParameters = New frmParameters
        Dim X As Integer = 1
        Dim lsv As ListViewItem

        oPar.oRpt = Me.oRpt

        If Me.lsvParameters.Items.Count = 0 Then
            MessageBox.Show("This report does not have any parameters", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        ReDim oPar.sParName(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParValue2(Me.lsvParameters.Items.Count - 1)
        ReDim oPar.sParType(Me.lsvParameters.Items.Count - 1)

        For Each lsv In Me.lsvParameters.Items
            oPar.sParName(lsv.Index) = lsv.Text

            Try
                If Not lsv.SubItems(1) Is Nothing Then
                    If (oRpt.ParameterFields(X).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crDiscreteValue) Then
                        oPar.sParValue(lsv.Index) = lsv.SubItems(1).Text
                    ElseIf (oRpt.ParameterFields(X).DiscreteOrRangeKind = CRAXDRT.CRDiscreteOrRangeKind.crRangeValue) Then
                        oPar.sParValue(lsv.Index) = lsv.SubItems(1).Text.Split("|")(0)
                        oPar.sParValue2(lsv.Index) = lsv.SubItems(1).Text.Split("|")(1)
                    End If
                End If
            Catch
                oPar.sParValue(lsv.Index) = String.Empty
            End Try

            oPar.sParType(lsv.Index) = lsv.Tag

            X += 1
        Next

        Dim vPar() As String

        vPar = oPar._SetParameters(Me.ReportID, "")

        If vPar Is Nothing Then Exit Sub

        For X = 0 To lsvParameters.Items.Count - 1
            Dim lsvItem As ListViewItem = lsvParameters.Items(X)

            Try
                If lsvItem.SubItems(1) Is Nothing Then
                    lsvItem.SubItems.Add(vPar(X))
                Else
                    lsvItem.SubItems(1).Text = vPar(X)
                End If
            Catch
                lsvItem.SubItems.Add(vPar(X))
            End Try
        Next
    End Sub

    ''' <summary>
    ''' txtDefault shares the context menu but never sets oField, so menu actions there affect
    ''' whichever of the two custom boxes was focused last.
    ''' </summary>
    Private Sub txtCustomName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomName.GotFocus
        oField = txtCustomName
    End Sub

    Private Sub txtCustomExt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomExt.GotFocus
        oField = txtCustomExt
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets every menu action do nothing while oField is still Nothing.
    ''' </summary>
    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        On Error Resume Next
        oField.Undo()
    End Sub

    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        On Error Resume Next
        oField.Cut()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        On Error Resume Next
        oField.Copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        On Error Resume Next
        oField.Paste()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        On Error Resume Next
        oField.SelectedText = String.Empty
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        On Error Resume Next
        oField.SelectAll()
    End Sub

    ''' <summary>
    ''' Replaces the selection in the tracked box with the text returned by
    ''' frmInserter.GetConstants.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        On Error Resume Next
        Dim oIns As New frmInserter

        oField.SelectedText = oIns.GetConstants

    End Sub

    ''' <summary>
    ''' Same as the constants item, using the text returned by frmDataItems._GetDataItem.
    ''' </summary>
    Private Sub mnuDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabase.Click
        On Error Resume Next
        Dim oDataItems As New frmDataItems

        oField.SelectedText = oDataItems._GetDataItem
    End Sub

    ''' <summary>
    ''' Handles both a format change and the "..." button. It refreshes the default name, then opens
    ''' the per-format options dialog. Formats not listed, such as "XML (*.xml)", get no dialog.
    ''' </summary>
    Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged, cmdProps.Click
        Dim sOutputName As String
        Dim oOpt As frmRptOptions

        Try
            If Me.optNaming.Checked = True And Me.cmbFormat.Text.Length > 0 Then
                Me.txtDefault.Text = Me.txtReportName.Text & Me.cmbFormat.Text.Split("*")(1).Replace(")", String.Empty).Trim
            End If

        Catch : txtDefault.Text = String.Empty : End Try

        ' The output name passed on is the custom name when one is typed, else the report name.
        ' Only the two Excel cases use it.
        If txtCustomName.Text.Length = 0 Then
            sOutputName = Me.txtReportName.Text
        Else
            sOutputName = Me.txtCustomName.Text
        End If

        ' Setting cmbFormat.Text while _EditReport loads fires this before ShowDialog. This check
        ' keeps the options dialog from popping up then.
        If Me.Visible = False Then Return

        oOpt = New frmRptOptions

        Select Case cmbFormat.Text
            Case "Acrobat Format (*.pdf)"
                ' Passes only the text before "(", so "Acrobat Format (*.pdf)" becomes "Acrobat
                ' Format".
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
            Case "CSV (*.csv)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
            Case "HTML (*.htm)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
            Case "MS Excel - Data Only (*.xls)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, sOutputName)
            Case "MS Excel 97-2000 (*.xls)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, sOutputName)
            Case "MS Word (*.doc)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
            Case "ODBC (*.odbc)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
            Case "Rich Text Format (*.rtf)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
            Case "Text (*.txt)"
                oOpt.ReportOptions(Me.cmbFormat.Text.Split("(")(0).Trim, "Packed", Me.oRpt, Me.ReportID, 99999, False, "")
        End Select
    End Sub

    Private Sub optNaming_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNaming.CheckedChanged
        If Me.optNaming.Checked = True And Me.cmbFormat.Text.Length > 0 Then
            Me.txtDefault.Text = Me.txtReportName.Text & Me.cmbFormat.Text.Split("*")(1).Replace(")", String.Empty).Trim
        End If
    End Sub

    ''' <summary>
    ''' Subreport settings are opened with the report location and ReportID, so saved rows follow
    ''' this report.
    ''' </summary>
    Private Sub cmdSubReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubReports.Click
        Dim oSub As clsSubReports = New clsSubReports
        Dim oSubForm As frmSubReports

        If oSub._HasSubReports(Me.oRpt) = True Then
            oSubForm = New frmSubReports
            oSubForm.oRpt = Me.oRpt
            oSubForm._SetUpSubReports(Me.txtDBLocation.Text, Me.ReportID)
        Else
            MessageBox.Show("This report does not contain any subreports", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Applies the parsed formula to the shared report, then applies section suppression before
    ''' previewing. With bursting on, unticked sections are hidden, skipping any that fail. With
    ''' bursting off, the flags in ReportRestore are put back. If ReportRestore was never filled,
    ''' that branch throws into the outer handler.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Try
            Dim parser As clsMarsParser = New clsMarsParser
            Dim I As Integer
            Dim pview As frmPreview

            oRpt.RecordSelectionFormula = parser._ParseString(Me.txtFormula.Text)

            If Me.chkBursting.Checked = True Then
                For I = 0 To Me.lsvSections.Items.Count - 1
                    Try
                        oRpt.Sections(I + 1).Suppress = Not Me.lsvSections.Items(I).Checked
                    Catch

                    End Try
                Next
            Else
                For I = 0 To Me.lsvSections.Items.Count - 1
                    oRpt.Sections(I + 1).Suppress = Me.ReportRestore(I)
                Next
            End If


            pview = New frmPreview

            pview._PreviewReport(Me.oRpt)
        Catch ex As Exception
            MarsGlobal._ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace))
        End Try
    End Sub

    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvParameters.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Copies the typed user ID and password onto every table connection when login is on. It then
    ''' applies the stored table and subreport logins for ReportID before previewing.
    ''' </summary>
    Private Sub cmdLoginTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoginTest.Click
        Try
            Dim parser As clsMarsParser = New clsMarsParser
            Dim pview As frmPreview
            Dim I As Integer

            oRpt.RecordSelectionFormula = parser._ParseString(Me.txtFormula.Text)

            pview = New frmPreview()

            If Me.UcLogin.chkLogin.Checked = True Then
                Dim crtable As CRAXDRT.ConnectionProperties

                For I = 1 To oRpt.Database.Tables.Count
                    crtable = oRpt.Database.Tables(I).ConnectionProperties

                    crtable("User ID").Value = Me.UcLogin.txtUserID.Text
                    crtable("Password").Value = Me.UcLogin.txtPassword.Text
                Next

            End If

            Dim oReport As New clsMarsReport
            Dim oSub As New clsSubReports

            oReport._SetTableLogin(Me.oRpt, Me.ReportID)
            oSub._SetSubReportLogin(Me.oRpt, Me.ReportID)

            pview._PreviewReport(Me.oRpt, True)
        Catch ex As Exception
            MarsGlobal._ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Enables and recolours the section list. On first use, while the list is empty, it fills the
    ''' list from the report and captures each section's original Suppress flag into ReportRestore.
    ''' </summary>
    Private Sub chkBursting_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBursting.CheckedChanged
        Me.lsvSections.Enabled = Me.chkBursting.Checked

        If Me.lsvSections.Enabled = True Then
            Me.lsvSections.BackColor = Color.White
        Else
            Me.lsvSections.BackColor = chkBursting.BackColor
        End If

        If lsvSections.Items.Count = 0 Then
            Dim Sections As CRAXDRT.Sections = oRpt.Sections

            lsvSections.Items.Clear()

            ReDim Me.ReportRestore(Sections.Count - 1)

            For i As Integer = 1 To Sections.Count
                lsvSections.Items.Add("Section" & i)
                Me.ReportRestore(i - 1) = Sections(i).Suppress
            Next
        End If
    End Sub

    ''' <summary>
    ''' Previews with login and bursting applied like the other previews. When bursting is off it
    ''' does not restore ReportRestore, so earlier suppression on the shared report stays in effect.
    ''' </summary>
    Private Sub cmdBurstPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBurstPrev.Click
        Try
            Dim parser As clsMarsParser = New clsMarsParser
            Dim pview As frmPreview
            Dim I, X As Integer

            oRpt.RecordSelectionFormula = parser._ParseString(Me.txtFormula.Text)

            pview = New frmPreview()

            If Me.UcLogin.chkLogin.Checked = True Then
                Dim crtable As CRAXDRT.ConnectionProperties

                For I = 1 To oRpt.Database.Tables.Count
                    crtable = oRpt.Database.Tables(I).ConnectionProperties

                    crtable("User ID").Value = Me.UcLogin.txtUserID.Text
                    crtable("Password").Value = Me.UcLogin.txtPassword.Text
                Next
            End If

            If Me.chkBursting.Checked = True Then
                ' Report section X maps to list row X - 1. Sections beyond the list's length throw
                ' and are skipped.
                For X = 1 To oRpt.Sections.Count
                    Try
                        oRpt.Sections(X).Suppress = Not Me.lsvSections.Items(X - 1).Checked
                    Catch :
                    End Try
                Next
            End If

            pview._PreviewReport(Me.oRpt, True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdAdvancedLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvancedLogin.Click
        ' Per-table logins are limited to editions at or above ENTERPRISEPRO; lower editions only
        ' get the upgrade prompt.
        If gnEdition < gEdition.ENTERPRISEPRO Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            Exit Sub
        End If

        'print all the tables
        Try
            If oRpt.Database.Tables.Count = 0 Then
                MessageBox.Show("The selected report does not have any visible tables", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim oForm As New frmReportTables

            oForm._SetTableLogins(oRpt, ReportID)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, the stored ReportParameter rows are deleted at once, not on OK, so
    ''' cancelling later does not restore them. The list is rebuilt from the report's fields with
    ''' empty values and no Tag, and txtFormula is reset to the report's own selection formula.
    ''' </summary>
    Private Sub cmdRequery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequery.Click
        Dim oRes As DialogResult

        oRes = MessageBox.Show("Requery the report for parameters? This is will delete your stored parameter values and custom record selection formula", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If oRes = Windows.Forms.DialogResult.Yes Then
            Dim lsvItem As ListViewItem

            Me.lsvParameters.Items.Clear()

            Me.oData._WriteData("DELETE FROM ReportParameter WHERE ReportID =" & Me.ReportID, True, False)

            For X As Integer = 1 To Me.oRpt.ParameterFields.Count
                lsvItem = lsvParameters.Items.Add(Me.oRpt.ParameterFields(X).ParameterFieldName)
                lsvItem.SubItems.Add("")
            Next

            Me.txtFormula.Text = oRpt.RecordSelectionFormula
        End If
    End Sub

End Class
