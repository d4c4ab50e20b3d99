Imports System.IO
Imports System.Reflection

' The editor keeps its connection and settings in shared globals, so its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A live database made as the editor makes it (the empty crd.dat copied to crdlive.dat, then the
''' statements of crdupgrade.dll run by _UpgradeCRDDb) in a lower-case folder of its own, with the
''' globals the editor's start sets (sAppPath, gConType, sCon, the user) pointing at it and the main
''' connection open, as MarsGlobal.Main leaves them before the edition check.
''' </summary>
Public Class TestDatabase
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "crd5tests" & Guid.NewGuid.ToString("N"))
    Public ReadOnly DbPath As String = Path.Combine(Folder, "crdlive.dat")

    Sub New()
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory

        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(here, "crd.dat"), DbPath)
        File.Copy(Path.Combine(here, "crdupgrade.dll"), Path.Combine(Folder, "crdupgrade.dll"))

        SetGlobal("sAppPath", Folder & Path.DirectorySeparatorChar)
        SetGlobal("gConType", "DAT")
        SetGlobal("sCon", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbPath & ";Persist Security Info=False")
        SetGlobal("gUser", "admin")
        SetGlobal("gRole", "Administrator")

        Dim oData As New crd5.clsMarsData
        oData._OpenMainDataConnection()
        oData._UpgradeCRDDb("")
    End Sub

    ''' <summary>Sets one of the editor's globals (module MarsGlobal).</summary>
    Shared Sub SetGlobal(ByVal name As String, ByVal value As Object)
        GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsGlobal").GetField(name).SetValue(Nothing, value)
    End Sub

    Shared Function GetGlobal(ByVal name As String) As Object
        Return GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsGlobal").GetField(name).GetValue(Nothing)
    End Function

    ''' <summary>Runs statements (separated by ";") on the database.</summary>
    Sub Execute(ByVal sql As String)
        Dim con As ADODB.Connection = Open()
        For Each statement As String In sql.Split(";"c)
            If statement.Trim.Length > 0 Then con.Execute(statement)
        Next
        con.Close()
    End Sub

    ''' <summary>The first column of each row a query gives.</summary>
    Function Values(ByVal sql As String) As List(Of Object)
        Dim con As ADODB.Connection = Open()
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

    Private Function Open() As ADODB.Connection
        Dim con As New ADODB.Connection
        con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DbPath)
        Return con
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim oData As New crd5.clsMarsData
        oData._CloseMainDataConnection()
        Try
            Directory.Delete(Folder, True)
        Catch
        End Try
    End Sub
End Class

''' <summary>
''' Answers the dialogs the editor shows while a test drives it: Yes (else OK) to message boxes,
''' the queued texts to input boxes, the folder with the Tag FolderTag to the folder picker, closes
''' the forms named in Closes and fills those named in Fills (the fill presses OK); keeps the text
''' of each message shown.
''' </summary>
Public Class Answerer
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Public ReadOnly Inputs As New Queue(Of String)
    Public ReadOnly Closes As New List(Of String)
    Public ReadOnly Fills As New Dictionary(Of String, Action(Of Form))
    Public FolderTag As String = ""
    Private WithEvents Clock As New Timer With {.Interval = 100}

    Sub New()
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        Clock.Stop()
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not box.Visible Then Continue For
            Dim parts As List(Of Control) = Children(box)

            Select Case box.GetType.Name
                Case "MessageBoxForm"
                    Dim buttons As Button() = box.GetType.GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                    Dim pick As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = "Yes")
                    Shown.Add(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                    If pick Is Nothing Then pick = buttons.First(Function(b) b IsNot Nothing)
                    pick.PerformClick()
                Case "Form"
                    Dim input As TextBox = parts.OfType(Of TextBox).FirstOrDefault
                    If input Is Nothing Then Continue For
                    input.Text = If(Inputs.Count > 0, Inputs.Dequeue, "")
                    parts.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                Case "frmFolders"
                    Dim tree As TreeView = parts.OfType(Of TreeView).First
                    Dim node As TreeNode = Nodes(tree.Nodes).FirstOrDefault(Function(n) CStr(n.Tag) = FolderTag)
                    If node Is Nothing Then Continue For
                    tree.SelectedNode = node
                    parts.OfType(Of Button).First(Function(b) b.Name = "cmdOK").PerformClick()
                Case Else
                    If Closes.Contains(box.GetType.Name) Then box.Close()
                    If Fills.ContainsKey(box.GetType.Name) Then Fills(box.GetType.Name)(box)
            End Select
        Next
        Clock.Start()
    End Sub

    Shared Function Children(ByVal parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(Children(c))
        Next
        Return found
    End Function

    Shared Function Nodes(ByVal list As TreeNodeCollection) As List(Of TreeNode)
        Dim found As New List(Of TreeNode)
        For Each n As TreeNode In list
            found.Add(n)
            found.AddRange(Nodes(n.Nodes))
        Next
        Return found
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
    End Sub
End Class
