''' <summary>
''' Runs the SQL of a script file on a database: the file in ProgramPath and the database in
''' ProgramParameters.
''' </summary>
Public Class frmTaskSQLScript
    Inherits frmTaskEdit

    Public Sub New()
        MyBase.New()

        TaskType = "SQLScript"
        Me.Text = "Execute SQL Script"
        _AddDSN("ProgramParameters")
        _AddPath("SQL script file", "ProgramPath", PathKind.OpenFile)
    End Sub

End Class
