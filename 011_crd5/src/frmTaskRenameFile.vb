''' <summary>
''' Renames or moves a file: the file in ProgramPath, its new full name in FileList and
''' ReplaceFiles.
''' </summary>
Public Class frmTaskRenameFile
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "RenameFile"
        Me.Text = "Rename / Move File"
        _AddPath("File", "ProgramPath", PathKind.OpenFile)
        _AddPath("New name (full path)", "FileList", PathKind.SaveFile)
        _AddCheck("Replace a file of the new name", "ReplaceFiles")
    End Sub

End Class
