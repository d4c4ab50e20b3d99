Public Class frmSMTP
    ''' <summary>
    ''' Starts False and is set only by the Cancel handler, so the callers save after ShowDialog
    ''' returns unless that handler ran.
    ''' </summary>
    Dim UserCancel As Boolean
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Shows the duplicate-name message beside txtName, and txtName_TextChanged clears it.
    ''' </summary>
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' Holds "Add" or "Edit" and is set before the dialog opens, so cmdOK_Click runs the
    ''' duplicate-name test only when adding.
    ''' </summary>
    Dim Mode As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Escape also reaches this handler because cmdCancel is the form's CancelButton.
        UserCancel = True
        Me.Close()
    End Sub

    Public Sub _AddServer()
        Mode = "Add"
        ' ShowDialog blocks until the form closes, and a modal form is hidden rather than disposed
        ' on Close, so the typed values can still be read below.
        Me.ShowDialog()

        If UserCancel = True Then Return

        ' The column order must match the order of the values built into sVals.
        Dim sCols As String = "SMTPID,SMTPName,SMTPServer,SMTPUser,SMTPPassword," & _
        "SMTPSenderName,SMTPSenderAddress,SMTPTimeout,IsBackup"

        Dim sVals As String

        ' Text values are passed through SQLPrepare and quoted, and the password is encrypted
        ' first. The timeout goes in unquoted (for example 30), and the backup flag becomes 1 or
        ' 0.
        sVals = oData._CreateDataID & "," & _
        "'" & SQLPrepare(txtName.Text) & "'," & _
        "'" & SQLPrepare(txtSMTPServer.Text) & "'," & _
        "'" & SQLPrepare(txtSMTPUserID.Text) & "'," & _
        "'" & SQLPrepare(Encrypt(txtSMTPPassword.Text, "ENCRYPTION_KEY_PLACEHOLDER")) & "'," & _
        "'" & SQLPrepare(txtSMTPSenderName.Text) & "'," & _
        "'" & SQLPrepare(txtSMTPSenderAddress.Text) & "'," & _
        cmbSMTPTimeout.Value & "," & _
        Convert.ToInt32(chkBackup.Checked)

        oData._InsertData("SMTPServers", sCols, sVals, True)

    End Sub

    Public Sub _EditServer(ByVal nServerID As Integer)
        Mode = "Edit"

        Dim SQL As String
        Dim oRs As ADODB.Recordset

        SQL = "SELECT * FROM SMTPServers WHERE SMTPID =" & nServerID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' With no matching row, the controls keep their defaults and the later UPDATE matches
        ' nothing.
        If Not oRs.EOF Then
            cmdOK.Enabled = True

            txtName.Text = oRs.Fields("smtpname").Value
            txtSMTPServer.Text = oRs.Fields("smtpserver").Value
            txtSMTPUserID.Text = oRs.Fields("smtpuser").Value
            ' Both save paths store the password encrypted, so it is decrypted with the same key
            ' for display.
            txtSMTPPassword.Text = Decrypt(oRs.Fields("smtppassword").Value, "ENCRYPTION_KEY_PLACEHOLDER")
            txtSMTPSenderName.Text = oRs.Fields("smtpsendername").Value
            txtSMTPSenderAddress.Text = oRs.Fields("smtpsenderaddress").Value
            cmbSMTPTimeout.Value = oRs.Fields("smtptimeout").Value
            ' Any non-zero stored value becomes True.
            chkBackup.Checked = Convert.ToBoolean(oRs.Fields("isbackup").Value)
        End If

        Me.ShowDialog()

        If UserCancel = True Then Return

        ' Builds the SET list with the same quoting and encryption as _AddServer.
        SQL = "SMTPName = '" & SQLPrepare(txtName.Text) & "'," & _
        "SMTPServer = '" & SQLPrepare(txtSMTPServer.Text) & "'," & _
        "SMTPUser = '" & SQLPrepare(txtSMTPUserID.Text) & "'," & _
        "SMTPPassword = '" & SQLPrepare(Encrypt(txtSMTPPassword.Text, "ENCRYPTION_KEY_PLACEHOLDER")) & "'," & _
        "SMTPSenderName = '" & SQLPrepare(txtSMTPSenderName.Text) & "'," & _
        "SMTPSenderAddress = '" & SQLPrepare(txtSMTPSenderAddress.Text) & "'," & _
        "SMTPTimeout = " & cmbSMTPTimeout.Value & _
        ",IsBackup = " & Convert.ToInt32(chkBackup.Checked)

        SQL = "UPDATE SMTPServers SET " & SQL & " WHERE SMTPID = " & nServerID

        oData._WriteData(SQL, True, False)
    End Sub

    Private Sub frmSMTP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim oMsg As New clsMarsMessaging


        ' Success enables OK and failure disables it, so after a failed test the user must pass a
        ' test before saving.
        If oMsg._TestSMTP(txtSMTPServer.Text, txtSMTPUserID.Text, _
            txtSMTPPassword.Text, CInt(cmbSMTPTimeout.Value), _
            txtSMTPSenderName.Text, txtSMTPSenderAddress.Text) = True Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If Mode = "Add" Then
            ' Names are checked only in Add mode, so an edit that keeps the row's own name is not
            ' reported as a duplicate.
            If oData._IsDuplicate("SMTPServers", "SMTPName", txtName.Text, False) = True Then
                ep.SetError(txtName, "An SMTP Server with this name already exists. Please change the name and try again")
                txtName.Focus()

                ' Leaving without Close keeps the dialog open, so the caller's save does not run
                ' yet.
                Exit Sub
            End If
        End If

        ' Closing returns control to _AddServer or _EditServer, which then writes the values.
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Clears the duplicate-name error as soon as the name is edited.
        ep.SetError(Me.txtName, String.Empty)
    End Sub

End Class
