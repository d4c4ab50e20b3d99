Imports System.Data.OleDb
''' <summary>
''' Shows My Computer with the two hives as a tree and reads a key's subkey names only when its node
''' is selected.
''' </summary>
Public Class ucRegistryBrowser
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Fills the selected node with one child per subkey name, reporting progress through
    ''' clsMarsUI, then expands the node and resets the progress display to Ready. Node text is
    ''' compared in lower case.
    ''' </summary>
    Private Sub tvRegistry_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvRegistry.AfterSelect
        ' Errors do not leave the handler; execution carries on with the statement after the one
        ' that failed.
        On Error Resume Next
        Dim objUIMan As New clsMarsUI

        Dim Item As String
        Dim vals() As String
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim oNode As System.Windows.Forms.TreeNode
        Dim fullPath As String
        Dim keyPath As String
        Dim rKey As Microsoft.Win32.RegistryKey

        Dim numNodes As Integer
        Dim pct As Integer

        numNodes = 0

        Dim tNode As TreeNode = tvRegistry.SelectedNode

        ' Shows the key path without the root, e.g. My Computer\HKEY_CURRENT_USER\Software becomes
        ' HKEY_CURRENT_USER\Software.
        lblPath.Text = tNode.FullPath.Replace("My Computer\", "")

        Select Case tNode.Text.ToLower

            Case "hkey_local_machine"
                regKey = Microsoft.Win32.Registry.LocalMachine

                ' Existing children mean the key was loaded on an earlier selection; returning
                ' here also skips the expand and the Ready reset at the end.
                If tNode.Nodes.Count > 0 Then
                    Exit Sub
                End If

                vals = regKey.GetSubKeyNames

                For Each Item In vals

                    oNode = New TreeNode
                    oNode.ImageIndex = 1
                    oNode.SelectedImageIndex = 1
                    oNode.Text = Item
                    tNode.Nodes.Add(oNode)
                    numNodes = numNodes + 1
                    ' Percentage of names added so far, e.g. the 1st of 3 subkeys gives 1/3*100 =
                    ' 33.3, stored as 33, and the last gives 100.
                    pct = (numNodes / regKey.GetSubKeyNames.Length) * 100
                    objUIMan._BusyProgress(pct, "Opening key...", False)
                Next

                regKey.Close()
            Case "hkey_current_user"
                regKey = Microsoft.Win32.Registry.CurrentUser

                If tNode.Nodes.Count > 0 Then
                    Exit Sub
                End If

                vals = regKey.GetSubKeyNames

                For Each Item In vals

                    oNode = New TreeNode
                    oNode.ImageIndex = 1
                    oNode.SelectedImageIndex = 1
                    oNode.Text = Item
                    tNode.Nodes.Add(oNode)
                    numNodes = numNodes + 1
                    pct = (numNodes / regKey.GetSubKeyNames.Length) * 100
                    objUIMan._BusyProgress(pct, "Opening key...", False)
                Next

                regKey.Close()

            Case "my computer"
                ' The root has no registry key of its own, so it is only expanded.
                GoTo ignore
            Case Else

                If tNode.Nodes.Count > 0 Then
                    Exit Sub
                End If

                ' Deeper keys are located from the node's full tree path, in lower case.
                fullPath = tNode.FullPath.ToLower

                ' Element 1 of the split path names the hive, e.g. my
                ' computer\hkey_local_machine\software yields hkey_local_machine.
                keyPath = fullPath.Split("\")(1).ToLower

                If keyPath = "hkey_local_machine" Then

                    Dim subKey As String

                    ' Removing the root and hive prefix leaves the relative key path, software in
                    ' the example above, which OpenSubKey opens read-only.
                    subKey = fullPath.Replace("my computer\hkey_local_machine\", "")

                    rKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey)

                    vals = rKey.GetSubKeyNames()


                    For Each Item In vals

                        oNode = New TreeNode
                        oNode.ImageIndex = 1
                        oNode.SelectedImageIndex = 1
                        oNode.Text = Item
                        tNode.Nodes.Add(oNode)
                        numNodes = numNodes + 1
                        pct = (numNodes / rKey.GetSubKeyNames.Length) * 100
                        objUIMan._BusyProgress(pct, "Opening key...", False)
                    Next

                    rKey.Close()

                ElseIf keyPath = "hkey_current_user" Then

                    Dim subKey As String

                    subKey = fullPath.Replace("my computer\hkey_current_user\", "")

                    rKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(subKey)

                    vals = rKey.GetSubKeyNames()

                    For Each Item In vals

                        oNode = New TreeNode
                        oNode.ImageIndex = 1
                        oNode.SelectedImageIndex = 1
                        oNode.Text = Item
                        tNode.Nodes.Add(oNode)
                        numNodes = numNodes + 1
                        pct = (numNodes / rKey.GetSubKeyNames.Length) * 100
                        objUIMan._BusyProgress(pct, "Opening key...", False)
                    Next

                    rKey.Close()

                End If

        End Select
ignore:
        ' Reached by the root and by any node filled in this call; the busy display is then closed
        ' with Ready.
        tNode.Expand()
        objUIMan._BusyProgress(0, "Ready", True)
    End Sub

End Class
