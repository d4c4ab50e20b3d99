''' <summary>
''' The common base of the editor's small dialogs: the printer attributes, remote administration,
''' SMTP, view options and the custom task editors. Each of them lays out and runs itself; what
''' they share is only what a Form gives them.
''' </summary>
Public Class frmTaskMaster
    Inherits System.Windows.Forms.Form

End Class
