''' <summary>
''' Lets the user pick which columns the detail view shows. _ViewOptions must be the entry point: it
''' fills sChecks, ticks each box whose caption matches a saved UserColumns row for gUser, then
''' shows the form modally. Those ticks happen while the form is hidden, so CheckChanged ignores
''' them and UserHasChanged stays False until the user clicks a box. Saving rewrites gUser's rows
''' from sChecks, storing each box's Text as Caption and its Tag as DataColumn, then refreshes the
''' current window's view.
''' </summary>
Public Class frmViewOptons
    Inherits frmTaskMaster
    ''' <summary>
    ''' Filled only by _ViewOptions; indexes 0 to 13 hold all 14 boxes, and cmdOK_Click walks them
    ''' in that order.
    ''' </summary>
    Dim sChecks(13) As CheckBox
    Dim UserHasChanged As Boolean = False

    Private Sub frmViewOptons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim oData As New clsMarsData
        Dim oUI As New clsMarsUI
        Dim nCount As Integer = 1

        If UserHasChanged = False Then
            Me.Close()
            Exit Sub
        End If

        ' All of the owner's rows are deleted first, so the inserts below replace the saved set
        ' rather than adding to it; single quotes in gUser are doubled for the SQL literal.
        oData._WriteData("DELETE FROM UserColumns WHERE Owner ='" & Replace(gUser, "'", "''") & "'", True, False)

        Dim sCols As String = "ColumnID,Caption,DataColumn,Owner"
        Dim sVals As String

        oUI._BusyProgress(10, "Saving Columns...", False)

        Dim ochk As CheckBox

        For Each ochk In sChecks
            oUI._BusyProgress(nCount / 12 * 100, "Processing columns...", False)

            ' Unchecked boxes get no row, so ticking none leaves the user with no saved columns.
            If ochk.Checked = True Then
                sVals = oData._CreateDataID() & ",'" & ochk.Text & "','" & ochk.Tag & "','" & Replace(gUser, "'", "''") & "'"

                Dim result As Boolean = oData._InsertData("UserColumns", sCols, sVals, True)

                ' On a failed insert the loop stops, rows written so far stay, and the dialog
                ' remains open without refreshing the view.
                If result = False Then
                    oUI._BusyProgress(0, "Ready", True)
                    Exit Sub
                End If
            End If

            nCount += 1
        Next

        oUI._BusyProgress(0, "Ready", True)

        oUI._RefreshView(oWindow(nWindowCurrent))

        Me.Close()
    End Sub

    Public Sub _ViewOptions()
        Dim oData As New clsMarsData
        Dim SQL As String
        Dim oRs As ADODB.Recordset
        Dim oCheck As CheckBox

        sChecks(0) = chkDescription
        sChecks(1) = chkFrequency
        sChecks(2) = chkNextRun
        sChecks(3) = chkRunTime
        sChecks(4) = chkOutputFormat
        sChecks(5) = chkDestination
        sChecks(6) = chkReportPath
        sChecks(7) = chkStartDate
        sChecks(8) = chkEndDate
        sChecks(9) = chkRepeatInterval
        sChecks(10) = chkRepeatUntil
        sChecks(11) = chkLastRefreshed
        sChecks(12) = chkLastResult
        sChecks(13) = chkLastRun


        SQL = "SELECT * FROM UserColumns WHERE Owner ='" & Replace(gUser, "'", "''") & "'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        Do While oRs.EOF = False
            For Each oCheck In sChecks
                ' Matching is on the visible caption, not the Tag, so changing a box's Text stops
                ' earlier saved rows from ticking it.
                If oCheck.Text = oRs("caption").Value Then
                    oCheck.Checked = True
                End If
            Next

            oRs.MoveNext()
        Loop

        oRs.Close()

        Me.ShowDialog()
    End Sub

    Private Sub CheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEndDate.CheckedChanged, _
    chkFrequency.CheckedChanged, chkDestination.CheckedChanged, _
    chkNextRun.CheckedChanged, chkRunTime.CheckedChanged, _
    chkDescription.CheckedChanged, chkReportPath.CheckedChanged, _
    chkOutputFormat.CheckedChanged, chkStartDate.CheckedChanged, _
    chkRepeatInterval.CheckedChanged, chkRepeatUntil.CheckedChanged, _
    chkLastRefreshed.CheckedChanged, chkLastRun.CheckedChanged, chkLastResult.CheckedChanged

        If Me.Visible = True Then UserHasChanged = True

    End Sub
End Class
