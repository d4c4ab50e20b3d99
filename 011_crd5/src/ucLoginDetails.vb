''' <summary>
''' The database login a report runs under: server, database, user ID and password, used only
''' while chkLogin is ticked.
''' </summary>
Public Class ucLoginDetails

    ''' <summary>
    ''' The forms that hold this control show their login errors on it.
    ''' </summary>
    Public ep As New System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' The Apply button of the form that holds this control, if it has one; any change enables it.
    ''' </summary>
    Public cmdApply As Button

    Private Sub chkLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogin.CheckedChanged
        txtServer.Enabled = chkLogin.Checked
        txtDatabase.Enabled = chkLogin.Checked
        txtUserID.Enabled = chkLogin.Checked
        txtPassword.Enabled = chkLogin.Checked

        _Changed(sender, e)
    End Sub

    Private Sub _Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServer.TextChanged, _
    txtDatabase.TextChanged, txtUserID.TextChanged, txtPassword.TextChanged
        ep.SetError(sender, String.Empty)

        If cmdApply IsNot Nothing Then cmdApply.Enabled = True
    End Sub

End Class
