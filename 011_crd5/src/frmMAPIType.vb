Imports Microsoft.Win32

''' <summary>
''' Asked when the service is installed with MAPI mail: the service logs on either with the
''' profile set in Options ("Single") or to an Exchange server with a mailbox alias, the values
''' clsMarsMessaging.SendMAPI reads.
''' </summary>
Public Class frmMAPIType
    Dim ep As New ErrorProvider
    Dim UserCancel As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Saves the choice and returns True, or returns False when the user cancels.
    ''' </summary>
    Public Function MAPISetup() As Boolean
        Dim oUI As New clsMarsUI

        optServer.Checked = (oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIType", "Single") = "Server")
        txtServer.Text = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIServer", "")
        txtAlias.Text = oUI._ReadRegistry(Registry.LocalMachine, sKey, "MAPIAlias", "")

        Me.ShowDialog()

        If UserCancel = True Then Return False

        If optSingle.Checked = True Then
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "MAPIType", "Single")
        Else
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "MAPIType", "Server")
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "MAPIServer", txtServer.Text)
            oUI._SaveRegistry(Registry.LocalMachine, sKey, "MAPIAlias", txtAlias.Text)
        End If

        Return True
    End Function

    Private Sub frmMAPIType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
        optServer_CheckedChanged(sender, e)
    End Sub

    Private Sub optServer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optServer.CheckedChanged
        txtServer.Enabled = optServer.Checked
        txtAlias.Enabled = optServer.Checked
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If optServer.Checked = True And (txtServer.Text.Length = 0 Or txtAlias.Text.Length = 0) Then
            ep.SetError(txtServer, "Please enter the server and the mailbox alias")
            txtServer.Focus()
            Return
        End If

        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
