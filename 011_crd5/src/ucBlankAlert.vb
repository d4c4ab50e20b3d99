Public Class ucBlankAlert

#Region " Startup Processes "
    ''' <summary>
    ''' Shown against a control to flag an input error; here it is only ever cleared, when the
    ''' recipient box changes.
    ''' </summary>
    Public ep As New System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' The text box that the shared edit and insert menu acts on, because both the subject and the
    ''' message boxes use mnuInserter.
    ''' </summary>
    Dim oField As TextBox

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Start on the message box so the menu commands have a target before either box has taken
        ' focus.
        oField = txtBlankMsg
    End Sub

    Private Sub ucBlankAlert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The MAPI address book is offered only when the mail type is MAPI.
        If MarsGlobal.MailType <> MarsGlobal.gMailType.MAPI Then
            mnuMAPI.Enabled = False
        Else
            mnuMAPI.Enabled = True
        End If

    End Sub

#End Region

#Region "Misc Control Events and Procedures"
    Private Sub cmdAlertTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlertTo.Click

    End Sub
    Private Sub cmdAlertTo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles cmdAlertTo.MouseUp
        ' Checked again each time the menu opens, but this only disables; re-enabling depends on
        ' the load check.
        If MarsGlobal.MailType <> MarsGlobal.gMailType.MAPI Then
            mnuMAPI.Enabled = False
        End If

        mnuContacts.Show(cmdAlertTo, New Point(e.X, e.Y))
    End Sub

    Private Sub mnuMARS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMARS.Click
        ' Cc and Bcc are switched off so that only a To address can be picked.
        Dim SearchForm As New frmPickContact
        Dim Address(2) As String

        SearchForm.cmdBcc.Enabled = False
        SearchForm.cmdCc.Enabled = False
        SearchForm.txtBcc.Enabled = False
        SearchForm.txtCc.Enabled = False

        Address = SearchForm.PickContact("to")

        ' Nothing means no contact was picked, so the box is left unchanged.
        If Address Is Nothing Then
            Exit Sub
        End If

        ' Adds a separator only between addresses, e.g. "a@x" becomes "a@x;" before the next one,
        ' while an empty box gets no leading semicolon.
        If txtAlertTo.Text.EndsWith(";") = False And txtAlertTo.Text.Length > 0 Then
            txtAlertTo.Text &= ";"
        End If

        ' Errors on reading the first address are swallowed, leaving the separator in place.
        Try
            txtAlertTo.Text &= Address(0)


        Catch : End Try
    End Sub

    Private Sub mnuMAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMAPI.Click
        Dim oMsg As New clsMarsMessaging
        oMsg.OutlookAddresses(txtAlertTo)
    End Sub

    ''' <summary>
    ''' Ticking shows the options and selects optAlert, so one choice is always made; unticking
    ''' clears the options, recipients and message, but not the subject.
    ''' </summary>
    Private Sub chkBlankReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBlankReport.CheckedChanged
        If chkBlankReport.Checked = True Then
            grpBlank.Visible = True
            optAlert.Checked = True
        Else
            grpBlank.Visible = False
            optAlert.Checked = False
            optAlertandReport.Checked = False
            optIgnore.Checked = False
            txtAlertTo.Text = String.Empty
            txtBlankMsg.Text = String.Empty
        End If
    End Sub

    Private Sub txtAlertTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlertTo.TextChanged
        ep.SetError(sender, "")
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        ' The edit commands act on whichever box last had focus, not on the box that was
        ' right-clicked.
        oField.Undo()
    End Sub

    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        oField.Cut()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        oField.Copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        oField.Paste()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        oField.SelectedText = String.Empty
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        oField.SelectAll()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ' Always checks the message body, whatever oField holds, and runs modal to this control.
        With Speller
            .Modal = True
            .ModalOwner = Me
            .TextBoxBaseToCheck = txtBlankMsg
            .Check()
        End With
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Any error, such as a failed lookup, is ignored and the handler carries on.
        On Error Resume Next
        Dim oInsert As New frmInserter

        ' Replaces the current selection, or inserts at the caret when nothing is selected.
        oField.SelectedText = oInsert.GetConstants

    End Sub

    Private Sub mnuDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatabase.Click
        On Error Resume Next
        Dim oDataItems As New frmDataItems

        oField.SelectedText = oDataItems._GetDataItem

    End Sub

    Private Sub mnuDefMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefMsg.Click
        Try
            ' Reads defmsg.crd from the application folder; a missing or unreadable file leaves
            ' the text unchanged.
            oField.SelectedText = MarsCommon.ReadTextFromFile(MarsGlobal.sAppPath & "defmsg.crd")
        Catch : End Try
    End Sub


    ''' <summary>
    ''' cmdInsert starts hidden, so this menu only opens once the button is shown.
    ''' </summary>
    Private Sub cmdInsert_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdInsert.MouseUp
        mnuSubInsert.Show(cmdInsert, New Point(e.X, e.Y))
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        ' Forwards to the main menu's handlers so that both insert menus act alike on oField.
        MenuItem2_Click(sender, e)
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        mnuDatabase_Click(sender, e)
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        mnuDefMsg_Click(sender, e)
    End Sub

    Private Sub txtBlankMsg_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBlankMsg.GotFocus
        ' Focus tracking keeps oField pointing at the box the user is editing.
        oField = txtBlankMsg
    End Sub

    Private Sub txtSubject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.GotFocus
        oField = txtSubject
    End Sub
#End Region

End Class
