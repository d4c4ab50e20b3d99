''' <summary>
''' Downloads a file of the server folder: its name in FileList, the local folder in ProgramPath and
''' ReplaceFiles.
''' </summary>
Public Class frmTaskFTPDownload
    Inherits frmTaskFTP

    Public Sub New()
        MyBase.New()

        TaskType = "FTPDownload"
        Me.Text = "Download File"
        _AddText("File to download", "FileList")
        _AddPath("Save into folder", "ProgramPath", PathKind.Folder)
        _AddCheck("Replace a file that exists there", "ReplaceFiles")
    End Sub

End Class
