Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.Diagnostics
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' Runs, enables, disables or refreshes every job in a folder; each method first recurses into the
''' child folders (depth first), then handles the folder's own items.
''' </summary>
Public Class clsFolders
    ''' <summary>
    ''' All methods share this object for progress display, so nested calls update the same progress
    ''' bar.
    ''' </summary>
    Dim oUI As clsMarsUI = New clsMarsUI

    ''' <summary>
    ''' Runs every job in the folder tree, in this order: child folders, single reports (Dynamic =
    ''' 0), dynamic reports (Dynamic = 1), packages, then automation jobs.
    ''' </summary>
    Public Sub ExecuteFolder(ByVal nFolderID As Integer)

        Dim oData As New clsMarsData
        Dim oReport As New clsMarsReport
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim sCon As String
        Dim sWhere As String
        Dim oAutoSched As clsMarsAutoSchedule

        ' This filter is reused for the package and automation queries, because both tables use
        ' Parent to link to the folder.
        sWhere = " WHERE Parent =" & nFolderID

        SQL = "SELECT FolderID FROM Folders WHERE Parent =" & nFolderID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' The parent's recordset stays open while each child folder runs its whole subtree; only
        ' then does it move to the next child.
        If Not oRs.EOF Then
            Do While oRs.EOF = False
                ExecuteFolder(oRs(0).Value)

                oRs.MoveNext()
            Loop
        End If

        oRs.Close()

        oUI._BusyProgress(20, "Executing single schedule...", False)

        ''single schedules
        oRs = oData._GetData("SELECT ReportID FROM ReportAttr WHERE Dynamic = 0 AND Parent =" & nFolderID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While oRs.EOF = False
            oReport._RunSingleSchedule(oRs(0).Value, False, False, "", "")

            oRs.MoveNext()
        Loop
        oRs.Close()

        oUI._BusyProgress(40, "Executing dynamic schedules...", False)

        ''dynamic schedules
        oRs = oData._GetData("SELECT ReportID FROM ReportAttr WHERE Dynamic = 1 AND Parent =" & nFolderID, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While oRs.EOF = False
            oReport._RunDynamicSchedule(oRs(0).Value, False)
            oRs.MoveNext()
        Loop
        oRs.Close()

        oUI._BusyProgress(60, "Executing package schedules...", False)

        ''package schedules
        oRs = oData._GetData("SELECT PackID FROM PackageAttr" & sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

        While oRs.EOF = False
            oReport._RunPackageSchedule(oRs(0).Value, False, "", 0)
            oRs.MoveNext()
        End While

        oRs.Close()

        oUI._BusyProgress(80, "Executing automation schedules...", False)

        oRs = oData._GetData("SELECT AutoID FROM AutomationAttr" & sWhere, ADODB.CursorTypeEnum.adOpenForwardOnly)

        oAutoSched = New clsMarsAutoSchedule

        Do While oRs.EOF = False
            ' Each automation job writes its own history entry and error report, so one failing
            ' job does not stop the loop.
            oAutoSched.ExecuteAutomationSchedule(oRs(0).Value)
            oRs.MoveNext()
        Loop

        oRs.Close()

        ' Every recursive call reaches this line, so the bar shows Ready once per folder
        ' processed, not just once at the end.
        oUI._BusyProgress(100, "Ready", True)

    End Sub

    ''' <summary>
    ''' Sets Status to 1 on every schedule in the folder tree: reports, packages, automation jobs
    ''' and event-based schedules.
    ''' </summary>
    Public Sub EnableFolder(ByVal nFolderID As Integer)
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT FolderID FROM Folders WHERE Parent =" & nFolderID
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs.EOF = False Then
            Do While oRs.EOF = False
                EnableFolder(oRs(0).Value)

                oRs.MoveNext()
            Loop
        End If
        oRs.Close()

        oUI._BusyProgress(20, "Processing single schedules...", False)

        ' There is no Dynamic filter in this subquery, so single and dynamic report schedules are
        ' both enabled by this one statement.
        SQL = "UPDATE ScheduleAttr SET Status = 1 WHERE ReportID IN " & _
        "(SELECT ReportID FROM ReportAttr WHERE Parent = " & nFolderID & ")"
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(40, "Processing package schedules...", False)
        SQL = "UPDATE ScheduleAttr SET Status = 1 WHERE PackID IN " & _
        "(SELECT PackID FROM PackageAttr WHERE Parent = " & nFolderID & ")"
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(60, "Processing automation schedules...", False)
        SQL = "UPDATE ScheduleAttr SET Status = 1 WHERE AutoID IN " & _
        "(SELECT AutoID FROM AutomationAttr WHERE Parent = " & nFolderID & ")"
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(80, "Processing event-based schedules...", False)
        ' Event-based schedules keep their status and folder link in EventAttr, so they are
        ' updated directly by Parent without a subquery.
        SQL = "UPDATE EventAttr SET Status = 1 WHERE Parent =" & nFolderID
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(100, "Ready", True)
    End Sub

    ''' <summary>
    ''' Mirrors EnableFolder step for step, but sets Status to 0 throughout the folder tree.
    ''' </summary>
    Public Sub DisableFolder(ByVal nFolderID As Integer)
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT FolderID FROM Folders WHERE Parent =" & nFolderID
        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs.EOF = False Then
            Do While oRs.EOF = False
                DisableFolder(oRs(0).Value)

                oRs.MoveNext()
            Loop
        End If
        oRs.Close()

        oUI._BusyProgress(20, "Processing single schedules...", False)
        ' This covers single and dynamic reports alike, because the ReportAttr subquery filters
        ' only by Parent.
        SQL = "UPDATE ScheduleAttr SET Status = 0 WHERE ReportID IN " & _
        "(SELECT ReportID FROM ReportAttr WHERE Parent = " & nFolderID & ")"
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(40, "Processing package schedules...", False)
        SQL = "UPDATE ScheduleAttr SET Status = 0 WHERE PackID IN " & _
        "(SELECT PackID FROM PackageAttr WHERE Parent = " & nFolderID & ")"
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(60, "Processing automation schedules...", False)
        SQL = "UPDATE ScheduleAttr SET Status = 0 WHERE AutoID IN " & _
        "(SELECT AutoID FROM AutomationAttr WHERE Parent = " & nFolderID & ")"
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(80, "Processing event-based schedules...", False)
        ' Event-based schedules keep their status in EventAttr, so they are disabled directly by
        ' Parent.
        SQL = "UPDATE EventAttr SET Status = 0 WHERE Parent =" & nFolderID
        oData._WriteData(SQL, True, False)

        oUI._BusyProgress(100, "Ready", True)
    End Sub

    ''' <summary>
    ''' Refreshes every report in the folder tree: the reports placed directly in each folder, then
    ''' the member reports of each package in it.
    ''' </summary>
    Public Sub RefreshFolder(ByVal nFolderID As Integer)
        Dim oRefresh As New clsMarsReport
        Dim oRs As ADODB.Recordset
        Dim SQL As String
        Dim X As Integer
        Dim oData As New clsMarsData

        SQL = "SELECT FolderID FROM Folders WHERE Parent =" & nFolderID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs.EOF = False Then
            Do While oRs.EOF = False
                ' Each child handles its own exceptions and exits, so a failure inside a subfolder
                ' does not stop the parent from refreshing its own items.
                RefreshFolder(oRs(0).Value)

                oRs.MoveNext()
            Loop
        End If
        oRs.Close()

        SQL = "SELECT ReportID FROM ReportAttr WHERE Parent =" & nFolderID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        oUI._BusyProgress(40, "Refreshing single schedules...", False)

        ' On an exception the error is reported and the method returns, so this folder's packages
        ' are skipped; the caller's folder still continues.
        Try
            Do While oRs.EOF = False
                oRefresh._RefreshReport(oRs(0).Value, "")
                oRs.MoveNext()
            Loop
            oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            Exit Sub
        End Try

        'refresh package reports
        SQL = "SELECT PackID FROM PackageAttr WHERE Parent =" & nFolderID

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)
        oUI._BusyProgress(80, "Refreshing packages...", False)
        Dim rsTemp As ADODB.Recordset = Nothing
        Try
            Do While oRs.EOF = False
                ' A package's member reports are found in ReportAttr through PackID, so each
                ' package in the folder is expanded into its reports, and those are refreshed one
                ' by one.
                rsTemp = oData._GetData("SELECT ReportID FROM ReportAttr WHERE PackID =" & oRs(0).Value, ADODB.CursorTypeEnum.adOpenForwardOnly)

                Do While rsTemp.EOF = False
                    oRefresh._RefreshReport(rsTemp(0).Value, "")
                    rsTemp.MoveNext()
                Loop
                rsTemp.Close()

                oRs.MoveNext()
            Loop
            oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            If rsTemp IsNot Nothing AndAlso rsTemp.State = ADODB.ObjectStateEnum.adStateOpen Then rsTemp.Close()
            If oRs IsNot Nothing AndAlso oRs.State = ADODB.ObjectStateEnum.adStateOpen Then oRs.Close()
            Exit Sub
        End Try

        ' Here the bar is reset to 0 rather than 100 before showing Ready.
        oUI._BusyProgress(0, "Ready", True)

    End Sub

End Class
