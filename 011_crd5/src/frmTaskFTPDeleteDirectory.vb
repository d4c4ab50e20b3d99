''' <summary>
''' Deletes a directory of the server folder with its contents: its name in FileList.
''' </summary>
Public Class frmTaskFTPDeleteDirectory
    Inherits frmTaskFTP

    Public Sub New()
        MyBase.New()

        TaskType = "FTPDeleteDirectory"
        Me.Text = "Delete Directory"
        _AddText("Directory to delete", "FileList")
    End Sub

End Class
