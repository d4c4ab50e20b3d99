''' <summary>
''' Lists the group value to destination mappings for report nReportID and keeps them in BurstAttr
''' rows, each joined to one DestinationAttr row.
''' </summary>
Public Class ucBursting
    ''' <summary>
    ''' One provider serves both combos: cmdAdd sets the messages and the selection handler clears
    ''' them.
    ''' </summary>
    Dim ep As New ErrorProvider

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Set to the report's "GH1" group header section by _GetGroupValues.
    ''' </summary>
    Private WithEvents oSection As CRAXDRT.Section
    Friend WithEvents crp As AxCrystalActiveXReportViewerLib10.AxCrystalActiveXReportViewer

    ''' <summary>
    ''' Must be assigned before _GetGroupValues runs or txtColumn is dropped down, because both read
    ''' the report's sections, formulas and tables.
    ''' </summary>
    Public oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Every query and insert uses this ID, so the caller must set it before LoadAll or adding a
    ''' destination.
    ''' </summary>
    Public nReportID As Integer = 99999
    Public ExcelBurst As Boolean = False
    ''' <summary>
    ''' This initialiser runs right after MyBase.New and before InitializeComponent creates
    ''' cmbGroups, so it starts as Nothing; _GetGroupValues falls back to cmbGroups when that
    ''' happens.
    ''' </summary>
    Public oCombo As ComboBox = cmbGroups

    ''' <summary>
    ''' Takes the first report object's value in the section and adds it to oCombo unless an equal
    ''' item is already there. The values "East", "West", "East" therefore give two items.
    ''' </summary>
    Private Sub oSection_format(ByVal pFormattingInfo As Object) Handles oSection.Format
        Dim value As String
        Dim nControls As Integer
        Dim x As Integer = 0
        Dim Exists As Boolean
        value = oSection.ReportObjects(1).Value

        nControls = oCombo.Items.Count
        For x = 0 To nControls - 1
            If oCombo.Items(x) = value Then
                Exists = True
                Exit For
            End If
        Next
        If Exists = False Then oCombo.Items.Add(value)
    End Sub
    ''' <summary>
    ''' Clears oCombo, then steps the viewer through NumberOfPages pages before it binds and views
    ''' oRpt. Any exception ends the method silently and leaves the combo as far as it got.
    ''' </summary>
    Sub _GetGroupValues()
        Dim nPages As Long
        Dim oStatus As CRAXDRT.PrintingStatus
        Dim nCount As Integer

        Try
            ' Showing the control raises Load, which is where the viewer is created and added.
            If crp Is Nothing Then
                Me.Show()
            End If

            oSection = oRpt.Sections("GH1")

            If oCombo Is Nothing Then
                oCombo = Me.cmbGroups
            End If

            oCombo.Items.Clear()
            oStatus = oRpt.PrintingStatus
            nPages = oStatus.NumberOfPages

            For nCount = 1 To nPages
                ' Pumps pending messages while the viewer is busy before it is asked for the next
                ' page.
                Do While crp.IsBusy = True
                    Application.DoEvents()
                Loop
                crp.ShowNextPage()
            Next

            crp.ReportSource = oRpt
            crp.ViewReport()
            Me.crp.Visible = False
        Catch
        End Try
    End Sub
    Private Sub cmdGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGet.Click
        _GetGroupValues()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch for nReportID, one row per burst mapping, ordered as the
    ''' reader returns them.
    ''' </summary>
    Public Sub LoadAll()
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oItem As ListViewItem
        Dim oData As New clsMarsData

        SQL = "SELECT * FROM BurstAttr INNER JOIN DestinationAttr " & _
        "ON BurstAttr.DestinationID = DestinationAttr.DestinationID " & _
        "WHERE BurstAttr.ReportID = " & nReportID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        lsvBursting.Items.Clear()

        Try
            Do While oRs.EOF = False
                oItem = New ListViewItem

                oItem.Text = oRs("groupvalue").Value
                ' The Tag holds "burstID:destinationID". The second part is read by position as
                ' the third column of the joined result, and Remove, double-click and selection
                ' all split it on ":".
                oItem.Tag = oRs("burstid").Value & ":" & oRs(2).Value '//burstid := destinationid
                oItem.SubItems.Add(oRs("destinationname").Value)

                ' Any destination type not listed here keeps the default ImageIndex of -1, so the
                ' row shows no icon.
                Select Case oRs("destinationtype").Value.tolower
                    Case "email"
                        oItem.ImageIndex = 0
                    Case "disk"
                        oItem.ImageIndex = 1
                    Case "ftp"
                        oItem.ImageIndex = 3
                    Case "printer"
                        oItem.ImageIndex = 2
                    Case "fax"
                        oItem.ImageIndex = 4
                End Select

                lsvBursting.Items.Add(oItem)

                oRs.MoveNext()
            Loop

            oRs.Close()
        Catch ex As Exception
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a mapping only when a group value and a column are given and no listed row already has
    ''' the same group text. This leaves at most one destination per group value.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim nDestinationID As Integer
        Dim oData As clsMarsData
        Dim SQL As String
        Dim Values As String
        Dim nBurstID As Integer
        Dim frmDest As frmDestinationSelect

        If Me.cmbGroups.Text.Length = 0 Then
            ep.SetError(Me.cmbGroups, "Please select the group value")
            Me.cmbGroups.Focus()
            Exit Sub
        End If

        If Me.txtColumn.Text.Length = 0 Then
            ep.SetError(Me.txtColumn, "Please specify the column that the group is based on")
            Me.txtColumn.Focus()
            Exit Sub
        End If

        For Each oItem As ListViewItem In Me.lsvBursting.Items
            If oItem.Text = Me.cmbGroups.Text Then
                ep.SetError(Me.cmbGroups, "A destination for this group value has been added already")
                Me.cmbGroups.Focus()
                Exit Sub
            End If
        Next

        frmDest = New frmDestinationSelect

        nDestinationID = frmDest.AddDestination(Me.nReportID, 0, False, False, "", "", False, False)

        ' A result of 0 stops here, before any BurstAttr row is written.
        If nDestinationID = 0 Then Exit Sub

        oData = New clsMarsData

        nBurstID = oData._CreateDataID

        SQL = "BurstID,ReportID,DestinationID,GroupValue,GroupColumn"

        ' For example, burst 5, report 12 and destination 7 give "5,12,7,'<group>','<column>'",
        ' where each text is passed through SQLPrepare.
        Values = nBurstID & "," & Me.nReportID & "," & nDestinationID & "," & _
        "'" & SQLPrepare(Me.cmbGroups.Text) & "'," & _
        "'" & SQLPrepare(Me.txtColumn.Text) & "'"

        oData._InsertData("BurstAttr", SQL, Values, True)

        ' Reloading picks up the new row's destination name and icon from the join.
        LoadAll()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lsvBursting.SelectedItems.Count = 0 Then Exit Sub

        Dim oData As New clsMarsData

        ' The destination is deleted first, and the burst row and list item are removed only when
        ' that write returns True. If it does not, everything stays as it was.
        If oData._WriteData("DELETE FROM DestinationAttr WHERE DestinationID =" & Me.lsvBursting.SelectedItems(0).Tag.Split(":")(1), True, False) = True Then
            oData._WriteData("DELETE FROM BurstAttr WHERE BurstID =" & Me.lsvBursting.SelectedItems(0).Tag.Split(":")(0), True, False)

            Me.lsvBursting.SelectedItems(0).Remove()

        End If

    End Sub

    Private Sub lsvBursting_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvBursting.DoubleClick
        If lsvBursting.SelectedItems.Count = 0 Then Exit Sub

        Dim nDestinationID As Integer
        Dim frmDest As New frmDestinationSelect

        ' Only the destination is edited here; the group value and column of the burst row stay
        ' unchanged.
        nDestinationID = lsvBursting.SelectedItems(0).Tag.split(":")(1)

        frmDest.EditDestinaton(nDestinationID, False, False, "", False, False)

        LoadAll()
    End Sub

    Private Sub txtColumn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ep.SetError(sender, String.Empty)
    End Sub


    ''' <summary>
    ''' Only a pick from the list clears the error. Typing text does not raise this event, so an
    ''' earlier message stays until then.
    ''' </summary>
    Private Sub cmbGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroups.SelectedIndexChanged
        Me.ep.SetError(sender, "")
    End Sub
    ''' <summary>
    ''' Shows the selected mapping's stored GroupColumn in txtColumn. The group combo is not
    ''' changed, and read errors are ignored.
    ''' </summary>
    Private Sub lsvBursting_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvBursting.SelectedIndexChanged
        If Me.lsvBursting.SelectedItems.Count = 0 Then Return

        Dim oData As New clsMarsData
        Dim nBurstID As Integer = Me.lsvBursting.SelectedItems(0).Tag.Split(":")(0)
        Dim SQL As String
        Dim oRs As ADODB.Recordset

        SQL = "SELECT GroupColumn FROM BurstAttr WHERE BurstID =" & nBurstID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Try
            If oRs.EOF = False Then
                txtColumn.Text = oRs(0).Value
            End If

            oRs.Close()
        Catch
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
        End Try
    End Sub

    Private Sub txtColumn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtColumn.SelectedIndexChanged

    End Sub

    Private Sub txtColumn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtColumn.DropDown
        txtColumn.Items.Clear()
        Dim i As Integer

        For i = 1 To oRpt.FormulaFields.Count
            txtColumn.Items.Add("@" & oRpt.FormulaFields.Item(i).FormulaFieldName)
        Next


        For x As Integer = 1 To oRpt.Database.Tables.Count
            For z As Integer = 1 To oRpt.Database.Tables.Item(x).Fields.Count
                txtColumn.Items.Add(oRpt.Database.Tables.Item(x).Name & "." & oRpt.Database.Tables.Item(x).Fields.Item(z).DatabaseFieldName)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies a destination picked in frmTestDestination into a new row owned by this report, then
    ''' maps it to the current group texts. No empty or duplicate checks run here.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim oTest As New frmTestDestination
        Dim oData As New clsMarsData
        Dim SourceDestID As Integer = oTest._ImportDestination
        Dim SQL As String
        Dim DestID As Integer
        Dim nBurstID As Integer

        Dim Values As String

        Dim nPackID As Integer = 0

        ' 0 means no source destination was picked, and nothing is written.
        If SourceDestID = 0 Then Exit Sub

        DestID = oData._CreateDataID

        '//create a carbon copy of the destination

        Dim sCols As String = "DestinationID,DestinationType,SendTo,CC,BCC,Subject,Message,Extras," & _
        "OutputPath,PrinterName,PrinterDriver,PrinterPort,Orientation,PageFrom,PageTo,Copies," & _
        "[Collate],ReportID,PackID,FTPServer,FTPUserName,FTPPassword,FTPPath,DestinationName," & _
        "OutputFormat,CustomExt,AppendDateTime,DateTimeFormat,CustomName,IncludeAttach,Compress,Embed," & _
        "MailFormat,HTMLSplit,DeferDelivery,DeferBy"


        ' The positions must match sCols one for one. Bare column names copy the source row's
        ' values, while DestinationID, ReportID and PackID get DestID, nReportID and 0.
        Dim sVals As String = DestID & ",DestinationType," & _
        "SendTo,CC,BCC,Subject,Message,Extras,OutputPath,PrinterName,PrinterDriver," & _
        "PrinterPort,Orientation,PageFrom,PageTo,Copies,[Collate]," & _
        Me.nReportID & "," & nPackID & _
        ",FTPServer,FTPUserName,FTPPassword,FTPPath,DestinationName,OutputFormat,CustomExt," & _
        "AppendDateTime,DateTimeFormat,CustomName,IncludeAttach,Compress,Embed,MailFormat,HTMLSplit," & _
        "DeferDelivery,DeferBy"

        ' For example, SourceDestID 40 and DestID 41 copy row 40 into a new row 41.
        SQL = "INSERT INTO DestinationAttr (" & sCols & ") SELECT " & sVals & " FROM DestinationAttr WHERE DestinationID = " & SourceDestID

        oData._WriteData(SQL, True, False)

        ' The burst row takes its own new ID, separate from DestID.
        nBurstID = oData._CreateDataID

        SQL = "BurstID,ReportID,DestinationID,GroupValue,GroupColumn"

        Values = nBurstID & "," & Me.nReportID & "," & DestID & "," & _
        "'" & SQLPrepare(Me.cmbGroups.Text) & "'," & _
        "'" & SQLPrepare(Me.txtColumn.Text) & "'"

        oData._InsertData("BurstAttr", SQL, Values, True)

        LoadAll()

    End Sub

    ''' <summary>
    ''' Creates the report viewer at run time in the top-left corner. Errors are skipped, so crp may
    ''' stay Nothing if creation fails.
    ''' </summary>
    Private Sub ucBursting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.crp = New AxCrystalActiveXReportViewerLib10.AxCrystalActiveXReportViewer
        Me.Controls.Add(crp)
        Me.crp.Top = 0
        Me.crp.Left = 0
    End Sub
End Class
