''' <summary>
''' Asks for a login to a remote CRD system and checks it against that system's own CRDUsers
''' table before the editor connects to it.
''' </summary>
Public Class frmRemoteLogin
    Dim UserCancel As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Returns True when the user ID and password typed match a user of the database file sPath.
    ''' Cancel or a failed check gives False.
    ''' </summary>
    Public Function CheckLogin(ByVal sPath As String) As Boolean
        Dim oCon As New ADODB.Connection
        Dim oRs As ADODB.Recordset

        txtUserID.Text = gUser

        Me.ShowDialog()

        If UserCancel = True Then Return False

        Try
            oCon.Mode = ADODB.ConnectModeEnum.adModeShareDenyNone
            oCon.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sPath & ";Persist Security Info=False")

            oRs = _RunParams(oCon, "SELECT Password FROM CRDUsers WHERE UserID = ?", txtUserID.Text)

            CheckLogin = (oRs.EOF = False AndAlso Decrypt(IsNull(oRs(0).Value, ""), "qwer][po") = txtPassword.Text)

            oRs.Close()
            oCon.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmRemoteLogin.CheckLogin", _GetLineNumber(ex.StackTrace))
            Return False
        End Try
    End Function

    Private Sub frmRemoteLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
