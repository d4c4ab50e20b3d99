''' <summary>
''' Copies files into a folder: the files in FileList, the folder in ProgramPath and ReplaceFiles.
''' </summary>
Public Class frmTaskCopyFile
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "CopyFile"
        Me.Text = "Copy File"
        _AddFiles("Files to copy", "FileList")
        _AddPath("Copy into folder", "ProgramPath", PathKind.Folder)
        _AddCheck("Replace files that exist there", "ReplaceFiles")
    End Sub

End Class
