''' <summary>
''' Runs a stored procedure of a database: the procedure in PrinterName, its parameters as typed in
''' ProgramPath (e.g. 5, 'x') and the database in ProgramParameters.
''' </summary>
Public Class frmTaskSQLProc
    Inherits frmTaskEdit

    Dim UcDSN As ucDSN
    Dim WithEvents cmbProc As ComboBox

    Public Sub New()
        MyBase.New()

        TaskType = "SQLProc"
        Me.Text = "Run a Stored Procedure"
        UcDSN = _AddDSN("ProgramParameters")
        cmbProc = _AddCombo("Stored procedure", "PrinterName", Nothing, False)
        _AddText("Parameters", "ProgramPath", 1, False)
    End Sub

    ''' <summary>
    ''' Lists the data source's procedures the first time the list is opened.
    ''' </summary>
    Private Sub cmbProc_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProc.DropDown
        If cmbProc.Items.Count > 0 OrElse UcDSN._Validate = False Then Return

        Dim oData As New clsMarsData

        oData._GetStoredProcedures(cmbProc, UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
    End Sub

End Class
