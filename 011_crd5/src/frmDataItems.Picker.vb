''' <summary>
''' The data-item picker: _GetDataItem lists the DataItems rows, lets the user add or edit one
''' through frmEditDataItem, and returns the chosen item as the "<[d]name>" token that
''' _GetDataItemValue resolves when a schedule runs, or "" when nothing is chosen.
''' </summary>
Partial Public Class frmDataItems

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Function _GetDataItem() As String
        _LoadItems()

        Me.ShowDialog()

        If UserCancel = True Or lsvItems.SelectedItems.Count = 0 Then Return ""

        Return "<[d]" & lsvItems.SelectedItems(0).Text & ">"
    End Function

    Private Sub _LoadItems()
        Dim oRs As ADODB.Recordset = oData._GetData("SELECT ItemID, ItemName FROM DataItems ORDER BY ItemName")

        lsvItems.Items.Clear()

        If oRs Is Nothing Then Return

        Do While oRs.EOF = False
            lsvItems.Items.Add(oRs("itemname").Value).Tag = oRs("itemid").Value
            oRs.MoveNext()
        Loop

        oRs.Close()
    End Sub

    Private Sub frmDataItems_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim oEdit As New frmEditDataItem

        If oEdit._AddDataItem() IsNot Nothing Then _LoadItems()
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If lsvItems.SelectedItems.Count = 0 Then Return

        Dim oEdit As New frmEditDataItem

        If oEdit._EditDataItems(lsvItems.SelectedItems(0).Tag) IsNot Nothing Then _LoadItems()
    End Sub

    Private Sub lsvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvItems.DoubleClick
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
    End Sub

End Class
