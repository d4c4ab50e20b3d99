''' <summary>
''' Prints documents on a printer: the files in FileList and the printer in PrinterName.
''' </summary>
Public Class frmTaskPrint
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        Dim cmbPrinter As ComboBox

        TaskType = "Print"
        Me.Text = "Print Document"
        _AddFiles("Documents to print", "FileList")
        cmbPrinter = _AddCombo("Printer", "PrinterName", Nothing, False)

        For Each sPrinter As String In Drawing.Printing.PrinterSettings.InstalledPrinters
            cmbPrinter.Items.Add(sPrinter)
        Next

        If cmbPrinter.Items.Count > 0 Then cmbPrinter.SelectedIndex = 0
    End Sub

End Class
