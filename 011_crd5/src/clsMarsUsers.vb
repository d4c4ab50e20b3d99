''' <summary>
''' Maintains the CRDUsers table and the rows tied to each user, and shows the users in a tree.
''' _AddUser looks the ID up and then either updates that user or inserts a new one, storing the
''' password through Encrypt and stamping who changed the row and when. _DeleteUser removes the user
''' along with that user's UserColumns and UserView rows. _ListUsers groups user IDs under their
''' roles, and _AssignView links a user to one item in UserView. Every statement is built as a SQL
''' string, with caller text passed through SQLPrepare before it is quoted.
''' </summary>
Public Class clsMarsUsers

    Dim oData As New clsMarsData

    ''' <summary>
    ''' Each value picks one ID column of UserView in _AssignView.
    ''' </summary>
    Enum enViewType
        ViewSingle = 0
        ViewPackage = 1
        ViewAutomation = 2
        ViewFolder = 3
        ViewSmartFolder = 4
        ViewEvent = 5
    End Enum

    ''' <summary>
    ''' Deletes the CRDUsers row first, then the UserColumns rows keyed by Owner and the UserView
    ''' rows keyed by UserID. The first write passes True and the other two pass False as
    ''' _WriteData's second argument.
    ''' </summary>
    Public Function _DeleteUser(ByVal sUserID As String)

        Dim sCrit As String = " WHERE UserID = '" & SQLPrepare(sUserID) & "'"
        Dim sSQL As String

        sSQL = "DELETE FROM CRDUsers " & sCrit
        oData._WriteData(sSQL, True)

        sSQL = "DELETE FROM UserColumns WHERE Owner = '" & SQLPrepare(sUserID) & "'"
        oData._WriteData(sSQL, False)

        sSQL = "DELETE FROM UserView WHERE UserID = '" & SQLPrepare(sUserID) & "'"
        oData._WriteData(sSQL, False)


    End Function

    ''' <summary>
    ''' Adds a user or updates an existing one. The ID is looked up first; a match gives an UPDATE
    ''' of every column except UserID, and no match gives an INSERT of all eight columns. Returns
    ''' False when the lookup gives no recordset, otherwise the result of the last write that ran.
    ''' </summary>
    Public Function _AddUser(ByVal sUserID As String, ByVal sPassword As String, _
    ByVal sFirstName As String, ByVal sLastName As String, ByVal sRole As String, _
    ByVal AutoLogin As Boolean) As Boolean

        Dim oRs As ADODB.Recordset
        Dim sSQL As String
        Dim sField As String
        Dim sValue As String
        Dim sCrit As String = " WHERE UserID = '" & SQLPrepare(sUserID) & "'"

        sSQL = "SELECT * FROM CRDUsers " & sCrit

        oRs = oData._GetData(sSQL)

        If oRs Is Nothing = False Then

            ' A row already exists for this ID, so it is updated in place and no second row is
            ' created for the same user.
            If oRs.EOF = False Then
                ' LastModBy and LastModDate record the current gUser and time. AutoLogin is
                ' written as 0 or 1 through Convert.ToInt32.
                sSQL = "[Password] = '" & SQLPrepare(Encrypt(sPassword, "qwer][po")) & "'," & _
                "[FirstName] = '" & SQLPrepare(sFirstName) & "'," & _
                "[LastName] = '" & SQLPrepare(sLastName) & "'," & _
                "[UserRole] ='" & SQLPrepare(sRole) & "'," & _
                "[LastModBy] = '" & SQLPrepare(gUser) & "'," & _
                "[LastModDate] = '" & ConDateTime(Date.Now) & "'," & _
                "[AutoLogin] = " & Convert.ToInt32(AutoLogin)

                sSQL = "UPDATE CRDUsers SET " & sSQL & sCrit


            Else

                ' The column list and the value list must keep the same order, with eight entries
                ' each.
                sField = "[UserID],[Password],[FirstName]," & _
                        "[LastName],[UserRole],[LastModBy]," & _
                        "[LastModDate],[AutoLogin]"

                sValue = "'" & SQLPrepare(sUserID) & "','" & SQLPrepare(Encrypt(sPassword, "qwer][po")) & "'," & _
                "'" & SQLPrepare(sFirstName) & "'," & _
                "'" & SQLPrepare(sLastName) & "'," & _
                "'" & SQLPrepare(sRole) & "'," & _
                "'" & SQLPrepare(gUser) & "'," & _
                "'" & ConDateTime(Date.Now) & "'," & _
                 "" & Convert.ToInt32(AutoLogin)

                sSQL = "INSERT INTO CRDUsers (" & sField & ") VALUES (" & sValue & ")"
            End If

            Dim b As Boolean = oData._WriteData(sSQL)

            'if autologin, disable it for all other users
            If AutoLogin = True And b = True Then
                ' The reset runs only after the user row was written, so a user enabled here is
                ' the only one left with AutoLogin set. Its result replaces b, so a failed reset
                ' returns False even though the user row was saved.
                b = oData._WriteData("UPDATE CRDUsers SET AutoLogin = 0 WHERE UserID <> '" & SQLPrepare(sUserID) & "'")
            End If

            Return b
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Rebuilds oTree with a fixed root, one node for each distinct role and, under each role, the
    ''' IDs of its users. Both queries leave out CRDAdmin, so a role held only by CRDAdmin does not
    ''' appear.
    ''' </summary>
    Public Sub _ListUsers(ByVal oTree As System.Windows.Forms.TreeView)

        Dim oRs, oRs2 As ADODB.Recordset
        Dim sSQL As String
        Dim root, parent, child As System.Windows.Forms.TreeNode


        sSQL = "SELECT DISTINCT UserRole FROM CRDUsers WHERE UserID <> 'CRDAdmin'"
        oRs = oData._GetData(sSQL)

        oTree.Nodes.Clear()

        root = oTree.Nodes.Add("CRD Users")
        ' The Tag values Root, Role and UserID tell callers which level a node is on, and image
        ' indexes 2, 0 and 1 mark the same levels.
        root.Tag = "Root"
        root.ImageIndex = 2
        root.SelectedImageIndex = 2

        If oRs Is Nothing = False Then
            Do While oRs.EOF = False
                parent = New System.Windows.Forms.TreeNode
                parent.Text = oRs("userrole").Value
                parent.ImageIndex = 0
                parent.SelectedImageIndex = 0
                parent.Tag = "Role"

                ' One query runs for each role, so three roles give four queries in all.
                sSQL = "SELECT UserID FROM CRDUsers WHERE UserRole ='" & SQLPrepare(parent.Text) & "' AND UserID <> 'CRDAdmin'"
                oRs2 = oData._GetData(sSQL)

                If oRs2 Is Nothing = False Then
                    Do While oRs2.EOF = False
                        child = New System.Windows.Forms.TreeNode

                        child.Text = oRs2("userid").Value
                        child.ImageIndex = 1
                        child.SelectedImageIndex = 1
                        child.Tag = "UserID"

                        parent.Nodes.Add(child)

                        oRs2.MoveNext()
                    Loop
                    oRs2.Close()
                End If

                root.Nodes.Add(parent)

                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        oData._DisposeRecordset(oRs)
        oData._DisposeRecordset(oRs2)

        ' After Clear the root is the only top-level node, so index 0 is the root and the whole
        ' tree is expanded.
        oTree.Nodes.Item(0).ExpandAll()

    End Sub

    ''' <summary>
    ''' Inserts one UserView row that links sUserID to item nID, with the ID column chosen from
    ''' sType. For example, ViewPackage with nID 7 and user user1 gives INSERT INTO UserView
    ''' (ViewID,UserID,PackID) VALUES (&lt;new id&gt;,'user1',7).
    ''' </summary>
    Public Sub _AssignView(ByVal nID As Integer, ByVal sUserID As String, ByVal sType As enViewType)

        Dim sSQL As String
        Dim sCols As String
        Dim sVals As String
        Dim sField As String

        Select Case sType
            Case enViewType.ViewSingle
                sField = "ReportID"
            Case enViewType.ViewPackage
                sField = "PackID"
            Case enViewType.ViewAutomation
                sField = "AutoID"
            Case enViewType.ViewFolder
                sField = "FolderID"
            Case enViewType.ViewSmartFolder
                sField = "SmartID"
            Case enViewType.ViewEvent
                sField = "EventID"
        End Select

        sCols = "ViewID,UserID," & sField & ""
        ' ViewID comes from _CreateDataID. nID is an integer, so it goes into the statement
        ' without quotes.
        sVals = oData._CreateDataID & ",'" & SQLPrepare(sUserID) & "'," & nID

        sSQL = "INSERT INTO UserView (" & sCols & ") VALUES (" & sVals & ")"

        oData._WriteData(sSQL)

    End Sub
End Class
