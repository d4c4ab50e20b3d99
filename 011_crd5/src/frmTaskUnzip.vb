''' <summary>
''' Extracts a zip file into a folder: the zip file in ProgramPath and the folder in FileList.
''' </summary>
Public Class frmTaskUnzip
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "UnzipFile"
        Me.Text = "Unzip File"
        _AddPath("Zip file", "ProgramPath", PathKind.OpenFile)
        _AddPath("Extract into folder", "FileList", PathKind.Folder)
    End Sub

End Class
