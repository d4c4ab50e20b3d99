''' <summary>
''' Shown at start-up while CRDUsers holds no administrator: creates the first administrator's
''' login through clsMarsUsers, so the login that follows can use it.
''' </summary>
Public Class frmSetupAdmin
    Dim ep As New ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSetupAdmin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ep.Clear()

        If txtUserID.Text.Length = 0 Then
            ep.SetError(txtUserID, "Please enter the administrator's user ID")
            txtUserID.Focus()
            Return
        ElseIf txtPassword.Text.Length = 0 Then
            ep.SetError(txtPassword, "Please enter the administrator's password")
            txtPassword.Focus()
            Return
        ElseIf txtPassword.Text <> txtConfirm.Text Then
            ep.SetError(txtConfirm, "The passwords do not match")
            txtConfirm.Focus()
            txtConfirm.SelectAll()
            Return
        End If

        Dim oUsers As New clsMarsUsers

        If oUsers._AddUser(txtUserID.Text, txtPassword.Text, txtFirstName.Text, txtLastName.Text, _
        "Administrator", False) = True Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
