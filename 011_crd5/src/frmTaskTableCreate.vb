''' <summary>
''' Creates a database table with a CREATE TABLE statement; the table and column are typed.
''' </summary>
Public Class frmTaskTableCreate
    Inherits frmTaskDB

    Public Sub New()
        MyBase.New()

        TaskType = "DBCreateTable"
        Me.Text = "Create a Table"
    End Sub

    Protected Overrides Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return "CREATE TABLE " & sTable & " (" & sColumn & " VARCHAR(255))"
    End Function

End Class
