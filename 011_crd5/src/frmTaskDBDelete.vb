''' <summary>
''' Deletes database records with a DELETE statement.
''' </summary>
Public Class frmTaskDBDelete
    Inherits frmTaskDB

    Public Sub New()
        MyBase.New()

        TaskType = "DBDelete"
        Me.Text = "Delete a Database Record"
    End Sub

    Protected Overrides Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return "DELETE FROM " & sTable & " WHERE " & sColumn & " = ''"
    End Function

End Class
