Partial Public Class frmSubReportLogin

    ''' <summary>
    ''' Set only by the Cancel handler, and read after ShowDialog returns to skip saving.
    ''' </summary>
    Dim UserCancel As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSubReportLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub


    ''' <summary>
    ''' Loads any stored login for this subreport name and report ID into the control, shows the
    ''' dialog, and then on OK replaces the stored row.
    ''' </summary>
    Public Sub _SetSubLogin(ByVal SubName As String, Optional ByVal nReportId As Integer = 99999)
        Dim oData As New clsMarsData
        Dim oRes As ADODB.Recordset
        Dim SQL As String
        Dim sField As String
        Dim sFieldValues As String

        SQL = "SELECT * FROM SubReportLogin WHERE SubName = '" & MarsCommon.SQLPrepare(SubName) & "' AND ReportID = " & nReportId

        oRes = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' With no stored row, the fields keep their designer values and the login box stays
        ' unticked.
        If oRes.EOF = False Then
            With Me.UcLogin
                .txtDatabase.Text = oRes.Fields("rptdatabase").Value
                .txtServer.Text = oRes.Fields("rptserver").Value
                .txtUserID.Text = oRes.Fields("rptuserid").Value
                ' The password is stored encrypted; it is decrypted for display here and encrypted
                ' again when saved below.
                .txtPassword.Text = _DecryptDBValue(oRes.Fields("rptpassword").Value)

                ' The login box is ticked only when the stored user ID is not empty.
                If .txtUserID.Text.Length > 0 Then
                    .chkLogin.Checked = True
                End If
            End With
        End If

        oRes.Close()

        With Me.UcLogin
            ' This blocks until the form closes: OK closes it after validation, and Cancel closes
            ' it through its DialogResult.
            Me.ShowDialog()

            If UserCancel = True Then Exit Sub

            ' Deleting before inserting keeps at most one row per name and report from this path,
            ' and unticking the login box leaves no row at all.
            SQL = "DELETE FROM SubReportLogin WHERE SubName = '" & MarsCommon.SQLPrepare(SubName) & "' AND ReportID = " & nReportId

            oData._WriteData(SQL, True, False)

            If .chkLogin.Checked = True Then

                sField = "SubLoginID,ReportID,SubName,RptServer,RptDatabase,RptUserID,RptPassword"

                ' Text values are passed through SQLPrepare and quoted, while the new ID and the
                ' report ID go in unquoted.
                sFieldValues = oData._CreateDataID() & "," & nReportId & ",'" & MarsCommon.SQLPrepare(SubName) & "','" & MarsCommon.SQLPrepare(.txtServer.Text) & "','" & _
                MarsCommon.SQLPrepare(.txtDatabase.Text) & "','" & MarsCommon.SQLPrepare(.txtUserID.Text) & "','" & MarsCommon.SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "'"

                SQL = "INSERT INTO SubReportLogin (" & sField & ") VALUES (" & sFieldValues & ")"

                oData._WriteData(SQL, True, False)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Checks run only when login is ticked: the user ID first, then the password. On the first
    ''' failure the field is flagged and focused and the dialog stays open, so a user of "sa" with
    ''' an empty password stops at the password.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        With UcLogin
            If .chkLogin.Checked = True Then
                If .txtUserID.Text.Length = 0 Then
                    .ep.SetError(.txtUserID, "Please the database userid")
                    .txtUserID.Focus()
                    Return
                ElseIf .txtPassword.Text.Length = 0 Then
                    .ep.SetError(.txtPassword, "Please provide the database password")
                    .txtPassword.Focus()
                    Return
                End If
            End If
        End With

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
    End Sub
End Class
