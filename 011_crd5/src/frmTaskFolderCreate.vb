''' <summary>
''' Creates a folder: ProgramPath.
''' </summary>
Public Class frmTaskFolderCreate
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "CreateFolder"
        Me.Text = "Create Folder"
        _AddPath("Folder", "ProgramPath", PathKind.Folder)
    End Sub

End Class
