''' <summary>
''' Updates database records with an UPDATE statement.
''' </summary>
Public Class frmTaskDBUpdate
    Inherits frmTaskDB

    Public Sub New()
        MyBase.New()

        TaskType = "DBUpdate"
        Me.Text = "Update a Database Record"
    End Sub

    Protected Overrides Function _SQL(ByVal sTable As String, ByVal sColumn As String) As String
        Return "UPDATE " & sTable & " SET " & sColumn & " = '' WHERE "
    End Function

End Class
