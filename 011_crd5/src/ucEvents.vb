Partial Public Class ucEvents
    ''' <summary>
    ''' Shared by both Parse buttons. It becomes True only when a query opens without error, and
    ''' False when a parse fails or txtQuery is edited.
    ''' </summary>
    Public SQLValid As Boolean = False
    ''' <summary>
    ''' Set from outside the control. Every change handler checks it for Nothing before enabling it,
    ''' so the panel also works with no Apply button attached.
    ''' </summary>
    Public cmdApply As Button

    ''' <summary>
    ''' Maps the chosen condition text to the name of its detail group and shows only that group.
    ''' For example, "File has been modified" lowers to "file has been modified", which maps to
    ''' "grpfilemod", so grpFileMod becomes visible and every other group is hidden. All seven
    ''' groups sit at the same location (8,56), so exactly one set of details shows at a time.
    ''' </summary>
    Private Sub cmbcondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbcondition.SelectedIndexChanged
        Dim sGroupName As String
        Dim ctl As GroupBox

        ' The texts compared here are the lowercase forms of the cmbcondition items. Likewise,
        ' sGroupName must be the lowercase Name of a group. If either side is renamed, nothing matches
        ' and every group stays hidden.
        Select Case cmbcondition.Text.ToLower
            Case "file exists"
                sGroupName = "grpfile"
            Case "database record exists"
                sGroupName = "grpdatabase"
            Case "file has been modified"
                sGroupName = "grpfilemod"
            Case "window is present"
                sGroupName = "grpwindow"
            Case "process exists"
                sGroupName = "grpprocess"
            Case "unread email is present"
                sGroupName = "grpemail"
            Case "database record has changed"
                sGroupName = "grpdbchange"
        End Select

        Try
            ' grpMain also holds cmbcondition, the two labels and cmbValue, which are not
            ' GroupBoxes. Reaching one throws an InvalidCastException, which the empty Catch
            ' swallows and which ends the loop. This only works because the seven groups were
            ' added to grpMain.Controls before those controls, so the loop visits every group
            ' first.
            For Each ctl In grpMain.Controls
                If ctl.Name.ToLower = sGroupName Then
                    ctl.Visible = True
                Else
                    ctl.Visible = False
                End If
            Next
        Catch
        End Try

        Me.ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' OverwritePrompt is off on sfg, so the user can type a name for a file that does not exist
    ''' yet, which a "file exists" condition needs. txtPath changes only when the dialog is confirmed
    ''' with a non-empty name.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        sfg.Title = "Please enter the name of the file"

        If sfg.ShowDialog() <> DialogResult.OK Then Exit Sub

        If sfg.FileName.Length = 0 Then
            Exit Sub
        Else
            txtPath.Text = sfg.FileName
        End If
    End Sub

    ''' <summary>
    ''' txtModPath is read-only, so this open dialog is the only way to fill it. The open dialog
    ''' limits the choice to an existing file.
    ''' </summary>
    Private Sub cmdPathMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPathMod.Click
        Me.ofd.Title = "Please select the file to monitor"
        Me.ofd.ShowDialog()

        If Me.ofd.FileName.Length > 0 Then Me.txtModPath.Text = Me.ofd.FileName
    End Sub

    ''' <summary>
    ''' Rebuilt on every drop-down so the list reflects processes running now. Each running instance
    ''' adds its own entry, so a program running twice appears twice. ProcessName has no ".exe"
    ''' extension.
    ''' </summary>
    Private Sub cmbProcess_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProcess.DropDown
        cmbProcess.Items.Clear()

        MarsCommon.AppStatus(True)

        Dim ps As Process
        For Each ps In Process.GetProcesses
            cmbProcess.Items.Add(ps.ProcessName)
        Next

        MarsCommon.AppStatus(False)
    End Sub

    Private Sub cmbWindowName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbWindowName.SelectedIndexChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists only processes whose main window has a non-empty title, one title per process. Windows
    ''' that are not a process's main window never appear.
    ''' </summary>
    Private Sub cmbWindowName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWindowName.DropDown
        MarsCommon.AppStatus(True)

        cmbWindowName.Items.Clear()

        Dim ps As Process

        For Each ps In Process.GetProcesses
            If ps.MainWindowTitle.Length > 0 Then
                cmbWindowName.Items.Add(ps.MainWindowTitle)
            End If
        Next

        MarsCommon.AppStatus(False)
    End Sub

    ''' <summary>
    ''' Packs the DSN fields of UcDSN as "dsn|user|password|", or passes an empty string when no DSN
    ''' is chosen. It then hands this and the current query to the builder. A Nothing result means
    ''' the dialog gave nothing back, so no field changes. Otherwise element 0 is split on "|" back
    ''' into the three fields. For example, "DSN1|user1|pw1|" becomes "DSN1", "user1" and "pw1", so
    ''' the returned string needs at least two pipes.
    ''' </summary>
    Private Sub cmdBuild_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuild.Click
        Dim buildQ As New frmDynamicParameter

        ' The declared size does not matter; the assignment below replaces this array with the one
        ' the builder returns.
        Dim parseStr(1) As String
        Dim connectionString As String
        connectionString = ""

        If UcDSN.cmbDSN.Text.Length > 0 Then connectionString = UcDSN.cmbDSN.Text & "|" & UcDSN.txtUserID.Text & "|" & UcDSN.txtPassword.Text & "|"

        parseStr = buildQ._ReturnSQLQuery(connectionString, txtQuery.Text)

        If parseStr Is Nothing Then Return

        connectionString = parseStr(0)
        txtQuery.Text = parseStr(1)

        Me.UcDSN.cmbDSN.Text = connectionString.Split(New Char() {"|"c})(0)
        Me.UcDSN.txtUserID.Text = connectionString.Split(New Char() {"|"c})(1)
        Me.UcDSN.txtPassword.Text = connectionString.Split(New Char() {"|"c})(2)

    End Sub

    ''' <summary>
    ''' Checks the query by opening it forward-only and read-only against UcDSN's credentials, then
    ''' closing it. Success sets SQLValid and clears the query's error icon. Any failure goes to
    ''' _ErrorHandle and clears SQLValid. The error icon on UcDSN is cleared either way.
    ''' </summary>
    Private Sub cmdParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParse.Click
        Dim test As New ADODB.Recordset
        Dim SQLconn As New ADODB.Connection

        Try
            SQLconn.Open(UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)

            test.Open(txtQuery.Text, SQLconn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            test.Close()

            MessageBox.Show("SQL query is valid", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.SQLValid = True

            ep.SetError(Me.txtQuery, String.Empty)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Me.SQLValid = False
        Finally
            If SQLconn.State <> ADODB.ObjectStateEnum.adStateClosed Then SQLconn.Close()
        End Try

        ep.SetError(Me.UcDSN, String.Empty)
    End Sub

    ''' <summary>
    ''' Like the other change handlers below, this clears the sender's error icon and enables
    ''' cmdApply when one is attached.
    ''' </summary>
    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtModPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModPath.TextChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub


    ''' <summary>
    ''' Any edit to txtQuery also resets SQLValid, so the query must be parsed again before it
    ''' counts as valid.
    ''' </summary>
    Private Sub txtQuery_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuery.TextChanged
        ep.SetError(sender, String.Empty)

        Me.SQLValid = False

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub cmbProcess_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProcess.SelectedIndexChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtServer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub cmbValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbValue.SelectedIndexChanged
        ep.SetError(sender, String.Empty)

        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Subject and message text never get an error icon here; an edit only enables cmdApply.
    ''' </summary>
    Private Sub txtSubject_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.TextChanged
        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    Private Sub txtMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged
        If Me.cmdApply IsNot Nothing Then Me.cmdApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Tests mail login by connecting to txtServer, logging in with either APOP or plain-text
    ''' authentication (the two flags are combined), and disconnecting at once. Authentication
    ''' failures are reported with their message; any other failure goes to _ErrorHandle.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        AppStatus(True)

        ' The license key is set on the library before the POP3 object is created.
        Quiksoft.EasyMail.POP3.License.Key = "YOUR-EASYMAIL-POP3-LICENSE-KEY"
        Dim m_POP3 As New Quiksoft.EasyMail.POP3.POP3

        Try
            m_POP3.Connect(txtServer.Text)
            m_POP3.Login(txtUserID.Text, txtPassword.Text, Quiksoft.EasyMail.POP3.AuthMode.APOP Or Quiksoft.EasyMail.POP3.AuthMode.PlainText)
            m_POP3.Disconnect()
            MessageBox.Show("POP3 Aunthentication succeeded!", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch eX As Quiksoft.EasyMail.POP3.POP3AuthenticationException
            Dim sEx As String
            sEx = "Authentication Exception: " & eX.Message
            MessageBox.Show(sEx)
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try

        AppStatus(False)
    End Sub

#Region "RT Menu..."
    ''' <summary>
    ''' These menu items act only on txtPath, because it is the only control given mnuInserter as
    ''' its context menu.
    ''' </summary>
    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        txtPath.Undo()
    End Sub

    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        Me.txtPath.Cut()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        txtPath.Copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        txtPath.Paste()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        txtPath.SelectedText = String.Empty
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        txtPath.SelectAll()
    End Sub

    ''' <summary>
    ''' cmbType is set before GetConstants is called. The returned text replaces the current
    ''' selection in txtPath, or is inserted at the caret when nothing is selected.
    ''' </summary>
    Private Sub mnuMars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMars.Click
        Dim insertForm As New frmInserter

        insertForm.cmbType.Text = "@@CRD Constants"

        Me.txtPath.SelectedText = insertForm.GetConstants

    End Sub

    ''' <summary>
    ''' An empty result leaves txtPath unchanged. The result must not be Nothing, because its Length
    ''' is read.
    ''' </summary>
    Private Sub mnuDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabase.Click
        Dim oDataItems As New frmDataItems
        Dim sVal As String

        sVal = oDataItems._GetDataItem

        If sVal.Length > 0 Then
            txtPath.SelectedText = sVal
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Table and column lists use UcDSN1's credentials, not UcDSN's, and are cleared and reloaded
    ''' on each drop-down.
    ''' </summary>
    Private Sub cmbTableName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTableName.DropDown
        cmbTableName.Items.Clear()

        Dim oData As New clsMarsData

        oData._GetTables(cmbTableName, UcDSN1.cmbDSN.Text, UcDSN1.txtUserID.Text, UcDSN1.txtPassword.Text)
    End Sub

    ''' <summary>
    ''' The column list depends on cmbTableName.Text, so a table must be chosen first; otherwise
    ''' there is no table to read columns from.
    ''' </summary>
    Private Sub cmbColumn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbColumn.DropDown
        cmbColumn.Items.Clear()

        Dim oData As New clsMarsData

        oData._GetColumns(cmbColumn, UcDSN1.cmbDSN.Text, cmbTableName.Text, UcDSN1.txtUserID.Text, UcDSN1.txtPassword.Text)
    End Sub

    ''' <summary>
    ''' The two radio handlers mirror each other. Both fire when the choice switches, and each
    ''' leaves exactly one of grpTable and grpRecordset visible.
    ''' </summary>
    Private Sub optTable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTable.CheckedChanged
        grpTable.Visible = optTable.Checked
        grpRecordset.Visible = Not optTable.Checked
    End Sub

    Private Sub optRecordset_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRecordset.CheckedChanged
        grpRecordset.Visible = optRecordset.Checked
        grpTable.Visible = Not optRecordset.Checked
    End Sub

    Private Sub cmdRsBuild_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRsBuild.Click
        Dim buildQ As New frmDynamicParameter

        Dim parseStr(1) As String
        Dim connectionString As String
        connectionString = ""

        If UcDSN1.cmbDSN.Text.Length > 0 Then connectionString = UcDSN1.cmbDSN.Text & "|" & UcDSN1.txtUserID.Text & "|" & UcDSN1.txtPassword.Text & "|"

        parseStr = buildQ._ReturnSQLQuery(connectionString, txtRsQuery.Text)

        If parseStr Is Nothing Then Return

        connectionString = parseStr(0)
        txtRsQuery.Text = parseStr(1)

        Me.UcDSN1.cmbDSN.Text = connectionString.Split(New Char() {"|"c})(0)
        Me.UcDSN1.txtUserID.Text = connectionString.Split(New Char() {"|"c})(1)
        Me.UcDSN1.txtPassword.Text = connectionString.Split(New Char() {"|"c})(2)
    End Sub

    ''' <summary>
    ''' Returns early on an empty query and leaves SQLValid as it was. Otherwise it works like
    ''' cmdParse_Click, but against UcDSN1 and txtRsQuery, and it clears only UcDSN1's error icon.
    ''' </summary>
    Private Sub cmdRsParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRsParse.Click
        Dim test As New ADODB.Recordset
        Dim SQLconn As New ADODB.Connection

        If Me.txtRsQuery.Text.Length = 0 Then Return

        Try
            SQLconn.Open(UcDSN1.cmbDSN.Text, UcDSN1.txtUserID.Text, UcDSN1.txtPassword.Text)

            test.Open(txtRsQuery.Text, SQLconn, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            test.Close()

            MessageBox.Show("SQL query is valid", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.SQLValid = True
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Me.SQLValid = False
        Finally
            If SQLconn.State <> ADODB.ObjectStateEnum.adStateClosed Then SQLconn.Close()
        End Try

        ep.SetError(Me.UcDSN1, String.Empty)
    End Sub

    Private Sub cmbRsColumn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRsColumn.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Gets the column names by opening the query itself and reading its Fields collection. With an
    ''' empty query it returns before clearing, so the previous items stay in the list.
    ''' </summary>
    Private Sub cmbRsColumn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRsColumn.DropDown
        If Me.txtRsQuery.Text.Length = 0 Then Return

        cmbRsColumn.Items.Clear()

        Dim ADOCN As ADODB.Connection
        Dim oRs As New ADODB.Recordset
        Dim X As Integer

        ADOCN = New ADODB.Connection

        Try
        With UcDSN1
            ADOCN.Open(.cmbDSN.Text, .txtUserID.Text, .txtPassword.Text)
        End With

        oRs.Open(Me.txtRsQuery.Text, ADOCN, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        For X = 0 To oRs.Fields.Count - 1
            cmbRsColumn.Items.Add(oRs.Fields.Item(X).Name)
        Next

        oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        Finally
            If oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()
            If ADOCN.State <> ADODB.ObjectStateEnum.adStateClosed Then ADOCN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the columns of txtQuery's result as key candidates, skipping long Unicode text columns
    ''' (adLongVarWChar). The list is cleared before the Try, so after a failed open it stays empty
    ''' and the message suggests checking the credentials.
    ''' </summary>
    Private Sub cmbKey_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKey.DropDown

        Dim ADOCN As ADODB.Connection
        Dim ORS As New ADODB.Recordset
        Dim X As Integer

        ADOCN = New ADODB.Connection

        cmbKey.Items.Clear()

        Try

            With UcDSN
                ADOCN.Open(.cmbDSN.Text, .txtUserID.Text, .txtPassword.Text)
            End With

            ORS.Open(txtQuery.Text, ADOCN, ADODB.CursorTypeEnum.adOpenForwardOnly, _
            ADODB.LockTypeEnum.adLockReadOnly)

            For X = 0 To ORS.Fields.Count - 1
                If ORS.Fields.Item(X).Type <> ADODB.DataTypeEnum.adLongVarWChar Then
                    cmbKey.Items.Add(ORS.Fields.Item(X).Name)
                End If
            Next

            ORS.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "Please check the provided credentials", False)
        Finally
            If ADOCN.State <> ADODB.ObjectStateEnum.adStateClosed Then ADOCN.Close()
        End Try

    End Sub

    Private Sub cmbKey_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKey.SelectedIndexChanged

    End Sub
End Class
