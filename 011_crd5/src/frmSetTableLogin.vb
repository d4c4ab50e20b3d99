Imports System.Data.OleDb
Public Class frmSetTableLogin
    ''' <summary>
    ''' Shared by both _SaveLoginInfo overloads, first to read any saved login and then to write the
    ''' new one.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Set only by the Cancel handler and read after ShowDialog returns, so the caller can tell a
    ''' cancelled dialog from a confirmed one.
    ''' </summary>
    Private UserCancel As Boolean
    ''' <summary>
    ''' Used by cmdOK_Click to flag the first required field that is left empty.
    ''' </summary>
    Dim ep As New ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSetTableLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Subreport version, which works on SubReportTable. A positive nTableID edits that existing
    ''' row, and the default 0 inserts a new row. It returns False on cancel, otherwise whatever
    ''' _WriteData returns.
    ''' </summary>
    Public Function _SaveLoginInfo(ByVal sName As String, ByVal nReportID As Integer, ByVal sTable As String, Optional ByVal nTableID As Integer = 0) As Boolean
        ' The checkbox is forced on and hidden, so the user always enters explicit login details.
        UcLogin.chkLogin.Checked = True
        UcLogin.chkLogin.Visible = False
        Dim SQL As String

        ' Saved values are loaded only when an existing row is being edited, so a new row starts
        ' with empty fields.
        If nTableID > 0 Then
            SQL = "SELECT * FROM SubReportTable WHERE RptTableID =" & nTableID

            Dim oRs As ADODB.Recordset

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs IsNot Nothing Then
                ' If no row matches, the fields stay as they were and the dialog still opens. The
                ' later UPDATE then targets that same id.
                If oRs.EOF = False Then
                    With Me.UcLogin
                        .txtServer.Text = oRs("rptserver").Value
                        .txtDatabase.Text = oRs("rptdatabase").Value
                        .txtUserID.Text = oRs("rptuserid").Value
                        ' The password is stored encrypted, so it is decrypted for display and
                        ' encrypted again before it is saved.
                        .txtPassword.Text = _DecryptDBValue(oRs("rptpassword").Value)
                    End With
                End If

                oRs.Close()
            End If
        End If

        ' Blocks until the form closes, either through OK after validation passes or through
        ' Cancel.
        Me.ShowDialog()

        If UserCancel = True Then Return False

        With Me.UcLogin
            If nTableID > 0 Then

                ' All four columns are overwritten each time. For nTableID 42 the result reads
                ' "UPDATE SubReportTable SET RptServer = '...', ... WHERE RptTableID = 42".
                SQL = "RptServer = '" & SQLPrepare(.txtServer.Text) & "'," & _
                "RptDatabase ='" & SQLPrepare(.txtDatabase.Text) & "'," & _
                "RptUserID = '" & SQLPrepare(.txtUserID.Text) & "'," & _
                "RptPassword = '" & SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "' "

                SQL = "UPDATE SubReportTable SET " & _
                    SQL & " WHERE RptTableID = " & nTableID


            Else
                Dim sFields As String = "RptTableID,SubReportName,ReportID,TableName,RptServer,RptDatabase,RptUserID,RptPassword"
                Dim sValues As String

                ' Values must follow the order of sFields. The new id and nReportID go in
                ' unquoted, and each text value goes through SQLPrepare before it is quoted.
                sValues = oData._CreateDataID & _
                  ",'" & SQLPrepare(sName) & "'," & _
                  nReportID & ",'" & _
                  SQLPrepare(sTable) & "','" & _
                  SQLPrepare(.txtServer.Text) & "','" & _
                  SQLPrepare(.txtDatabase.Text) & "','" & _
                  SQLPrepare(.txtUserID.Text) & "','" & _
                  SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "'"

                SQL = "INSERT INTO SubReportTable (" & _
                sFields & ") VALUES (" & sValues & ")"

            End If
        End With


        Return oData._WriteData(SQL, True, False)

    End Function

    ''' <summary>
    ''' Main report version, which works on ReportTable without a SubReportName column. Apart from
    ''' that it mirrors the overload above, so changes to one usually belong in both.
    ''' </summary>
    Public Function _SaveLoginInfo(ByVal nReportID As Integer, ByVal sTable As String, Optional ByVal nTableID As Integer = 0) As Boolean



        UcLogin.chkLogin.Checked = True
        UcLogin.chkLogin.Visible = False
        Dim SQL As String

        If nTableID > 0 Then
            SQL = "SELECT * FROM ReportTable WHERE RptTableID =" & nTableID

            Dim oRs As ADODB.Recordset

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)


            If oRs IsNot Nothing Then
                If oRs.EOF = False Then
                    With Me.UcLogin
                        .txtServer.Text = oRs("rptserver").Value
                        .txtDatabase.Text = oRs("rptdatabase").Value
                        .txtUserID.Text = oRs("rptuserid").Value
                        .txtPassword.Text = _DecryptDBValue(oRs("rptpassword").Value)
                    End With
                End If

                oRs.Close()
            End If
        End If

        Me.ShowDialog()

        If UserCancel = True Then Return False

        With Me.UcLogin
            If nTableID > 0 Then

                SQL = "RptServer = '" & SQLPrepare(.txtServer.Text) & "'," & _
                "RptDatabase ='" & SQLPrepare(.txtDatabase.Text) & "'," & _
                "RptUserID = '" & SQLPrepare(.txtUserID.Text) & "'," & _
                "RptPassword = '" & SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "' "

                SQL = "UPDATE ReportTable SET " & _
                    SQL & " WHERE RptTableID = " & nTableID


            Else
                ' Seven columns here against eight in the subreport insert, and sValues below must
                ' match this order.
                Dim sFields As String = "RptTableID,ReportID,TableName,RptServer,RptDatabase,RptUserID,RptPassword"
                Dim sValues As String

                sValues = oData._CreateDataID & _
                  "," & nReportID & ",'" & _
                  SQLPrepare(sTable) & "','" & _
                  SQLPrepare(.txtServer.Text) & "','" & _
                  SQLPrepare(.txtDatabase.Text) & "','" & _
                  SQLPrepare(.txtUserID.Text) & "','" & _
                  SQLPrepare(_EncryptDBValue(.txtPassword.Text)) & "'"

                SQL = "INSERT INTO ReportTable (" & _
                sFields & ") VALUES (" & sValues & ")"

            End If
        End With


        Return oData._WriteData(SQL, True, False)
    End Function

    ''' <summary>
    ''' The designer gives this button DialogResult.Cancel, which closes the dialog. This flag is
    ''' what makes _SaveLoginInfo skip the write.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
    End Sub

    ''' <summary>
    ''' Only the user id and then the password are required, and server and database may be blank.
    ''' The first empty field gets an error and focus, and the form stays open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        With Me.UcLogin
            If .txtUserID.Text.Length = 0 Then
                ep.SetError(.txtUserID, "Please specify the user id")
                .txtUserID.Focus()
                Exit Sub
            ElseIf .txtPassword.Text.Length = 0 Then
                ep.SetError(.txtPassword, "Please specify the password")
                .txtPassword.Focus()
                Exit Sub
            End If
        End With
        ' Closing here lets ShowDialog return with UserCancel still False, so the caller goes on
        ' to save.
        Me.Close()
    End Sub

End Class
