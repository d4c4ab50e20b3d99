Imports ADODB
Imports Microsoft.Win32
Imports System.Windows.Forms

Partial Public Class frmRptOptions
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs checks chosen by the export format, then the page-range checks, and closes the form
    ''' only when every check passes. Each failure marks the control through ep, moves focus there
    ''' and returns, so the form stays open. Because the checks are ElseIf chains, only the first
    ''' failing condition in a group is reported.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The cases match exact lowercase strings, so a format that matches none of them skips
        ' straight to the page-range checks.
        Select Case xFormat
            Case "ms excel - data only", "ms excel 97-2000"
                ' The object choice is checked only for these two formats.
                If optObject.Checked = True And cmbObject.Text.Length = 0 Then
                    ep.SetError(cmbObject, "Please select the object from the report")
                    cmbObject.Focus()
                    Return
                ElseIf chkBurst.Checked = True And cmbGroupColumns.Text.Length = 0 Then
                    ep.SetError(cmbGroupColumns, "Please select the column the group is based on")
                    cmbGroupColumns.Focus()
                    Return
                ElseIf chkExcelPass.Checked = True And txtExcelPass.Text.Length = 0 Then
                    ep.SetError(txtExcelPass, "Please provide the workbook password")
                    txtExcelPass.Focus()
                    Return
                End If
            ' These formats share the burst and workbook-password checks but have no report-object
            ' check.
            Case "ms excel 7", "ms excel 8"
                If chkBurst.Checked = True And cmbGroupColumns.Text.Length = 0 Then
                    ep.SetError(cmbGroupColumns, "Please select the column the group is based on")
                    cmbGroupColumns.Focus()
                    Return
                ElseIf chkExcelPass.Checked = True And txtExcelPass.Text.Length = 0 Then
                    ep.SetError(txtExcelPass, "Please provide the workbook password")
                    txtExcelPass.Focus()
                    Return
                End If
            Case "odbc"
                With UcDSN
                    ' The DSN error is shown on the user control's own ErrorProvider, not on this
                    ' form's ep.
                    If .cmbDSN.Text.Length = 0 Then
                        .ep.SetError(.cmbDSN, "Please select the datasource name")
                        .cmbDSN.Focus()
                        Return
                    Else
                        If txtTableName.Text.Length = 0 Then
                            ep.SetError(txtTableName, "Please provide a table name")
                            txtTableName.Focus()
                            Return
                        Else
                            ' Asks ADO for the table list, filtered by name, to stop the export
                            ' from targeting a table that already exists.
                            Dim ors As Recordset = New Recordset
                            Dim ocn As Connection = New Connection
                            Try
                                ocn.Open(.cmbDSN.Text, .txtUserID.Text, .txtPassword.Text)
                                ' The restriction array follows the ADO order for adSchemaTables:
                                ' catalog, schema, table name, table type. Only the name is set,
                                ' so a match in any catalog or schema yields a row.
                                ors = ocn.OpenSchema(SchemaEnum.adSchemaTables, New Object() {Nothing, Nothing, txtTableName.Text, Nothing})
                                Dim tableExists As Boolean = Not ors.EOF
                                ors.Close()
                                If tableExists Then
                                    ep.SetError(txtTableName, "A table with this name already exists in the selected datasource")
                                    txtTableName.Focus()
                                    Return
                                End If
                            Catch
                                'Continue with processing
                            Finally
                                If ocn.State <> ObjectStateEnum.adStateClosed Then ocn.Close()
                            End Try

                        End If
                    End If
                End With
            Case "text"
                Try
                    ' Value is a Decimal and goes into Int32.Parse as its string form. A whole
                    ' number such as 60 becomes "60" and parses. A fractional value such as 2.5
                    ' gives "2.5", which throws and lands in the error branch.
                    Int32.Parse(txtLines.Value)
                Catch ex As Exception
                    ep.SetError(txtLines, "Please enter a valid numeric value")
                    txtLines.Focus()
                    Return
                End Try
        End Select


        ' The range is checked only when a custom range is chosen. The all-pages option sets both
        ' values to 0, which would fail the order check below only if it were reached.
        If optPageRange.Checked = True Then
            Try
                Int32.Parse(txtPageFrom.Value)
            Catch ex As Exception
                ep.SetError(txtPageFrom, "Please enter a valid numeric value")
                txtPageFrom.Focus()
                Return
            End Try
            Try
                Int32.Parse(txtPageTo.Value)
            Catch ex As Exception
                ep.SetError(txtPageTo, "Please enter a valid numeric value")
                txtPageTo.Focus()
                Return
            End Try

            ' For example, From 5 and To 3 fails here and the error is shown on txtPageTo. From 3
            ' and To 3 passes.
            If txtPageFrom.Value > txtPageTo.Value Then
                ep.SetError(txtPageTo, "The starting page cannot be greater than the end page")
                txtPageTo.Focus()
                Return
            End If

        End If

        ' No DialogResult is set before closing.
        Me.Close()
    End Sub

    Private Sub chkPDFSecurity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPDFSecurity.CheckedChanged
        ' PDF security needs the ENTERPRISEPROPLUS edition or higher. Lower editions see the
        ' upgrade prompt, and the box is forced back to unchecked.
        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            chkPDFSecurity.Checked = False
            Exit Sub
        End If

        ' The password and watermark group is enabled exactly while security is checked.
        GroupBox1.Enabled = chkPDFSecurity.Checked
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        ' The edit-menu commands act on oField, the text box that last received focus through the
        ' GotFocus handlers below.
        oField.Undo()
    End Sub

    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        oField.Cut()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        oField.Copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        oField.Paste()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        ' Replacing the selection with an empty string removes it without touching the clipboard,
        ' unlike Cut.
        oField.SelectedText = String.Empty
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        oField.SelectAll()
    End Sub

    Private Sub mnuSpell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSpell.Click
        ' Spell-checks the focused field in a modal dialog owned by this form, so the form waits
        ' until checking ends.
        With Speller
            .TextBoxBaseToCheck = oField
            .Modal = True
            .ModalOwner = Me
            .Check()
        End With

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' With Resume Next, an error from the inserter makes the assignment be skipped, and the
        ' field keeps its text.
        On Error Resume Next

        Dim oInsert As New frmInserter
        oField.SelectedText = oInsert.GetConstants
    End Sub

    Private Sub mnuDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDatabase.Click
        On Error Resume Next

        ' Dynamic chooses the source of inserted fields. When it is False, an item comes from the
        ' data-items picker. When it is True, the inserter lists fields from gTables over the
        ' gsCon connection.
        If Dynamic = False Then
            Dim oDataItems As New frmDataItems
            oField.SelectedText = oDataItems._GetDataItem
        Else
            Dim oInsert As New frmInserter
            oField.SelectedText = oInsert.GetDatabaseField(gTables, gsCon)
        End If

    End Sub

    Private Sub txtOwnerPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOwnerPassword.TextChanged

    End Sub

    Private Sub txtOwnerPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOwnerPassword.GotFocus
        ' Each GotFocus handler records its box in oField so the edit menu, spell check and insert
        ' commands target it.
        oField = txtOwnerPassword
    End Sub

    Private Sub txtUserPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserPassword.TextChanged

    End Sub

    Private Sub txtUserPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserPassword.GotFocus
        oField = txtUserPassword
    End Sub

    Private Sub txtWatermark_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWatermark.TextChanged

    End Sub

    Private Sub optAllPages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllPages.CheckedChanged
        If optAllPages.Checked Then
            ' All pages resets both page numbers to 0 and locks them. A later switch to a range
            ' re-enables them but keeps the 0 values.
            txtPageFrom.Value = 0
            txtPageFrom.Enabled = False
            txtPageTo.Value = 0
            txtPageTo.Enabled = False
        End If

    End Sub

    Private Sub optPageRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPageRange.CheckedChanged
        If optPageRange.Checked Then
            txtPageFrom.Enabled = True
            txtPageTo.Enabled = True
        End If
    End Sub

    Private Sub optObject_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optObject.CheckedChanged
        ' A report object can be picked only while the object option is selected.
        cmbObject.Enabled = optObject.Checked
    End Sub

    Private Sub optWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWidth.CheckedChanged
        txtWidth.Enabled = optWidth.Checked
    End Sub

    Private Sub optCharacter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCharacter.CheckedChanged
        txtCharacter.Enabled = optCharacter.Checked
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click

        ' Table-name entry opens only after the DSN control validates the connection. On failure
        ' an error is reported and the table name stays disabled.
        If UcDSN._Validate = True Then
            txtTableName.Enabled = True
        Else
            _ErrorHandle("Could not connect to the selected datasource", -214789045, "frmRptOptions.ucDSN_Validate()", 1188, "Please check the DSN name and the provided credentials", False)

        End If

    End Sub

    Private Sub txtWatermark_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWatermark.GotFocus
        oField = txtWatermark
    End Sub


    Private Sub txtWorksheetName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWorksheetName.GotFocus
        oField = txtWorksheetName
    End Sub

    Private Sub txtInfoTitle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfoTitle.GotFocus
        'variable to hold the address of the text fields
        oField = sender
    End Sub

    Private Sub txtInfoAuthor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfoAuthor.GotFocus
        oField = sender
    End Sub

    Private Sub txtInfoProducer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfoProducer.GotFocus
        oField = sender
    End Sub

    Private Sub txtInfoSubject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfoSubject.GotFocus
        oField = sender
    End Sub

    Private Sub txtInfoKeywords_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInfoKeywords.GotFocus
        oField = sender
    End Sub

    ''' <summary>
    ''' Shared by all five document-info boxes. Below ENTERPRISEPROPLUS, any typed text is cleared
    ''' at once through the late-bound text property.
    ''' </summary>
    Private Sub txtInfoTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInfoTitle.TextChanged, txtInfoAuthor.TextChanged, txtInfoSubject.TextChanged, txtInfoKeywords.TextChanged, txtInfoProducer.TextChanged
        If gnEdition < gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            sender.text = String.Empty
            Exit Sub
        Else

        End If
    End Sub

    Private Sub cmbGroupColumns_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGroupColumns.DropDown
        ' The list is rebuilt on every drop-down, so it always reflects oRpt's current fields.
        Me.cmbGroupColumns.Items.Clear()
        Dim x As Integer
        Dim y, z As Integer
        ' The Crystal collections are 1-based, so the loops run from 1 to Count.
        For x = 1 To Me.oRpt.FormulaFields.Count
            ' Formula fields get an "@" prefix, so a formula named Total appears as "@Total".
            Me.cmbGroupColumns.Items.add("@" & Me.oRpt.FormulaFields(x).FormulaFieldName)
        Next

        For y = 1 To oRpt.Database.Tables.Count
            For z = 1 To Me.oRpt.Database.Tables(y).Fields.Count
                ' Database fields appear as table.field, so field Id of table Orders appears as
                ' "Orders.Id".
                Me.cmbGroupColumns.Items.add(Me.oRpt.Database.Tables(y).Name & "." & Me.oRpt.Database.Tables(y).Fields(z).DatabaseFieldName)
            Next

        Next
    End Sub

    Private Sub chkBurst_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBurst.CheckedChanged
        ' The edition check applies only when the box becomes checked. The reset to False
        ' therefore passes through this handler without a second upgrade prompt.
        If gnEdition < gEdition.ENTERPRISEPROPLUS And chkBurst.Checked Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Me.chkBurst.Checked = False
            Exit Sub

        End If

        ' Bursting needs at least one group. A report with NumberOfGroup 0 shows a warning and the
        ' box is unchecked again.
        If oRpt.NumberOfGroup = 0 And chkBurst.Checked Then
            MessageBox.Show("This report does not contain any groups", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            chkBurst.Checked = False
            Exit Sub
        End If


        ' While bursting is on, the group column can be chosen and the single worksheet name
        ' cannot be entered. Turning it off reverses both.
        cmbGroupColumns.Enabled = chkBurst.Checked
        Me.txtWorksheetName.Enabled = Not chkBurst.Checked

    End Sub

    Private Sub cmbGroupColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGroupColumns.SelectedIndexChanged

    End Sub

    Private Sub chkExcelPass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExcelPass.CheckedChanged
        ' The workbook password follows the same edition rule as bursting. The box is reset only
        ' when it was just checked, and the password box is enabled only while it is checked.
        If chkExcelPass.Checked And gnEdition < gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            chkExcelPass.Checked = False
            Exit Sub
        End If

        txtExcelPass.Enabled = chkExcelPass.Checked
    End Sub

    Private Sub txtWorksheetName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWorksheetName.TextChanged

    End Sub

    Private Sub txtWorksheetName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWorksheetName.KeyPress
        ' Keys other than letters, digits and backspace (Chr(8)) are marked handled, so they never
        ' reach the box.
        If Char.IsLetterOrDigit(e.KeyChar) = False And Not e.KeyChar = Chr(8) Then e.Handled = True
    End Sub


End Class
