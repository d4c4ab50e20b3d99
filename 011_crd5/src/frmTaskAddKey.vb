''' <summary>
''' Creates a registry key: the parent key in ProgramPath and the new key name in FileList.
''' </summary>
Public Class frmTaskAddKey
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "RegistryCreateKey"
        Me.Text = "Create Key"
        _AddKey("Parent key", "ProgramPath")
        _AddText("New key name", "FileList")
    End Sub

End Class
