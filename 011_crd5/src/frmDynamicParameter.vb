''' <summary>
''' Builds a query on an ODBC data source. For a dynamic schedule's key parameter the query gives
''' the key values, one run per row of its first column, and is kept in DynamicAttr; other callers
''' take the data source and query back to use themselves.
''' </summary>
Public Class frmDynamicParameter

    Dim UserCancel As Boolean = True
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Asks for the key values' query of report nReportID (99999 while a wizard runs) and stores it
    ''' as the report's DynamicAttr row for parameter sParameter. Returns the query, or an empty
    ''' string on cancel.
    ''' </summary>
    Public Function _AddParameterDynamicQuery(ByVal sParameter As String, ByVal nReportID As Integer) As String
        Dim oRs As ADODB.Recordset
        Dim sCon As String

        Try
            oRs = _RunParams(Nothing, "SELECT ConString, Query FROM DynamicAttr WHERE ReportID = ?", nReportID)

            If oRs.EOF = False AndAlso IsNull(oRs("query").Value, "_") <> "_" Then
                _SetConnection(IsNull(oRs("constring").Value, ""))
                txtQuery.Text = oRs("query").Value
            End If

            oRs.Close()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmDynamicParameter._AddParameterDynamicQuery", _GetLineNumber(ex.StackTrace))
        End Try

        Label1.Text = "The query's first column gives the values of the key parameter '" & sParameter & "'"

        Me.ShowDialog()

        If UserCancel = True Then Return String.Empty

        With UcDSN
            sCon = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|"
        End With

        _WriteParams("DELETE FROM DynamicAttr WHERE ReportID = ?", nReportID)

        If _WriteParams("INSERT INTO DynamicAttr (DynamicID,KeyParameter,KeyColumn,ConString,Query,ReportID) VALUES (?,?,?,?,?,?)", _
        oData._CreateDataID, sParameter, "_", sCon, txtQuery.Text, nReportID) = False Then Return String.Empty

        Return txtQuery.Text
    End Function

    ''' <summary>
    ''' Shows the data source sCon ("dsn|user|password|") and the query sQuery for editing. Returns
    ''' the edited connection, in the same form, and query; Nothing on cancel.
    ''' </summary>
    Public Function _ReturnSQLQuery(ByVal sCon As String, ByVal sQuery As String) As String()
        _SetConnection(sCon)
        txtQuery.Text = sQuery

        Me.ShowDialog()

        If UserCancel = True Then Return Nothing

        With UcDSN
            Return New String() {.cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|", txtQuery.Text}
        End With
    End Function

    Private Sub _SetConnection(ByVal sCon As String)
        Dim sParts() As String = (sCon & "||").Split("|")

        UcDSN.cmbDSN.Text = sParts(0)
        UcDSN.txtUserID.Text = sParts(1)
        UcDSN.txtPassword.Text = sParts(2)
    End Sub

    ''' <summary>
    ''' Runs the query read-only; a failure is shown against the query and gives False.
    ''' </summary>
    Private Function _TestQuery() As Boolean
        Dim oCon As New ADODB.Connection
        Dim oRs As New ADODB.Recordset

        ep.SetError(txtQuery, String.Empty)

        If UcDSN._Validate = False Then Return False

        If txtQuery.Text.Length = 0 Then
            ep.SetError(txtQuery, "Please enter the SQL query")
            txtQuery.Focus()
            Return False
        End If

        Try
            oCon.Open(UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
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

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        If UcDSN._Validate = True Then oData._GetTables(cmbTable, UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
    End Sub

    Private Sub cmbTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTable.SelectedIndexChanged
        oData._GetColumns(cmbColumn, UcDSN.cmbDSN.Text, cmbTable.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)

        If txtQuery.Text.Length = 0 Then txtQuery.Text = "SELECT * FROM " & cmbTable.Text
    End Sub

    ''' <summary>
    ''' The chosen column goes into the query at the caret.
    ''' </summary>
    Private Sub cmbColumn_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColumn.SelectionChangeCommitted
        txtQuery.SelectedText = cmbColumn.SelectedItem
    End Sub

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

    Private Sub frmDynamicParameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
