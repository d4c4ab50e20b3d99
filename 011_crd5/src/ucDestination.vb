Public Class ucDestination
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The report ID and nPackID together select the rows LoadAll shows, and they are stamped onto
    ''' added and imported destinations; set both before calling LoadAll, otherwise the query
    ''' filters on 99999 for each.
    ''' </summary>
    Public nReportID As Integer = 99999
    Public nPackID As Integer = 99999
    ''' <summary>
    ''' When True, Add and Import allow only one destination, unless StaticDest is also True.
    ''' </summary>
    Public isDynamic As Boolean = False
    Public isPackage As Boolean = False
    Public sTables() As String
    Public sCon As String
    Public DynamicDestination As String
    Public sReportTitle As String = ""
    Public DefaultDestinations As Boolean = False

    Public oRpt As CRAXDRT.Report

    ''' <summary>
    ''' When True, Add refuses a second destination whatever StaticDest holds.
    ''' </summary>
    Public ExcelBurst As Boolean = False
    Public StaticDest As Boolean = False

    ''' <summary>
    ''' Single data helper shared by every query and write in this control.
    ''' </summary>
    Dim oData As New clsMarsData

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds the list from DestinationAttr rows that match both nReportID and nPackID. Each
    ''' item's Tag holds its destinationid, which Edit, Delete and Import rely on. If _GetData
    ''' returns Nothing, the list is left empty.
    ''' </summary>
    Public Sub LoadAll()
        lsvDestination.Items.Clear()

        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT * FROM DestinationAttr WHERE ReportID =" & nReportID & _
        " AND PackID = " & nPackID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs Is Nothing Then Exit Sub

        Do While oRs.EOF = False
            Dim oitem As New ListViewItem

            oitem.Text = oRs("destinationname").Value
            oitem.Tag = oRs("destinationid").Value


            ' The index chosen here must match the image order in ImageList1. An unlisted type is
            ' given no image index here.
            Select Case oRs("destinationtype").Value.ToLower
                Case "email"
                    oitem.ImageIndex = 0
                Case "disk"
                    oitem.ImageIndex = 1
                Case "printer"
                    oitem.ImageIndex = 2
                Case "ftp"
                    oitem.ImageIndex = 3
                Case "fax"
                    oitem.ImageIndex = 4
                Case "sms"
                    oitem.ImageIndex = 5
            End Select

            ' Fills the second column, headed Format.
            oitem.SubItems.Add(oRs("outputformat").Value)

            lsvDestination.Items.Add(oitem)
            oRs.MoveNext()
        Loop

        oRs.Close()

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: the dynamic limit, then the Excel-burst limit, then the edition
    ''' check. With isDynamic and StaticDest both True and one item listed, only the edition check
    ''' remains, so gnEdition 6 or higher opens the dialog and 5 calls _NeedUpgrade. With no items
    ''' listed, the edition is never checked.
    ''' </summary>
    Public Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        If Me.isDynamic = True And lsvDestination.Items.Count > 0 And Not StaticDest Then
            MessageBox.Show("A dynamic schedule can only have one destination", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        ElseIf ExcelBurst = True And lsvDestination.Items.Count > 0 Then
            MessageBox.Show("A schedule set to burst groups to excel can only have one destination", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        Else

            If lsvDestination.Items.Count >= 1 Then
                If gnEdition < 6 Then
                    _NeedUpgrade(gEdition.ENTERPRISEPRO)
                    Exit Sub
                End If
            End If

            ' Clears any error message shown against the list before the dialog opens.
            ep.SetError(lsvDestination, String.Empty)
            Dim oDes As New frmDestinationSelect

            oDes.oRpt = oRpt
            oDes.AddDestination(nReportID, nPackID, isDynamic, isPackage, DynamicDestination, sReportTitle, ExcelBurst, StaticDest)

            ' The dialog writes to the database, so the list is reloaded from there rather than
            ' updated in place.
            Me.LoadAll()



        End If
    End Sub

    ''' <summary>
    ''' Edits the first selected item, using the destination ID stored in its Tag.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If lsvDestination.SelectedItems.Count = 0 Then Return

        Dim nID As Integer
        Dim oDes As New frmDestinationSelect

        nID = CType(lsvDestination.SelectedItems(0).Tag, Integer)

        oDes.oRpt = Me.oRpt
        oDes.EditDestinaton(nID, isDynamic, isPackage, sReportTitle, ExcelBurst, StaticDest)

        LoadAll()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lsvDestination.SelectedItems.Count = 0 Then Return

        Dim nID As Integer

        nID = CType(lsvDestination.SelectedItems(0).Tag, Integer)

        ' The row leaves the list only when the database delete reports success; the list is not
        ' reloaded.
        If DeleteDestination(nID) = True Then

            lsvDestination.SelectedItems(0).Remove()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the destination, then its printer and PGP rows. The PrinterAttr result is ignored,
    ''' so the return value is False if the DestinationAttr delete fails and otherwise the result of
    ''' the PGPAttr delete.
    ''' </summary>
    Private Function DeleteDestination(ByVal nID As Integer) As Boolean
        Dim SQL As String

        SQL = "DELETE FROM DestinationAttr WHERE DestinationID = " & nID

        If oData._WriteData(SQL, True, False) Then
            SQL = "DELETE FROM PrinterAttr WHERE DestinationID = " & nID
            oData._WriteData(SQL, False, False)

            SQL = "DELETE FROM PGPAttr WHERE DestinationID = " & nID
            Return oData._WriteData(SQL, True, False)
        Else
            Return False
        End If

    End Function

    Private Sub lsvDestination_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvDestination.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Double-clicking a row behaves exactly like pressing Edit.
    ''' </summary>
    Private Sub lsvDestination_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvDestination.DoubleClick
        cmdEdit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Copies an existing destination into this schedule, applying the same dynamic-schedule limit
    ''' as Add.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        If Me.isDynamic = True And lsvDestination.Items.Count > 0 And Not StaticDest Then
            MessageBox.Show("A dynamic schedule can only have one destination", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim oDest As New frmTestDestination
        Dim nOld As Integer
        Dim nNew As Integer
        Dim SQL As String

        nOld = oDest._ImportDestination()

        ' A result of 0 means no source destination was chosen.
        If nOld = 0 Then Return

        nNew = oData._CreateDataID()

        SQL = "DestinationID,DestinationType,SendTo,CC,BCC,Subject,Message,Extras,OutputPath,PrinterName,PrinterDriver,PrinterPort,Orientation,PageFrom,PageTo,Copies,[Collate],ReportID,PackID," & _
        "FTPServer,FTPUserName,FTPPassword,FTPPath,DestinationName,OutputFormat,CustomExt,AppendDateTime,DateTimeFormat,CustomName,IncludeAttach,Compress,Embed,MailFormat,HTMLSplit,DeferDelivery,DeferBy"

        ' Copies the source row column for column, replacing only DestinationID with the new ID
        ' and ReportID and PackID with this control's IDs.
        SQL = "INSERT INTO DestinationAttr (" & SQL & _
        ") SELECT " & nNew & ",DestinationType,SendTo,CC,BCC,Subject,Message,Extras,OutputPath,PrinterName,PrinterDriver,PrinterPort,Orientation,PageFrom,PageTo,Copies,[Collate]," & nReportID & "," & nPackID & "," & _
        "FTPServer,FTPUserName,FTPPassword,FTPPath,DestinationName,OutputFormat,CustomExt,AppendDateTime,DateTimeFormat,CustomName,IncludeAttach,Compress,Embed,MailFormat,HTMLSplit,DeferDelivery,DeferBy" & _
        " FROM DestinationAttr WHERE DestinationID = " & nOld

        oData._WriteData(SQL, True, False)

        SQL = "KeyUserID,KeyPassword,KeyLocation,KeySize,KeyType,DestinationID,PGPID"
        ' Copies any PGP rows of the source destination onto the new one, giving KeyUserID a
        ' freshly created ID written as a quoted string; PrinterAttr rows are not copied.
        SQL = "INSERT INTO PGPAttr (" & SQL & ") SELECT '" & _
        oData._CreateDataID() & "',KeyPassword,KeyLocation,KeySize,KeyType," & nNew & ",PGPID FROM PGPAttr WHERE DestinationID = " & nOld

        oData._WriteData(SQL, True, False)

        ' Reloads so the imported destination appears with its icon and format.
        LoadAll()
    End Sub


End Class
