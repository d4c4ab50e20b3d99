''' <summary>
''' Shows the application's folder tree in a modal dialog and returns the chosen node's path and ID
''' from _GetFolder. Each node's Tag is read as colon-separated fields: the first is the node type,
''' which decides whether OK is enabled, and the second is the ID that is returned. isCancel, set
''' only by the Cancel button, and the node chosen with OK tell _GetFolder after ShowDialog returns
''' which of the two results to build.
''' </summary>
Public Class frmFolders
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim isCancel As Boolean
    Public SelectDeskTop As Boolean = False

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        isCancel = True
        Me.Close()
    End Sub

    Private Sub frmFolders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oUI As New clsMarsUI

        FormatForWinXP(Me)

        oUI._BuildTree(tvFolders, False, False)

        ' _BuildTree must have added at least one node, or Nodes(0) throws.
        tvFolders.Nodes(0).Expand()

    End Sub

    Public Function _GetFolder(Optional ByVal sTitle As String = "Please select the folder") As String()
        Dim ret(1) As String

        Label1.Text = sTitle

        Me.ShowDialog()

        ' Esc also runs this path, since cmdCancel is the form's CancelButton, and so does the
        ' title-bar close box, which leaves no node chosen; the flag is reset so a reused instance
        ' starts clean, and the ID slot reads "0" after conversion.
        If isCancel = True Or oChosen Is Nothing Then
            ret(0) = ""
            ret(1) = 0
            Me.Close()

            isCancel = False
            Return ret
        Else
            ret(0) = oChosen.FullPath
            ret(1) = GetDelimitedWord(oChosen.Tag, 2, ":")

            Return ret
        End If
    End Function

    ''' <summary>
    ''' Folder nodes always enable OK; Desktop nodes enable it only when the caller set
    ''' SelectDeskTop before showing the form.
    ''' </summary>
    Private Sub tvFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        Dim sType As String

        sType = GetDelimitedWord(tvFolders.SelectedNode.Tag, 1, ":")

        If sType = "Folder" Then
            cmdOK.Enabled = True
        ElseIf SelectDeskTop = True Then
            If sType = "Desktop" Then cmdOK.Enabled = True Else cmdOK.Enabled = False
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub tvFolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFolders.Click
        Dim sType As String

        sType = GetDelimitedWord(tvFolders.SelectedNode.Tag, 1, ":")

        If sType = "Folder" Then
            cmdOK.Enabled = True
        Else
            cmdOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The node chosen with OK, kept because a tree can lose its selection once the closed dialog's
    ''' window is gone (Mono clears it).
    ''' </summary>
    Dim oChosen As TreeNode

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        oChosen = tvFolders.SelectedNode
        Me.Close()
    End Sub

    Private Sub tvFolders_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFolders.DoubleClick
        ' GetNodeCount(True) counts all descendants, so a double-click confirms only a selectable
        ' leaf; on a parent node it is left to expand or collapse.
        If cmdOK.Enabled = True And tvFolders.SelectedNode.GetNodeCount(True) = 0 Then
            cmdOK_Click(sender, e)
        End If

    End Sub
End Class
