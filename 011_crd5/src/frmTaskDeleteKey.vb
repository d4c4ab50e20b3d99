''' <summary>
''' Deletes a registry key: ProgramPath.
''' </summary>
Public Class frmTaskDeleteKey
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "RegistryDeleteKey"
        Me.Text = "Delete Key"
        _AddKey("Key to delete", "ProgramPath")
    End Sub

End Class
