''' <summary>
''' Lists the named SMTP servers that destinations can send through, and adds, edits and deletes
''' them with frmSMTP. Opened from Options as a dialog and from the main menu as an MDI child.
''' </summary>
Public Class frmSMTPServers
    ''' <summary>
    ''' Set by the caller before showing: True when shown modally from Options.
    ''' </summary>
    Public IsDialog As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSMTPServers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        If IsDialog = True Then
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
        End If

        LoadServers()
    End Sub

    Private Sub LoadServers()
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim oItem As ListViewItem

        lsvServers.Items.Clear()

        oRs = oData._GetData("SELECT SMTPID, SMTPName, SMTPServer, IsBackup FROM SMTPServers ORDER BY SMTPName")

        If oRs Is Nothing Then Return

        Do While oRs.EOF = False
            oItem = lsvServers.Items.Add(CStr(IsNull(oRs("smtpname").Value, "")))
            oItem.SubItems.Add(CStr(IsNull(oRs("smtpserver").Value, "")))

            If Convert.ToBoolean(IsNull(oRs("isbackup").Value, 0)) = True Then
                oItem.SubItems.Add("Yes")
            Else
                oItem.SubItems.Add("No")
            End If

            oItem.Tag = oRs("smtpid").Value
            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim oSMTP As New frmSMTP

        oSMTP._AddServer()

        LoadServers()
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If lsvServers.SelectedItems.Count = 0 Then Return

        Dim oSMTP As New frmSMTP

        oSMTP._EditServer(lsvServers.SelectedItems(0).Tag)

        LoadServers()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lsvServers.SelectedItems.Count = 0 Then Return

        If MessageBox.Show("Delete the SMTP server '" & lsvServers.SelectedItems(0).Text & "'?", _
        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WriteParams("DELETE FROM SMTPServers WHERE SMTPID = ?", CInt(lsvServers.SelectedItems(0).Tag))

            LoadServers()
        End If
    End Sub

    Private Sub lsvServers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvServers.DoubleClick
        cmdEdit_Click(sender, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
