''' <summary>
''' Starts an event-based schedule: names it and picks its folder, writes its EventAttr row, then
''' opens the event properties, where its condition, the schedules it runs and its tasks are set
''' (the way clsMarsEvent.PasteSchedule opens a copied event).
''' </summary>
Public Class frmEventWizard
    Dim ErrProv As New ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmEventWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        If gParentID > 0 And gParent.Length > 0 Then
            txtFolder.Text = gParent
            txtFolder.Tag = gParentID
        End If
    End Sub

    Private Sub cmdLoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoc.Click
        Dim oBrowse As New frmFolders
        Dim sFolder(1) As String

        sFolder = oBrowse._GetFolder("Please select the folder")

        If sFolder(0) = "" Or sFolder(0) = "Desktop" Then Exit Sub

        txtFolder.Text = sFolder(0)
        txtFolder.Tag = sFolder(1)
        ErrProv.SetError(cmdLoc, String.Empty)
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Dim oData As New clsMarsData
        Dim nEventID As Integer

        If txtName.Text = "" Then
            ErrProv.SetError(txtName, "Please provide a name for this schedule")
            txtName.Focus()
            Exit Sub
        ElseIf txtFolder.Text = "" Then
            ErrProv.SetError(cmdLoc, "Please select the destination folder")
            cmdLoc.Focus()
            Exit Sub
        ElseIf oData._IsDuplicate("EventAttr", "EventName", txtName.Text, False) = True Then
            ErrProv.SetError(txtName, "An event-based schedule with this name already exists")
            txtName.Focus()
            Exit Sub
        End If

        nEventID = oData._CreateDataID

        ' The condition is still empty, so the event matches nothing until its properties set it.
        If _WriteParams("INSERT INTO EventAttr (EventID,EventName,Parent,EventType,FireWhen,Status,Owner," & _
        "ModDateTime,Description,KeyWord,PopRemove) VALUES (?,?,?,'',1,1,?,?,?,?,0)", _
        nEventID, txtName.Text, CInt(txtFolder.Tag), gUser, ConDateTime(Date.Now), txtDesc.Text, txtKeyWord.Text) = False Then
            Exit Sub
        End If

        If gRole.ToLower <> "administrator" Then
            Dim oUser As New clsMarsUsers

            oUser._AssignView(nEventID, gUser, clsMarsUsers.enViewType.ViewEvent)
        End If

        Me.Hide()

        Dim oProp As New frmEventProp

        oProp.cmdCancel.Visible = False

        oProp.EditSchedule(nEventID)

        Try
            Dim oUI As New clsMarsUI

            oUI._RefreshView(oWindow(nWindowCurrent))
        Catch : End Try

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ErrProv.SetError(txtName, String.Empty)
    End Sub

End Class
