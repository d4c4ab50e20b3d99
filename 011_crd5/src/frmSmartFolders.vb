''' <summary>
''' Creates a smart folder: a name, whether all or any of its criteria must match, and the
''' criteria. Each criterion is stored as a column and a condition such as "LIKE '%Sales%'",
''' "= '1'" or "IS EMPTY", the forms clsMarsUI._SmartQueryBuilder turns into the folder's queries.
''' frmSmartProp edits an existing folder with the same form.
''' </summary>
Public Class frmSmartFolders
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' 0 while a new folder is made; frmSmartProp sets the folder being edited.
    ''' </summary>
    Protected nSmartID As Integer = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSmartFolders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        If cmbColumn.SelectedIndex < 0 Then cmbColumn.SelectedIndex = 0
        If cmbOperator.SelectedIndex < 0 Then cmbOperator.SelectedIndex = 0
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim sCriteria As String = cmbOperator.Text

        ' The empty tests take no value; any other condition quotes the value the way the query
        ' builder expects.
        If sCriteria.IndexOf("EMPTY") = -1 Then
            sCriteria &= " '" & SQLPrepare(txtValue.Text) & "'"
        End If

        Dim oItem As ListViewItem = lsvCriteria.Items.Add(cmbColumn.Text)

        oItem.SubItems.Add(sCriteria)

        ep.SetError(lsvCriteria, String.Empty)
        txtValue.Text = String.Empty
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        For Each oItem As ListViewItem In lsvCriteria.SelectedItems
            oItem.Remove()
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim oData As New clsMarsData
        Dim sType As String

        If txtName.Text.Length = 0 Then
            ep.SetError(txtName, "Please enter the name of the smart folder")
            txtName.Focus()
            Return
        ElseIf lsvCriteria.Items.Count = 0 Then
            ep.SetError(lsvCriteria, "Please add at least one criterion")
            Return
        End If

        If optAll.Checked = True Then
            sType = "All"
        Else
            sType = "Any"
        End If

        If nSmartID = 0 Then
            If oData._IsDuplicate("SmartFolders", "SmartName", txtName.Text, False) = True Then
                ep.SetError(txtName, "A smart folder with this name already exists")
                txtName.Focus()
                Return
            End If

            nSmartID = oData._CreateDataID

            If _WriteParams("INSERT INTO SmartFolders (SmartID,SmartName,SmartType) VALUES (?,?,?)", _
            nSmartID, txtName.Text, sType) = False Then
                nSmartID = 0
                Return
            End If

            ' Users who are not administrators see only the smart folders assigned to them.
            If gRole.ToLower <> "administrator" Then
                Dim oUser As New clsMarsUsers

                oUser._AssignView(nSmartID, gUser, clsMarsUsers.enViewType.ViewSmartFolder)
            End If
        Else
            _WriteParams("UPDATE SmartFolders SET SmartName = ?, SmartType = ? WHERE SmartID = ?", _
            txtName.Text, sType, nSmartID)

            _WriteParams("DELETE FROM SmartFolderAttr WHERE SmartID = ?", nSmartID)
        End If

        For Each oItem As ListViewItem In lsvCriteria.Items
            _WriteParams("INSERT INTO SmartFolderAttr (SmartID,SmartColumn,SmartCriteria) VALUES (?,?,?)", _
            nSmartID, oItem.Text, oItem.SubItems(1).Text)
        Next

        Me.Close()

        Try
            Dim oUI As New clsMarsUI

            oUI._RefreshView(oWindow(nWindowCurrent))
        Catch : End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        ep.SetError(txtName, String.Empty)
    End Sub

End Class
