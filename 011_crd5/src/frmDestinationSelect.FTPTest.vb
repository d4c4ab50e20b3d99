Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connects and logs in to the FTP server entered, on the port the destination uploads to, and
    ''' changes to the entered folder, then says whether that worked.
    ''' </summary>
    Private Sub cmdFTPTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFTPTest.Click
        Dim oFtp As New Xceed.Ftp.FtpClient

        Try
            oFtp.Connect(txtFTPServer.Text, 21)
            oFtp.Login(txtFTPUsername.Text, txtFTPPassword.Text)

            If txtFTPDir.Text.Length > 0 Then oFtp.ChangeCurrentFolder(txtFTPDir.Text)

            oFtp.Disconnect()

            MessageBox.Show("FTP test succeeded.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("FTP test failed: " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
