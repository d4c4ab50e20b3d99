''' <summary>
''' Administrators add, change and delete CRD users here; the tree lists the users by role.
''' </summary>
Public Class frmUserManager
    ''' <summary>
    ''' Marks the field that failed validation in cmdSave_Click; selecting a user, starting a new
    ''' one and saving all clear it first.
    ''' </summary>
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' Lists, adds and deletes the users; the form itself only holds the fields being edited.
    ''' </summary>
    Dim oUsers As New clsMarsUsers

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmUserManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        oUsers._ListUsers(tvUsers)

        ' The form opens blank, ready for a new user.
        cmdNew_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Selecting a user shows the user's details; the password is shown the way the login reads it.
    ''' </summary>
    Private Sub tvUsers_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvUsers.AfterSelect
        ' Only nodes tagged "UserID" are users, so role nodes are ignored; the node's Text is the
        ' user ID looked up.
        If CStr(e.Node.Tag) <> "UserID" Then Return

        Dim oRs As ADODB.Recordset = _RunParams(Nothing, "SELECT * FROM CRDUsers WHERE UserID = ?", e.Node.Text)

        If oRs.EOF = False Then
            txtUserID.Text = oRs("userid").Value
            ' The stored password is passed through Decrypt and copied into txtConfirm, so saving
            ' an unchanged user passes the match check.
            txtPassword.Text = Decrypt(IsNull(oRs("password").Value, ""), "qwer][po")
            txtConfirm.Text = txtPassword.Text
            txtFirstName.Text = IsNull(oRs("firstname").Value, "")
            txtLastName.Text = IsNull(oRs("lastname").Value, "")
            cmbRole.Text = IsNull(oRs("userrole").Value, "")
            ' A null autologin counts as off.
            chkAutoLogin.Checked = CBool(IsNull(oRs("autologin").Value, 0))
            ' A read-only ID marks an existing user: cmdDelete acts only in this state, and cmdNew
            ' clears it.
            txtUserID.ReadOnly = True
        End If

        oRs.Close()
        ep.Clear()
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        txtUserID.ReadOnly = False
        txtUserID.Text = String.Empty
        txtPassword.Text = String.Empty
        txtConfirm.Text = String.Empty
        txtFirstName.Text = String.Empty
        txtLastName.Text = String.Empty
        ' The second entry of cmbRole is the default role for a new user.
        cmbRole.SelectedIndex = 1
        chkAutoLogin.Checked = False
        ep.Clear()
        txtUserID.Focus()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ep.Clear()

        ' The checks run in order (ID, password, then match), and the first failure focuses its
        ' field and stops the save.
        If txtUserID.Text.Length = 0 Then
            ep.SetError(txtUserID, "Please enter the user ID")
            txtUserID.Focus()
            Return
        ElseIf txtPassword.Text.Length = 0 Then
            ep.SetError(txtPassword, "Please enter the password")
            txtPassword.Focus()
            Return
        ElseIf txtPassword.Text <> txtConfirm.Text Then
            ep.SetError(txtConfirm, "The passwords do not match")
            txtConfirm.Focus()
            Return
        End If

        ' Only when _AddUser returns True is the tree rebuilt and the ID locked, so the form then
        ' edits that user.
        If oUsers._AddUser(txtUserID.Text, txtPassword.Text, txtFirstName.Text, txtLastName.Text, _
        cmbRole.Text, chkAutoLogin.Checked) = True Then
            oUsers._ListUsers(tvUsers)
            txtUserID.ReadOnly = True
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Nothing is deleted while the form holds an unsaved new user.
        If txtUserID.ReadOnly = False Then Return

        If MessageBox.Show("Delete the user '" & txtUserID.Text & "'?", Application.ProductName, _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            oUsers._DeleteUser(txtUserID.Text)
            oUsers._ListUsers(tvUsers)
            ' After a delete the form is cleared for a new user.
            cmdNew_Click(sender, e)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
