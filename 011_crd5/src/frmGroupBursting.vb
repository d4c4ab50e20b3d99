Public Class frmGroupBursting
    ''' <summary>
    ''' Supplies the new BurstID in cmdAdd and runs the insert, delete and select statements used by
    ''' this form.
    ''' </summary>
    Dim oData As clsMarsData = New clsMarsData
    ''' <summary>
    ''' Every rule added, listed or removed is scoped to this value, which _ConfigureBursting
    ''' overwrites before the dialog is shown; 99999 is also that method's default.
    ''' </summary>
    Dim DestinationID As Integer = 99999

    Dim ep As ErrorProvider = New ErrorProvider
    ''' <summary>
    ''' Must be assigned before the form loads, because the Load handler reads its "GH1" section.
    ''' </summary>
    Public oRpt As CRAXDRT.Report

    Private WithEvents oSection As CRAXDRT.Section

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first empty field, so only one error is flagged per
    ''' click; Subject, Message, Cc and Bcc may be left empty.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Me.cmbGroups.Text.Length = 0 Then
            ep.SetError(cmbGroups, "Please select the group name")
            cmbGroups.Focus()
            Exit Sub
        ElseIf txtColumn.Text.Length = 0 Then
            ep.SetError(txtColumn, "Please specify the column the group is based on")
            txtColumn.Focus()
            Exit Sub
        ElseIf txtSendTo.Text.Length = 0 Then
            ep.SetError(txtSendTo, "Please specify the recipient email address")
            txtSendTo.Focus()
            Exit Sub
        End If

        ' The ID is created before the insert so the same number can go into the row and into the
        ' list item's Tag for a later delete.
        Dim nBurstID As Integer = oData._CreateDataID
        Dim ColumnList As String
        Dim ValueList As String

        ColumnList = "BurstID,DestinationID,BurstType,GroupColumn,GroupValue,SendTo,Subject,Message,SendCC,SendBCC"
        ' Text values go through SQLPrepare inside single quotes, while the two IDs stay unquoted;
        ' BurstType is always 'Email', e.g. column Orders.OrderID and group East give
        ' "...,'Email','Orders.OrderID','East',...".
        ValueList = nBurstID & "," & DestinationID & ",'Email','" & _
        SQLPrepare(txtColumn.Text) & "','" & _
        SQLPrepare(cmbGroups.Text) & "','" & _
        SQLPrepare(txtSendTo.Text) & "','" & _
        SQLPrepare(txtSubject.Text) & "','" & _
        SQLPrepare(txtMessage.Text) & "','" & _
        SQLPrepare(txtCc.Text) & "','" & _
        SQLPrepare(txtBcc.Text) & "'"

        Dim SQL As String

        SQL = "INSERT INTO BurstingAttr (" & ColumnList & ") " & _
        "VALUES (" & ValueList & ")"

        ' The list gains an item only when the write reports success, so it keeps matching the
        ' table.
        If oData._WriteData(SQL, True, False) = True Then
            Dim oItem As ListViewItem = New ListViewItem

            oItem.Text = Me.cmbGroups.Text
            oItem.Tag = nBurstID
            oItem.SubItems.Add(Me.txtSendTo.Text)

            Me.lsvBursting.Items.Add(oItem)
        End If

    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If Me.lsvBursting.SelectedItems.Count = 0 Then Exit Sub

        Dim SQL As String

        ' The Tag holds the BurstID set by cmdAdd or by _ConfigureBursting, so this deletes
        ' exactly the selected rule.
        SQL = "DELETE FROM BurstingAttr WHERE BurstID =" & Me.lsvBursting.SelectedItems(0).Tag

        If oData._WriteData(SQL, True, False) = True Then
            Me.lsvBursting.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' Fills the list with this destination's saved rules and then shows the form modally, so it
    ''' returns only after the dialog closes.
    ''' </summary>
    Public Sub _ConfigureBursting(Optional ByVal nDestinationID As Integer = 99999)

        DestinationID = nDestinationID

        Dim oRs As ADODB.Recordset

        Dim SQL As String

        SQL = "SELECT * FROM BurstingAttr WHERE DestinationID =" & DestinationID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Dim oItem As ListViewItem

        Do While oRs.EOF = False
            oItem = New ListViewItem

            oItem.Text = oRs("groupvalue").Value
            oItem.Tag = oRs("burstid").Value

            oItem.SubItems.Add(oRs("sendto").Value)
            Me.lsvBursting.Items.Add(oItem)

            oRs.MoveNext()
        Loop

        oRs.Close()

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Rules are already written on each Add or Remove, so closing saves nothing further.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmGroupBursting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)

        ' The viewer stays hidden; it is used only to run the report while group values are
        ' gathered.
        Me.oSection = Me.oRpt.Sections("GH1")
        Me.crp.Visible = False
    End Sub

    ''' <summary>
    ''' Adds the section's first report object value to the combo only when no existing item equals
    ''' it, so East, West, East yields East and West.
    ''' </summary>
    Private Sub oSection_format(ByVal pFormattingInfo As Object) Handles oSection.Format
        Dim lstGroups As ComboBox.ObjectCollection

        Dim sGrpName As String
        Dim bFound As Boolean

        sGrpName = Me.oSection.ReportObjects.Item(1).Value

        lstGroups = Me.cmbGroups.Items

        Dim I As Integer

        For I = 0 To lstGroups.Count - 1
            If lstGroups.Item(I) = sGrpName Then
                bFound = True
                Exit For
            End If
        Next

        If bFound = False Then
            Me.cmbGroups.Items.Add(sGrpName)
        End If

    End Sub

    ''' <summary>
    ''' Views the report in the hidden viewer, then steps it once per page counted by the report,
    ''' yielding to the message loop while the viewer is busy, and hides the viewer again.
    ''' </summary>
    Private Sub cmdGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGet.Click
        Dim nPages As Long
        Dim I As Integer

        crp.ReportSource = Me.oRpt

        crp.ViewReport()

        nPages = Me.oRpt.PrintingStatus.NumberOfPages

        For I = 1 To nPages
            Do While crp.IsBusy = True
                Application.DoEvents()
            Loop

            crp.ShowNextPage()
        Next

        crp.Visible = False
    End Sub
End Class
