''' <summary>
''' Waits before the next task: PauseInt holds the seconds.
''' </summary>
Public Class frmTaskPause
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "Pause"
        Me.Text = "Wait / Pause"
        _AddNumber("Pause for (seconds)", "PauseInt", 1, 86400, 5)
    End Sub

End Class
