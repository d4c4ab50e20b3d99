Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads one destination and its housekeeping, PGP and printer rows into the controls, then
    ''' shows the dialog modally. Unless the user cancels, it writes everything back: the
    ''' DestinationAttr update first, then the housekeeping and PGP rows are deleted and
    ''' re-inserted.
    ''' </summary>
    Public Sub EditDestinaton(ByVal nID As Integer, Optional ByVal IsDynamic As Boolean = False, Optional ByVal IsPackage As Boolean = False, Optional ByVal sReportTitle As String = "", Optional ByVal ExcelBurst As Boolean = False, Optional ByVal StaticDest As Boolean = False)
        Dim SQL As String
        Dim sCols As String
        Dim sVals As String
        ' Shared by the initial SELECT and the final UPDATE so both address the same row; nID 42
        ' gives " WHERE DestinationID = 42".
        Dim sWhere As String = " WHERE DestinationID = " & nID

        sMode = "Edit"

        xDestinationID = nID
        sTitle = sReportTitle
        Dynamic = IsDynamic
        Package = IsPackage
        IsStatic = StaticDest

        Dim cols() As String
        Dim sCol() As String

        ' The list of destination types depends on the caller. Dynamic schedules get Email, Disk
        ' and Printer, and the To field is hidden unless the destination is static. Excel bursting
        ' gets Email, Disk and FTP, with only the four Excel formats. Every other case gets all
        ' six types.
        If IsDynamic = True Then
            cols = New String() {"Email", "Disk", "Printer"}

            If StaticDest = False Then
                cmdTo.Visible = False
                txtTo.Visible = False
            End If
        ElseIf ExcelBurst = True Then
            cols = New String() {"Email", "Disk", "FTP"}

            cmdTo.Visible = True
            txtTo.Visible = True

            cmbFormat.Items.Clear()

            sCol = New String() {"MS Excel - Data Only (*.xls)", "MS Excel 7 (*.xls)", "MS Excel 8 (*.xls)", "MS Excel 97-2000 (*.xls)"}

            cmbFormat.Items.AddRange(sCol)
        Else
            cols = New String() {"Email", "Disk", "Printer", "FTP", "Fax", "SMS"}

            cmdTo.Visible = True
            txtTo.Visible = True
        End If

        cmbDestination.Items.AddRange(cols)
        ' Sorting after AddRange does not affect loading, because the stored type is later
        ' selected through Text rather than by index.
        cmbDestination.Sorted = True

        SQL = "SELECT * FROM DestinationAttr " & sWhere

        Dim oRs As ADODB.Recordset
        Dim sType As String
        Dim oItem As ListViewItem
        Dim NewDestID As Integer

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' A Nothing recordset ends the method before the dialog is shown, so nothing is displayed
        ' or saved.
        If oRs Is Nothing Then Return

        ' With no matching row, every control keeps its default, but the dialog still opens and
        ' the save steps still run for nID.
        If oRs.EOF = False Then
            sType = oRs("destinationtype").Value
            Me.cmbDestination.Text = sType

            Me.txtName.Text = oRs("destinationname").Value


            If Package = True Then
                Me.cmbFormat.Items.Add("Package")
                cmbFormat.Text = "Package"
            Else
                cmbFormat.Text = oRs("outputformat").Value
            End If

            If oRs("customext").Value.Length > 0 Then
                Me.chkCustomExt.Checked = True
                txtCustomExt.Text = oRs("customext").Value
            End If

            ' Flag columns hold numbers; Convert.ToBoolean maps any non-zero value to checked.
            Me.chkAppendDateTime.Checked = Convert.ToBoolean(oRs("appenddatetime").Value)

            Me.cmbDateTime.Text = IsNull(oRs("datetimeformat").Value, "")

            ' A NULL here makes Convert.ToBoolean throw, and the Catch clears the box instead of
            ' aborting the load.
            Try
                Me.chkSplit.Checked = Convert.ToBoolean(oRs("htmlsplit").Value)
            Catch : Me.chkSplit.Checked = False
            End Try

            ' A stored custom name selects custom naming; otherwise the standard naming option is
            ' chosen and a default name is previewed.
            If oRs("customname").Value.Length > 0 Then
                Me.optCustomName.Checked = True
                Me.txtCustomName.Text = oRs("customname").Value
            Else
                Me.optNaming.Checked = True

                ' Takes the extension from the format text. With title "Sales" and format "MS
                ' Excel 97-2000 (*.xls)", splitting on '*' gives ".xls)", and removing ")" then
                ' trimming yields "Sales.xls".
                If sTitle.Length > 0 And cmbFormat.Text.IndexOf("*") > -1 Then
                    txtDefault.Text = sTitle & cmbFormat.Text.Split("*"c)(1).Replace(")", String.Empty).Trim
                End If
            End If

            Me.chkZip.Checked = Convert.ToBoolean(oRs("compress").Value)

            Me.chkEmbed.Checked = Convert.ToBoolean(oRs("embed").Value)


            Me.chkIncludeAttach.Checked = Convert.ToBoolean(oRs("includeattach").Value)

            ' Any error while reading the deferral columns, such as a NULL that cannot be compared
            ' with 1, is swallowed and deferral stays off.
            Try
                If IsNull(oRs("deferdelivery").Value, "") = 1 Then
                    Me.chkDefer.Checked = True
                    Me.txtDefer.Value = oRs("deferby").Value
                End If
            Catch : End Try

            ' The same decrypted value fills both the code and confirmation boxes, so they match
            ' when the dialog opens. A failure partway leaves the later fields at their defaults.
            Try
                Me.chkZipSecurity.Checked = Convert.ToBoolean(oRs("encryptzip").Value)
                Me.cmbEncryptionLevel.Text = Convert.ToString(oRs("encryptziplevel").Value)
                Me.txtZipCode.Text = Decrypt(oRs("encryptzipcode").Value, "ENCRYPTION_KEY_PLACEHOLDER")
                Me.txtConfirmCode.Text = Decrypt(oRs("encryptzipcode").Value, "ENCRYPTION_KEY_PLACEHOLDER")
            Catch : End Try


            ' Fax and SMS reuse the email columns. For fax, the number goes in SendTo, the device
            ' in Subject, the recipient in Cc, the sender in Bcc and the comments in Message. The
            ' save step uses the same mapping.
            Select Case cmbDestination.Text.ToLower
                Case "email"
                    txtTo.Text = IsNull(oRs("sendto").Value, "")
                    Me.txtCC.Text = IsNull(oRs("cc").Value, "")
                    Me.txtBCC.Text = IsNull(oRs("bcc").Value, "")
                    Me.txtSubject.Text = IsNull(oRs("subject").Value, "")
                    Me.txtMsg.Text = IsNull(oRs("message").Value, "")
                    Me.txtAttach.Text = IsNull(oRs("extras").Value, "")
                    Me.cmbMailFormat.Text = IsNull(oRs("mailformat").Value, "")

                    ' An empty stored mail format falls back to "TEXT".
                    If cmbMailFormat.Text.Length = 0 Then cmbMailFormat.Text = "TEXT"

                    ' The SMTP server is only loaded when MailType is SMTP, and NULL shows as
                    ' "Default". The save step always writes whatever cmbServer holds.
                    If MailType = gMailType.SMTP Then
                        cmbServer.Text = IsNull(oRs("smtpserver").Value, "Default")
                    End If
                Case "disk"
                    txtDirectory.Text = IsNull(oRs("outputpath").Value, "")

                    ' Dial-up settings are optional, so errors reading them leave the checkbox and
                    ' list unchanged.
                    Try
                        chkDUN.Checked = Convert.ToBoolean(oRs("UseDUN").Value)
                        cmbDUN.Text = oRs("dunname").Value
                    Catch : End Try
                Case "ftp"
                    txtFTPServer.Text = IsNull(oRs("ftpserver").Value, "")
                    txtFTPUsername.Text = IsNull(oRs("ftpusername").Value, "")
                    txtFTPPassword.Text = IsNull(oRs("ftppassword").Value, "")
                    txtFTPDir.Text = IsNull(oRs("ftppath").Value, "")
                Case "printer"
                    Dim oSet As ADODB.Recordset

                    ' One list row per printer: the text is the printer name, the first subitem is
                    ' the copy count, and the Tag holds printerid.
                    oSet = oData._GetData("SELECT * FROM PrinterAttr WHERE DestinationID = " & nID, ADODB.CursorTypeEnum.adOpenForwardOnly)

                    ' Exit Select skips only the printer loop; oRs is still closed below.
                    If oSet Is Nothing Then Exit Select

                    Do While oSet.EOF = False
                        oItem = New ListViewItem

                        oItem.Text = oSet("printername").Value

                        oItem.SubItems.Add(oSet("copies").Value)
                        oItem.Tag = oSet("printerid").Value

                        lsvPrinters.Items.Add(oItem)
                        oSet.MoveNext()
                    Loop

                    oSet.Close()

                Case "fax"
                    txtFaxNumber.Text = oRs("sendto").Value
                    cmbFaxDevice.Text = oRs("subject").Value
                    txtFaxTo.Text = oRs("cc").Value
                    txtFaxFrom.Text = oRs("bcc").Value
                    txtFaxComments.Text = oRs("message").Value
                Case "sms"
                    txtSMSNumber.Text = oRs("sendto").Value
                    txtSMSMsg.Text = IsNull(oRs("message").Value, "")
            End Select

        End If

        oRs.Close()

        Dim SQLA As String

        Try
            ' A housekeeping row means housekeeping is on, and its age value and unit fill the
            ' controls. The whole read sits in a Try, so a failed query leaves it off.
            oRs = oData._GetData("SELECT * FROM HouseKeepingAttr WHERE DestinationID =" & nID, ADODB.CursorTypeEnum.adOpenForwardOnly)

            If oRs.EOF = False Then
                Me.chkHouseKeeping.Checked = True
                Me.txtHouseNum.Value = oRs("agevalue").Value
                Me.cmbUnit.Text = oRs("ageunit").Value
            End If

            oRs.Close()
        Catch : End Try

        ' Locking the type keeps the save branch the same as the branch that loaded the fields.
        cmbDestination.Enabled = False
        ' Any PGP row turns PGP on and copies the user ID and key location into the PGP control.
        oRs = oData._GetData("SELECT * FROM PGPAttr WHERE DestinationID = " & nID, ADODB.CursorTypeEnum.adOpenForwardOnly)


        If oRs IsNot Nothing AndAlso oRs.EOF = False Then
            chkPGP.Checked = True

            With UcPGP
                .txtPGPUserID.Text = oRs("pgpid").Value
                .txtKeyLocation.Text = oRs("keylocation").Value
            End With

        End If

        If oRs IsNot Nothing Then oRs.Close()

        ' Modal call: execution waits here until the dialog closes, then the saving steps start.
        Me.ShowDialog()

        If Me.UserCancel = True Then Exit Sub

        Dim sDestName As String

        Dim NewSplitID As Integer
        Dim nPos As Integer

        Dim nLevel As Integer

        ' Builds the type-specific SET list. Printer has no case here, so sDestName stays empty
        ' for it and only the name is saved for printers.
        Select Case cmbDestination.Text.ToLower
            Case "email"
                sDestName = "DestinationName = '" & SQLPrepare(txtName.Text) & "'," & _
                "SendTo = '" & SQLPrepare(txtTo.Text) & "'," & _
                "Cc = '" & SQLPrepare(txtCC.Text) & "'," & _
                "Bcc = '" & SQLPrepare(txtBCC.Text) & "'," & _
                "Subject = '" & SQLPrepare(txtSubject.Text) & "'," & _
                "Message = '" & SQLPrepare(txtMsg.Text) & "'," & _
                "Extras = '" & SQLPrepare(txtAttach.Text) & "'," & _
                "MailFormat = '" & SQLPrepare(cmbMailFormat.Text) & "'," & _
                "SMTPServer = '" & SQLPrepare(cmbServer.Text) & "'"
            Case "disk"
                sDestName = "DestinationName = '" & SQLPrepare(txtName.Text) & "'," & _
                "OutputPath = '" & SQLPrepare(txtDirectory.Text) & "'," & _
                "UseDUN = " & Convert.ToInt32(chkDUN.Checked) & "," & _
                "DUNName = '" & SQLPrepare(cmbDUN.Text) & "'"
            Case "ftp"
                sDestName = "DestinationName = '" & SQLPrepare(txtName.Text) & "'," & _
                "FTPServer = '" & SQLPrepare(txtFTPServer.Text) & "'," & _
                "FTPUserName = '" & SQLPrepare(txtFTPUsername.Text) & "'," & _
                "FTPPassword = '" & SQLPrepare(txtFTPPassword.Text) & "'," & _
                "FTPPath = '" & SQLPrepare(txtFTPDir.Text) & "'"
            Case "fax"
                sDestName = "DestinationName = '" & SQLPrepare(txtName.Text) & "'," & _
                        "SendTo = '" & SQLPrepare(txtFaxNumber.Text) & "'," & _
                        "Subject = '" & SQLPrepare(cmbFaxDevice.Text) & "'," & _
                        "Cc = '" & SQLPrepare(txtFaxTo.Text) & "'," & _
                        "Bcc = '" & SQLPrepare(txtFaxFrom.Text) & "'," & _
                        "Message ='" & SQLPrepare(txtFaxComments.Text) & "'"
            Case "sms"
                sDestName = "DestinationName = '" & SQLPrepare(txtName.Text) & "'," & _
                        "SendTo = '" & SQLPrepare(txtSMSNumber.Text) & "'," & _
                        "Message = '" & SQLPrepare(txtSMSMsg.Text) & "'"
        End Select

        ' CInt throws on empty or non-numeric text, which is stored as level 0; "" gives 0 and
        ' "128" gives 128.
        Try
            nLevel = CInt(cmbEncryptionLevel.Text)
        Catch ex As Exception
            nLevel = 0
        End Try


        ' Adds the columns common to all types, each with a leading comma that follows on from the
        ' type-specific list. Checkboxes become 0 or 1 through Convert.ToInt32, and the zip code
        ' is encrypted with the same key that Decrypt uses when loading.
        sDestName = sDestName & _
        ",OutputFormat ='" & SQLPrepare(cmbFormat.Text) & "'" & _
        ",CustomExt ='" & SQLPrepare(txtCustomExt.Text) & "'" & _
        ",AppendDateTime =" & Convert.ToInt32(chkAppendDateTime.Checked) & _
        ",DateTimeFormat ='" & SQLPrepare(cmbDateTime.Text) & "'" & _
        ",CustomName ='" & SQLPrepare(txtCustomName.Text) & "'" & _
        ",Includeattach =" & Convert.ToInt32(chkIncludeAttach.Checked) & _
        ",Compress =" & Convert.ToInt32(chkZip.Checked) & _
        ",Embed =" & Convert.ToInt32(chkEmbed.Checked) & _
        ",HTMLSplit =" & Convert.ToInt32(chkSplit.Checked) & _
        ",DeferDelivery =" & Convert.ToInt32(chkDefer.Checked) & _
        ",DeferBy ='" & txtDefer.Value & "'" & _
        ",EncryptZip =" & Convert.ToInt32(chkZipSecurity.Checked) & _
        ",EncryptZipLevel =" & nLevel & _
        ",EncryptZipCode ='" & Encrypt(txtZipCode.Text, "ENCRYPTION_KEY_PLACEHOLDER") & "'"

        'do the real database update(s)

        If cmbDestination.Text.ToLower = "printer" Then
            ' For printers, only DestinationName is updated in DestinationAttr; the common
            ' settings built above are not written.
            oData._WriteData("UPDATE DestinationAttr SET DestinationName = '" & SQLPrepare(txtName.Text) & "' WHERE DestinationID =" & nID, True, False)

            Dim nDestID As Integer = 1

            ' Moves every PrinterAttr row whose DestinationID is 99999 onto this destination.
            oData._WriteData("UPDATE PrinterAttr SET DestinationID =" & nID & " WHERE DestinationID= 99999", True, False)
        Else
            ' For a non-printer type the statement becomes "UPDATE DestinationAttr SET
            ' DestinationName = '...',... WHERE DestinationID = 42".
            SQL = "UPDATE DestinationAttr SET " & sDestName & sWhere

            oData._WriteData(SQL, True, False)
        End If

        ' Housekeeping is replaced rather than updated, so clearing the checkbox leaves no
        ' housekeeping row. A checked box inserts a fresh row; nID 42, age 7 and unit "Days" give
        ' VALUES(newID,42,7,'Days'), with newID coming from _CreateDataID.
        oData._WriteData("DELETE FROM HouseKeepingAttr WHERE DestinationID = " & nID, True, False)

        If chkHouseKeeping.Checked = True Then
            sCols = "HouseID,DestinationID,AgeValue,AgeUnit"
            sVals = oData._CreateDataID() & "," & nID & "," & txtHouseNum.Value & ",'" & SQLPrepare(cmbUnit.Text) & "'"

            SQLA = "INSERT INTO HouseKeepingAttr (" & sCols & ") VALUES(" & sVals & ")"

            oData._WriteData(SQLA, True, False)
        End If

        ' PGP rows are cleared first, so _AddKey writes the only PGP entry for nID. When the box
        ' is unchecked, none is left.
        oData._WriteData("DELETE FROM PGPAttr WHERE DestinationID =" & nID, True, False)

        If chkPGP.Checked = True Then
            With UcPGP
                ._AddKey(nID)
            End With
        Else
            oData._WriteData("DELETE FROM PGPAttr WHERE DestinationID = " & nID, True, False)
        End If
    End Sub

End Class
