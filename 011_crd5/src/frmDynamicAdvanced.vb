''' <summary>
''' The advanced link of a dynamic schedule: a query whose first column gives the destination value
''' for each key. When the schedule runs, "keycolumn = key value" is added to its WHERE clause. The
''' query is kept as the report's DynamicLink row, with ValueColumn "&lt;Advanced&gt;".
''' </summary>
Public Class frmDynamicAdvanced

    Dim UserCancel As Boolean = True
    Dim sCon As String

    ''' <summary>
    ''' Asks for the link query of a new dynamic schedule, over table sTable by default, and stores
    ''' it under the wizard's report ID 99999. Returns the query, or an empty string on cancel.
    ''' </summary>
    Public Function _AdvancedDynamicLinking(ByVal sDSN As String, ByVal sUserID As String, ByVal sPassword As String, _
    ByVal sTable As String, ByVal sKeyColumn As String, ByVal sKeyParameter As String) As String
        txtQuery.Text = "SELECT * FROM " & sTable

        If _ShowLink(99999, sDSN, sUserID, sPassword, sKeyColumn, sKeyParameter) = False Then Return String.Empty

        Return txtQuery.Text
    End Function

    ''' <summary>
    ''' Edits the link query of the schedule of report nReportID.
    ''' </summary>
    Public Sub _AdvancedDynamicEdit(ByVal nReportID As Integer, ByVal sDSN As String, ByVal sUserID As String, _
    ByVal sPassword As String, ByVal sKeyColumn As String, ByVal sKeyParameter As String)
        Dim oRs As ADODB.Recordset

        Try
            oRs = _RunParams(Nothing, "SELECT LinkSQL FROM DynamicLink WHERE ReportID = ?", nReportID)

            If oRs.EOF = False Then txtQuery.Text = IsNull(oRs(0).Value, "")

            oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmDynamicAdvanced._AdvancedDynamicEdit", _GetLineNumber(ex.StackTrace))
        End Try

        _ShowLink(nReportID, sDSN, sUserID, sPassword, sKeyColumn, sKeyParameter)
    End Sub

    ''' <summary>
    ''' Shows the query and, on OK, replaces the DynamicLink row of nReportID with it.
    ''' </summary>
    Private Function _ShowLink(ByVal nReportID As Integer, ByVal sDSN As String, ByVal sUserID As String, _
    ByVal sPassword As String, ByVal sKeyColumn As String, ByVal sKeyParameter As String) As Boolean
        Dim oData As New clsMarsData

        sCon = sDSN & "|" & sUserID & "|" & sPassword
        Label1.Text = "Enter the query whose first column gives the destination value. When the schedule runs, " & _
        sKeyColumn & " = <value of " & sKeyParameter & "> is added to its WHERE clause."

        Me.ShowDialog()

        If UserCancel = True Then Return False

        _WriteParams("DELETE FROM DynamicLink WHERE ReportID = ?", nReportID)

        Return _WriteParams("INSERT INTO DynamicLink (LinkID,ReportID,LinkSQL,ConString,KeyColumn,KeyParameter,ValueColumn) " & _
        "VALUES (?,?,?,?,?,?,?)", oData._CreateDataID, nReportID, txtQuery.Text, sCon, sKeyColumn, sKeyParameter, "<Advanced>")
    End Function

    ''' <summary>
    ''' Runs the query read-only on the data source; a failure is shown against the query.
    ''' </summary>
    Private Function _TestQuery() As Boolean
        Dim oCon As New ADODB.Connection
        Dim oRs As New ADODB.Recordset

        ep.SetError(txtQuery, String.Empty)

        Try
            oCon.Open(sCon.Split("|")(0), sCon.Split("|")(1), sCon.Split("|")(2))
            oRs.Open(txtQuery.Text, oCon, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            oRs.Close()
            oCon.Close()

            Return True
        Catch ex As Exception
            If oCon.State <> ADODB.ObjectStateEnum.adStateClosed Then oCon.Close()
            ep.SetError(txtQuery, ex.Message)
            Return False
        End Try
    End Function

    Private Sub cmdParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParse.Click
        If _TestQuery() = True Then
            MessageBox.Show("SQL query is valid", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If _TestQuery() = False Then Return

        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDynamicAdvanced_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
