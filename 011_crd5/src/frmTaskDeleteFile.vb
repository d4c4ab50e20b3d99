''' <summary>
''' Deletes files: the files in FileList.
''' </summary>
Public Class frmTaskDeleteFile
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "DeleteFile"
        Me.Text = "Delete File"
        _AddFiles("Files to delete", "FileList")
    End Sub

End Class
