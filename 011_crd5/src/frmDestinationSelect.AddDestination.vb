Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the dialog up for an add, shows it modally and, once the user confirms, inserts one
    ''' DestinationAttr row built from the controls. It returns the new destination ID, or 0 when
    ''' the user cancels or any step throws, so callers see the same 0 for both. 99999 is also the
    ''' value the later UPDATE statements search for, so rows already written with that ID are
    ''' attached to the new destination.
    ''' </summary>
    Public Function AddDestination(Optional ByVal nReportID As Integer = 99999, Optional ByVal nPackID As Integer = 99999, Optional ByVal IsDynamic As Boolean = False, Optional ByVal IsPackage As Boolean = False, Optional ByVal PreDestination As String = "", Optional ByVal sReportTitle As String = "", Optional ByVal ExcelBurst As Boolean = False, Optional ByVal StaticDest As Boolean = False) As Integer
        Dim sVals As String = Nothing
        Dim nID As Long
        Dim nEncryptLevel As Integer
        Dim sDestinations() As String
        Dim sCols As String
        Dim SQL As String
        Dim sFormats() As String

        Try
            ' Package is read by the Load handler and by the destination-change handler while the
            ' dialog is open, so these fields must be assigned before ShowDialog runs.
            sMode = "Add"
            sTitle = sReportTitle
            Dynamic = IsDynamic
            Package = IsPackage
            IsStatic = StaticDest

            ' Dynamic destinations offer Email, Disk and Printer and hide the To field unless the
            ' destination is static. Excel bursting offers Email, Disk and FTP and replaces the
            ' format list with four Excel formats. Every other case offers all six destinations.
            If IsDynamic = True Then
                sDestinations = New String() {"Email", "Disk", "Printer"}

                If StaticDest = False Then
                    cmdTo.Visible = False
                    txtTo.Visible = False
                End If
            ElseIf ExcelBurst = True Then
                sDestinations = New String() {"Email", "Disk", "FTP"}

                cmdTo.Visible = True
                txtTo.Visible = True

                cmbFormat.Items.Clear()

                sFormats = New String() {"MS Excel - Data Only (*.xls)", "MS Excel 7 (*.xls)", "MS Excel 8 (*.xls)", "MS Excel 97-2000 (*.xls)"}

                cmbFormat.Items.AddRange(sFormats)
            Else
                sDestinations = New String() {"Email", "Disk", "Printer", "FTP", "Fax", "SMS"}

                cmdTo.Visible = True
                txtTo.Visible = True
            End If

            cmbDestination.Items.AddRange(sDestinations)
            ' Sorting is switched on after the items are added, so the list shows alphabetically
            ' whatever order the arrays use.
            cmbDestination.Sorted = True

            Try
                ' Setting Text to a listed item changes the selection, which runs
                ' cmbDestination_SelectedIndexChanged and its edition checks before the combo is
                ' locked. If setting Text throws, the error is swallowed and the combo stays
                ' enabled.
                If PreDestination.Length > 0 Then
                    cmbDestination.Text = PreDestination
                    cmbDestination.Enabled = False
                End If
            Catch
            End Try

            cmbMailFormat.Text = "TEXT"
            cmbServer.Text = "Default"

            ' Execution resumes only after the dialog closes, and UserCancel then decides whether
            ' anything is written.
            Me.ShowDialog()

            If UserCancel = True Then
                Return 0
            End If

            ' This single ID becomes the DestinationID of the DestinationAttr row and links the
            ' PrinterAttr, ReportOptions, HouseKeepingAttr and PGP records to it.
            nID = oData._CreateDataID()

            ' The column list is built in three pieces: this common prefix, the per-type columns
            ' below, and the shared suffix. sVals must supply values in exactly the same order.
            sCols = "destinationid,destinationtype,destinationname,"

            Select Case cmbDestination.Text.ToLower
                Case "email"
                    ' Mail values are written in the same order as the columns, from txtTo through
                    ' cmbServer, with the attachment box going into Extras.
                    sCols &= "SendTo,CC,Bcc,Subject,Message,Extras,MailFormat,SMTPServer,"

                    sVals = nID & ",'Email','" & SQLPrepare(txtName.Text) & "','" & _
                    SQLPrepare(txtTo.Text) & "','" & _
                    SQLPrepare(txtCC.Text) & "','" & _
                    SQLPrepare(txtBCC.Text) & "','" & _
                    SQLPrepare(txtSubject.Text) & "','" & _
                    SQLPrepare(txtMsg.Text) & "','" & _
                    SQLPrepare(txtAttach.Text) & "','" & _
                    SQLPrepare(cmbMailFormat.Text) & "','" & _
                    SQLPrepare(cmbServer.Text) & "'"
                Case "disk"
                    sCols &= "OutputPath,"

                    sVals = nID & ",'Disk','" & SQLPrepare(txtName.Text) & "','" & _
                    SQLPrepare(txtDirectory.Text) & "'"
                ' Printer only extends the column list here. Its whole value list is written in
                ' the printer branch further down, because its real printer details live in
                ' PrinterAttr rows.
                Case "printer"
                    sCols &= "Printername,Copies,"
                Case "ftp"
                    sCols &= "FTPServer,FTPUserName,FTPPassword,FTPPath,"

                    sVals = nID & ",'FTP','" & SQLPrepare(txtName.Text) & "','" & _
                    SQLPrepare(txtFTPServer.Text) & "','" & _
                    SQLPrepare(txtFTPUsername.Text) & "','" & _
                    SQLPrepare(txtFTPPassword.Text) & "','" & _
                    SQLPrepare(txtFTPDir.Text) & "'"
                Case "fax"
                    ' Fax reuses the mail columns. The fax number goes into SendTo, the fax device
                    ' into Subject, fax-to into Cc, fax-from into Bcc and the comments into
                    ' Message.
                    sCols &= "SendTo,Subject,Cc,Bcc,Message,"

                    sVals = nID & ",'Fax','" & SQLPrepare(txtName.Text) & "','" & _
                    SQLPrepare(txtFaxNumber.Text) & "','" & _
                    SQLPrepare(cmbFaxDevice.Text) & "','" & _
                    SQLPrepare(txtFaxTo.Text) & "','" & _
                    SQLPrepare(txtFaxFrom.Text) & "','" & _
                    SQLPrepare(txtFaxComments.Text) & "'"
                Case "sms"
                    sCols &= "SendTo,Message,"

                    sVals = nID & ",'SMS','" & SQLPrepare(txtName.Text) & "','" & _
                    SQLPrepare(txtSMSNumber.Text) & "','" & _
                    SQLPrepare(txtSMSMsg.Text) & "'"
            End Select

            ' These eighteen shared columns follow every type's own columns, so each value list
            ' must end with the same eighteen values in this order.
            sCols &= "ReportID,PackID,OutputFormat,Customext,AppendDateTime,DateTimeFormat,CustomName,IncludeAttach,Compress,Embed,HTMLSplit,DeferDelivery,DeferBy,EncryptZip,EncryptZipLevel,EncryptZipCode,UseDUN,DUNName"

            Try
                ' A blank or non-numeric encryption level makes CInt throw, and the level falls
                ' back to 0.
                nEncryptLevel = CInt(cmbEncryptionLevel.Text)
            Catch ex As Exception
                nEncryptLevel = 0
            End Try

            If cmbDestination.Text.ToLower = "printer" Then
                ' The printer row stores the literal 'Printer' as its printer name and 1 as
                ' copies. UseDUN and DUNName are written as 0 and an empty string, whatever the
                ' DUN controls show.
                sVals = nID & ",'Printer','" & SQLPrepare(txtName.Text) & "','Printer',1," & _
                nReportID & "," & _
                nPackID & ",'" & _
                SQLPrepare(cmbFormat.Text) & "','" & _
                SQLPrepare(txtCustomExt.Text) & "'," & _
                Convert.ToInt32(chkAppendDateTime.Checked) & ",'" & _
                SQLPrepare(cmbDateTime.Text) & "','" & _
                SQLPrepare(txtCustomName.Text) & "'," & _
                Convert.ToInt32(chkIncludeAttach.Checked) & "," & _
                Convert.ToInt32(chkZip.Checked) & "," & _
                Convert.ToInt32(chkEmbed.Checked) & "," & _
                Convert.ToInt32(chkSplit.Checked) & "," & _
                Convert.ToInt32(chkDefer.Checked) & ",'" & _
                txtDefer.Value & "'," & _
                Convert.ToInt32(chkZipSecurity.Checked) & "," & _
                nEncryptLevel & ",'" & _
                SQLPrepare(Encrypt(txtZipCode.Text, "ENCRYPTION_KEY_PLACEHOLDER")) & "',0,''"

                SQL = "INSERT INTO DestinationAttr (" & sCols & ") VALUES (" & sVals & ")"

                oData._WriteData(SQL, True, False)

                sCols = "printerid,reportid,packid,printername,copies,destinationid"

                ' Any PrinterAttr rows still carrying DestinationID 99999 are reassigned to the
                ' new destination ID.
                SQL = "UPDATE PrinterAttr SET DestinationID = " & nID & " WHERE DestinationID = 99999"

                oData._WriteData(SQL, True, False)
            Else
                ' The shared values are appended after the per-type values, so the leading comma
                ' continues the list. Checkboxes become 1 or 0 through Convert.ToInt32: a checked
                ' Zip box writes 1 into Compress.
                sVals = sVals & "," & nReportID & "," & nPackID & ",'" & _
                SQLPrepare(cmbFormat.Text) & "','" & _
                SQLPrepare(txtCustomExt.Text) & "'," & _
                Convert.ToInt32(chkAppendDateTime.Checked) & ",'" & _
                SQLPrepare(cmbDateTime.Text) & "','" & _
                SQLPrepare(txtCustomName.Text) & "'," & _
                Convert.ToInt32(chkIncludeAttach.Checked) & "," & _
                Convert.ToInt32(chkZip.Checked) & "," & _
                Convert.ToInt32(chkEmbed.Checked) & "," & _
                Convert.ToInt32(chkSplit.Checked) & "," & _
                Convert.ToInt32(chkDefer.Checked) & ",'" & _
                txtDefer.Value & "'," & _
                Convert.ToInt32(chkZipSecurity.Checked) & "," & _
                nEncryptLevel & ",'" & _
                SQLPrepare(Encrypt(txtZipCode.Text, "ENCRYPTION_KEY_PLACEHOLDER")) & "'," & _
                Convert.ToInt32(chkDUN.Checked) & ",'" & _
                SQLPrepare(cmbDUN.Text) & "'"

                SQL = "INSERT INTO DestinationAttr (" & sCols & ") VALUES(" & sVals & ")"

                oData._WriteData(SQL, True, False)

                ' Every ReportOptions row with DestinationID 99999 or ReportID 99999 receives the
                ' new destination ID, and its ReportID is set to 0.
                oData._WriteData("UPDATE ReportOptions SET DestinationID = " & nID & _
                ", ReportID = 0 WHERE DestinationID = 99999 OR ReportID = 99999", True, False)

                ' Housekeeping rows are written only for disk destinations and get their own ID
                ' from a second _CreateDataID call. For example, an age of 7 with the selected
                ' unit inserts the values (newHouseID, nID, 7, 'unit').
                If chkHouseKeeping.Checked = True And cmbDestination.Text.ToLower = "disk" Then
                    sCols = "HouseID,DestinationID,AgeValue,AgeUnit"

                    sVals = oData._CreateDataID() & "," & _
                    nID & "," & _
                    txtHouseNum.Value & ",'" & _
                    SQLPrepare(cmbUnit.Text) & "'"

                    SQL = "INSERT INTO HouseKeepingAttr (" & sCols & ") VALUES(" & sVals & ")"

                    oData._WriteData(SQL, True, False)
                End If
            End If

            ' The PGP key is stored only after the destination rows exist, keyed by the same ID
            ' that is returned.
            If chkPGP.Checked = True Then UcPGP._AddKey(CInt(nID))

            Return CInt(nID)
        Catch ex As Exception
            ' Every failure, database writes included, is routed to _ErrorHandle without showing a
            ' message flag, and the caller receives 0.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Configures the mail controls by MailType, fills cmbPrinters with the installed printers not
    ''' already in lsvPrinters, and locks the format for packages. Any exception is swallowed, so
    ''' the form still opens partly configured.
    ''' </summary>
    Private Sub frmDestinationSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer
        Dim Exists As Boolean
        Dim objPrinters As Printing.PrinterSettings = New Printing.PrinterSettings

        Try
            I = 0

            FormatForWinXP(Me)

            ' The MAPI menu is enabled only under MAPI. MAPI also forces TEXT mail format and the
            ' Default server, and a server can be chosen only when MailType is SMTP.
            If MailType <> gMailType.MAPI Then
                mnuMAPI.Enabled = False
            End If

            If MailType = gMailType.MAPI Then
                Me.cmbMailFormat.Text = "TEXT"
                Me.cmbMailFormat.Enabled = False
                Me.cmbServer.Text = "Default"
                Me.cmbServer.Enabled = False
            End If

            If MailType <> gMailType.SMTP Then
                Me.cmbServer.Text = "Default"
                Me.cmbServer.Enabled = False
            Else
                Me.cmbServer.Enabled = True
            End If


            ' Each installed printer is compared case-insensitively with the listed items. Exists
            ' is set on every pass of the inner loop, and Exit For on a match keeps it True, so
            ' only unlisted printers are added to the combo.
            Try
            For Each s As String In Printing.PrinterSettings.InstalledPrinters
                For Each obj As ListViewItem In lsvPrinters.Items
                    If s.ToLower = obj.Text.ToLower Then
                        Exists = True
                        Exit For
                    Else
                        Exists = False
                    End If
                Next

                If Exists = False Then
                    cmbPrinters.Items.Add(s)
                End If
            Next
            Catch
            End Try

            ' Packages disable tabs 2 and 3, fix the format to "Package" and disable embedding,
            ' while compression stays available.
            If Package = True Then
                Me.tabDestination.TabPages(2).Enabled = False
                Me.tabDestination.TabPages(3).Enabled = False
                Me.cmbFormat.Items.Add("Package")
                Me.cmbFormat.Text = "Package"
                Me.cmbFormat.Enabled = False
                Me.chkEmbed.Enabled = False
                Me.chkZip.Enabled = True
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick an output folder, converts it through _CreateUNC and ensures it ends in a
    ''' backslash, so "\\srv\out" becomes "\\srv\out\". An empty result leaves txtDirectory
    ''' unchanged.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim sPath As String

        fbg.ShowNewFolderButton = True
        fbg.Description = "Please select the destination directory"
        fbg.ShowDialog()

        sPath = _CreateUNC(fbg.SelectedPath)

        If sPath <> "" Then
            If sPath.Substring(sPath.Length - 1, 1) <> "\" Then
                txtDirectory.Text = sPath & "\"
            Else
                txtDirectory.Text = sPath
            End If
        End If
    End Sub

    Private Sub cmdAddPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPrinter.Click
        ' With On Error Resume Next, a failing statement is skipped and the handler carries on
        ' with the next one instead of stopping.
        On Error Resume Next
        Dim objItem As ListViewItem
        Dim I As Integer = 0

        ' A second or further printer needs the Enterprise edition. Lower editions get the upgrade
        ' prompt, and nothing is added.
        If lsvPrinters.Items.Count >= 1 Then
            If gnEdition < gEdition.ENTERPRISE Then
                _NeedUpgrade(gEdition.ENTERPRISE)
                Exit Sub
            End If
        End If

        If cmbPrinters.Text = "" Then Exit Sub

        For I = 0 To lsvPrinters.Items.Count - 1
            ' The comparison is exact and case-sensitive, so a printer already listed under the
            ' same text is ignored.
            If cmbPrinters.Text = lsvPrinters.Items(I).Text Then Exit Sub
        Next

        'Get the attributes of the printer
        Dim objAttr As frmPrinterAttr = New frmPrinterAttr
        ' Element 0 of the returned array goes into the item's Tag, which cmdRemovePrinter_Click
        ' later uses as the PrinterID. Element 1 is shown as the subitem. A Nothing result adds
        ' nothing.
        Dim oReturn As Object() = objAttr._AddPrinter(cmbPrinters.Text, xDestinationID)

        If oReturn IsNot Nothing Then
            objItem = lsvPrinters.Items.Add(cmbPrinters.Text)
            objItem.SubItems.Add(oReturn(1))
            objItem.Tag = oReturn(0)

            'remove printer from list
            cmbPrinters.Items.Remove(cmbPrinters.Text)
        End If
    End Sub

    ''' <summary>
    ''' Each selected printer name goes back into cmbPrinters first. Its PrinterAttr row is then
    ''' deleted by the PrinterID in Tag, and the list item is removed only when the write returns
    ''' True.
    ''' </summary>
    Private Sub cmdRemovePrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemovePrinter.Click
        If lsvPrinters.Items.Count = 0 Or lsvPrinters.SelectedItems.Count = 0 Then Exit Sub

        For Each o As ListViewItem In lsvPrinters.SelectedItems
            cmbPrinters.Items.Add(o.Text)
        Next

        For Each o As ListViewItem In lsvPrinters.SelectedItems
            Dim SQL As String = "DELETE FROM PrinterAttr WHERE PrinterID =" & o.Tag
            Dim bDeleted As Boolean = oData._WriteData(SQL, True, False)

            If bDeleted = True Then o.Remove()
        Next
    End Sub

    ''' <summary>
    ''' Clears any error on the combo and shows the tabs only when a destination is chosen. It then
    ''' shows the matching panel, adjusts the format list and tabs, and enforces edition and mail
    ''' setup.
    ''' </summary>
    Private Sub cmbDestination_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDestination.SelectedIndexChanged
        ep.SetError(CType(sender, Control), "")

        If cmbDestination.Text.Length = 0 Then
            Me.tabDestination.Visible = False
        Else
            Me.tabDestination.Visible = True
        End If


        Select Case cmbDestination.Text.ToLower
            Case "email"
                ' Without mail setup the destination switches to Disk. This re-enters the handler,
                ' which then runs the disk branch.
                If MailType = gMailType.NONE Then
                    MessageBox.Show("Please set up your messaging options before creating an email destination", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cmbDestination.Text = "Disk"
                    Exit Sub
                End If

                Me.grpEmail.Visible = True
                Me.grpEmail.BringToFront()

                ' "Printer Format" is valid only for printer destinations, so it is removed, and
                ' cleared if it was the current format.
                Me.cmbFormat.Items.Remove("Printer Format")

                If cmbFormat.Text = "Printer Format" Then Me.cmbFormat.Text = ""

                If Package = False Then
                    Me.tabDestination.TabPages(1).Enabled = True
                    Me.tabDestination.TabPages(2).Enabled = True
                    Me.tabDestination.TabPages(3).Enabled = True
                    _SetFormats("")
                End If

                ' Email is the only branch that can show IncludeAttach, and only when embedding is
                ' checked. The other branches force it checked and hidden.
                If Me.chkEmbed.Checked = True Then
                    Me.chkIncludeAttach.Visible = True
                End If
            Case "disk"
                Me.grpFile.Visible = True
                Me.grpFile.BringToFront()

                Me.cmbFormat.Items.Remove("Printer Format")

                If cmbFormat.Text = "Printer Format" Then Me.cmbFormat.Text = ""

                If Package = False Then
                    Me.tabDestination.TabPages(1).Enabled = True
                    Me.tabDestination.TabPages(2).Enabled = True
                    Me.tabDestination.TabPages(3).Enabled = True
                    _SetFormats("")
                End If

                Me.chkIncludeAttach.Checked = True
                Me.chkIncludeAttach.Visible = False
            Case "printer"
                Me.grpPrinter.Visible = True
                Me.grpPrinter.BringToFront()

                ' The printer branch adds and selects "Printer Format" and disables tabs 1 to 4,
                ' whether or not the dialog is for a package.
                Me.cmbFormat.Items.Add("Printer Format")
                Me.cmbFormat.Text = "Printer Format"
                Me.tabDestination.TabPages(1).Enabled = False
                Me.tabDestination.TabPages(2).Enabled = False
                Me.tabDestination.TabPages(3).Enabled = False
                Me.tbPGP.Enabled = False
                Me.chkIncludeAttach.Checked = True
                Me.chkIncludeAttach.Visible = False
            Case "ftp"
                ' Below Platinum the destination falls back to Email. That re-enters this handler,
                ' which can in turn fall back to Disk when no mail type is set.
                If gnEdition < gEdition.PLATINUM Then
                    _NeedUpgrade(gEdition.PLATINUM)
                    Me.cmbDestination.Text = "Email"
                    Exit Sub
                End If

                Me.grpFTP.Visible = True
                Me.grpFTP.BringToFront()

                Me.cmbFormat.Items.Remove("Printer Format")

                If cmbFormat.Text = "Printer Format" Then Me.cmbFormat.Text = ""

                Me.chkIncludeAttach.Checked = True
                Me.chkIncludeAttach.Visible = False

                If Package = False Then
                    Me.tabDestination.TabPages(1).Enabled = True
                    Me.tabDestination.TabPages(2).Enabled = True
                    Me.tabDestination.TabPages(3).Enabled = True
                    _SetFormats("")
                End If
            Case "fax"
                ' Fax needs the Enterprise edition, and lower editions fall back to Disk. Fax then
                ' forces "Fax Format", although any "Printer Format" entry is removed first.
                If gnEdition < gEdition.ENTERPRISE Then
                    _NeedUpgrade(gEdition.ENTERPRISE)
                    Me.cmbDestination.Text = "Disk"
                    Exit Sub
                End If

                Me.grpFax.Visible = True
                Me.grpFax.BringToFront()

                Me.cmbFormat.Items.Remove("Printer Format")
                Me.cmbFormat.Items.Add("Fax Format")
                Me.cmbFormat.Text = "Fax Format"

                Me.tabDestination.TabPages(1).Enabled = False
                Me.tabDestination.TabPages(2).Enabled = False
                Me.tabDestination.TabPages(3).Enabled = False
                Me.tbPGP.Enabled = False

                Me.chkIncludeAttach.Checked = True
                Me.chkIncludeAttach.Visible = False
            Case "sms"
                ' SMS needs ENTERPRISEPROPLUS and disables tabs 2 to 4. Tab 1 is re-enabled with
                ' the SMS format list only for non-package destinations.
                If gnEdition < gEdition.ENTERPRISEPROPLUS Then
                    _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                    Me.cmbDestination.Text = "Disk"
                    Exit Sub
                End If

                Me.grpSMS.Visible = True
                Me.grpSMS.BringToFront()

                Me.tabDestination.TabPages(2).Enabled = False
                Me.tabDestination.TabPages(3).Enabled = False
                Me.tbPGP.Enabled = False

                If Package = False Then
                    Me.tabDestination.TabPages(1).Enabled = True
                    _SetFormats("SMS")
                End If

                Me.chkIncludeAttach.Checked = True
                Me.chkIncludeAttach.Visible = False


        End Select
    End Sub

End Class
