''' <summary>
''' Deletes a file of the server folder: its name in FileList.
''' </summary>
Public Class frmTaskFTPDeleteFile
    Inherits frmTaskFTP

    Public Sub New()
        MyBase.New()

        TaskType = "FTPDeleteFile"
        Me.Text = "Delete FTP File"
        _AddText("File to delete", "FileList")
    End Sub

End Class
