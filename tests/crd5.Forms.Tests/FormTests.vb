Imports System.Reflection
Imports System.Threading

''' <summary>
''' Every form and user control opens: its designer code runs and finds the resources it reads
''' in its .resx.
''' </summary>
Public Class FormTests
    ''' <summary>
    ''' Creates each Form and UserControl of the assembly, shows it (its Load runs; a form in
    ''' noLoad, whose Load needs what its caller gives it, only gets its handle) and closes it;
    ''' gives the failures, one a type. Mono hands an exception of Load to Application.ThreadException.
    ''' </summary>
    Shared Function Failures(ByVal asm As Assembly, ParamArray noLoad As String()) As List(Of String)
        Dim found As New List(Of String)
        Dim types = asm.GetTypes.Where(Function(t) Not t.IsAbstract AndAlso (GetType(Form).IsAssignableFrom(t) OrElse GetType(UserControl).IsAssignableFrom(t)) AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing).ToList
        Dim current As Type = Nothing
        Dim onError As ThreadExceptionEventHandler = Sub(s, e) found.Add(current.Name & ": " & e.Exception.GetType.Name & ": " & e.Exception.Message)
        AddHandler Application.ThreadException, onError
        Using answers As New Answerer
            For Each current In types
                answers.Closes.Clear()
                answers.Closes.AddRange(types.Where(Function(o) o IsNot current).Select(Function(o) o.Name))
                Dim c As Control = Nothing
                Try
                    c = Activator.CreateInstance(current)
                    If noLoad.Contains(current.Name) OrElse Not TypeOf c Is Form Then
                        c.CreateControl()
                    Else
                        CType(c, Form).Show()
                    End If
                Catch ex As Exception
                    onError(Nothing, New ThreadExceptionEventArgs(If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)))
                Finally
                    If c IsNot Nothing Then c.Dispose()
                End Try
            Next
        End Using
        RemoveHandler Application.ThreadException, onError
        Return found
    End Function

    ''' <summary>
    ''' The editor's forms on a database made as the editor makes it. In the highest edition a passed
    ''' edition check leaves. frmPreview and frmGroupBursting show the report their caller opens;
    ''' frmSplash and frmAbout read the version of crd5.exe beside the database.
    ''' </summary>
    <Fact>
    Public Sub EveryFormOfTheEditorOpens()
        Using db As New TestDatabase
            Dim edition = GetType(crd5.clsMarsData).Assembly.GetType("crd5.MarsGlobal").GetField("gnEdition")
            edition.SetValue(Nothing, [Enum].Parse(edition.FieldType, "CORPORATE"))
            Dim found = Failures(GetType(crd5.frmWindow).Assembly, "frmPreview", "frmGroupBursting", "frmSplash", "frmAbout")
            Assert.True(found.Count = 0, String.Join(vbLf, found))
        End Using
    End Sub

    ''' <summary>The forms of the tools that their own tests don't open.</summary>
    <Fact>
    Public Sub TheToolsFormsOpen()
        Dim found = Failures(GetType(NineOrTen.Form1).Assembly)
        found.AddRange(Failures(GetType(CrystalRefresh.Form1).Assembly))
        Assert.True(found.Count = 0, String.Join(vbLf, found))
    End Sub
End Class
