Imports Microsoft.Win32
Imports System.Windows.Forms

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub cmdAlertSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlertSMS.Click
        Dim oPick As New frmPickContact
        oPick.sMode = "SMS"

        ' When PickContact returns Nothing, the handler leaves txtAlertSMS untouched; otherwise
        ' only the first returned entry is appended.
        Dim sContacts() As String = oPick.PickContact("to")

        If sContacts Is Nothing Then Return

        ' Entries are kept separated by ';': text "a" plus a picked "b" gives "a;b". Empty text
        ' gets no leading ';', and text that already ends in ';' gets no second one.
        If txtAlertSMS.Text.EndsWith(";") = False And txtAlertSMS.Text.Length > 0 Then
            txtAlertSMS.Text &= ";"
        End If

        ' An empty array makes sContacts(0) throw, and the empty Catch swallows it, so any ';' just
        ' added stays.
        Try
            txtAlertSMS.Text &= sContacts(0)

        Catch : End Try

    End Sub

    Private Sub txtAlertSMS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAlertSMS.TextChanged
        ' Any edit, typed or from the picker, enables Apply and clears the ep error shown for this
        ' box.
        Me.cmdApply.Enabled = True

        oUI._ResetError(sender, ep)
    End Sub

    Private Sub dtAutoCompact_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtAutoCompact.ValueChanged
        If Me.Visible = False Then Exit Sub

        Me.UpdateAutoCompact = True
    End Sub

End Class
