Imports Microsoft.Win32
Imports System.Data.SqlClient

Partial Public Class frmSingleProp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every stored setting for the report schedule nReportID into this form and its child
    ''' user controls, then shows the form modally. Tables are read in a fixed order: ReportAttr,
    ''' BlankReportAlert, ScheduleAttr, ReportParameter, DynamicLink and DynamicAttr (dynamic only),
    ''' ReportSnapshots, CustomSections. It returns Nothing early when the ReportAttr or
    ''' ScheduleAttr query yields no recordset. Other failures are passed to _ErrorHandle rather
    ''' than thrown.
    ''' </summary>
    Function EditSchedule(ByVal nReportID As Integer)
        Try
            Dim sSQL As String
            Dim oRs As ADODB.Recordset
            Dim sDest As String
            Dim nBurst As Integer
            ' The same WHERE clause is reused for the ReportAttr, BlankReportAlert and
            ' ScheduleAttr queries, with the integer id concatenated in.
            Dim sCriteria As String = " WHERE  ReportID = " & nReportID

            sSQL = "SELECT * FROM ReportAttr " & sCriteria

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            ' A missing recordset means the query could not run, so the form is never shown.
            If oRs Is Nothing Then Return Nothing

            If oRs.EOF = False Then
                txtID.Text = oRs("reportid").Value
                sCache = oRs("cachepath").Value

                ' UcDest must hold the pack id and report id before LoadAll runs, because LoadAll
                ' is called right after these ids are set.
                UcDest.nPackID = 0
                UcDest.nReportID = CInt(txtID.Text)

                UcDest.LoadAll()

                txtName.Text = oRs("reporttitle").Value
                UcDest.sReportTitle = txtName.Text


                Dim oRs2 As ADODB.Recordset

                ' The folder name is shown, and the parent folder id is kept in txtFolder.Tag so
                ' the id stays with the control.
                oRs2 = oData._GetData("SELECT FolderName FROM Folders WHERE FolderID = " & oRs("Parent").Value, ADODB.CursorTypeEnum.adOpenForwardOnly)

                txtFolder.Text = oRs2(0).Value
                txtFolder.Tag = oRs("Parent").Value

                oRs2.Close()

                ' Only the first destination row is read, and its type chooses the text that
                ' replaces "xxx" in Label21. With no row, sDest stays Nothing, ToLower throws and
                ' the empty Catch leaves the label as it was. Types other than email, disk or
                ' printer also leave it unchanged.
                oRs2 = oData._GetData("SELECT DestinationType FROM DestinationAttr WHERE ReportID = " & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Try
                    If oRs2.EOF = False Then sDest = oRs2(0).Value
                    oRs2.Close()

                    Select Case sDest.ToLower
                        Case "email"
                            Me.Label21.Text = Me.Label21.Text.Replace("xxx", "email address")
                        Case "disk"
                            Me.Label21.Text = Me.Label21.Text.Replace("xxx", "directory")
                        Case "printer"
                            Me.Label21.Text = Me.Label21.Text.Replace("xxx", "printer name")
                    End Select
                Catch : End Try

                ' These four assignments share one Try, so the first value that cannot be assigned
                ' skips the rest. For example, a failing retry value leaves cmbAssumeFail and
                ' txtFormula at their defaults.
                Try
                    Me.txtDBLoc.Text = oRs("databasepath").Value
                    Me.cmbRetry.Text = oRs("retry").Value
                    Me.cmbAssumeFail.Text = oRs("assumefail").Value
                    Me.txtFormula.Text = IsNull(oRs("selectionformula").Value, "")
                Catch
                End Try

                Try
                    ' The checkbox falls back to unchecked when the column cannot be read or
                    ' converted.
                    Me.chkSavedData.Checked = oRs("usesaveddata").Value
                Catch
                    Me.chkSavedData.Checked = 0
                End Try

                Try
                    Me.chkAutorefresh.Checked = Convert.ToBoolean(oRs("autorefresh").Value)
                Catch ex As Exception
                    Me.chkAutorefresh.Checked = False
                End Try

                Try
                    With UcLogin
                        ' Server, database, user and password are filled only when uselogin is
                        ' set. The stored password goes through _DecryptDBValue before it is
                        ' shown.
                        .chkLogin.Checked = oRs("uselogin").Value

                        If .chkLogin.Checked = True Then
                            .txtServer.Text = oRs("rptserver").Value
                            .txtDatabase.Text = oRs("rptdatabase").Value
                            .txtUserID.Text = oRs("rptuserid").Value
                            .txtPassword.Text = _DecryptDBValue(oRs("rptpassword").Value)
                        End If
                    End With
                Catch
                End Try

                Try
                    ' The "[Never]" text is used whenever building the last-refreshed text fails.
                    Me.lblRefresh.Text = "Last Refreshed: " & oRs("lastrefreshed").Value
                Catch ex As Exception
                    Me.lblRefresh.Text = "Last Refreshed: [Never]"
                End Try

                Try
                    ' The static-destination flag is copied into UcDest so both agree. On failure
                    ' only the checkbox is cleared, and UcDest keeps its previous setting.
                    chkStaticDest.Checked = Convert.ToBoolean(oRs("staticdest").Value)
                    UcDest.StaticDest = chkStaticDest.Checked
                Catch ex As Exception
                    chkStaticDest.Checked = False
                End Try

                ' The dynamic flag counts as true when stored as either -1 (the VB value of True)
                ' or 1, and null counts as "0". For example, a stored 1 sets IsDynamic and the
                ' title "Dynamic Schedule Properties - " plus the report name.
                If IsNull(oRs("dynamic").Value, "0") = "-1" Or _
                IsNull(oRs("dynamic").Value, "0") = "1" Then
                    Me.IsDynamic = True
                    Me.Text = "Dynamic Schedule Properties - " & txtName.Text
                Else
                    Me.IsDynamic = False
                    Me.Text = "Single Report Schedule Properties - " & txtName.Text
                End If

                UcDest.isDynamic = IsDynamic

                ' The combo text is compared numerically. For example, "30" ticks chkAssumeFail,
                ' while "0" clears it and disables the combo.
                If cmbAssumeFail.Text > 0 Then
                    chkAssumeFail.Checked = True
                Else
                    chkAssumeFail.Checked = False
                    cmbAssumeFail.Enabled = False
                End If

                Try
                    ' This checkbox later decides whether the BlankReportAlert row is read at all.
                    UcBlank.chkBlankReport.Checked = Convert.ToBoolean(oRs("checkblank").Value)
                Catch

                End Try

            End If

            ' This block runs even when ReportAttr returned no row. Reading cachepath then fails
            ' and is reported below. The opened oRpt is later shared with UcBurst and UcDest.
            ' Stored parameters are applied to it only for non-dynamic schedules.
            Try
                Dim sCache As String = oRs("cachepath").Value

                oRpt = oApp.OpenReport(sCache)

                If IsDynamic = False Then
                    Dim oReport As New clsMarsReport
                    oReport._SetReportParameters(oRpt, txtID.Text)
                End If
            Catch ex As Exception
                ' Missing-file errors are recognised from their message text, "invalid directory"
                ' or "file not found", and get a hint to refresh the schedule. Other errors are
                ' reported with their own message. In both cases loading continues.
                If ex.Message.ToLower.IndexOf("invalid directory") > -1 Or _
                ex.Message.ToLower.IndexOf("file not found") > -1 Then
                    Dim ErrMsg As String = txtName.Text & vbCrLf & _
                    "The cached report file or the source file is missing.Please" & _
                    " refresh the schedule or reselect the source report and then refresh the schedule."

                    _ErrorHandle(ErrMsg, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
                    _GetLineNumber(ex.StackTrace), "Please check that the specified report source exists" & _
                    " and then refresh the schedule", False)
                Else
                    _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
                    _GetLineNumber(ex.StackTrace), "", False)
                End If
            End Try

            Try
                ' A null bursting value is treated as 0. Only exactly 1 switches the form into
                ' bursting mode.
                nBurst = IsNull(oRs("bursting").Value, 0)
            Catch ex As Exception
                nBurst = 0
            End Try

            ' Bursting mode hides GroupBox3, hands the opened report and the id to UcBurst, loads
            ' it, retitles the form and disables NavBarItem9. _GetGroupValues is called after
            ' LoadAll.
            If nBurst = 1 Then
                GroupBox3.Visible = False

                UcBurst.oRpt = Me.oRpt
                UcBurst.nReportID = txtID.Text
                UcBurst.LoadAll()

                UcBurst.Visible = True

                Me.Text = "Bursting Schedule Properties - " & txtName.Text

                NavBarItem9.Enabled = False

                UcBurst._GetGroupValues()
            End If

            oRs.Close()

            If UcBlank.chkBlankReport.Checked = True Then
                ' The type column selects one of three radio buttons. Any other value leaves all
                ' three as they were.
                oRs = oData._GetData("SELECT * FROM BlankReportAlert " & sCriteria, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Try
                    If oRs.EOF = False Then
                        With UcBlank
                            .txtAlertTo.Text = oRs("to").Value
                            .txtBlankMsg.Text = oRs("msg").Value
                            .txtSubject.Text = IsNull(oRs("subject").Value, "")

                            Select Case oRs("type").Value
                                Case "Alert"
                                    .optAlert.Checked = True
                                Case "AlertandReport"
                                    .optAlertandReport.Checked = True
                                Case "Ignore"
                                    .optIgnore.Checked = True
                            End Select
                        End With

                        oRs.Close()
                    End If
                Catch ex As Exception
                    _ErrorHandle(ex.Message, Err.Number, "frmSingleProp.EditSchedule", _GetLineNumber(ex.StackTrace), "", False)
                End Try

                If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            End If

            ' Timing comes from ScheduleAttr. Its scheduleid is copied into Me.ScheduleID, oTask
            ' and ucUpdate before oTask.LoadTasks runs, so all three refer to the same schedule.
            sSQL = "SELECT * FROM ScheduleAttr " & sCriteria

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs Is Nothing Then Return Nothing

            If oRs.EOF = False Then
                Me.ScheduleID = oRs("scheduleid").Value

                ' Frequency is matched case-insensitively, and only "custom" also loads the
                ' calendar name. An unknown value leaves every option untouched.
                Select Case oRs("frequency").Value.ToLower
                    Case "daily"
                        ucUpdate.optDaily.Checked = True
                    Case "weekly"
                        ucUpdate.optWeekly.Checked = True
                    Case "week-daily"
                        ucUpdate.optWeekDaily.Checked = True
                    Case "monthly"
                        ucUpdate.optMonthly.Checked = True
                    Case "yearly"
                        ucUpdate.optYearly.Checked = True
                    Case "custom"
                        ucUpdate.optCustom.Checked = True
                        ucUpdate.cmbCustom.Text = IsNull(oRs("calendarname").Value, "")
                End Select

                Try
                    ' A status of 1 means enabled. If the status cannot be read, the schedule is
                    ' shown as enabled.
                    If oRs("status").Value = 1 Then
                        ucUpdate.chkStatus.Checked = True
                    Else
                        ucUpdate.chkStatus.Checked = False
                    End If
                Catch ex As Exception
                    ucUpdate.chkStatus.Checked = True
                End Try


                oTask.ScheduleID = oRs("scheduleid").Value
                ucUpdate.ScheduleID = oRs("scheduleid").Value

                oTask.LoadTasks()


                Try
                    ' An end date in year 3004 or later is shown as "no end", with the end-date
                    ' picker disabled. The picker still receives the stored value further down.
                    Dim dEndDate As Date = oRs("enddate").Value

                    If dEndDate.Year >= 3004 Then
                        ucUpdate.EndDate.Enabled = False
                        ucUpdate.chkNoEnd.Checked = True
                    End If
                Catch : End Try


                ucUpdate.NextRun.Value = oRs("nextrun").Value

                ucUpdate.EndDate.Value = oRs("enddate").Value
                ' Only the stored start time is kept; it is joined to today's date through string
                ' concatenation. For example, a starttime of "09:30" sets RunAt to today at 09:30.
                ucUpdate.RunAt.Value = Convert.ToDateTime(Date.Now.Date & " " & oRs("starttime").Value)
                ucUpdate.NextRunTime.Value = oRs("nextrun").Value
                ucUpdate.chkRepeat.Checked = Convert.ToBoolean(oRs("repeat").Value)
                ucUpdate.cmbRpt.Text = oRs("repeatinterval").Value
                ucUpdate.RepeatUntil.Value = oRs("repeatuntil").Value
                ' The start date goes through ConDate, while the other date columns are assigned
                ' directly.
                ucUpdate.StartDate.Value = ConDate(oRs("startdate").Value)
            End If

            ' An empty repeat interval defaults to 0.25. This default applies whether or not a
            ' ScheduleAttr row was found.
            If ucUpdate.cmbRpt.Text = "" Then ucUpdate.cmbRpt.Text = 0.25

            ' Description and keyword are columns of the same ScheduleAttr recordset, and null
            ' values become empty text.
            If oRs.EOF = False Then
                Me.txtDesc.Text = IsNull(oRs("description").Value, "")
                Me.txtKeyWord.Text = IsNull(oRs("keyword").Value, "")
            End If


            oRs.Close()

            ' Each parameter becomes one list item: the name as its text, the type in Tag and the
            ' stored value as sub-item 1. A read error ends the loop silently, and the items added
            ' so far are kept.
            sSQL = "SELECT * FROM ReportParameter WHERE ReportID = " & nReportID

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Try

                While oRs.EOF = False
                    With lsvParameters
                        Dim oItem As New ListViewItem

                        oItem.Text = oRs("parname").Value
                        oItem.Tag = oRs("partype").Value
                        oItem.SubItems.Add(oRs("parvalue").Value)

                        .Items.Add(oItem)
                    End With

                    oRs.MoveNext()
                End While

                oRs.Close()
            Catch ex As Exception

            End Try

            ' Dynamic schedules enable NavBarItem8 and disable NavBarItem9 and the saved-data,
            ' test and requery controls.
            If Me.IsDynamic = True Then
                NavBarItem8.Enabled = True
                NavBarItem9.Enabled = False

                chkSavedData.Enabled = False
                cmdTestRpt.Enabled = False
                cmdRequery.Enabled = False

                sSQL = "SELECT * FROM DynamicLink WHERE ReportID =" & nReportID

                oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If oRs Is Nothing = False Then
                    If oRs.EOF = False Then
                        With UcDSN
                            ' constring is split on "|" into DSN, user and password, by position.
                            ' gsCon is then rebuilt from the three control values in the same
                            ' pipe-joined form.
                            .cmbDSN.Text = Convert.ToString(oRs("constring").Value).Split("|")(0)
                            .txtUserID.Text = Convert.ToString(oRs("constring").Value).Split("|")(1)
                            .txtPassword.Text = Convert.ToString(oRs("constring").Value).Split("|")(2)

                            gsCon = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text


                        End With

                        ' keycolumn is split on "." into table and column. For example,
                        ' "Customers.ID" gives table "Customers" and column "ID".
                        Me.cmbTable.Text = Convert.ToString(oRs("keycolumn").Value).Split(".")(0)
                        Me.cmbColumn.Text = Convert.ToString(oRs("keycolumn").Value).Split(".")(1)

                        ' valuecolumn may be "table.column" or a bare name. With no dot, Split
                        ' returns one element, index 1 throws, and the raw value is used instead.
                        ' So "Orders.Email" and "Email" both give "Email".
                        Try
                            Me.cmbValue.Text = Convert.ToString(oRs("valuecolumn").Value).Split(".")(1)
                        Catch
                            Me.cmbValue.Text = Convert.ToString(oRs("valuecolumn").Value)
                        End Try

                        ' gTables(0) always gets the key table. gTables(1) is set only when table2
                        ' is non-empty; otherwise it keeps whatever it held.
                        gTables(0) = Me.cmbTable.Text


                        If IsNull(oRs("table2").Value, "").Length > 0 Then
                            gTables(1) = oRs("table2").Value
                        End If
                    End If

                    oRs.Close()

                    ' cmbKey is offered every parameter name before the stored key parameter is
                    ' selected, so the saved choice appears among the items.
                    oRs = oData._GetData("SELECT KeyParameter FROM DynamicAttr WHERE ReportID = " & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    For Each oItem As ListViewItem In Me.lsvParameters.Items
                        Me.cmbKey.Items.Add(oItem.Text)
                    Next

                    If oRs Is Nothing = False Then
                        If oRs.EOF = False Then Me.cmbKey.Text = oRs("keyparameter").Value
                        oRs.Close()
                    End If

                    For Each oItem As ListViewItem In Me.lsvParameters.Items
                        ' A key parameter whose value is wrapped in brackets, such as "[x]",
                        ' selects optDynamic. Any other value, or a missing sub-item, selects
                        ' optStatic.
                        If oItem.Text = cmbKey.Text Then
                            Try
                                If oItem.SubItems(1).Text.StartsWith("[") And oItem.SubItems(1).Text.EndsWith("]") Then
                                    Me.optDynamic.Checked = True
                                Else
                                    Me.optStatic.Checked = True
                                End If
                            Catch
                                Me.optStatic.Checked = True
                            End Try
                        End If
                    Next
                End If
            End If

            ' Any ReportSnapshots row turns snapshots on and sets the count from keepsnap. With no
            ' row, the defaults stay.
            oRs = oData._GetData("SELECT * FROM ReportSnapshots WHERE ReportID =" & nReportID, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Try
                If oRs.EOF = False Then
                    Me.chkSnapshots.Checked = 1
                    Me.txtSnapshots.Value = oRs("keepsnap").Value
                End If

                oRs.Close()
            Catch
            End Try

            ' Sections are read in SectionNo order. The existing list is cleared only when at
            ' least one row exists. For example, section 2 with suppress 0 is added as "Section2"
            ' and ticked.
            sSQL = "SELECT * FROM CustomSections WHERE ReportID =" & nReportID & " ORDER BY SectionNo"

            oRs = oData._GetData(sSQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            Try
                If oRs.EOF = False Then
                    chkBursting.Checked = 1

                    lsvSections.Items.Clear()
                End If

                Do While oRs.EOF = False

                    With lsvSections.Items.Add("Section" & oRs("sectionno").Value)
                        .Checked = Convert.ToBoolean(oRs("suppress").Value) = False
                    End With

                    oRs.MoveNext()
                Loop

                oRs.Close()
            Catch
            End Try

            ' UcDest receives oRpt just before display. If opening the report failed, it gets
            ' whatever oRpt already held.
            UcDest.oRpt = Me.oRpt

            Try
                ' ShowDialog blocks until the user closes the form. Errors raised while it is
                ' shown are reported here without reaching the outer handler.
                Me.ShowDialog()
            Catch ex As Exception
                _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
            End Try

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _
            _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Function
End Class
