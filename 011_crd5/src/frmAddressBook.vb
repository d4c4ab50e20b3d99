Public Class frmAddressBook

    ''' <summary>
    ''' Shared data helper used by every query and write in this form except ImportContacts, which
    ''' creates its own instance.
    ''' </summary>
    Dim oData As New clsMarsData
    ''' <summary>
    ''' The list view that the toolbar commands and the double-click handlers act on. Form load sets
    ''' it to lsvContacts, and the pnContacts and pnGroups buttons switch it, so it follows the
    ''' navigation panel on show.
    ''' </summary>
    Dim oList As ListView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Fills lsvDetails with one row per ContactDetail record of entry nID, joined to ContactAttr
    ''' for the name; sType is not read. A detail whose address has no "@" is taken as the name of
    ''' another address-book entry, and that entry's own details are shown instead. For example, a
    ''' group row holding "Jane" is shown with text "Jane" and the e-mail, phone and fax of the
    ''' first record named Jane.
    ''' </summary>
    Private Sub OpenContact(ByVal nID As Integer, ByVal sType As String)
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sEmail As String
        Dim sPhone As String, sFax As String, sName As String
        Dim oData2 As ADODB.Recordset

        sEmail = ""

        MarsGlobal._Delay(1)

        SQL = "SELECT * FROM ContactDetail c INNER JOIN ContactAttr x ON c.ContactID = x.ContactID WHERE c.ContactID =" & nID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Cleared before the null check, so a failed query leaves the pane empty rather than still
        ' showing the previously selected entry.
        lsvDetails.Items.Clear()

        If oRs Is Nothing Then Return

        Do While oRs.EOF = False
            Dim oItem As New ListViewItem

            With oItem
                sName = oRs("contactname").Value

                sEmail = oRs("emailaddress").Value

                ' Phone and fax go through IsNull with an empty default; name and address are read
                ' directly.
                sPhone = IsNull(oRs("phonenumber").Value, "")

                sFax = IsNull(oRs("faxnumber").Value, "")

                If sEmail.IndexOf("@") < 0 Then
                    'its a group so we get the email from here

                    sName = sEmail

                    ' Looks the referenced entry up by its ContactName; the name is passed through
                    ' SQLPrepare because it is embedded between quotes.
                    oData2 = oData._GetData("SELECT * FROM ContactDetail c INNER JOIN ContactAttr x ON c.ContactID = x.ContactID WHERE x.ContactName ='" & SQLPrepare(sEmail) & "'", ADODB.CursorTypeEnum.adOpenForwardOnly)

                    ' Any error in the lookup is swallowed, so the row is still added, keeping
                    ' whatever values were set before the failure.
                    Try
                        ' Only the first matching record is used when several details share that
                        ' name.
                        If oData2.EOF = False Then
                            sEmail = oData2("emailaddress").Value
                            sPhone = IsNull(oData2("phonenumber").Value, "")
                            sFax = IsNull(oData2("faxnumber").Value, "")
                        End If

                    Catch : End Try
                    Try : oData2.Close() : Catch : End Try

                End If


                With oItem
                    .ImageIndex = 0
                    .Text = sName
                    ' Detail rows carry the detail ID in Tag, unlike the contact and group lists,
                    ' which use "type:id".
                    .Tag = oRs("detailid").Value

                    With .SubItems
                        .Add(sEmail)
                        .Add(sPhone)
                        .Add(sFax)
                    End With
                End With

                lsvDetails.Items.Add(oItem)
            End With

            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds both navigation lists from ContactAttr, contacts first and then groups, each sorted
    ''' by name. Every item's Tag is "type:id", for example "contact:42", and every handler splits
    ''' it on ":" to get the type at index 0 and the ID at index 1. If the contacts query returns
    ''' Nothing, the method returns before the groups list is touched. Each list is cleared only
    ''' after its own query succeeds.
    ''' </summary>
    Private Sub DrawContacts()
        Dim SQL As String
        Dim oRs As ADODB.Recordset

        SQL = "SELECT * FROM ContactAttr WHERE ContactType ='contact' ORDER BY ContactName ASC"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing Then Return

        lsvContacts.Items.Clear()

        Do While oRs.EOF = False
            Dim oItem As New ListViewItem

            With oItem
                .Text = oRs("contactname").Value
                .Tag = oRs("contacttype").Value & ":" & oRs("contactid").Value

                If oRs("contacttype").Value = "contact" Then
                    .ImageIndex = 1
                Else
                    .ImageIndex = 2
                End If
            End With

            lsvContacts.Items.Add(oItem)

            oRs.MoveNext()
        Loop

        oRs.Close()

        SQL = "SELECT * FROM ContactAttr WHERE ContactType ='group' ORDER BY ContactName ASC"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing Then Return

        lsvGroups.Items.Clear()

        Do While oRs.EOF = False
            Dim oItem As New ListViewItem

            With oItem
                .Text = oRs("contactname").Value
                .Tag = oRs("contacttype").Value & ":" & oRs("contactid").Value

                If oRs("contacttype").Value = "contact" Then
                    .ImageIndex = 1
                Else
                    .ImageIndex = 2
                End If
            End With

            lsvGroups.Items.Add(oItem)

            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    ''' <summary>
    ''' Refuses the delete while any schedule or package destination still names the entry, listing
    ''' every one found. Otherwise it removes the entry's records and its list item. The name
    ''' checked is the text of the first selected item in lsvContacts or lsvGroups, chosen by sType,
    ''' not looked up from nID.
    ''' </summary>
    Public Sub DeleteContact(ByVal nID As Integer, ByVal sType As String)
        Dim oRs As ADODB.Recordset
        Dim sMsg As String
        Dim sItem As String
        Dim sAction As String
        Dim FlagAsInUse As Boolean = False

        If sType.ToLower = "contact" Then
            sItem = lsvContacts.SelectedItems(0).Text
        Else
            sItem = lsvGroups.SelectedItems(0).Text
        End If

        '//check if this contact is stuck somewhere
        Dim SQL As String = "SELECT r.ReportTitle, d.ReportID " & _
        "FROM DestinationAttr d INNER JOIN " & _
        "ReportAttr r ON d.ReportID = r.ReportID " & _
        "WHERE d.SendTo LIKE '%" & SQLPrepare(sItem) & ">%' OR " & _
        "d.Cc LIKE '%" & SQLPrepare(sItem) & ">%' OR d.Bcc LIKE '%" & SQLPrepare(sItem) & ">%'"

        ' The pattern '%name>%' matches the name followed by ">" anywhere in the SendTo, Cc or Bcc
        ' text. For "Sales", a field containing "Sales>" matches.
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing = False Then
            If oRs.EOF = False Then
                ' Both the schedule query and the package query always run, so a single message
                ' can list references of both kinds.
                FlagAsInUse = True
                sMsg = "The following schedules currently reference this contact/group:" & vbCrLf & _
                "----------------------------------------------------------------------" & vbCrLf

                Do While oRs.EOF = False
                    ' Column 0 is ReportTitle here and PackageName in the second query.
                    sMsg &= oRs(0).Value & vbCrLf
                    oRs.MoveNext()
                Loop
            End If

            oRs.Close()
        End If

        SQL = "SELECT p.PackageName, d.PackID " & _
        "FROM DestinationAttr d INNER JOIN " & _
        "PackageAttr p ON d.PackID = p.PackID " & _
        "WHERE d.SendTo LIKE '%" & SQLPrepare(sItem) & ">%' OR " & _
        "d.Cc LIKE '%" & SQLPrepare(sItem) & ">%' OR d.Bcc LIKE '%" & SQLPrepare(sItem) & ">%'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing = False Then
            If oRs.EOF = False Then
                FlagAsInUse = True
                ' sMsg is still Nothing when no schedule matched; VB string concatenation treats
                ' that as empty, so the package section then starts the message.
                sMsg &= vbCrLf & "The following packages currently reference this contact/group:" & vbCrLf & _
                "----------------------------------------------------------------------" & vbCrLf
            End If

            Do While oRs.EOF = False
                sMsg &= oRs(0).Value & vbCrLf
                oRs.MoveNext()
            Loop
            oRs.Close()


        End If

        If FlagAsInUse = True Then
            MessageBox.Show(sMsg & vbCrLf & vbCrLf & "Please remove the references from the above schedules/packages and then try again.", _
            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Removes the entry's own detail rows and then its ContactAttr row.
        oData._WriteData("DELETE FROM ContactDetail WHERE ContactID = " & nID, True, False)

        oData._WriteData("DELETE FROM ContactAttr WHERE ContactID = " & nID, True, False)

        ' Also removes detail rows whose address equals this entry's name. These are the name
        ' references that OpenContact resolves. The comparison uses =, so the whole address is
        ' compared to the name.
        oData._WriteData("DELETE FROM ContactDetail WHERE EmailAddress = '" & SQLPrepare(sItem) & "'", True, False)

        ' Removes the first selected item of oList directly, so the list stays in step without a
        ' redraw.
        oList.SelectedItems(0).Remove()

        lsvDetails.Items.Clear()

        Return
    End Sub

    ''' <summary>
    ''' oList defaults to the contacts list, matching pnContacts being checked at start-up.
    ''' </summary>
    Private Sub frmAddressBook_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
        DrawContacts()
        oList = lsvContacts
    End Sub

    ''' <summary>
    ''' Runs the toolbar command whose lower-cased caption matches. Any exception ends the handler
    ''' silently through the empty Catch, which also skips the panel reselect and the redraw at the
    ''' end.
    ''' </summary>
    Private Sub dtMan_ItemClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtMan.ItemClick
        Dim oItem As DevComponents.DotNetBar.BaseItem

        Try
            oItem = sender
            Select Case oItem.Text.ToLower
                Case "new contact"
                    Dim oContact As New frmAddContact

                    oContact.AddContact()
                Case "new group"
                    Dim oGroup As New frmAddContact

                    oGroup.AddGroup()
                Case "delete"
                    If oList.SelectedItems.Count = 0 Then Return
                    ' The type of the first selected item is used for every item in a multi-item
                    ' delete.
                    Dim sType As String = oList.SelectedItems(0).Tag.split(":")(0)
                    Dim nID As Integer

                    If oList.SelectedItems.Count = 1 Then
                        ' Tag "group:17" gives sType "group" and nID 17; the string is converted
                        ' to Integer implicitly.
                        nID = oList.SelectedItems(0).Tag.split(":")(1)
                        Dim delete As DialogResult = MessageBox.Show("Delete the " & sType & " '" & oList.SelectedItems(0).Text & "'?", _
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If delete = Windows.Forms.DialogResult.Yes Then
                            DeleteContact(nID, sType)
                        End If
                    Else
                        Dim delete As DialogResult = MessageBox.Show("Delete the selected" & sType & "s from the address book?", _
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If delete = Windows.Forms.DialogResult.Yes Then
                            Dim oUI As clsMarsUI = New clsMarsUI
                            Dim lvItem As ListViewItem

                            ' Progress is shown at fixed steps of 50, then 80, then 0 ("Ready"),
                            ' not per item.
                            oUI._BusyProgress(50, "Deleting...", False)

                            For Each lvItem In oList.SelectedItems
                                nID = lvItem.Tag.split(":")(1)

                                DeleteContact(nID, sType)
                            Next

                            oUI._BusyProgress(80, "Ceaning up...", False)

                            oUI._BusyProgress(0, "Ready", True)
                        End If

                    End If
                Case "edit"
                    If oList.SelectedItems.Count = 0 Then Return
                    Dim nID As Integer = oList.SelectedItems(0).Tag.split(":")(1)
                    Dim sType As String = oList.SelectedItems(0).Tag.split(":")(0)
                    Dim nIndex As Integer = oList.SelectedItems(0).Index
                    Dim oCont As New frmAddContact

                    oCont.isEdit = True

                    Select Case sType
                        Case "contact"
                            oCont.EditContact(nID)
                        Case "group"
                            oCont.EditGroup(nID)
                    End Select

                    ' Reloads the details pane for the edited entry once the edit call returns.
                    OpenContact(nID, sType)

                Case "export"
                    ExportAddressBook()

                Case "import"
                    ImportContacts()

            End Select

            ' Reselects the panel that holds oList, so the view in use stays in front after
            ' DrawContacts redraws both lists.
            If oList.Name.ToLower = "lsvcontacts" Then
                NavigationPanePanel1.Select()
            Else
                NavigationPanePanel2.Select()
            End If

            DrawContacts()
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Imports one contact per line of a text file. Fields are name, address, phone and fax, split
    ''' by a delimiter the user types. Each accepted line inserts a ContactAttr row and then a
    ''' ContactDetail row; name clashes are resolved by prompting. Cancelling either the delimiter
    ''' prompt or the file dialog (empty text) ends the import.
    ''' </summary>
    Private Sub ImportContacts()
        Dim sFile As String
        Dim sDelimiter As String = InputBox("Please enter the character used as the field delimiter", Application.ProductName)
        Dim oUI As clsMarsUI = New clsMarsUI
        Dim oData As clsMarsData = New clsMarsData
        Dim nID As Integer
        Dim sText As String
        Dim sCols As String
        Dim sVal As String
        Dim SQL As String
        Dim contactID As Integer
        Dim nCount As Integer
        Dim sName As String, sAddress As String, sPhone As String, sFax As String

        If sDelimiter.Length = 0 Then Return

        ofg.Title = "Please select the file to import"

        If ofg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return

        sFile = ofg.FileName

        If sFile.Length = 0 Then Return

        sText = ReadTextFromFile(sFile)

        ' The delimiter is appended once to the end of the whole text, not to each line.
        If sText.EndsWith(sDelimiter) = False Then
            sText &= sDelimiter
        End If

        ' The line count is the number of newlines plus one: three lines with two separators gives
        ' 3. Text ending in a newline yields one more line, and that line is rejected by the test
        ' below.
        nCount = FindOccurence(sText, Environment.NewLine) + 1

        For x As Integer = 1 To nCount
            Dim sWord As String

            oUI._BusyProgress((x / nCount) * 100, "Importing...", False)

            sWord = GetDelimitedWord(sText, x, Environment.NewLine)

            sName = GetDelimitedWord(sWord, 1, sDelimiter).Trim
            sAddress = GetDelimitedWord(sWord, 2, sDelimiter).Trim
            sPhone = GetDelimitedWord(sWord, 3, sDelimiter).Trim
            sFax = GetDelimitedWord(sWord, 4, sDelimiter).Trim

            ' A line is imported only if it has a non-empty address and a name of at least two
            ' characters. Blank or short lines are skipped without a prompt.
            If sAddress.Length > 0 And sName.Length > 1 Then
                'check for duplicates
                If oData._IsDuplicate("ContactAttr", "ContactName", sName, False) = True Then
' Loops until the name is unique or the line is skipped. Yes deletes the existing ContactAttr row
' with that name and its ContactDetail rows. No asks for a new name: an empty answer skips the line, and a name that is still
' taken asks again. Cancel skips the line.
Retry:
                    Select Case MessageBox.Show("The name '" & sName & "' already exists in the address book." & Environment.NewLine & _
                    "Press 'Yes' to overwrite it, 'No' to rename it or 'Cancel' to skip this entry'", _
                    Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                        Case Windows.Forms.DialogResult.Yes
                            oData._WriteData("DELETE FROM ContactDetail WHERE ContactID IN (SELECT ContactID FROM ContactAttr WHERE ContactName ='" & SQLPrepare(sName) & "')", True, False)
                            oData._WriteData("DELETE FROM ContactAttr WHERE ContactName ='" & SQLPrepare(sName) & "'", True, False)
                        Case Windows.Forms.DialogResult.No
                            sName = InputBox("Please enter the new name", Application.ProductName)

                            If sName.Length = 0 Then Continue For

                            If oData._IsDuplicate("ContactAttr", "ContactName", sName, False) = True Then GoTo Retry

                        Case Windows.Forms.DialogResult.Cancel
                            Continue For
                    End Select

                End If

                ' The new ID is the value from _CreateDataID plus the line number x.
                contactID = oData._CreateDataID + x

                sCols = "ContactID, ContactName,ContactType"
                sVal = contactID & ",'" & SQLPrepare(sName) & "','contact'"

                SQL = "INSERT INTO ContactAttr (" & sCols & ") VALUES(" & sVal & ")"

                ' The detail row is inserted only when the ContactAttr insert reports success.
                If oData._WriteData(SQL, True, False) = True Then
                    sCols = "DetailID,ContactID,EmailAddress,PhoneNumber,FaxNumber"
                    ' In VB, + binds tighter than &, so the sum is formed before the text is
                    ' joined. If _CreateDataID returns 1000 and x is 3, the value starts "1003,".
                    sVal = oData._CreateDataID + x & "," & contactID & ",'" & SQLPrepare(sAddress) & "','" & SQLPrepare(sPhone) & "','" & SQLPrepare(sFax) & "'"

                    SQL = "INSERT INTO ContactDetail(" & sCols & ") VALUES (" & sVal & ")"

                    oData._WriteData(SQL, True, False)
                End If
            End If


        Next

        oUI._BusyProgress(0, "Ready", True)

        DrawContacts()
    End Sub

    ''' <summary>
    ''' Writes one comma-separated line per detail record: name, address, phone, fax, in the field
    ''' order the import reads. The inner join drops entries with no detail rows. No ContactType
    ''' filter is applied, so group rows are written too, with the member name in the address
    ''' column. sHeader accumulates the whole file text, and the file is written once after the
    ''' loop.
    ''' </summary>
    Private Sub ExportAddressBook()
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim nCount As Integer
        Dim sHeader As String
        Dim oUI As clsMarsUI = New clsMarsUI

        sfg.OverwritePrompt = True
        sfg.Title = "Save export file as..."

        If sfg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim sPath As String = sfg.FileName

        ' An empty FileName, meaning nothing was chosen, ends the export before any query runs.
        If sPath.Length = 0 Then Exit Sub

        SQL = "SELECT * FROM  ContactAttr c INNER JOIN ContactDetail x ON c.ContactID = x.ContactID"

        ' A static cursor is used so that RecordCount holds the row total needed for the progress
        ' percentage.
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenStatic)

        If oRs Is Nothing Then Return

        With oRs
            Do While .EOF = False
                nCount = nCount + 1

                oUI._BusyProgress((nCount / .RecordCount) * 100, "Exporting...", False)

                sHeader &= oRs("contactname").Value & "," & _
                oRs("emailaddress").Value & "," & _
                IsNull(oRs("phonenumber").Value, "") & "," & _
                IsNull(oRs("faxnumber").Value, "") & Environment.NewLine

                .MoveNext()
            Loop

            .Close()
            oUI._BusyProgress(0, "Ready", True)
        End With

        SaveTextToFile(sHeader, sPath, "", False)

        MessageBox.Show("Contacts exported successfully", _
        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Shows the details of the first selected contact. pnContacts_Click also calls this directly,
    ''' and the empty-selection guard covers that call.
    ''' </summary>
    Private Sub lsvContacts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvContacts.SelectedIndexChanged
        If lsvContacts.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = lsvContacts.SelectedItems(0).Tag.Split(":")(1)
        Dim sType As String = lsvContacts.SelectedItems(0).Tag.Split(":")(0)

        OpenContact(nID, sType)
    End Sub

    Private Sub lsvGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvGroups.SelectedIndexChanged
        If lsvGroups.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = lsvGroups.SelectedItems(0).Tag.Split(":")(1)
        Dim sType As String = lsvGroups.SelectedItems(0).Tag.Split(":")(0)

        OpenContact(nID, sType)
    End Sub

    ''' <summary>
    ''' Points toolbar commands at the contacts list, then clears and refreshes the details pane for
    ''' its current selection.
    ''' </summary>
    Private Sub pnContacts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnContacts.Click
        oList = lsvContacts
        lsvDetails.Items.Clear()
        Me.lsvContacts_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Same as pnContacts_Click, but for the groups list.
    ''' </summary>
    Private Sub pnGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnGroups.Click
        oList = lsvGroups
        lsvDetails.Items.Clear()
        Me.lsvGroups_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the editor for the first selected item of oList, not of the list that was clicked, and
    ''' then reloads its details.
    ''' </summary>
    Private Sub lsvContacts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvContacts.DoubleClick
        If oList.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = oList.SelectedItems(0).Tag.split(":")(1)
        Dim sType As String = oList.SelectedItems(0).Tag.split(":")(0)
        Dim nIndex As Integer = oList.SelectedItems(0).Index
        Dim oCont As New frmAddContact

        oCont.isEdit = True

        Select Case sType
            Case "contact"
                oCont.EditContact(nID)
            Case "group"
                oCont.EditGroup(nID)
        End Select

        OpenContact(nID, sType)
    End Sub

    Private Sub lsvGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvGroups.DoubleClick
        If oList.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = oList.SelectedItems(0).Tag.split(":")(1)
        Dim sType As String = oList.SelectedItems(0).Tag.split(":")(0)
        Dim nIndex As Integer = oList.SelectedItems(0).Index
        Dim oCont As New frmAddContact

        oCont.isEdit = True

        Select Case sType
            Case "contact"
                oCont.EditContact(nID)
            Case "group"
                oCont.EditGroup(nID)
        End Select

        OpenContact(nID, sType)
    End Sub

    ''' <summary>
    ''' Double-clicking a detail row edits the entry selected in oList that owns the row, not the
    ''' detail record itself.
    ''' </summary>
    Private Sub lsvDetails_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvDetails.DoubleClick
        If oList.SelectedItems.Count = 0 Then Return

        Dim nID As Integer = oList.SelectedItems(0).Tag.split(":")(1)
        Dim sType As String = oList.SelectedItems(0).Tag.split(":")(0)
        Dim nIndex As Integer = oList.SelectedItems(0).Index
        Dim oCont As New frmAddContact

        oCont.isEdit = True

        Select Case sType
            Case "contact"
                oCont.EditContact(nID)
            Case "group"
                oCont.EditGroup(nID)
        End Select

        OpenContact(nID, sType)
    End Sub
End Class
