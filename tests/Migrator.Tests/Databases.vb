Imports System.IO
Imports System.Reflection

''' <summary>
''' Makes the two databases a migration runs on: an old one holding the tables and columns the
''' Migrator reads, and a new one made as the editor makes its live database (the empty crd.dat
''' copied, then each statement of crdupgrade.dll run). Both sit in a lower-case folder with the
''' names the Migrator expects, beside a version 4.5 crd.exe.
''' </summary>
Public Class Databases
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "migrator" & Guid.NewGuid.ToString("N"))
    Public ReadOnly OldPath As String = Path.Combine(Folder, "reportdesklive.dat")
    Public ReadOnly NewPath As String = Path.Combine(Folder, "crdlive.dat")

    Public Const OldSchema As String =
        "CREATE TABLE Folders (FolderID INTEGER, FolderName TEXT, Parent INTEGER);" &
        "CREATE TABLE ReportAttr (ReportID INTEGER, PackID INTEGER, Parent INTEGER, ReportTitle TEXT, DatabasePath TEXT, RptPassword TEXT);" &
        "CREATE TABLE ReportParameter (ParID INTEGER, ReportID INTEGER, ParName TEXT, ParValue TEXT);" &
        "CREATE TABLE DestinationAttr (DestinationID INTEGER, ReportID INTEGER, PackID INTEGER, DestinationType TEXT, SendTo TEXT);" &
        "CREATE TABLE ScheduleAttr (ScheduleID INTEGER, ReportID INTEGER, PackID INTEGER, Frequency TEXT, NextRun DATETIME, Status INTEGER);" &
        "CREATE TABLE PackageAttr (PackID INTEGER, Parent INTEGER, PackageName TEXT);" &
        "CREATE TABLE PackagedReportAttr (AttrID INTEGER, PackID INTEGER, ReportID INTEGER, OutputFormat TEXT);" &
        "CREATE TABLE Tasks (AlertID INTEGER, ReportType TEXT, TaskType TEXT, TaskDesc TEXT, AfterType TEXT, ExecuteWhen TEXT, OrderID INTEGER," &
        " Body TEXT, SendTo TEXT, SendCC TEXT, SendBcc TEXT, Subject TEXT, Attach TEXT, AppPath TEXT, Argument TEXT, TaskDelay INTEGER, FileType TEXT, UpdateODBC TEXT);" &
        "CREATE TABLE AddressBook (EntryName TEXT, EmailAddress TEXT);" &
        "CREATE TABLE Calendar (CalendarName TEXT, CalendarDate TEXT);" &
        "CREATE TABLE Formula (FormulaName TEXT, FormulaDefinition TEXT)"

    Sub New(ByVal oldSql As String, Optional ByVal newSql As String = "")
        Directory.CreateDirectory(Folder)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory

        File.Copy(GetType(Databases).Assembly.Location, Path.Combine(Folder, "crd.exe"))
        File.WriteAllBytes(OldPath, New Byte() {})
        Run(OldPath, oldSql)

        File.Copy(Path.Combine(here, "schema", "crd.dat"), NewPath)
        Run(NewPath, File.ReadAllText(Path.Combine(here, "schema", "crdupgrade.dll")) & ";" & newSql)
    End Sub

    Shared Sub Run(ByVal db As String, ByVal sql As String)
        Dim con As ADODB.Connection = Open(db)
        For Each statement As String In sql.Split(";"c)
            If statement.Trim.Length > 0 Then con.Execute(statement)
        Next
        con.Close()
    End Sub

    Shared Function Open(ByVal db As String) As ADODB.Connection
        Dim con As New ADODB.Connection
        con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db)
        Return con
    End Function

    ''' <summary>The first column of each row of a query on the new database.</summary>
    Function Values(ByVal sql As String) As List(Of Object)
        Dim con As ADODB.Connection = Open(NewPath)
        Dim rs As ADODB.Recordset = con.Execute(sql)
        Dim found As New List(Of Object)
        Do While rs.EOF = False
            found.Add(rs(0).Value)
            rs.MoveNext()
        Loop
        con.Close()
        Return found
    End Function

    Function Value(ByVal sql As String) As Object
        Dim found As List(Of Object) = Values(sql)
        Assert.True(found.Count = 1, sql & " gave " & found.Count & " rows")
        Return found(0)
    End Function
End Class

''' <summary>
''' Answers the program's message boxes while it runs: Yes to each import question except the
''' settings one (which writes the machine's registry), OK to the rest; keeps each message shown.
''' </summary>
Public Class Answerer
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 100}

    Sub New()
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList
            If box.GetType.Name <> "MessageBoxForm" OrElse Not box.Visible Then Continue For
            Dim text As String = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
            Dim buttons As Button() = box.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
            Dim choice As String = If(text.Contains("settings"), "No", "Yes")
            Dim pick As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = choice)
            If pick Is Nothing Then pick = buttons.First(Function(b) b IsNot Nothing)
            Shown.Add(text)
            pick.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
    End Sub
End Class
