''' <summary>
''' Writes text to a file: the file in ProgramPath, the text in Msg (placeholders are filled in at
''' run time) and ReplaceFiles, which replaces the file rather than adding to it.
''' </summary>
Public Class frmTaskWriteFile
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "WriteFile"
        Me.Text = "Write Text File"
        _AddPath("File", "ProgramPath", PathKind.SaveFile)
        _AddText("Text", "Msg", 8, False)
        _AddCheck("Replace the file (otherwise add to its end)", "ReplaceFiles")
    End Sub

End Class
