''' <summary>
''' Picks address-book entries (ContactAttr contacts and groups) for the To, Cc and Bcc boxes. An
''' entry is written as the marker that ResolveEmailAddress turns into addresses when sending:
''' "&lt;[a]Name&gt;" for e-mail, "&lt;[z]Name&gt;" for fax numbers, "&lt;[y]Name&gt;" for SMS numbers.
''' </summary>
Public Class frmPickContact

    ''' <summary>
    ''' "Email" (the default), "Fax" or "SMS": which of the entry's details the pick stands for.
    ''' </summary>
    Public sMode As String = "Email"
    Dim UserCancel As Boolean = True
    ''' <summary>
    ''' The box a double-click fills: the one PickContact was asked for.
    ''' </summary>
    Dim oField As TextBox

    ''' <summary>
    ''' Shows the address book and returns the To, Cc and Bcc texts, or Nothing on cancel.
    ''' </summary>
    Public Function PickContact(ByVal sField As String) As String()
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset

        Select Case sField.ToLower
            Case "cc"
                oField = txtCc
            Case "bcc"
                oField = txtBcc
            Case Else
                oField = txtTo
        End Select

        oRs = oData._GetData("SELECT ContactName, ContactType FROM ContactAttr ORDER BY ContactType, ContactName")

        If oRs IsNot Nothing Then
            Do While oRs.EOF = False
                lsvContacts.Items.Add(CStr(IsNull(oRs(0).Value, ""))).SubItems.Add(CStr(IsNull(oRs(1).Value, "")))
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        Me.ShowDialog()

        If UserCancel = True Then Return Nothing

        Return New String() {txtTo.Text, txtCc.Text, txtBcc.Text}
    End Function

    ''' <summary>
    ''' Adds the selected entries to a box, separated by ";".
    ''' </summary>
    Private Sub _AddSelected(ByVal oBox As TextBox)
        Dim sMarker As String

        Select Case sMode.ToLower
            Case "fax"
                sMarker = "<[z]"
            Case "sms"
                sMarker = "<[y]"
            Case Else
                sMarker = "<[a]"
        End Select

        For Each oItem As ListViewItem In lsvContacts.SelectedItems
            If oBox.Text.Length > 0 And oBox.Text.EndsWith(";") = False Then oBox.Text &= ";"

            oBox.Text &= sMarker & oItem.Text & ">"
        Next
    End Sub

    Private Sub cmdTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTo.Click
        _AddSelected(txtTo)
    End Sub

    Private Sub cmdCc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCc.Click
        _AddSelected(txtCc)
    End Sub

    Private Sub cmdBcc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBcc.Click
        _AddSelected(txtBcc)
    End Sub

    Private Sub lsvContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvContacts.DoubleClick
        If oField.Enabled Then _AddSelected(oField)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmPickContact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
