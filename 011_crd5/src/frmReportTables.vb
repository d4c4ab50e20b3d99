Imports CRAXDRT.DatabaseTable
Imports CRAXDRT.Report
Imports System.Runtime.InteropServices

''' <summary>
''' Shows the data tables of one Crystal report, or of one of its subreports, along with any
''' per-table login overrides saved in the application database. A public _SetTableLogins overload
''' stores the report, the report ID and, for a subreport, its name, then fills the list and opens
''' the form modally. Every reload merges two sources: saved rows from ReportTable or SubReportTable
''' come first, then report tables with no saved row, shown as Default. Double-clicking or pressing
''' Select opens frmSetTableLogin for the chosen row. Clear deletes the saved row. Both reload the
''' list from the fields set at entry.
''' </summary>
Public Class frmReportTables
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The report ID defaults to 99999 when a caller omits it, so queries and edits then use that
    ''' ID.
    ''' </summary>
    Dim oData As New clsMarsData
    Dim nReportID As Integer = 99999
    Private oRpt As CRAXDRT.Report
    Dim sSubReportName As String
    ''' <summary>
    ''' Set only by the subreport overload; it selects SubReportTable over ReportTable for reloads,
    ''' edits and deletes.
    ''' </summary>
    Dim IsSubReport As Boolean = False

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub frmReportTables_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MarsGlobal.FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' The fields must be set before _LoadAll runs, because the queries read nReportID and oRpt.
    ''' ShowDialog blocks until the user closes the form.
    ''' </summary>
    Public Sub _SetTableLogins(ByVal xRpt As CRAXDRT.Report, Optional ByVal xReportID As Integer = 99999)
        nReportID = xReportID
        oRpt = xRpt
        _LoadAll()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Also stores the subreport name, so later reloads and edits after double-click or Clear stay
    ''' on the same subreport.
    ''' </summary>
    Public Sub _SetTableLogins(ByVal sxSubReportName As String, ByVal xRpt As CRAXDRT.Report, Optional ByVal xReportID As Integer = 99999)
        nReportID = xReportID
        oRpt = xRpt
        sSubReportName = sxSubReportName
        Me.IsSubReport = True
        _LoadAll(sxSubReportName)
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saved rows are added first. Each report table is then added as Default only if no listed
    ''' name matches it, ignoring case. For example, a saved "orders" row hides report table
    ''' "ORDERS".
    ''' </summary>
    Private Sub _LoadAll(ByVal sName As String)
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim LI As ListViewItem
        Dim I As Int32
        Dim oTab As CRAXDRT.DatabaseTable
        Dim Found As Boolean

        lsvTables.Items.Clear()

        ' The name goes through SQLPrepare before it is quoted. The integer ID is concatenated
        ' directly.
        SQL = "SELECT * FROM SubReportTable WHERE ReportID = " & _
        nReportID & " AND SubReportName ='" & MarsCommon.SQLPrepare(sName) & "'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Me.Text = "Table Login Information - " & sName

        ' If no recordset comes back, the saved rows are skipped and every report table appears as
        ' Default.
        If oRs IsNot Nothing Then

            Do While oRs.EOF = False
                LI = New ListViewItem

                With LI
                    .Text = oRs.Fields("tablename").Value
                    .Tag = oRs.Fields("rpttableid").Value
                    .SubItems.Add(oRs.Fields("rptserver").Value)
                    .SubItems.Add(oRs.Fields("rptdatabase").Value)
                    .SubItems.Add(oRs.Fields("rptuserid").Value)
                    .ImageIndex = 0
                End With
                Me.lsvTables.Items.Add(LI)
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        Found = False

        ' The Crystal Tables collection is indexed from 1, so the loop runs from 1 to Count.
        For I = 1 To oRpt.Database.Tables.Count

            Found = False

            For Each itm As ListViewItem In lsvTables.Items
                If itm.Text.ToLower = oRpt.Database.Tables.Item(I).Name.ToLower Then
                    Found = True
                    Exit For
                End If
            Next

            If Found = False Then
                oTab = oRpt.Database.Tables.Item(I)
                Console.WriteLine(oTab.Location)

                LI = lsvTables.Items.Add(oTab.Name)
                LI.SubItems.Add("Default")
                LI.SubItems.Add("Default")
                LI.SubItems.Add("Default")
                LI.ImageIndex = 0
                ' A Tag of 0 marks a table with no saved row. That value is passed on to the login
                ' dialog and to the delete.
                LI.Tag = 0
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same merge as the subreport version, but saved rows are matched by ReportID alone. The title
    ''' is left unchanged.
    ''' </summary>
    Private Sub _LoadAll()
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim LI As ListViewItem
        Dim I As Int32
        Dim oTab As CRAXDRT.DatabaseTable
        Dim Found As Boolean

        lsvTables.Items.Clear()

        SQL = "SELECT * FROM ReportTable WHERE ReportID = " & _
        nReportID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs IsNot Nothing Then
            Do While oRs.EOF = False
                LI = New ListViewItem

                With LI
                    .Text = oRs.Fields("tablename").Value
                    .Tag = oRs.Fields("rpttableid").Value
                    .SubItems.Add(oRs.Fields("rptserver").Value)
                    .SubItems.Add(oRs.Fields("rptdatabase").Value)
                    .SubItems.Add(oRs.Fields("rptuserid").Value)
                    .ImageIndex = 0
                End With
                Me.lsvTables.Items.Add(LI)
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If

        Found = False

        For I = 1 To oRpt.Database.Tables.Count

            Found = False

            For Each itm As ListViewItem In lsvTables.Items
                If itm.Text.ToLower = oRpt.Database.Tables.Item(I).Name.ToLower Then
                    Found = True
                    Exit For
                End If
            Next

            If Found = False Then
                oTab = oRpt.Database.Tables.Item(I)
                Console.WriteLine(oTab.Location)

                LI = lsvTables.Items.Add(oTab.Name)
                LI.SubItems.Add("Default")
                LI.SubItems.Add("Default")
                LI.SubItems.Add("Default")
                LI.ImageIndex = 0
                LI.Tag = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Uses the first selected row. The list is reloaded only when the login dialog reports that it
    ''' saved.
    ''' </summary>
    Private Sub lsvTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvTables.DoubleClick
        If lsvTables.SelectedItems.Count = 0 Then Return

        Dim oSet As New frmSetTableLogin

        If IsSubReport = False Then
            If oSet._SaveLoginInfo(nReportID, lsvTables.SelectedItems(0).Text, _
            CInt(lsvTables.SelectedItems(0).Tag)) = True Then
                _LoadAll()
            End If
        Else
            If oSet._SaveLoginInfo(sSubReportName, nReportID, lsvTables.SelectedItems(0).Text, _
           CInt(lsvTables.SelectedItems(0).Tag)) = True Then
                _LoadAll(sSubReportName)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Select reuses the double-click path, so both actions behave the same.
    ''' </summary>
    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click

        lsvTables_DoubleClick(sender, e)

    End Sub

    ''' <summary>
    ''' Deleting the saved row makes that table show as Default again on the next reload.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        If Me.lsvTables.SelectedItems.Count = 0 Then Return

        Dim SQL As String
        Dim sTable As String

        If IsSubReport = True Then
            sTable = "SubReportTable"
        Else
            sTable = "ReportTable"
        End If

        ' The row's Tag is concatenated as the ID, so a Default row produces RptTableID = 0.
        SQL = "DELETE FROM " & sTable & " WHERE RptTableID = " & _
        lsvTables.SelectedItems(0).Tag

        ' The list is refreshed only when the write reports success. Otherwise it keeps its
        ' current rows.
        If oData._WriteData(SQL, True, False) = True Then
            If IsSubReport = False Then
                _LoadAll()
            Else
                _LoadAll(sSubReportName)
            End If
        End If
    End Sub
End Class
