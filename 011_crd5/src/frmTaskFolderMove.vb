''' <summary>
''' Moves a folder into another: the folder in ProgramPath and the one it goes into in FileList,
''' both ending in a backslash.
''' </summary>
Public Class frmTaskFolderMove
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "MoveFolder"
        Me.Text = "Rename / Move Folder"
        _AddPath("Folder to move", "ProgramPath", PathKind.Folder)
        _AddPath("Move into folder", "FileList", PathKind.Folder)
    End Sub

End Class
