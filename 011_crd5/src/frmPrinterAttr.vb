Imports Microsoft.Win32
Imports System.Drawing.Printing.PrinterSettings
Imports System.Drawing.Printing

''' <summary>
''' Collects print options for one printer destination in a modal dialog and stores them as a row in
''' the PrinterAttr table. A caller uses _AddPrinter to insert a new row, or _EditPrinter to load an
''' existing row into the controls and update it. Both methods call ShowDialog and then read the
''' controls once the dialog closes. The UserCancel flag, cleared only by the OK button, tells them
''' whether to skip the write. While the dialog is open, event handlers keep the controls
''' consistent: the print method picks which option group shows, the range option enables the page
''' boxes, and the copies box is limited by edition.
''' </summary>
Public Class frmPrinterAttr
    Inherits frmTaskMaster
    ''' <summary>
    ''' Read by _AddPrinter and _EditPrinter after ShowDialog returns; only OK clears it before
    ''' closing the form.
    ''' </summary>
    Dim UserCancel As Boolean
    ''' <summary>
    ''' Shows each validation message next to the control that failed in cmdOK_Click.
    ''' </summary>
    Dim ep As New ErrorProvider


    Private Sub frmPrinterAttr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' "Default" shows the pages-per-report group and hides collation; "Crystal Engine" shows
    ''' orientation, paper size, page range and collation. Any other text leaves visibility as it
    ''' was.
    ''' </summary>
    Private Sub cmbPrintMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrintMethod.SelectedIndexChanged
        If cmbPrintMethod.Text = "Default" Then
            grpDefault.Visible = True
            grpCrystal.Visible = False
            chkCollate.Visible = False
        ElseIf cmbPrintMethod.Text = "Crystal Engine" Then
            grpCrystal.Visible = True
            grpDefault.Visible = False
            chkCollate.Visible = True
        End If
    End Sub

    Private Sub optPageRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPageRange.CheckedChanged
        If optPageRange.Checked = True Then
            txtPageFrom.Enabled = True
            txtPageTo.Enabled = True

            ' A Decimal compared with Nothing is compared with zero, so an empty range becomes 1
            ' to 1 when the range option is picked.
            If txtPageFrom.Value = Nothing Then
                txtPageFrom.Value = 1
            End If

            If txtPageTo.Value = Nothing Then
                txtPageTo.Value = 1
            End If
        Else
            ' Zero in both boxes stands for all pages; _EditPrinter relies on this and checks the
            ' range option only when the stored PageFrom is above zero.
            txtPageFrom.Enabled = False
            txtPageTo.Enabled = False
            txtPageFrom.Value = 0
            txtPageTo.Value = 0
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each failed check marks its control and exits, which leaves the dialog open. Only when every
    ''' check passes does Close hand control back with UserCancel set to False. Orientation and paper
    ''' size are required only for the Crystal method. The page range check runs for every method
    ''' and rejects zero bounds or To below From, for example 5 to 3.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ep.Clear()
        If cmbPrintMethod.Text.Length = 0 Then
            ep.SetError(cmbPrintMethod, "Please select the printing method")
            cmbPrintMethod.Focus()
            Exit Sub
        ElseIf cmbPrintMethod.Text = "Crystal Engine" Then
            If cmbOrientation.Text.Length = 0 Then
                ep.SetError(cmbOrientation, "Please select document orientation")
                cmbOrientation.Focus()
                Exit Sub
            ElseIf cmbPapersize.Text.Length = 0 Then
                ep.SetError(cmbPapersize, "Please select the document paper size")
                cmbPapersize.Focus()
                Exit Sub
            End If
        End If

        If optPageRange.Checked = True Then
            If txtPageFrom.Value = Nothing Or txtPageTo.Value = Nothing Then
                ep.SetError(txtPageTo, "Please enter a valid page range")
                txtPageFrom.Focus()
                Exit Sub
            ElseIf txtPageTo.Value < txtPageFrom.Value Then
                ep.SetError(txtPageTo, "Please enter a valid page range")
                txtPageFrom.Focus()
                Exit Sub
            End If
        End If

        UserCancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns an array holding the new PrinterID and the copy count, or Nothing when the user
    ''' cancels or the insert fails.
    ''' </summary>
    Public Function _AddPrinter(ByVal sPrinter As String, Optional ByVal nDestinationID As Integer = 99999) As Object()
        Dim oData As New clsMarsData
        Dim oPrint As clsPrinters = New clsPrinters
        Dim PrinterID As Integer
        Dim SQL As String
        Dim sCols As String
        Dim sVals As String
        Dim sDriver As String
        Dim sPort As String

        PrinterID = oData._CreateDataID

        Dim MyValues(1) As Object

        txtPrinter.Text = oPrint.GetPrinterDetails(sPrinter)

        Try
            ' The details text is split on commas, taking field 1 as the driver and field 2 as the
            ' port; a missing field throws and falls back to empty, so "P,D" gives driver "D" and
            ' an empty port.
            sDriver = txtPrinter.Text.Split(","c)(1)
        Catch ex As Exception
            sDriver = String.Empty
        End Try

        Try
            sPort = txtPrinter.Text.Split(","c)(2)
        Catch ex As Exception
            sPort = String.Empty
        End Try

        ' Blocks until the dialog closes; every value below is read from the controls as the user
        ' left them.
        UserCancel = True
        ShowDialog()

        If UserCancel = True Then Return Nothing

        sCols = "PrinterID,DestinationID,PrinterName,Orientation,PrinterDriver,PrinterPort,PageFrom,PageTo,Copies,[Collate],PagesPerReport,PrintMethod,PaperSize"

        ' Printer name, driver and port pass through SQLPrepare, the combo box texts go in as
        ' shown, and Collate is stored as 0 or 1.
        sVals = PrinterID & "," & nDestinationID & ",'" & SQLPrepare(sPrinter) & "','" & _
        cmbOrientation.Text & "','" & SQLPrepare(sDriver) & "','" & _
        SQLPrepare(sPort) & "'," & txtPageFrom.Value & "," & txtPageTo.Value & "," & txtCopies.Value & "," & _
        Convert.ToInt32(chkCollate.Checked) & "," & txtPagesPerReport.Value & ",'" & _
        cmbPrintMethod.Text & "','" & cmbPapersize.Text & "'"

        SQL = "INSERT INTO PrinterAttr (" & sCols & ") VALUES (" & sVals & ")"

        MyValues(0) = PrinterID
        MyValues(1) = txtCopies.Value

        If oData._WriteData(SQL, True, False) = True Then
            Return MyValues
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Fills the controls from the stored row, shows the dialog, and on accept updates every option
    ''' except printer name, driver and port. When no row is found, the dialog still opens with the
    ''' designer defaults.
    ''' </summary>
    Public Sub _EditPrinter(ByVal nPrinterID As Integer)
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sCols As String

        SQL = "SELECT * FROM PrinterAttr WHERE PrinterID =" & nPrinterID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                txtPrinter.Text = oRs("printername").Value & "," & _
                oRs("printerdriver").Value & "," & _
                oRs("printerport").Value
                cmbOrientation.Text = oRs("orientation").Value
                txtPageFrom.Value = oRs("pagefrom").Value
                txtPageTo.Value = oRs("pageto").Value
                ' Setting the copies also runs txtCopies_ValueChanged, so a stored count above 1
                ' is reset to 1 on editions below 5.
                txtCopies.Value = oRs("copies").Value
                chkCollate.Checked = oRs("collate").Value
                txtPagesPerReport.Value = oRs("pagesperreport").Value
                ' Setting the method text raises SelectedIndexChanged, so the matching option
                ' group is visible when the dialog opens.
                cmbPrintMethod.Text = oRs("printmethod").Value
                cmbPapersize.Text = oRs("papersize").Value
                ' Checking the range option runs optPageRange_CheckedChanged, which enables the
                ' page boxes and keeps the loaded nonzero values.
                If txtPageFrom.Value > 0 Then optPageRange.Checked = True
            End If
            oRs.Close()

            UserCancel = True
            ShowDialog()

            If UserCancel = True Then Exit Sub

            sCols = "Orientation = '" & cmbOrientation.Text & "'," & _
            "PageFrom =" & txtPageFrom.Value & "," & _
            "PageTo =" & txtPageTo.Value & "," & _
            "Copies =" & txtCopies.Value & "," & _
            "[Collate] =" & Convert.ToInt32(chkCollate.Checked) & "," & _
            "PagesPerReport =" & txtPagesPerReport.Value & "," & _
            "PrintMethod ='" & cmbPrintMethod.Text & "'," & _
            "PaperSize ='" & cmbPapersize.Text & "'"

            SQL = "UPDATE PrinterAttr SET " & sCols & " WHERE PrinterID = " & nPrinterID

            oData._WriteData(SQL, True, False)

        Catch ex As Exception
            ' Any exception from reading the row, showing the dialog or running the update goes to
            ' _ErrorHandle instead of reaching the caller.
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodInfo.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        Finally
            If oRs IsNot Nothing AndAlso oRs.State <> ADODB.ObjectStateEnum.adStateClosed Then oRs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' More than one copy needs gnEdition of at least 5. Below that, the upgrade prompt is shown
    ''' and the value goes back to 1; this raises the handler again, but it stops because 1 is not
    ''' above 1.
    ''' </summary>
    Private Sub txtCopies_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCopies.ValueChanged
        If txtCopies.Value > 1 Then
            If gnEdition < 5 Then
                _NeedUpgrade(gEdition.ENTERPRISE)
                txtCopies.Value = 1
            End If
        End If
    End Sub
End Class
