' Checks the remote administrator login against a user added to a test database. Login opens the
' login form, fills in the user and password when the form shows, presses OK, and returns what
' CheckLogin answers. Only the exact name and password pair is accepted.
Imports crd5

''' <summary>
''' The remote administrator's login (frmRemoteLogin.CheckLogin) against the users of the
''' database at the path given.
''' </summary>
Public Class RemoteTests

    Shared Function Login(ByVal path As String, ByVal user As String, ByVal password As String) As Boolean
        Dim box As New frmRemoteLogin
        ' The handler is attached before CheckLogin is called, so the fields are filled only once
        ' CheckLogin has shown the form.
        AddHandler box.Shown, Sub()
                                  TaskTests.Part(Of TextBox)(box, "txtUserID").Text = user
                                  TaskTests.Part(Of TextBox)(box, "txtPassword").Text = password
                                  TaskTests.Part(Of Button)(box, "cmdOK").PerformClick()
                              End Sub
        Return box.CheckLogin(path)
    End Function

    <Fact>
    Public Sub RemoteLoginTakesOnlyTheUsersOwnPassword()
        Using db As New TestDatabase
            Assert.True(New clsMarsUsers()._AddUser("boss", "s3cret", "Ann", "Lee", "Administrator", False))

            Assert.True(Login(db.DbPath, "boss", "s3cret"))
            Assert.False(Login(db.DbPath, "boss", "wrong"))
            Assert.False(Login(db.DbPath, "nobody", "s3cret"))
        End Using
    End Sub
End Class
