''' <summary>
''' Opens a web address: ProgramPath.
''' </summary>
Public Class frmTaskWebBrowse
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "WebBrowse"
        Me.Text = "Open Web Address"
        _AddText("Web address", "ProgramPath").Text = "http://"
    End Sub

End Class
