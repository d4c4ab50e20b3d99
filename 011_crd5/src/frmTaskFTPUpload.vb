''' <summary>
''' Uploads files into the server folder: the files in FileList.
''' </summary>
Public Class frmTaskFTPUpload
    Inherits frmTaskFTP

    Public Sub New()
        MyBase.New()

        TaskType = "FTPUpload"
        Me.Text = "Upload File(s)"
        _AddFiles("Files to upload", "FileList")
    End Sub

End Class
