''' <summary>
''' Creates a directory in the server folder: its name in ProgramPath.
''' </summary>
Public Class frmTaskFTPCreateDirectory
    Inherits frmTaskFTP

    Public Sub New()
        MyBase.New()

        TaskType = "FTPCreateDirectory"
        Me.Text = "Create Directory"
        _AddText("New directory", "ProgramPath")
    End Sub

End Class
