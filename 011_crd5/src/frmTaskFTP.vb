''' <summary>
''' The fields every FTP task connects with: FTPServer, FTPPort, FTPUser, FTPPassword and
''' FTPDirectory, the folder on the server it works in. The FTP editors add what their task works
''' on.
''' </summary>
Public Class frmTaskFTP
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        _AddText("FTP server", "FTPServer")
        _AddNumber("Port", "FTPPort", 1, 65535, 21)
        _AddText("User name", "FTPUser", 1, False)
        _AddText("Password", "FTPPassword", 1, False).PasswordChar = "*"c
        _AddText("Folder on the server", "FTPDirectory", 1, False).Text = "/"
    End Sub

End Class
