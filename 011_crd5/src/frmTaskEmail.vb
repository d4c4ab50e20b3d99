''' <summary>
''' Sends an email: SendTo, Cc, Bcc, Subject and Msg (placeholders are filled in at run time), the
''' attachments in FileList separated by semicolons, and the mail format in ProgramPath.
''' </summary>
Public Class frmTaskEmail
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "SendMail"
        Me.Text = "Send Email"
        _AddText("To", "SendTo")
        _AddText("Cc", "Cc", 1, False)
        _AddText("Bcc", "Bcc", 1, False)
        _AddText("Subject", "Subject")
        _AddText("Message", "Msg", 8, False)
        _AddFiles("Attachments", "FileList", ";", False)
        _AddCombo("Format", "ProgramPath", New String() {"TEXT", "HTML"})
    End Sub

End Class
