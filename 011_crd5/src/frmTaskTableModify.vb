''' <summary>
''' Adds a column to a database table or drops one with an ALTER TABLE statement. cmbModifyType
''' picks which, and with it the type written: DBModifyTable_Add or DBModifyTable_Drop.
''' </summary>
Public Class frmTaskTableModify
    Inherits frmTaskDB

    Friend WithEvents cmbModifyType As ComboBox

    Public Sub New()
        MyBase.New()

        Me.Text = "Modify Table"
    End Sub

    Protected Overrides Sub _AddOptions()
        cmbModifyType = _AddCombo("Change", "", New String() {"ADD COLUMN", "DROP COLUMN"})
    End Sub

    Protected Overrides Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return "ALTER TABLE " & sTable & " " & cmbModifyType.Text & " " & sColumn & IIf(cmbModifyType.Text = "ADD COLUMN", " VARCHAR(255)", "")
    End Function

    Protected Overrides Function _TaskType() As String
        Return IIf(cmbModifyType.Text = "DROP COLUMN", "DBModifyTable_Drop", "DBModifyTable_Add")
    End Function

    Protected Overrides Sub _LoadTask(ByVal oRs As ADODB.Recordset)
        cmbModifyType.Text = IIf(CStr(oRs("tasktype").Value).ToLower = "dbmodifytable_drop", "DROP COLUMN", "ADD COLUMN")
    End Sub

    Private Sub cmbModifyType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbModifyType.SelectedIndexChanged
        _Compose()
    End Sub

End Class
