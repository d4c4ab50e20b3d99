Imports Microsoft.Win32

Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form

    Dim a As Integer

    Private Sub mnuSpell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpell.Click
        With Speller
            ' Runs the spell checker on whichever text box last received focus (oField is set by
            ' the GotFocus handlers for txtSMSMsg and txtDefault), shown modally over this form.
            .TextBoxBaseToCheck = oField

            .Modal = True
            .ModalOwner = Me

            .Check()
        End With
    End Sub

    Private Sub optNaming_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNaming.CheckedChanged
        If optNaming.Checked Then
            ' Builds the default file name from sTitle plus the extension taken from the format
            ' text, so the format must contain an asterisk. For example, title "Sales" with
            ' "Acrobat Format (*.pdf)" splits into "Acrobat Format (" and ".pdf)", and dropping
            ' the ")" gives "Sales.pdf".
            If optNaming.Checked = True And sTitle.Length > 0 And cmbFormat.Text.IndexOf("*"c) >= 0 Then
                txtDefault.Text = sTitle & cmbFormat.Text.Split(New Char() {"*"c})(1).Replace(")", String.Empty).Trim
            End If
        End If
    End Sub

    Private Sub chkDefer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefer.CheckedChanged
        ' Deferral needs edition 7 or higher. Unchecking the box below raises this handler again
        ' with Checked False, which disables txtDefer before the Return.
        If chkDefer.Checked = True Then
            If gnEdition < 7 Then
                _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                chkDefer.Checked = False
                Return
            End If
        End If

        txtDefer.Enabled = chkDefer.Checked
    End Sub

    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMsg.TextChanged

    End Sub

    Private Sub lsvPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvPrinters.SelectedIndexChanged

    End Sub

    Private Sub lsvPrinters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvPrinters.DoubleClick
        ' Nothing happens unless a printer row is selected. The row's Tag holds the ID that is
        ' passed to frmPrinterAttr for editing.
        If lsvPrinters.SelectedItems.Count = 0 Then Exit Sub

        Dim oPrint As New frmPrinterAttr
        Dim nID As Integer = lsvPrinters.SelectedItems(0).Tag

        oPrint._EditPrinter(nID)

    End Sub

    Private Sub chkHouseKeeping_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHouseKeeping.CheckedChanged
        ' Below edition 6, checking asks for an upgrade and unchecks the box. The uncheck
        ' re-enters this handler and takes the Else branch, which disables grpHouseKeeping.
        If gnEdition < 6 And chkHouseKeeping.Checked = True Then
            _NeedUpgrade(gEdition.ENTERPRISEPRO)
            chkHouseKeeping.Checked = False
        Else
            grpHouseKeeping.Enabled = chkHouseKeeping.Checked
        End If
    End Sub

    Private Sub cmbPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrinters.SelectedIndexChanged

    End Sub

    Private Sub Chkburst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkburst.CheckedChanged
        Dim oBurst As frmGroupBursting

        ' While bursting is on, GroupBox5 stays disabled. The report object is handed to
        ' frmGroupBursting before configuring, so the bursting dialog works on the same report.
        If chkburst.Checked = True Then
            GroupBox5.Enabled = False
            oBurst = New frmGroupBursting
            oBurst.oRpt = Me.oRpt
            oBurst._ConfigureBursting(99999)
        Else
            GroupBox5.Enabled = True
        End If
    End Sub

    Private Sub cmbServer_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbServer.DropDown
        Dim SQL As String
        Dim oRs As ADODB.Recordset

        SQL = "SELECT * FROM SMTPServers"

        ' The list is rebuilt on every drop-down, so servers added to the SMTPServers table show
        ' up without reopening the form. "Default" is always the first entry.
        cmbServer.Items.Clear()
        cmbServer.Items.Add("Default")

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' Walks the forward-only recordset once, adding each smtpname value, and closes it when
        ' EOF is reached.
        Do While oRs.EOF = False
            cmbServer.Items.Add(oRs("smtpname").Value)

            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    Private Sub cmbFaxDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFaxDevice.SelectedIndexChanged

    End Sub

    Private Sub cmbFaxDevice_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFaxDevice.DropDown
        ' Devices are enumerated only on the first drop-down. After that the filled list is reused
        ' as is.
        If Me.cmbFaxDevice.Items.Count > 0 Then Return

        Try
            ' With no devices, the error provider flags the combo box and the list stays empty, so
            ' the next drop-down searches again.
            If Me.AxFaxFinder1.DeviceCount = 0 Then
                Me.ep.SetError(Me.cmbFaxDevice, "No Fax Devices Detected.")
                Exit Sub
            Else
                If a > Me.AxFaxFinder1.DeviceCount - 1 Then a = 0

                For a = 0 To AxFaxFinder1.DeviceCount - 1
                    Dim oDevice As FaxmanJr.DeviceDesc = Me.AxFaxFinder1.Item(CShort(a))
                    Dim sDev As String = ""
                    Me.AxFaxmanJr1.Port = oDevice.Port

                    ' Later checks overwrite earlier ones, so the highest class a device supports
                    ' wins. A device reporting both Class1 and Class2 on port 3 is listed as
                    ' "Class2 Device on Port:3".
                    If oDevice.bClass1 Then sDev = "Class1"
                    If oDevice.bClass2 Then sDev = "Class2"
                    If oDevice.bClass20 Then sDev = "Class20"

                    sDev &= " Device on Port:" & CInt(oDevice.Port)

                    Me.cmbFaxDevice.Items.Add(sDev)
                Next
            End If
        Catch ex As Exception
            ' Any failure is reported through _ErrorHandle with the current method name and a line
            ' number taken from the stack trace. The list may be partly filled at that point.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    Private Sub mnuAttachment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAttachment.Click, MenuItem12.Click
        Dim UI As New clsMarsUI

        ' Inserts the DefAttach registry value at the caret of the last-focused field, replacing
        ' any selection. It depends on oField having been set by one of the GotFocus handlers.
        oField.SelectedText = UI._ReadRegistry(Registry.LocalMachine, sKey, "DefAttach", "")
    End Sub

    Private Sub cmdFaxTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFaxTo.Click
        Dim oPick As New frmPickContact
        Dim sValue() As String

        oPick.sMode = "Fax"

        ' Only the first picked value is used. A Nothing result leaves the number box untouched.
        sValue = oPick.PickContact("to")

        If sValue Is Nothing Then Exit Sub

        ' Entries are separated by semicolons, and one is added only when needed. "555" becomes
        ' "555;" before the pick is appended, while an empty box or "555;" gets no extra
        ' separator.
        If txtFaxNumber.Text.EndsWith(";") = False And txtFaxNumber.Text.Length > 0 Then
            txtFaxNumber.Text &= ";"
        End If

        Try
            ' An empty pick array raises an error here, which is swallowed so the text keeps only
            ' the separator.
            txtFaxNumber.Text &= sValue(0)
        Catch : End Try
    End Sub

    Private Sub txtFaxTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFaxTo.TextChanged
        Dim oItems As String()
        Dim sItem As String
        Dim nCount As Integer = 0

        Try
            ' Counts non-empty entries, so "a;;b;" counts as 2. Below edition 7, more than one
            ' recipient triggers the upgrade prompt and the text is cut to its first entry. That
            ' assignment re-raises this handler, and the second pass counts 1 and stops.
            oItems = txtFaxTo.Text.Split(New Char() {";"c})

            For Each sItem In oItems
                If sItem.Length > 0 Then nCount += 1
            Next

            If nCount > 1 Then
                If gnEdition < 7 Then
                    _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                    txtFaxTo.Text = txtFaxTo.Text.Split(New Char() {";"c})(0)
                End If
            End If
        Catch : End Try
    End Sub

    Private Sub cmbMailFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMailFormat.SelectedIndexChanged

    End Sub

    Private Sub chkZipSecurity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkZipSecurity.CheckedChanged
        ' Zip security needs edition 7. Resetting the box re-enters the handler, which disables
        ' Panel1.
        If chkZipSecurity.Checked = True Then
            If gnEdition < 7 Then
                _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
                chkZipSecurity.Checked = False
                Exit Sub
            End If
        End If

        Me.Panel1.Enabled = chkZipSecurity.Checked
    End Sub

    Private Sub chkIncludeAttach_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludeAttach.CheckedChanged
        GroupBox2.Enabled = chkIncludeAttach.Checked

        ' The Visible test keeps this from running while the form is still being loaded. Unticking
        ' attachments embeds the mail format instead, e.g. "HTML" becomes "HTML Embeded", and
        ' hides the fifth tab page. Ticking clears the format so one must be chosen.
        If chkIncludeAttach.Checked = False And Me.Visible = True Then
            cmbFormat.Text = cmbMailFormat.Text & " Embeded"
            If Me.tabDestination.TabPages.Contains(Me.tbPGP) Then Me.tabDestination.TabPages.Remove(Me.tbPGP)
        ElseIf chkIncludeAttach.Checked = True And Me.Visible = True Then
            cmbFormat.Text = String.Empty
            If Not Me.tabDestination.TabPages.Contains(Me.tbPGP) Then Me.tabDestination.TabPages.Add(Me.tbPGP)
        End If
    End Sub

    Private Sub chkPGP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPGP.CheckedChanged
        ' As with housekeeping, the forced uncheck re-enters this handler and disables UcPGP
        ' through the Else branch.
        If gnEdition < 7 And chkPGP.Checked = True Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            chkPGP.Checked = False
        Else
            UcPGP.Enabled = chkPGP.Checked
        End If
    End Sub

    Private Sub cmbDUN_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDUN.DropDown
        Try
            Dim oSession As DialUpComponent.DialUpSession = New DialUpComponent.DialUpSessionClass
            Dim oConnection As DialUpComponent.DialUpConnectionName

            ' Cleared first so repeated drop-downs don't duplicate names. If enumerating dial-up
            ' connections fails, the error is swallowed and the list is left empty.
            cmbDUN.Items.Clear()

            For Each oConnection In oSession.Connections
                cmbDUN.Items.Add(oConnection.Name)
            Next
        Catch : End Try
    End Sub

    Private Sub chkDUN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDUN.CheckedChanged
        ' After an upgrade prompt the box is unchecked, so the line below always leaves GroupBox7
        ' disabled for editions below 7.
        If gnEdition < 7 And chkDUN.Checked = True Then
            _NeedUpgrade(gEdition.ENTERPRISEPROPLUS)
            chkDUN.Checked = False
        End If

        GroupBox7.Enabled = chkDUN.Checked
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        ' With no connection name chosen, the button does nothing.
        If cmbDUN.Text.Length = 0 Then Exit Sub

        ' The button caption doubles as the connection state: "Connect" dials and switches the
        ' caption to "Disconnect" on success, while any other caption hangs up. The button is
        ' disabled during dialing to block a second click and re-enabled on both outcomes.
        If cmdConnect.Text = "Connect" Then
            cmdConnect.Enabled = False

            If oNet._DialConnection(cmbDUN.Text, "") = True Then
                MessageBox.Show("Connected successfully")
                cmdConnect.Text = "Disconnect"
                cmdConnect.Enabled = True
            Else
                ' On a failed dial, the error reported is whatever gErrorDesc, gErrorNumber,
                ' gErrorSource and gErrorLine hold, and the caption stays "Connect".
                _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, "", False)
                cmdConnect.Enabled = True
            End If
        Else
            oNet._Disconnect()

            cmdConnect.Text = "Connect"
        End If
    End Sub

    Private Sub txtSMSMsg_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMSMsg.GotFocus
        oField = txtSMSMsg
    End Sub

    ''' <summary>
    ''' SMS destinations offer only the three text-based formats, and all other types get the full
    ''' export list. The text is cleared in both cases so a format must be picked again. Every entry
    ''' contains "*", which the default naming in optNaming_CheckedChanged relies on.
    ''' </summary>
    Private Sub _SetFormats(ByVal sType As String)
        If sType = "SMS" Then
            Dim ocsvFormats() As String = New String() {"CSV (*.csv)", _
                              "Tab Seperated (*.txt)", _
                              "Text (*.txt)"}

            cmbFormat.Items.Clear()
            cmbFormat.Items.AddRange(ocsvFormats)
            cmbFormat.Text = ""
        Else
            Dim oCsv() As String = New String() {"Acrobat Format (*.pdf)", _
               "Crystal Reports (*.rpt)", _
               "CSV (*.csv)", _
               "Data Interchange Format (*.dif)", _
               "dBase II (*.dbf)", _
               "dBase III (*.dbf)", _
               "dBase IV (*.dbf)", _
               "HTML (*.htm)", _
               "Lotus 1-2-3 (*.wk1)", _
               "Lotus 1-2-3 (*.wk3)", _
               "Lotus 1-2-3 (*.wk4)", _
               "Lotus 1-2-3 (*.wks)", _
               "MS Excel - Data Only (*.xls)", _
               "MS Excel 7 (*.xls)", _
               "MS Excel 8 (*.xls)", _
               "MS Excel 97-2000 (*.xls)", _
               "MS Word (*.doc)", _
               "ODBC (*.odbc)", _
               "Rich Text Format (*.rtf)", _
               "Tab Seperated (*.txt)", _
                "Text (*.txt)", _
                 "TIFF (*.tif)", _
                 "XML (*.xml)"}

            cmbFormat.Items.Clear()
            cmbFormat.Items.AddRange(oCsv)
            cmbFormat.Text = ""
        End If
    End Sub

    Private Sub txtSMSMsg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMSMsg.TextChanged
        Try
            ' Counts down from 160 characters and goes negative once the message is longer. For
            ' example, 170 characters shows "Characters left: -10".
            Label23.Text = "Characters left: " & 160 - txtSMSMsg.Text.Length
        Catch : End Try
    End Sub

    Private Sub cmdSMSTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMSTo.Click
        Dim oPick As New frmPickContact
        Dim sValue() As String

        oPick.sMode = "SMS"

        ' Works the same way as the fax picker: the first picked value is appended, with a
        ' semicolon separator added only if the box is non-empty and lacks one.
        sValue = oPick.PickContact("to")

        If sValue Is Nothing Then Exit Sub

        If Me.txtSMSNumber.Text.EndsWith(";") = False And Me.txtSMSNumber.Text.Length > 0 Then
            Me.txtSMSNumber.Text &= ";"
        End If

        Try
            Me.txtSMSNumber.Text &= sValue(0)
        Catch : End Try
    End Sub

    Private Sub txtDefault_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefault.GotFocus
        ' Makes txtDefault the target for spell checking and attachment insertion.
        oField = txtDefault
    End Sub
End Class
