''' <summary>
''' Lists the task lists that ucTasks saves (the XML files of the Tasks folder under sAppPath) so
''' that one can be picked for import.
''' </summary>
Public Class frmTaskManager

    ''' <summary>
    ''' Returns the full path of the task list picked, or an empty string when the dialog is
    ''' cancelled or nothing is picked.
    ''' </summary>
    Public Function _GetTaskListPath() As String
        Dim sPath As String = sAppPath & "\Tasks\"

        If System.IO.Directory.Exists(sPath) Then
            For Each sFile As String In System.IO.Directory.GetFiles(sPath, "*.xml")
                lsvLists.Items.Add(System.IO.Path.GetFileNameWithoutExtension(sFile))
            Next
        End If

        If Me.ShowDialog() <> DialogResult.OK Or lsvLists.SelectedItems.Count = 0 Then Return String.Empty

        Return sPath & lsvLists.SelectedItems(0).Text & ".xml"
    End Function

    Private Sub lsvLists_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvLists.DoubleClick
        If lsvLists.SelectedItems.Count > 0 Then Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmTaskManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
