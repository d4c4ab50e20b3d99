Imports Microsoft.Win32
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
                ' Fields are read by position after splitting on ';': index 1 is Password, 3 is
                ' User ID and 4 is Data Source. For example, "User ID=sa" yields "sa". This relies
                ' on the order written below, and a ';' or '=' inside a value shifts the fields.
                .cmbDSN.Text = sVal.Split(";")(4).Split("=")(1)
                .txtUserID.Text = sVal.Split(";")(3).Split("=")(1)
                .txtPassword.Text = sVal.Split(";")(1).Split("=")(1)
            End With
        End If

        Me.ShowDialog()

        ' Cancel returns without saving, so the registry keeps its old value.
        If Me.UserCancel = True Then Return

        With Me.UcDSN
            ' Keeps the field order that the parsing above depends on.
            sVal = "Provider=MSDASQL.1;Password=" & .txtPassword.Text & ";Persist Security Info=True;User ID=" & .txtUserID.Text & _
            ";Data Source=" & .cmbDSN.Text
        End With

        oUI._SaveRegistry(Registry.LocalMachine, sKey, "ConString", sVal)

        MessageBox.Show("The new login information will take effect after CRD is restarted", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub
End Class
