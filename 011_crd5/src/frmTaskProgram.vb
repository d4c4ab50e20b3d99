''' <summary>
''' Runs a program or opens a document with its program: ProgramPath, ProgramParameters and
''' WindowStyle.
''' </summary>
Public Class frmTaskProgram
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "Program"
        Me.Text = "Run Program / Open Document"
        _AddPath("Program or document", "ProgramPath", PathKind.OpenFile)
        _AddText("Parameters", "ProgramParameters", 1, False)
        _AddCombo("Window style", "WindowStyle", New String() {"Normal", "Maximized", "Minimized", "Hidden"})
    End Sub

End Class
