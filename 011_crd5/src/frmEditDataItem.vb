Imports ADODB
Imports System.Windows.Forms
''' <summary>
''' Callers use _AddDataItem or _EditDataItems, which show the form modally and, once it closes
''' without Cancel, build SQL from the controls and write one row to DataItems. The connection is
''' stored as a single "dsn|user|password|" string and split back into the DSN control when editing.
''' Connect enables the query group only when the DSN control validates. Build or a successful Parse
''' enables OK, and any edit to the query disables it again, so the query must be rebuilt or
''' re-parsed before saving.
''' </summary>
Public Class frmEditDataItem
    Inherits System.Windows.Forms.Form
    Dim oData As New clsMarsData
    ''' <summary>
    ''' Only the Cancel button sets this, so closing through OK leaves it False and tells the caller
    ''' to save.
    ''' </summary>
    Dim UserCancel As Boolean
    ''' <summary>
    ''' Set to "Add" or "Edit" before ShowDialog; OK runs the duplicate-name check only in "Add", so
    ''' an edited item can keep its own name.
    ''' </summary>
    Dim sMode As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        If UcDSN._Validate = True Then
            GroupBox1.Enabled = True
        Else
            GroupBox1.Enabled = False
        End If
    End Sub

    Private Sub chkMulti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMulti.CheckedChanged
        txtSep.Enabled = chkMulti.Checked
    End Sub

    Private Sub frmEditDataItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' Sends the current connection as "dsn|user|password|" plus the query; a Nothing result leaves
    ''' every field unchanged.
    ''' </summary>
    Private Sub cmdBuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuild.Click
        Dim oBuilder As New frmDynamicParameter
        Dim sRet(1) As String

        With UcDSN
            sRet = oBuilder._ReturnSQLQuery(.cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|", txtQuery.Text)

            If sRet IsNot Nothing Then
                .cmbDSN.Text = sRet(0).Split("|")(0)
                .txtUserID.Text = sRet(0).Split("|")(1)
                .txtPassword.Text = sRet(0).Split("|")(2)
                txtQuery.Text = sRet(1)
                ' Setting txtQuery.Text above fires TextChanged, which disables OK, so OK must be
                ' re-enabled after it.
                cmdOK.Enabled = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Opens the connection and runs the query forward-only and read-only; success enables OK, and
    ''' any failure reports the error and disables OK.
    ''' </summary>
    Private Sub cmdParse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdParse.Click
        Dim oRs As New Recordset
        Dim oCon As New ADODB.Connection
        Dim res As DialogResult

        Try
            oCon.Open(UcDSN.cmbDSN.Text, UcDSN.txtUserID.Text, UcDSN.txtPassword.Text)
            oRs.Open(txtQuery.Text, oCon, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            res = MessageBox.Show("SQL parsed successfully! View Results?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If res = Windows.Forms.DialogResult.Yes Then
                Dim oResults As New frmDBResults
                oResults._ShowResults(oRs)
            End If

            cmdOK.Enabled = True

        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, Reflection.MethodBase.GetCurrentMethod.Name, _GetLineNumber(ex.StackTrace), "", False)
            cmdOK.Enabled = False
        Finally
            If oRs.State = ObjectStateEnum.adStateOpen Then oRs.Close()
            If oCon.State = ObjectStateEnum.adStateOpen Then oCon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the query invalidates the last successful Build or Parse.
    ''' </summary>
    Private Sub txtQuery_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuery.TextChanged
        cmdOK.Enabled = False
    End Sub

    ''' <summary>
    ''' Checks run in order (name, duplicate in Add mode, query, DSN, separator when multi) and the
    ''' first failure marks its control and returns without closing.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If txtName.Text.Length = 0 Then
            ep.SetError(txtName, "Please enter the name of the data item")
            txtName.Focus()
            Exit Sub
        End If

        If oData._IsDuplicate("DataItems", "ItemName", txtName.Text, False) = True And sMode = "Add" Then
            ep.SetError(txtName, "A data item with this name already exists in the system")
            txtName.Focus()
            Exit Sub
        End If

        If txtQuery.Text.Length = 0 Then
            ep.SetError(txtQuery, "Please provide the SQL query for the data item")
            txtQuery.Focus()
            Exit Sub
        End If

        If UcDSN.cmbDSN.Text.Length = 0 Then
            ep.SetError(UcDSN.cmbDSN, "Please select the DSN name")
            UcDSN.cmbDSN.Focus()
            Exit Sub
        End If

        If chkMulti.Checked = True Then
            If txtSep.Text.Length = 0 Then
                ep.SetError(txtSep, "Please provide the value seperator for multiple records returned")
                txtSep.Focus()
                Exit Sub
            End If
        End If

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        UserCancel = True
    End Sub

    ''' <summary>
    ''' Returns the item name after a successful insert, or Nothing on cancel or a failed write.
    ''' </summary>
    Public Function _AddDataItem() As String
        Dim sFields, sValues, sCon As String
        Dim SQL As String
        Dim SQLFields As String

        sMode = "Add"

        Me.ShowDialog()

        If Me.UserCancel = True Then
            Return Nothing
        End If

        With UcDSN
            ' The trailing pipe makes Split yield four parts, for example "MyDSN|sa|pw|" gives
            ' "MyDSN", "sa", "pw" and "", and only the first three are read back.
            sCon = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|"
        End With

        sFields = "ItemID,ItemName,ConString,SQLQuery,AllowMultiple,MultipleSep"

        ' Convert.ToInt32 stores the checkbox as 1 or 0, and the separator is saved even when
        ' multiple values are off.
        SQLFields = oData._CreateDataID() & ",'" & SQLPrepare(txtName.Text) & "', '" & SQLPrepare(sCon) & "','" & SQLPrepare(Me.txtQuery.Text) & "'," & Convert.ToInt32(chkMulti.Checked) & ",'" & SQLPrepare(txtSep.Text) & "'"
        SQL = "INSERT INTO DataItems (" & sFields & ") VALUES (" & SQLFields & ")"

        If oData._WriteData(SQL, True, False) = True Then
            Return txtName.Text
        Else
            Return Nothing
        End If
    End Function

    Public Function _EditDataItems(ByVal nID As Integer) As String
        ' Returns Nothing without showing the form when the query fails or no row has this ID.
        Dim SQL As String = "SELECT * FROM DataItems WHERE ItemID = " & nID
        Dim oRs As Recordset = oData._GetData(SQL, CursorTypeEnum.adOpenForwardOnly)
        Dim sCon As String
        Dim SQLFields As String

        If oRs Is Nothing Then Return Nothing
        If oRs.EOF = True Then
            oRs.Close()
            Return Nothing
        End If

        sMode = "Edit"

        txtName.Text = oRs("itemname").Value
        sCon = oRs("constring").Value
        txtQuery.Text = oRs("sqlquery").Value

        ' If reading either column fails, multiple values is turned off and txtSep keeps whatever
        ' it already held, ";" from the designer unless it was set here first.
        Try
            chkMulti.Checked = Convert.ToBoolean(oRs("allowmultiple").Value)
            txtSep.Text = IsNull(oRs("multiplesep").Value, ";")
        Catch
            chkMulti.Checked = False
        End Try

        oRs.Close()


        With UcDSN
            .cmbDSN.Text = sCon.Split("|")(0)
            .txtUserID.Text = sCon.Split("|")(1)
            .txtPassword.Text = sCon.Split("|")(2)
        End With

        ' Loading the query text fired TextChanged and disabled OK, so OK is re-enabled here to
        ' let an unchanged item be saved.
        cmdOK.Enabled = True

        Me.ShowDialog()

        If Me.UserCancel = True Then
            Return Nothing
        End If

        With UcDSN
            sCon = .cmbDSN.Text & "|" & .txtUserID.Text & "|" & .txtPassword.Text & "|"
        End With

        SQLFields = "ItemName = '" & SQLPrepare(txtName.Text) & "'," & _
                    "ConString = '" & SQLPrepare(sCon) & "'," & _
                    "SQLQuery= '" & SQLPrepare(txtQuery.Text) & "'," & _
                    "AllowMultiple = " & Convert.ToInt32(chkMulti.Checked) & "," & _
                    "MultipleSep = '" & SQLPrepare(txtSep.Text) & "'"

        ' Same column layout as the insert, keyed by the unchanged ItemID.
        SQL = "UPDATE DataItems SET " & SQLFields & " WHERE ItemID = " & nID

        If oData._WriteData(SQL, True, False) = True Then
            Return txtName.Text
        Else
            Return Nothing
        End If

    End Function

End Class
