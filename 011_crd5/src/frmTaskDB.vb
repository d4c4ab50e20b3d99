''' <summary>
''' The database editors' shared fields: the database in ProgramParameters and the statement in
''' Msg, which clsMarsTask.ExecuteQuery runs on it. Picking a table and a column of the database
''' writes the editor's kind of statement for them, to be finished by hand.
''' </summary>
Public Class frmTaskDB
    Inherits frmTaskEdit

    Protected UcDSN As ucDSN
    Protected WithEvents cmbTable As ComboBox
    Protected WithEvents cmbColumn As ComboBox
    Protected txtSQL As TextBox

    Public Sub New()
        MyBase.New()

        UcDSN = _AddDSN("ProgramParameters")
        cmbTable = _AddCombo("Table", "", Nothing, False)
        cmbColumn = _AddCombo("Column", "", Nothing, False)
        _AddOptions()
        txtSQL = _AddText("SQL statement", "Msg", 5)
    End Sub

    ''' <summary>
    ''' Adds the fields an editor has between the column and the statement.
    ''' </summary>
    Protected Overridable Sub _AddOptions()
    End Sub

    ''' <summary>
    ''' The statement for the table and column picked.
    ''' </summary>
    Protected Overridable Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return String.Empty
    End Function

    Protected Sub _Compose()
        If cmbTable.Text.Length > 0 Then txtSQL.Text = _SQL(cmbTable.Text, cmbColumn.Text)
    End Sub

    Private Sub cmbTable_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTable.TextChanged, cmbColumn.TextChanged
        _Compose()
    End Sub

    Private Sub cmbTable_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTable.DropDown
        If cmbTable.Items.Count > 0 OrElse UcDSN._Validate = False Then Return

        Dim oData As New clsMarsData

        oData._GetTables(cmbTable, UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
    End Sub

    Private Sub cmbColumn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbColumn.DropDown
        If cmbTable.Text.Length = 0 Then Return

        Dim oData As New clsMarsData

        cmbColumn.Items.Clear()
        oData._GetColumns(cmbColumn, UcDSN.cmbDSN.Text, cmbTable.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
    End Sub

End Class
