#Region "Imports"
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports DevComponents.DotNetBar
Imports Microsoft.VisualBasic.Compatibility

#End Region

Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: the error icon is set on the
    ''' offending control, its tab is brought forward where needed and it gets focus. The form
    ''' closes only when every applicable check passes. Errors set here are not cleared by this
    ''' handler; the TextChanged and CheckedChanged handlers below clear them as the user edits.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If cmbDestination.Text = "" Then
            ep.SetError(cmbDestination, "Please select the schedule destination")
            cmbDestination.Focus()
            Exit Sub
        ElseIf txtName.Text.Length = 0 Then
            Me.ep.SetError(txtName, "Please provide a name for this destination")
            txtName.Focus()
            Exit Sub
        ElseIf cmbFormat.Text.Length = 0 And chkIncludeAttach.Checked = True Then
            tabDestination.SelectedTab = tbOutput
            Me.ep.SetError(cmbFormat, "Please select the output format")
            cmbFormat.Focus()
            Exit Sub
        ElseIf (optCustomName.Checked = True And txtCustomName.Text.Length = 0) Then
            tabDestination.SelectedTab = tbNaming
            Me.ep.SetError(txtCustomName, "Please enter the custom output name")
            txtCustomName.Focus()
            Exit Sub
        ElseIf (chkCustomExt.Checked = True And txtCustomExt.Text.Length = 0) Then
            tabDestination.SelectedTab = tbNaming
            Me.ep.SetError(txtCustomExt, "Please enter the custom extension")
            txtCustomExt.Focus()
            Exit Sub
        ElseIf (chkAppendDateTime.Checked = True And cmbDateTime.Text.Length = 0) Then
            tabDestination.SelectedTab = tbNaming
            Me.ep.SetError(cmbDateTime, "Please select the date/time format")
            cmbDateTime.Focus()
            Exit Sub
        Else

            ' Housekeeping is checked first, then zip security, then the connection, PGP and
            ' destination checks.
            If chkHouseKeeping.Checked = True Then
                If cmbUnit.Text.Length = 0 Then
                    Me.ep.SetError(cmbUnit, "Please specify the correct interval")
                    cmbUnit.Focus()
                    Exit Sub
                End If
            End If
            If chkZipSecurity.Checked = True Then
                If cmbEncryptionLevel.Text.Length = 0 Then
                    Me.ep.SetError(cmbEncryptionLevel, "Please select the encryption level")
                    cmbEncryptionLevel.Focus()
                    Exit Sub
                ElseIf txtZipCode.Text.Length = 0 Or txtConfirmCode.Text.Length = 0 Then
                    Me.ep.SetError(txtZipCode, "Please provide the password for encryption")
                    txtZipCode.Focus()
                    Exit Sub
                ElseIf txtZipCode.Text <> txtConfirmCode.Text Then
                    Me.ep.SetError(txtZipCode, "The confirm password and the password do not match")
                    txtZipCode.Focus()
                    Exit Sub
                End If
            End If
                'check that the DUN connection is selected
                If Me.chkDUN.Checked = True AndAlso Me.cmbDUN.Text.Length = 0 Then
                    ep.SetError(cmbDUN, "Please select the connection from the drop-down list")
                    cmbDUN.Focus()
                    Exit Sub
                End If

                ' When PGP is ticked, the key user ID and key path are checked before the
                ' per-destination checks.
                If chkPGP.Checked Then
                    With UcPGP
                        If .txtPGPUserID.Text.Length = 0 Then
                            .ep.SetError(.txtPGPUserID, "Please provide the Key User ID")
                            .txtPGPUserID.Focus()
                            Exit Sub
                        ElseIf .txtKeyLocation.Text.Length = 0 Then
                            Me.ep.SetError(.txtKeyLocation, "Please provide the path to the key")
                            .txtKeyLocation.Focus()
                            Exit Sub
                        End If
                    End With
                End If

                    ' The destination name is lower-cased before matching, so "Email" and "EMAIL"
                    ' both take the email case. A name matching none of the cases passes with no
                    ' further check.
                    Select Case cmbDestination.Text.ToLower

                        Case "email"
                            ' Recipient, directory and printer are required only when the
                            ' destination is not Dynamic, or when IsStatic is set. FTP and fax
                            ' fields below are required in every case.
                            If txtTo.Text = "" And (Me.Dynamic = False Or Me.IsStatic) Then
                                ep.SetError(txtTo, "Please provide the email recipient")
                                tabDestination.SelectedTab = tbDestination
                                txtTo.Focus()
                                Exit Sub
                            End If
                        Case "disk"
                            If txtDirectory.Text = "" And (Me.Dynamic = False Or Me.IsStatic) Then
                                ep.SetError(txtDirectory, "Please select the output directory for the schedule")
                                tabDestination.SelectedTab = tbDestination
                                txtDirectory.Focus()
                                Exit Sub
                            End If
                        Case "ftp"
                            If txtFTPServer.Text = "" Then
                                ep.SetError(txtFTPServer, "Please specify the FTP Server address")
                                tabDestination.SelectedTab = tbDestination
                                txtFTPServer.Focus()
                                Exit Sub
                            End If
                            If txtFTPUsername.Text = "" Then
                                ep.SetError(txtFTPUsername, "Please specify the FTP username")
                                tabDestination.SelectedTab = tbDestination
                                txtFTPUsername.Focus()
                                Exit Sub
                            End If
                            If txtFTPPassword.Text = "" Then
                                ep.SetError(txtFTPPassword, "Please specify the FTP password")
                                tabDestination.SelectedTab = tbDestination
                                txtFTPPassword.Focus()
                                Exit Sub
                            End If
                        Case "printer"
                            ' A printer counts as chosen only once it is in the lsvPrinters list.
                            ' The error icon goes on cmbPrinters, the picker the user works with,
                            ' not on the list.
                            If lsvPrinters.Items.Count <= 0 And (Me.Dynamic = False Or Me.IsStatic) Then
                                ep.SetError(cmbPrinters, "Please select at least one printer for the schedule")
                                tabDestination.SelectedTab = tbDestination
                                cmbPrinters.Focus()
                                Exit Sub
                            End If
                        Case "fax"
                            If txtFaxNumber.Text.Length = 0 Then
                                ep.SetError(txtFaxNumber, "Please provide the fax number")
                                tabDestination.SelectedTab = tbDestination
                                txtFaxNumber.Focus()
                                Exit Sub
                            End If
                            If cmbFaxDevice.Text.Length = 0 Then
                                ep.SetError(cmbFaxDevice, "Please select the fax device")
                                tabDestination.SelectedTab = tbDestination
                                cmbFaxDevice.Focus()
                                Exit Sub
                            End If
                    End Select

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' These TextChanged handlers each clear the error icon on their own box as soon as the user
    ''' types, so a message set by cmdOK_Click does not linger after correction.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Me.ep.SetError(sender, "")
    End Sub

    Private Sub txtTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo.TextChanged
        Me.ep.SetError(sender, "")
    End Sub

    Private Sub txtDirectory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDirectory.TextChanged
        Me.ep.SetError(sender, "")
    End Sub

    Private Sub txtFTPServer_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFTPServer.TextChanged
        Me.ep.SetError(sender, "")
    End Sub

    Private Sub txtFTPUsername_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFTPUsername.TextChanged
        Me.ep.SetError(sender, "")
    End Sub

    Private Sub txtFTPPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFTPPassword.TextChanged
        Me.ep.SetError(sender, "")
    End Sub

    Private Sub txtFTPDir_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFTPDir.TextChanged

    End Sub

    ''' <summary>
    ''' Records the cancel in UserCancel. Unlike cmdOK_Click, this handler does not call Close
    ''' itself.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
    End Sub

    ''' <summary>
    ''' Only a left click opens the contacts menu. oField and sField remember which address box the
    ''' chosen menu item should fill; the Cc and Bcc buttons below do the same for their own boxes.
    ''' </summary>
    Private Sub cmdTo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTo.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Return
        End If

        oField = Me.txtTo
        sField = "to"
        Me.mnuContacts.Show(cmdTo, New Point(e.X, e.Y))

    End Sub

    Private Sub cmdCC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCC.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Return
        End If

        oField = Me.txtCC
        sField = "cc"
        Me.mnuContacts.Show(cmdCC, New Point(e.X, e.Y))
    End Sub

    Private Sub cmdBcc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBcc.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then
            Return
        End If
        oField = Me.txtBCC
        sField = "bcc"
        Me.mnuContacts.Show(cmdBcc, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' Hands the current target box to clsMarsMessaging, which fills it from Outlook addresses.
    ''' </summary>
    Private Sub mnuMAPI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMAPI.Click
        Dim oMsg As clsMarsMessaging


        oMsg = New clsMarsMessaging
        oMsg.OutlookAddresses(oField)
    End Sub

    Private Sub mnuMARS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMARS.Click
        ' Editions below ENTERPRISE get the upgrade prompt and the contact picker never opens.
        If gnEdition < MarsGlobal.gEdition.ENTERPRISE Then
            _NeedUpgrade(gEdition.ENTERPRISE)
            Exit Sub
        End If

        Dim oFrm As New frmPickContact
        Dim sAns(2) As String

        ' sField tells the picker which box started the request. The returned array replaces the
        ' three-element one declared above, and Nothing means the user picked nothing.
        sAns = oFrm.PickContact(sField)

        If sAns Is Nothing Then Exit Sub

        If Me.txtTo.Text.EndsWith(";") = False And txtTo.Text.Length > 0 Then txtTo.Text &= ";"
        ' The Try blocks swallow any error from reading an element, such as a returned array
        ' shorter than three, so the remaining boxes are still filled.
        Try
            txtTo.Text &= sAns(0)
        Catch

        End Try

        If Me.txtCC.Text.EndsWith(";") = False And txtCC.Text.Length > 0 Then txtCC.Text &= ";"
        Try
            txtCC.Text &= sAns(1)
        Catch

        End Try

        If Me.txtBCC.Text.EndsWith(";") = False And txtBCC.Text.Length > 0 Then txtBCC.Text &= ";"
        Try
            txtBCC.Text &= sAns(2)
        Catch

        End Try
    End Sub

    Private Sub mnuFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Click
        If gnEdition < MarsGlobal.gEdition.ENTERPRISEPROPLUS Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            Exit Sub
        End If

        ' ofg is shared with cmdAttach_Click. Once an attachment pick has set Multiselect to True,
        ' it stays True here as well.
        ofg.Title = "Please select the file to read email addresses from"

        If ofg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If ofg.FileName.Length > 0 Then
            If oField.Text.EndsWith(";") = False And oField.Text.Length > 0 Then oField.Text &= ";"
            oField.Text &= "<[f]" & ofg.FileName & ">;"
        End If
    End Sub

    Private Sub cmdAttach_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAttach.Click
        ofg.Multiselect = True
        ofg.Title = "Select files to attach"
        If ofg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' An empty FileNames array leaves the attachment box untouched.
        If ofg.FileNames.GetLength(0) = 0 Then

        Else
            Dim sFile As String

            If Me.txtAttach.Text.EndsWith(";") = False And txtAttach.Text.Length > 0 Then txtAttach.Text &= ";"

            For Each sFile In ofg.FileNames

                If sFile.Length > 0 Then
                    ' Each picked path goes through _CreateUNC before it is stored. Every entry
                    ' ends in ";", so picking two files into an empty box gives "f1;f2;".
                    sFile = _CreateUNC(sFile)
                    Me.txtAttach.Text &= sFile & ";"
                End If

            Next
        End If

    End Sub

    Private Sub mnuDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDB.Click
        If gnEdition < MarsGlobal.gEdition.ENTERPRISE Then
            _NeedUpgrade(gEdition.ENTERPRISE)
            Exit Sub
        End If

        Dim datafield As New frmDataItems
        Dim s As String

        ' An empty string from the data-item picker means nothing was chosen, and the target box
        ' is left as it was.
        s = datafield._GetDataItem()

        If s.Length = 0 Then Exit Sub

        If oField.Text.Length > 0 And oField.Text.EndsWith(";") = False Then oField.Text &= ";"

        oField.Text &= s & ";"
    End Sub

    ''' <summary>
    ''' GotFocus handlers like this one set oField, the box that the edit, insert, default-message
    ''' and subject menu items act on. A box that never took focus cannot be their target.
    ''' </summary>
    Private Sub txtSubject_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubject.GotFocus
        oField = Me.txtSubject
    End Sub

    Private Sub txtMsg_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMsg.GotFocus
        oField = Me.txtMsg
    End Sub

    ''' <summary>
    ''' The edit menu items act on whichever box oField last recorded. Errors are suppressed, so
    ''' with no target set each item does nothing.
    ''' </summary>
    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        Try
            oField.Undo()
        Catch

        End Try
    End Sub

    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        On Error Resume Next

        oField.Cut()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        On Error Resume Next

        oField.Copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        On Error Resume Next

        oField.Paste()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        On Error Resume Next

        oField.SelectedText = String.Empty
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        On Error Resume Next

        oField.SelectAll()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        On Error Resume Next

        ' Constants are inserted only for non-Dynamic destinations. For a Dynamic one this item
        ' leaves the text unchanged.
        If Me.Dynamic = False Then
            Dim oInsert As New frmInserter
            oField.SelectedText = oInsert.GetConstants
        End If

    End Sub

    Private Sub mnuDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDatabase.Click
        On Error Resume Next

        Dim oDataItems As frmDataItems

        ' The data-item source depends on Dynamic. Non-Dynamic destinations use frmDataItems;
        ' Dynamic ones pick a field through frmInserter from the tables in gTables over the gsCon
        ' connection. Either way the result replaces the current selection in oField.
        If Me.Dynamic = False Then
            oDataItems = New frmDataItems
            oField.SelectedText = oDataItems._GetDataItem
        Else
            Dim oInsert As New frmInserter

            oField.SelectedText = oInsert.GetDatabaseField(gTables, gsCon)

        End If

    End Sub

    ''' <summary>
    ''' The directory box sets oField both on focus and on mouse-up, so a click straight into it
    ''' also makes it the insert target.
    ''' </summary>
    Private Sub txtDirectory_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDirectory.GotFocus
        oField = Me.txtDirectory
    End Sub

    Private Sub txtDirectory_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDirectory.MouseUp
        oField = Me.txtDirectory
    End Sub

    ''' <summary>
    ''' This handler also runs for cmdProps.Click, so sender may be the button rather than the
    ''' combo. The SetError call then clears the icon on whichever control raised the event.
    ''' </summary>
    Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged, cmdProps.Click
        'show the export
        'options dialog
        Dim sTemp As String = cmbFormat.Text
        Dim oOpt As frmRptOptions
        Dim sFormatType As String
        ' The part before "(" gives the bare format name, so "TIFF (*.tif)" yields "tiff" for the
        ' edition check.
        Dim sFormat As String = sTemp.Split("(")(0).ToLower.Trim

        If sFormat = "tiff" Then
            If gnEdition < gEdition.ENTERPRISE Then
                _NeedUpgrade(gEdition.ENTERPRISE)
                ' For editions below ENTERPRISE, choosing TIFF shows the upgrade prompt and
                ' switches the format to RTF.
                cmbFormat.Text = "Rich Text Format (*.rtf)"
                Exit Sub
            End If
        End If

        ' Splitting is available only for HTML output. chkSplit_CheckedChanged shows how ticking
        ' it affects embedding.
        If cmbFormat.Text = "HTML (*.htm)" Then
            Me.chkSplit.Enabled = True
        Else
            Me.chkSplit.Enabled = False
        End If

        Me.ep.SetError(sender, String.Empty)

        If Me.optNaming.Checked = True And _
        Me.sTitle.Length > 0 And cmbFormat.Text.IndexOf("*") > -1 Then
            ' The default file name is the title plus the extension taken from the format text.
            ' Title "Sales" with "Acrobat Format (*.pdf)" splits on "*" to ".pdf)", loses the ")"
            ' and gives "Sales.pdf".
            txtDefault.Text = sTitle & cmbFormat.Text.Split("*")(1).Replace(")", String.Empty).Trim
        End If

        ' The options dialog opens only while the form is visible, so setting the format before
        ' the window is shown does not pop it up.
        If Me.Visible = True Then
            oOpt = New frmRptOptions

            sFormatType = cmbFormat.Text

            Select Case sFormatType
                Case "Acrobat Format (*.pdf)"
                    ' Each case passes the name before "(", such as "Acrobat Format". The Excel
                    ' cases also pass sTitle, and the rest pass an empty string. A format not
                    ' listed, such as TIFF, opens no dialog.
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
                Case "CSV (*.csv)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
                Case "HTML (*.htm)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
                Case "MS Excel - Data Only (*.xls)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, Me.sTitle)
                Case "MS Excel 97-2000 (*.xls)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, Me.sTitle)
                Case "MS Excel 7 (*.xls)", "MS Excel 8 (*.xls)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, Me.sTitle)
                Case "MS Word (*.doc)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
                Case "ODBC (*.odbc)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
                Case "Rich Text Format (*.rtf)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
                Case "Text (*.txt)"
                    oOpt.ReportOptions(cmbFormat.Text.Split("(")(0).Trim, "Single", Me.oRpt, 99999, Me.xDestinationID, Dynamic, "")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Embedding and the separate message are exclusive: an embedded report disables txtMsg. The
    ''' branch below overrides the visibility set just above it.
    ''' </summary>
    Private Sub chkEmbed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEmbed.CheckedChanged
        txtMsg.Enabled = Not chkEmbed.Checked

        chkIncludeAttach.Visible = chkEmbed.Checked

        ' Without embedding, attachments are forced on and the choice is hidden. With embedding,
        ' the choice is shown and starts unticked, which also lifts the format requirement in
        ' cmdOK_Click.
        If chkEmbed.Checked = False Then
            chkIncludeAttach.Checked = True
            chkIncludeAttach.Visible = False
        Else
            chkIncludeAttach.Visible = True
            chkIncludeAttach.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing a custom name clears the generated default name. Leaving the option clears the
    ''' custom name, so only one naming source ever holds text.
    ''' </summary>
    Private Sub optCustomName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCustomName.CheckedChanged
        If optCustomName.Checked = True Then
            txtCustomName.Enabled = True
            Me.txtDefault.Text = String.Empty
        Else
            txtCustomName.Enabled = False
            txtCustomName.Text = ""
        End If

        Me.ep.SetError(txtCustomName, String.Empty)

    End Sub

    ''' <summary>
    ''' Unticking the custom extension empties its box. cmdOK_Click therefore checks that box only
    ''' while the option is ticked.
    ''' </summary>
    Private Sub chkCustomExt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomExt.CheckedChanged
        If chkCustomExt.Checked = True Then
            txtCustomExt.Enabled = True
        Else
            txtCustomExt.Enabled = False
            txtCustomExt.Text = ""
        End If

        Me.ep.SetError(txtCustomExt, String.Empty)
    End Sub

    ''' <summary>
    ''' The date/time format is cleared and disabled when not appending, matching the conditional
    ''' check in cmdOK_Click.
    ''' </summary>
    Private Sub chkAppendDateTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAppendDateTime.CheckedChanged
        If chkAppendDateTime.Checked = True Then
            cmbDateTime.Enabled = True
        Else
            cmbDateTime.Enabled = False
            cmbDateTime.Text = String.Empty
        End If

        Me.ep.SetError(cmbDateTime, String.Empty)

    End Sub

    Private Sub txtCustomName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomName.TextChanged
        ep.SetError(sender, String.Empty)
    End Sub

    Private Sub txtCustomExt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomExt.TextChanged
        ep.SetError(sender, String.Empty)
    End Sub

    Private Sub cmbDateTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDateTime.SelectedIndexChanged
        ep.SetError(sender, String.Empty)
    End Sub

    Private Sub cmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsert.Click
    End Sub

    ''' <summary>
    ''' The insert menu opens only after some box has set oField. Any error while showing the menu
    ''' is swallowed.
    ''' </summary>
    Private Sub cmdInsert_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdInsert.MouseUp
        Try
            If oField Is Nothing Then Exit Sub

            mnuSubInsert.Show(cmdInsert, New Point(e.X, e.Y))

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Unlike cmdInsert, this button always targets the directory box before showing the insert
    ''' menu.
    ''' </summary>
    Private Sub cmdInsert2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdInsert2.MouseUp
        oField = txtDirectory

        mnuSubInsert.Show(cmdInsert2, New Point(e.X, e.Y))
    End Sub

    ''' <summary>
    ''' This and MenuItem18 forward to the constants and database handlers, so both menus share one
    ''' behaviour, Dynamic restriction included.
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        MenuItem2_Click(sender, e)
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        mnuDatabase_Click(sender, e)
    End Sub

    Private Sub txtAttach_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAttach.GotFocus
        oField = txtAttach
    End Sub

    Private Sub txtCustomName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomName.GotFocus
        oField = txtCustomName
    End Sub

    Private Sub txtCustomExt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomExt.GotFocus
        oField = txtCustomExt
    End Sub

    ''' <summary>
    ''' The zip options group is shown only while zipping is ticked.
    ''' </summary>
    Private Sub chkZip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZip.CheckedChanged
        grpZip.Visible = chkZip.Checked
    End Sub

    ''' <summary>
    ''' Ticking split turns embedding off. Through chkEmbed_CheckedChanged, that hides the
    ''' include-attachments choice and forces it on.
    ''' </summary>
    Private Sub chkSplit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSplit.CheckedChanged
        If Me.chkSplit.Checked = True Then
            Me.chkEmbed.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The default message text is read from defmsg.crd in the application folder and replaces the
    ''' selection in oField. Errors, including an unset oField, are swallowed. MenuItem9 does the
    ''' same, and mnuSignature and MenuItem10 do the same with defsig.crd.
    ''' </summary>
    Private Sub mnuDefMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDefMsg.Click
        Try
            oField.SelectedText = ReadTextFromFile(sAppPath & "defmsg.crd")
        Catch

        End Try
    End Sub

    Private Sub mnuSignature_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSignature.Click
        Try
            oField.SelectedText = ReadTextFromFile(sAppPath & "defsig.crd")
        Catch

        End Try
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Try
            oField.SelectedText = ReadTextFromFile(sAppPath & "defmsg.crd")
        Catch

        End Try
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Try
            oField.SelectedText = ReadTextFromFile(sAppPath & "defsig.crd")
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Editions below SILVER cannot use attachments: any change prompts for an upgrade and empties
    ''' the box. The Cc and Bcc boxes below apply the same rule at ENTERPRISE.
    ''' </summary>
    Private Sub txtAttach_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAttach.TextChanged
        If gnEdition < gEdition.SILVER Then
            _NeedUpgrade(gEdition.SILVER)
            Me.txtAttach.Text = String.Empty

            Exit Sub
        Else

        End If
    End Sub

    Private Sub txtCC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCC.TextChanged
        If gnEdition < gEdition.ENTERPRISE Then
            _NeedUpgrade(gEdition.ENTERPRISE)
            Me.txtCC.Text = String.Empty

            Exit Sub
        Else

        End If
    End Sub

    Private Sub txtBCC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBCC.TextChanged
        If gnEdition < gEdition.ENTERPRISE Then
            _NeedUpgrade(gEdition.ENTERPRISE)
            Me.txtBCC.Text = String.Empty

            Exit Sub
        Else

        End If
    End Sub

    ''' <summary>
    ''' The default subject is read from the "DefSubject" value under sKey in HKEY_LOCAL_MACHINE,
    ''' with an empty string as fallback. MenuItem11 does the same. Unlike the file-based items, no
    ''' Try guards an unset oField.
    ''' </summary>
    Private Sub mnuDefSubject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefSubject.Click
        Dim oUI As New clsMarsUI

        oField.SelectedText = oUI._ReadRegistry(Registry.LocalMachine, sKey, "DefSubject", "")
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim oUI As New clsMarsUI

        oField.SelectedText = oUI._ReadRegistry(Registry.LocalMachine, sKey, "DefSubject", "")
    End Sub

End Class
