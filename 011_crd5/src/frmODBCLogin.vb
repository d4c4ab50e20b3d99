Imports Microsoft.Win32
Imports System.Data.Common
Partial Public Class frmODBCLogin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only cmdCancel_Click sets this. Closing through OK leaves it False, which tells _EditLogins
    ''' to save.
    ''' </summary>
    Dim UserCancel As Boolean = False

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
        Me.Close()
    End Sub

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click

        ' OK stays disabled until a Connect click passes validation, and a later failed check
        ' disables it again.
        If Me.UcDSN._Validate = True Then
            Me.cmdOK.Enabled = True

        Else
            Me.cmdOK.Enabled = False
        End If

    End Sub

    Private Sub frmODBCLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Loads the saved connection string into UcDSN, shows the dialog modally, then writes the
    ''' edited values back under the same registry value.
    ''' </summary>
    Public Sub _EditLogins()
        Dim oUI As New clsMarsUI
        Dim sVal As String

        sVal = oUI._ReadRegistry(Registry.LocalMachine, sKey, "ConString", "")

        ' With no saved value, it falls back to a default string with an empty user and password
        ' and data source CRD.
        If sVal.Length = 0 Then
            sVal = "Provider=MSDASQL.1;Password=;Persist Security Info=True;User ID=;Data Source=CRD"
        End If

        If sVal.Length > 0 Then
            With Me.UcDSN
                ' Fields are read by key: Password, User ID and Data Source. For example,
                ' "User ID=sa" yields "sa". Quoted values may hold ';' or '='.
                Dim oVal As Object = Nothing
                Dim oCsb As New DbConnectionStringBuilder
                oCsb.ConnectionString = sVal
                If oCsb.TryGetValue("Data Source", oVal) Then .cmbDSN.Text = Convert.ToString(oVal)
                If oCsb.TryGetValue("User ID", oVal) Then .txtUserID.Text = Convert.ToString(oVal)
                If oCsb.TryGetValue("Password", oVal) Then .txtPassword.Text = Convert.ToString(oVal)
            End With
        End If

        Me.ShowDialog()

        ' Cancel returns without saving, so the registry keeps its old value.
        If Me.UserCancel = True Then Return

        With Me.UcDSN
            ' Keeps the usual field order; values holding ';' or '=' are quoted.
            Dim oSb As New System.Text.StringBuilder
            DbConnectionStringBuilder.AppendKeyValuePair(oSb, "Provider", "MSDASQL.1")
            DbConnectionStringBuilder.AppendKeyValuePair(oSb, "Password", .txtPassword.Text)
            DbConnectionStringBuilder.AppendKeyValuePair(oSb, "Persist Security Info", "True")
            DbConnectionStringBuilder.AppendKeyValuePair(oSb, "User ID", .txtUserID.Text)
            DbConnectionStringBuilder.AppendKeyValuePair(oSb, "Data Source", .cmbDSN.Text)
            sVal = oSb.ToString()
        End With

        oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConString", sVal)

        MessageBox.Show("The new login information will take effect after CRD is restarted", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
