Imports System.Data.OleDb
Imports System.ComponentModel


''' <summary>
''' One dialog serves four public entry points: AddContact, AddGroup, EditContact and EditGroup.
''' Each one brings the matching panel to the front, shows the form modally, and does its database
''' writes only after ShowDialog returns without UserCancel being set. cmdOK_Click is the only path
''' that closes the form with UserCancel still False.
''' </summary>
Public Class frmAddContact
    ''' <summary>
    ''' Set only by the Cancel button. A new form starts with it False, so closing through OK leaves
    ''' it False and the caller goes on to write.
    ''' </summary>
    Dim UserCancel As Boolean
    ''' <summary>
    ''' Chooses which validation branch cmdOK_Click runs, either "contact" or "group". The Add
    ''' methods set it directly; the Edit methods copy it from the stored contacttype column. Any
    ''' other value makes OK close the form with no checks.
    ''' </summary>
    Dim sType As String
    ''' <summary>
    ''' Shared data helper used by the Edit methods and by the duplicate-name check in cmdOK_Click.
    ''' AddContact and AddGroup declare their own local helper that hides this field.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' The Edit methods never set this, so the caller must. When it is True, the duplicate-name
    ''' result is ignored while the name still matches the one loaded, so a record that keeps its
    ''' own name can still be saved.
    ''' </summary>
    Public isEdit As Boolean = False
    Dim sEditName As String = String.Empty

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmAddContact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Adds the typed combo text to the group list, and pressing Enter in the combo also lands
    ''' here. Empty text, or text already in the list, is ignored. Text containing "@" is taken as a
    ''' literal address. Text without "@" is treated as a contact name and is accepted only if the
    ''' address book has a detail row for that name.
    ''' </summary>
    Private Sub cmdAddEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddEmail.Click
        Dim odata As New clsMarsData
        Dim ocon As OleDbConnection
        Dim oRs As ADODB.Recordset

        If Me.cmbAddress.Text.Length = 0 Then
            Return
        Else
            If Me.lsEmails.Items.IndexOf(Me.cmbAddress.Text) > -1 Then
                Return
            End If

            If Me.cmbAddress.Text.IndexOf("@") < 0 Then
                ' Because this is an inner join, a contact with no ContactDetail row counts as not
                ' found.
                oRs = odata._GetData("SELECT EmailAddress FROM ContactAttr c INNER JOIN ContactDetail x ON c.ContactID = x.ContactID WHERE ContactName = '" & SQLPrepare(cmbAddress.Text) & "'", ADODB.CursorTypeEnum.adOpenForwardOnly)

                If Not oRs Is Nothing Then
                    If oRs.EOF = False Then
                        lsEmails.Items.Add(cmbAddress.Text)
                        ' Moving the name from the combo to the list stops it being offered again;
                        ' cmdRemoveEmail_Click puts it back.
                        cmbAddress.Items.Remove(cmbAddress.Text)
                    Else
                        ' Exiting here skips the clearing below, so the unmatched text stays in
                        ' the combo for correction.
                        ep.SetError(cmbAddress, "Could not find entry in the address book")
                        Me.cmbAddress.FindForm()
                        oRs.Close()
                        Exit Sub
                    End If

                    oRs.Close()
                End If
            Else
                lsEmails.Items.Add(Me.cmbAddress.Text)
            End If

            ' Clearing and refocusing lets the user type the next entry at once.
            Me.cmbAddress.Text = String.Empty
            Me.cmbAddress.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverses cmdAddEmail_Click. A name entry (no "@") goes back into the combo's choices unless
    ''' it is already there. A literal address is simply dropped.
    ''' </summary>
    Private Sub cmdRemoveEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveEmail.Click
        If Me.lsEmails.SelectedItems.Count = 0 Then Return

        Dim s As String = Me.lsEmails.SelectedItem

        If s.IndexOf("@") < 0 Then
            If Me.cmbAddress.Items.IndexOf(s) < 0 Then
                Me.cmbAddress.Items.Add(s)
            End If
        End If

        Me.lsEmails.Items.Remove(Me.lsEmails.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' The button's DialogResult is Cancel, so the form closes by itself. This flag is how the
    ''' public methods learn that it happened.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
    End Sub


    ''' <summary>
    ''' Loads the group and its member rows, then shows the dialog. On OK it renames the header,
    ''' replaces every detail row with the current list contents, and rewrites schedule destinations
    ''' from "oldname&gt;" to "newname&gt;".
    ''' </summary>
    Public Sub EditGroup(ByVal nID As Integer)
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sOldName As String
        Dim sWhere As String
        Dim sValues As String

        ' The left outer join keeps a group with no detail rows loadable by id.
        SQL = "SELECT * FROM ContactAttr c LEFT OUTER JOIN ContactDetail x ON c.ContactID = x.ContactID WHERE c.ContactID = " & nID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
        If oRs Is Nothing Then Return

        ' Every joined row repeats the group's name and type, so the text box keeps the last row's
        ' values while each row adds one list entry. For example, three members give three rows
        ' and three list items.
        Do While oRs.EOF = False
            txtGroupName.Text = oRs("contactname").Value
            sType = oRs("contacttype").Value
            lsEmails.Items.Add(oRs("emailaddress").Value)
            oRs.MoveNext()
        Loop

        ' Captured before the dialog opens, because the schedule rewrite below needs the name as
        ' it was.
        sOldName = txtGroupName.Text
        sEditName = sOldName

        oRs.Close()

        ' Offers every contact name as a possible member. Names already in the list stay in the
        ' combo, but cmdAddEmail_Click refuses to add them twice.
        oRs = oData._GetData("SELECT ContactName FROM ContactAttr WHERE ContactType = 'contact'", ADODB.CursorTypeEnum.adOpenForwardOnly)

        If Not oRs Is Nothing Then
            Do While oRs.EOF = False
                cmbAddress.Items.Add(oRs(0).Value)
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        ' pnContact and pnGroup share the same location and size, so BringToFront decides which
        ' one is visible.
        pnGroup.BringToFront()

        lblMain.Text = "Edit Group"

        ' Blocks until cmdOK_Click closes the form or Cancel is pressed.
        If Me.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then UserCancel = True

        If Me.UserCancel = True Then Return

        ' The same condition is used for the header update and for the detail delete.
        sWhere = " WHERE ContactID =" & nID

        sValues = "ContactName = '" & SQLPrepare(txtGroupName.Text) & "'"

        SQL = "UPDATE ContactAttr SET " & sValues & sWhere

        ' Membership is rewritten only if the rename write reports success. Delete-then-insert
        ' makes the stored members exactly match the list, so removed entries disappear.
        If oData._WriteData(SQL, True, False) = True Then
            oData._WriteData("DELETE FROM ContactDetail" & sWhere, True, False)

            Dim nCount As Integer
            Dim lsItems As ListBox.ObjectCollection
            Dim sCols As String
            Dim sAddress As String
            Dim i As Integer
            Dim ex As Exception
            Dim nDest As Integer


            nCount = Me.lsEmails.Items.Count

            sCols = "DetailID,ContactID,EmailAddress"

            For i = 0 To nCount - 1
                Try
                    lsItems = Me.lsEmails.Items
                    ' The list item is an Object converted to String. If that fails, an
                    ' empty-address row is inserted in its place.
                    sAddress = lsItems(i)
                Catch ex
                    sAddress = String.Empty
                End Try

                ' The DetailID is whatever _CreateDataID returns plus i+1. For example, a return
                ' of 5000 at i = 2 gives 5003.
                sValues = (oData._CreateDataID() + (i + 1)) & "," & nID & ",'" & SQLPrepare(sAddress) & "'"

                SQL = "INSERT INTO ContactDetail (" & sCols & ") VALUES(" & sValues & ")"

                oData._WriteData(SQL, True, False)
            Next

            'update the group references in the schedules
            If gConType = "DAT" Then
                ' In this branch each destination row is read, edited in code and written back one
                ' at a time. The other branch does the same replacement in SQL.
                Dim sendTo As String
                Dim cc As String
                Dim bcc As String

                ' Every destination is read and rewritten, including rows that contain no
                ' reference to the group.
                SQL = "SELECT DestinationID,SendTo,Cc,Bcc FROM DestinationAttr"

                oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

                If Not oRs Is Nothing Then
                    Do While oRs.EOF = False
                        nDest = oRs("destinationid").Value

                        ' Only the whole name of a reference, between "]" and ">", is replaced. For
                        ' example, with old name Sales and new name Support, "<[a]Sales>" becomes
                        ' "<[a]Support>", while "<[a]EastSales>" or a bare "Sales" is left as it is.
                        ' The results go straight into the quoted literals below.
                        sendTo = SQLPrepare(oRs("sendto").Value).Replace("]" & sOldName & ">", "]" & SQLPrepare(txtGroupName.Text) & ">")
                        cc = SQLPrepare(oRs("cc").Value).Replace("]" & sOldName & ">", "]" & SQLPrepare(txtGroupName.Text) & ">")
                        bcc = SQLPrepare(oRs("bcc").Value).Replace("]" & sOldName & ">", "]" & SQLPrepare(txtGroupName.Text) & ">")

                        SQL = "UPDATE DestinationAttr SET SendTo = '" & sendTo & "'," & _
                        "Cc = '" & cc & "'," & _
                        "Bcc = '" & bcc & "' " & _
                        "WHERE DestinationID =" & nDest

                        oData._WriteData(SQL, True, False)

                        oRs.MoveNext()
                    Loop
                    oRs.Close()
                End If
            Else
                ' One statement per column updates every destination row at once. The CAST lets
                ' REPLACE work on the text columns without cutting their values short.
                SQL = "UPDATE DestinationAttr SET SendTo = REPLACE(CAST(SendTo AS VARCHAR(MAX)),']" & _
                      SQLPrepare(sOldName) & ">',']" & SQLPrepare(txtGroupName.Text) & ">')"

                oData._WriteData(SQL, True, False)

                SQL = "UPDATE DestinationAttr SET Cc = REPLACE(CAST(Cc AS VARCHAR(MAX)),']" & _
                      SQLPrepare(sOldName) & ">',']" & SQLPrepare(txtGroupName.Text) & ">')"

                oData._WriteData(SQL, True, False)

                SQL = "UPDATE DestinationAttr SET Bcc = REPLACE(CAST(Bcc AS VARCHAR(MAX)),']" & _
                      SQLPrepare(sOldName) & ">',']" & SQLPrepare(txtGroupName.Text) & ">')"

                oData._WriteData(SQL, True, False)
            End If

        End If

        MessageBox.Show("Group rename completed successfully. All schedules using this group have been updated.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Loads one contact's header and first detail row, then shows the dialog. On OK it updates
    ''' both rows, rewrites schedule references the same way EditGroup does, and finally renames
    ''' group membership entries that stored the old contact name.
    ''' </summary>
    Public Sub EditContact(ByVal nID As Integer)
        Dim nDest As Integer
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sOldName As String
        Dim sWhere As String
        Dim sValues As String

        ' Because this is an inner join, a contact without a detail row reaches EOF and the fields
        ' stay blank.
        SQL = "SELECT * FROM ContactAttr c INNER JOIN ContactDetail x ON c.ContactID = x.ContactID WHERE c.ContactID = " & nID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
        If oRs Is Nothing Then Return

        With oRs
            ' Only the first joined row is read, even if the contact has several detail rows.
            If .EOF = False Then
                txtName.Text = oRs("contactname").Value
                sType = oRs("contacttype").Value
                txtAddress.Text = oRs("emailaddress").Value
                ' Phone and fax are optional columns, so the IsNull helper is given an
                ' empty-string fallback.
                txtPhone.Text = IsNull(oRs("phonenumber").Value, "")
                txtFax.Text = IsNull(oRs("faxnumber").Value, "")
            End If

            sOldName = txtName.Text
            sEditName = sOldName

            .Close()
        End With


        pnContact.BringToFront()

        lblMain.Text = "Edit Contact"

        If Me.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then UserCancel = True

        If Me.UserCancel = True Then Return

        ' Both updates are keyed by ContactID, so every detail row of this contact receives the
        ' same address, phone and fax.
        sWhere = " WHERE ContactID =" & nID

        sValues = "ContactName = '" & SQLPrepare(txtName.Text) & "'"

        SQL = "UPDATE ContactAttr SET " & sValues & sWhere

        oData._WriteData(SQL, True, False)

        sValues = "EmailAddress ='" & SQLPrepare(txtAddress.Text) & _
        "',PhoneNumber = '" & SQLPrepare(txtPhone.Text) & _
        "',FaxNumber = '" & SQLPrepare(txtFax.Text) & "'"

        SQL = "UPDATE ContactDetail SET " & sValues & sWhere

        oData._WriteData(SQL, True, False)

        'update the references in schedules
        If gConType = "DAT" Then
            ' Same per-row replacement of "]oldname>" as in EditGroup, applied to SendTo, Cc and
            ' Bcc.
            Dim sendTo As String
            Dim cc As String
            Dim bcc As String

            SQL = "SELECT DestinationID,SendTo,Cc,Bcc FROM DestinationAttr"

            oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If Not oRs Is Nothing Then
                Do While oRs.EOF = False
                    nDest = oRs("destinationid").Value

                    sendTo = SQLPrepare(oRs("sendto").Value).Replace("]" & sOldName & ">", "]" & SQLPrepare(txtName.Text) & ">")
                    cc = SQLPrepare(oRs("cc").Value).Replace("]" & sOldName & ">", "]" & SQLPrepare(txtName.Text) & ">")
                    bcc = SQLPrepare(oRs("bcc").Value).Replace("]" & sOldName & ">", "]" & SQLPrepare(txtName.Text) & ">")

                    SQL = "UPDATE DestinationAttr SET SendTo = '" & sendTo & "'," & _
                    "Cc = '" & cc & "'," & _
                    "Bcc = '" & bcc & "' " & _
                    "WHERE DestinationID =" & nDest

                    oData._WriteData(SQL, True, False)

                    oRs.MoveNext()
                Loop
                oRs.Close()
            End If
        Else
            SQL = "UPDATE DestinationAttr SET SendTo = REPLACE(CAST(SendTo AS VARCHAR(MAX)),']" & _
                  SQLPrepare(sOldName) & ">',']" & SQLPrepare(txtName.Text) & ">')"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE DestinationAttr SET Cc = REPLACE(CAST(Cc AS VARCHAR(MAX)),']" & _
                  SQLPrepare(sOldName) & ">',']" & SQLPrepare(txtName.Text) & ">')"

            oData._WriteData(SQL, True, False)

            SQL = "UPDATE DestinationAttr SET Bcc = REPLACE(CAST(Bcc AS VARCHAR(MAX)),']" & _
                  SQLPrepare(sOldName) & ">',']" & SQLPrepare(txtName.Text) & ">')"

            oData._WriteData(SQL, True, False)
        End If

        'change the references in the custom contact in the contact detail
        oData._WriteData("UPDATE ContactDetail SET EmailAddress ='" & SQLPrepare(txtName.Text) & "' WHERE EmailAddress LIKE '" & SQLPrepare(sOldName) & "'", True, False)

        ' Group members added by name are stored in ContactDetail.EmailAddress, which is why the
        ' update just above renames them. LIKE with no wildcards in the pattern matches the old
        ' name as a whole.
        MessageBox.Show("Contact rename completed successfully. All schedules using this contact have been updated.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Returns the new contact's name, or an empty string if the user cancels or the header insert
    ''' fails. One ContactAttr row and one ContactDetail row are written, linked by nID.
    ''' </summary>
    Public Function AddContact() As String
        pnContact.BringToFront()

        lblMain.Text = "Add Contact"

        ' Must be set before ShowDialog so that cmdOK_Click applies the contact checks.
        sType = "contact"

        If Me.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then UserCancel = True

        If Me.UserCancel = True Then
            Return String.Empty
        Else
            Dim oData As New clsMarsData
            Dim nID As Long

            ' The header id is reused as the foreign key of the detail row below.
            nID = oData._CreateDataID()

            Dim sCols As String
            Dim sVals As String
            Dim SQL As String
            Dim bResult As Boolean

            sCols = "ContactID,ContactName,ContactType"

            sVals = nID & ",'" & SQLPrepare(txtName.Text) & _
            "','" & sType & "'"

            SQL = "INSERT INTO COntactAttr (" & sCols & ") VALUES (" & sVals & ")"

            bResult = oData._WriteData(SQL, True, False)

            If bResult = True Then
                'Insert the email address, contact type
                sCols = "DetailID,ContactID,EmailAddress,PhoneNumber,FaxNumber"

                sVals = oData._CreateDataID() & "," & nID & ",'" & _
                SQLPrepare(txtAddress.Text) & "','" & _
                SQLPrepare(txtPhone.Text) & "','" & _
                SQLPrepare(txtFax.Text) & "'"

                SQL = "INSERT INTO ContactDetail (" & sCols & ") VALUES (" & sVals & ")"

                bResult = oData._WriteData(SQL, True, False)

                ' Deleting the header means a failed detail insert does not leave a header row
                ' without details.
                If bResult = False Then
                    oData._WriteData("DELETE FROM ContactAttr WHERE ContactID =" & nID, True, False)
                    Return String.Empty
                End If

                Return txtName.Text
            Else
                Return String.Empty
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills the combo with contact names, shows the group panel, then inserts one header row and
    ''' one detail row per list entry. It returns the group name, or an empty string on cancel or if
    ''' the header insert fails.
    ''' </summary>
    Public Function AddGroup() As String
        Dim oData As New clsMarsData
        Dim nID As Long
        Dim sName As String
        Dim sCols As String
        Dim sVals As String
        Dim SQL As String
        Dim bResult As Boolean
        Dim oRs As ADODB.Recordset

        pnGroup.BringToFront()

        lblMain.Text = "Add Group"

        sType = "group"


        oRs = oData._GetData("SELECT ContactName FROM ContactAttr WHERE ContactType = 'contact'", ADODB.CursorTypeEnum.adOpenForwardOnly)

        If Not oRs Is Nothing Then
            Do While oRs.EOF = False
                cmbAddress.Items.Add(oRs(0).Value)
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        If Me.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then UserCancel = True

        If Me.UserCancel = True Then
            Return String.Empty
        Else


            nID = oData._CreateDataID()

            sCols = "ContactID,ContactName,ContactType"

            sVals = nID & ",'" & SQLPrepare(txtGroupName.Text) & _
            "','" & sType & "'"

            SQL = "INSERT INTO COntactAttr (" & sCols & ") VALUES (" & sVals & ")"

            bResult = oData._WriteData(SQL, True, False)

            If bResult = True Then
                Dim x As Integer
                Dim nCount As Integer
                Dim lsItems As ListBox.ObjectCollection
                Dim sAddress As String
                Dim ex As Exception
                Dim i As Integer

                'Insert the email address, contact type

                nCount = Me.lsEmails.Items.Count

                sCols = "DetailID,ContactID,EmailAddress"

                For i = 0 To nCount - 1
                    Try
                        lsItems = Me.lsEmails.Items
                        sAddress = lsItems(i)
                    Catch ex
                        sAddress = String.Empty
                    End Try

                    ' Same id scheme as in EditGroup. For example, a return of 7000 at i = 0 gives
                    ' 7001.
                    sVals = (oData._CreateDataID + (i + 1)) & "," & nID & ",'" & _
                    SQLPrepare(sAddress) & "'"

                    SQL = "INSERT INTO ContactDetail (" & sCols & ") VALUES(" & sVals & ")"

                    bResult = oData._WriteData(SQL, True, False)

                    ' On the first failed detail insert, the header and every detail already
                    ' written for nID are removed, and the loop stops.
                    If bResult = False Then
                        oData._WriteData("DELETE FROM ContactAttr WHERE ContactID =" & nID, True, False)
                        oData._WriteData("DELETE FROM ContactDetail WHERE ContactID =" & nID, True, False)
                        Exit For
                    End If
                Next
                If bResult = False Then Return String.Empty
                Return txtGroupName.Text
            Else
                Return String.Empty
            End If
        End If
    End Function

    ''' <summary>
    ''' Each failed check sets an error icon, moves focus and exits without closing, so ShowDialog
    ''' stays open. Contact checks run in order: name, address, duplicate name, then "@". Group
    ''' checks run in order: name, at least one entry, duplicate name.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Select Case sType
            Case "contact"
                If txtName.Text.Length = 0 Then
                    ep.SetError(txtName, "Please enter the name of the contact")
                    txtName.Focus()
                    Exit Sub
                ElseIf txtAddress.Text.Length = 0 Then
                    ep.SetError(txtAddress, "Please enter an email address")
                    txtAddress.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("ContactAttr", "ContactName", txtName.Text, False) And (Me.isEdit = False Or String.Compare(txtName.Text, sEditName, True) <> 0) Then
                    ep.SetError(txtName, "A contact already exist with this name")
                    txtName.Focus()
                    Exit Sub
                End If

                ' Only checks that "@" is present: "a@" passes, while "bob.example" is rejected.
                If txtAddress.Text.IndexOf("@") < 0 Then
                    ep.SetError(txtAddress, "Please enter a valid email address e.g. billtester@mycompany.com")
                    txtAddress.Focus()
                    Exit Sub
                End If
            Case "group"
                If txtGroupName.Text.Length = 0 Then
                    ep.SetError(txtGroupName, "Please enter the group name")
                    txtGroupName.Focus()
                    Exit Sub
                ElseIf lsEmails.Items.Count = 0 Then
                    ep.SetError(lsEmails, "Please add an email address")
                    lsEmails.Focus()
                    Exit Sub
                ElseIf oData._IsDuplicate("ContactAttr", "ContactName", txtGroupName.Text, False) And (Me.isEdit = False Or String.Compare(txtGroupName.Text, sEditName, True) <> 0) Then
                    ep.SetError(txtGroupName, "A group already exist with this name")
                    txtGroupName.Focus()
                    Exit Sub
                End If
        End Select

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmbAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oUI As New clsMarsUI

        oUI._AutoCompleteLeave(cmbAddress)

    End Sub

    ''' <summary>
    ''' Lets Enter in the combo act like the add button.
    ''' </summary>
    Private Sub cmbAddress_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAddress.KeyUp
        If e.KeyCode = Keys.Enter Then cmdAddEmail_Click(sender, e)
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ' Passing an empty string removes the error icon as soon as the user edits the field.
        ep.SetError(sender, "")
    End Sub

    Private Sub txtAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        ep.SetError(sender, "")
    End Sub

    Private Sub txtGroupName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGroupName.TextChanged
        ep.SetError(sender, "")
    End Sub

    Private Sub txtAddress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyDown

    End Sub

    Private Sub txtAddress_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddress.KeyUp

    End Sub

    ''' <summary>
    ''' Enter and Tab are whitespace too, so this multiline box cannot get a line break or a tab by
    ''' typing.
    ''' </summary>
    Private Sub txtAddress_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress.KeyPress
        'disallow white spaces

        If Char.IsWhiteSpace(e.KeyChar) Then e.Handled = True
    End Sub

End Class
