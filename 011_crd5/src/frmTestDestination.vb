''' <summary>
''' Lists destinations to pick one: _SelectDestination runs a schedule to one of its own
''' destinations as a test, and _ImportDestination returns any destination for copying.
''' </summary>
Public Class frmTestDestination
    ''' <summary>
    ''' UserCancel starts True and only cmdOK_Click sets it False, so closing the dialog any other
    ''' way, by Cancel or the close box, makes PickDestination return 0.
    ''' </summary>
    Dim UserCancel As Boolean = True
    ''' <summary>
    ''' Holds the columns PickDestination reads by name; each caller appends its own WHERE or ORDER
    ''' BY clause.
    ''' </summary>
    Const sList As String = "SELECT DestinationID, DestinationName, DestinationType, OutputFormat FROM DestinationAttr"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmTestDestination_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Lists the destinations sSQL gives and returns the chosen DestinationID, or 0 on Cancel.
    ''' </summary>
    Private Function PickDestination(ByVal sSQL As String, ByVal ParamArray oVals() As Object) As Integer
        ' oVals fill the ? placeholders of sSQL in order; _ImportDestination passes none.
        Dim oRs As ADODB.Recordset = _RunParams(Nothing, sSQL, oVals)
        Dim oItem As ListViewItem

        Do While oRs.EOF = False
            oItem = lsvDestinations.Items.Add(CStr(IsNull(oRs("destinationname").Value, "")))
            oItem.SubItems.Add(CStr(IsNull(oRs("destinationtype").Value, "")))
            oItem.SubItems.Add(CStr(IsNull(oRs("outputformat").Value, "")))
            ' The Tag carries the DestinationID, which is what the function hands back for the
            ' selected row.
            oItem.Tag = oRs("destinationid").Value
            oRs.MoveNext()
        Loop

        oRs.Close()

        ' ShowDialog blocks until cmdOK_Click or cmdCancel_Click closes the form, so the selection
        ' is read only after the user has chosen.
        Me.ShowDialog()

        If UserCancel = True Or lsvDestinations.SelectedItems.Count = 0 Then Return 0

        Return lsvDestinations.SelectedItems(0).Tag
    End Function

    ''' <summary>
    ''' Runs the single schedule nReportID, or the package nPackID, to the chosen destination only.
    ''' </summary>
    Public Sub _SelectDestination(ByVal nReportID As Integer, ByVal nPackID As Integer)
        Dim oReport As New clsMarsReport
        Dim oUI As New clsMarsUI
        Dim nDestID As Integer
        Dim bOK As Boolean

        Me.Text = "Test Schedule"
        lblInfo.Text = "Please select the destination to test"

        ' A positive nReportID picks that report's destinations; otherwise nPackID is used, so (0,
        ' 4) lists the destinations WHERE PackID = 4.
        If nReportID > 0 Then
            nDestID = PickDestination(sList & " WHERE ReportID = ?", nReportID)
        Else
            nDestID = PickDestination(sList & " WHERE PackID = ?", nPackID)
        End If

        ' A cancelled pick runs nothing and shows no progress.
        If nDestID = 0 Then Return

        ' The progress is shown at 50 before the run and set to 100 "Ready" afterwards, whatever
        ' the outcome.
        oUI._BusyProgress(50, "Testing schedule...", False)

        If nReportID > 0 Then
            ' nDestID limits the run to the one destination picked rather than all of the
            ' schedule's destinations.
            bOK = oReport._RunSinglewithDefault(nReportID, nDestID)
        Else
            bOK = oReport._RunPackageWithDefault(nPackID, nDestID)
        End If

        oUI._BusyProgress(100, "Ready", True)

        If bOK = True Then
            MessageBox.Show("The schedule was delivered to the selected destination", Application.ProductName, _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' On failure, the details are taken from the global gError values.
            _ErrorHandle(gErrorDesc, gErrorNumber, gErrorSource, gErrorLine, gErrorSuggest)
        End If
    End Sub

    Public Function _ImportDestination() As Integer
        Me.Text = "Import Destination"
        lblInfo.Text = "Please select the destination to import"

        ' No filter, so every destination is offered, sorted by name.
        Return PickDestination(sList & " ORDER BY DestinationName")
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' OK with nothing selected does nothing, and the dialog stays open.
        If lsvDestinations.SelectedItems.Count = 0 Then Return

        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub lsvDestinations_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvDestinations.DoubleClick
        ' A double-click acts exactly like OK, including the check for a selection.
        cmdOK_Click(sender, e)
    End Sub

End Class
