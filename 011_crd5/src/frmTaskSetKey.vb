''' <summary>
''' Sets a registry value: the key in ProgramPath, the value name in ProgramParameters and the value
''' in FileList.
''' </summary>
Public Class frmTaskSetKey
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "RegistrySetKey"
        Me.Text = "Set Value"
        _AddKey("Key", "ProgramPath")
        _AddText("Value name", "ProgramParameters")
        _AddText("Value", "FileList", 1, False)
    End Sub

End Class
