Imports System.IO
Imports Microsoft.Win32
Imports crd5

''' <summary>
''' What MarsGlobal.Main does behind the edition check, on a database made as the editor makes it:
''' the first administrator, the login and the main window.
''' </summary>
Public Class LoginTests
    Implements IDisposable
    Private ReadOnly sKey As String = "Software\SelreTor\CRD"
    Private ReadOnly oSaved As New Dictionary(Of String, Object)

    Public Sub New()
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In {"FirstRun", "WindowViewStyle", "LastUserID", "IProtect"}
                oSaved(n) = k.GetValue(n)
            Next
            ' Not the first run: the options dialog of a first run is not wanted here.
            k.SetValue("FirstRun", 0)
        End Using
        ' The edition _GetEdition leaves after a passed check.
        Dim f = GetType(clsMarsData).Assembly.GetType("crd5.MarsGlobal").GetField("gnEdition")
        f.SetValue(Nothing, [Enum].Parse(f.FieldType, "GOLD"))
        TestDatabase.SetGlobal("gsEdition", "Gold")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using k = Registry.LocalMachine.CreateSubKey(sKey)
            For Each n In oSaved.Keys
                If oSaved(n) Is Nothing Then k.DeleteValue(n, False) Else k.SetValue(n, oSaved(n))
            Next
        End Using
    End Sub

    Private Shared Sub Type(ByVal f As Form, ByVal sName As String, ByVal sText As String)
        DesktopWindowTests.Part(Of TextBox)(f, sName).Text = sText
    End Sub

    ''' <summary>
    ''' With no administrator, _CheckAdminExists shows frmSetupAdmin, which creates one; the login
    ''' then refuses a wrong password and accepts the right one.
    ''' </summary>
    <Fact>
    Public Sub TheFirstAdministratorIsSetUpAndLogsIn()
        Using db As New TestDatabase, answers As New Answerer
            File.Copy(GetType(clsMarsData).Assembly.Location, Path.Combine(db.Folder, "crd5.exe"))
            Dim oFill As New Timer With {.Interval = 200}
            AddHandler oFill.Tick, Sub()
                                       Dim f = Application.OpenForms.OfType(Of frmSetupAdmin).FirstOrDefault()
                                       If f Is Nothing OrElse Not f.Visible Then Return
                                       oFill.Stop()
                                       Type(f, "txtUserID", "boss")
                                       Type(f, "txtPassword", "secret")
                                       Type(f, "txtConfirm", "secret")
                                       DesktopWindowTests.Part(Of Button)(f, "cmdOK").PerformClick()
                                   End Sub
            oFill.Start()
            GetType(clsMarsData).Assembly.GetType("crd5.MarsGlobal").GetMethod("_CheckAdminExists").Invoke(Nothing, Nothing)
            Assert.Equal("Administrator", db.Value("SELECT UserRole FROM CRDUsers WHERE UserID = 'boss'"))

            Dim s As New frmSplash
            s.Show()
            Type(s, "txtUserID", "boss")
            Type(s, "txtPassword", "wrong")
            DesktopWindowTests.Part(Of Button)(s, "cmdOK").PerformClick()
            Assert.False(s.IsValidated)
            Assert.Contains("Invalid password provided", answers.Shown)

            Type(s, "txtPassword", "secret")
            DesktopWindowTests.Part(Of Button)(s, "cmdOK").PerformClick()
            Assert.True(s.IsValidated)
            Assert.Equal("boss", TestDatabase.GetGlobal("gUser"))
        End Using
    End Sub

    ''' <summary>
    ''' The start's one pass that encrypts the stored passwords, where a table it reads is missing,
    ''' does not encrypt them a second time.
    ''' </summary>
    <Fact>
    Public Sub StoredPasswordsAreEncryptedOnceWhereATableIsMissing()
        Using db As New TestDatabase
            db.Execute("INSERT INTO ReportAttr (ReportID, ReportTitle, RptPassword) VALUES (1, 'Sales', 'secret');DROP TABLE PackageOptions")
            Registry.LocalMachine.CreateSubKey(sKey).DeleteValue("IProtect", False)
            Dim security As New clsMarsSecurity
            security._EncryptDBValuesOnce()
            security._EncryptDBValuesOnce()
            Dim decrypt = GetType(clsMarsData).Assembly.GetType("crd5.MarsCommon").GetMethod("_DecryptDBValue")
            Assert.Equal("secret", decrypt.Invoke(Nothing, {db.Value("SELECT RptPassword FROM ReportAttr")}))
        End Using
    End Sub

    ''' <summary>
    ''' The user manager shows the user picked in its tree; a changed role and password are saved and
    ''' shown when the user is picked again, and the user is deleted.
    ''' </summary>
    <Fact>
    Public Sub TheUserManagerChangesAndDeletesAUser()
        Using db As New TestDatabase, answers As New Answerer
            Assert.True(New clsMarsUsers()._AddUser("ann", "first", "Ann", "Lee", "User", True))
            Dim f As New frmUserManager
            f.Show()
            Try
                Dim oTree = DesktopWindowTests.Part(Of TreeView)(f, "tvUsers")
                Dim Pick = Sub() oTree.SelectedNode = Answerer.Nodes(oTree.Nodes).First(Function(n) n.Text = "ann")
                Pick()
                Assert.Equal("first", DesktopWindowTests.Part(Of TextBox)(f, "txtPassword").Text)
                Assert.True(DesktopWindowTests.Part(Of CheckBox)(f, "chkAutoLogin").Checked)
                DesktopWindowTests.Part(Of ComboBox)(f, "cmbRole").Text = "Administrator"
                Type(f, "txtPassword", "second")
                Type(f, "txtConfirm", "second")
                DesktopWindowTests.Part(Of Button)(f, "cmdSave").PerformClick()
                Pick()
                Assert.Equal("second", DesktopWindowTests.Part(Of TextBox)(f, "txtPassword").Text)
                Assert.Equal("Administrator", DesktopWindowTests.Part(Of ComboBox)(f, "cmbRole").Text)

                DesktopWindowTests.Part(Of Button)(f, "cmdDelete").PerformClick()
                Assert.Empty(db.Values("SELECT UserID FROM CRDUsers WHERE UserID = 'ann'"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ''' <summary>The ToolStrip item of the form that shows the bar item (its Tag).</summary>
    Private Shared Function Host(ByVal f As Control, ByVal oItem As Object) As ToolStripItem
        For Each c In Answerer.Children(f).OfType(Of ToolStrip)()
            Dim pending As New Stack(Of ToolStripItem)(c.Items.Cast(Of ToolStripItem))
            Do While pending.Count > 0
                Dim t = pending.Pop()
                If t.Tag Is oItem Then Return t
                If TypeOf t Is ToolStripDropDownItem Then
                    For Each d As ToolStripItem In CType(t, ToolStripDropDownItem).DropDownItems
                        pending.Push(d)
                    Next
                End If
            Loop
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The main window loads its menus and toolbar from frmMain.DotNetBarManager1.xml beside
    ''' crd5.exe and opens the desktop window; View > List reaches ItemClick's "list" case, which
    ''' sets the desktop's list view.
    ''' </summary>
    <Fact>
    Public Sub TheMainWindowOpensItsMenusAndDesktop()
        Using db As New TestDatabase, answers As New Answerer
            Dim m As New frmMain
            TestDatabase.SetGlobal("oMain", m)
            m.Show()
            Try
                Assert.Equal("CRD - Gold Edition", m.Text)
                Dim w = CType(TestDatabase.GetGlobal("oWindow"), frmWindow())(0)
                Assert.Same(m, w.MdiParent)
                Assert.Equal("Desktop", w.Text)

                Dim oBar = DesktopWindowTests.Part(Of DevComponents.DotNetBar.DotNetBarManager)(m, "DotNetBarManager1")
                Dim oList = Host(m, oBar.GetItem("item_575"))
                Assert.Equal("List", oList.Text)
                oList.PerformClick()
                Assert.Equal(View.List, DesktopWindowTests.Part(Of ListView)(w, "lsvWindow").View)
            Finally
                m.Close()
            End Try
        End Using
    End Sub
End Class
