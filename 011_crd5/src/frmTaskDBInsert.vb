''' <summary>
''' Inserts a database record with an INSERT statement.
''' </summary>
Public Class frmTaskDBInsert
    Inherits frmTaskDB

    Public Sub New()
        MyBase.New()

        TaskType = "DBInsert"
        Me.Text = "Insert a Database Record"
    End Sub

    Protected Overrides Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return "INSERT INTO " & sTable & " (" & sColumn & ") VALUES ('')"
    End Function

End Class
