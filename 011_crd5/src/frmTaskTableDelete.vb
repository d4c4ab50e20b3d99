''' <summary>
''' Deletes a database table with a DROP TABLE statement.
''' </summary>
Public Class frmTaskTableDelete
    Inherits frmTaskDB

    Public Sub New()
        MyBase.New()

        TaskType = "DBDeleteTable"
        Me.Text = "Delete a Table"
    End Sub

    Protected Overrides Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return "DROP TABLE " & sTable
    End Function

End Class
