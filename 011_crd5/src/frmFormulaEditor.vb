Imports System.Data.OleDb

''' <summary>
''' Lets the user pick a formula name from the FormulaAttr table, view or type its definition, save
''' or delete it, and then hands the final name back through _GetName. Opening the name list
''' requeries the distinct names, choosing a name loads its FormulaDef, and Save picks UPDATE or
''' INSERT by whether the name already exists. Each handler makes its own clsMarsData, so the only
''' state shared between events is the controls' text.
''' </summary>
Public Class frmFormulaEditor
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim UserCancel As String

    Private Sub frmFormulaEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the name returned is whatever the combo holds
    ''' then, whether the user saved, deleted or cancelled.
    ''' </summary>
    Public Function _GetName() As String
        Me.ShowDialog()

        Return cmbName.Text
    End Function

    Private Sub cmbName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbName.SelectedIndexChanged
        Dim oData As New clsMarsData
        Dim oRs As ADODB.Recordset
        Dim SQL As String

        SQL = "SELECT * FROM FormulaAttr WHERE FormulaName ='" & _
        SQLPrepare(cmbName.Text) & "'"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        ' When no row matches, the definition box keeps its previous text; any error, including a
        ' Nothing recordset from _GetData, is swallowed here, so choosing a name never raises.
        Try
            If oRs.EOF = False Then
                txtDefinition.Text = oRs("formuladef").Value
            End If
        Catch : End Try

        Try
            oRs.Close()
        Catch : End Try
    End Sub

    Private Sub cmbName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbName.TextChanged
        ' Comparing Length with Nothing compares it with 0, so both buttons are off only while the
        ' name is empty.
        If cmbName.Text.Length = Nothing Then
            cmdSave.Enabled = False
            cmdDelete.Enabled = False
        Else
            cmdSave.Enabled = True
            cmdDelete.Enabled = True
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim oData As New clsMarsData
        Dim Msg As String
        Dim SQL As String

        ' An existing name turns Save into an UPDATE of its definition; a new name gets a
        ' FormulaID from _CreateDataID and is inserted.
        If oData._IsDuplicate("FormulaAttr", "FormulaName", cmbName.Text, False) = True Then
            SQL = "UPDATE FormulaAttr SET FormulaDef = '" & _
            SQLPrepare(txtDefinition.Text) & "' WHERE FormulaName = '" & _
            SQLPrepare(cmbName.Text) & "'"

            Msg = "Constant updated successfully"
        Else
            SQL = "INSERT INTO FormulaAttr (FormulaID,FormulaName,FormulaDef) VALUES (" & _
            oData._CreateDataID() & ",'" & _
            SQLPrepare(cmbName.Text) & "','" & _
            SQLPrepare(txtDefinition.Text) & "')"

            Msg = "Constant saved successfully"
        End If

        ' Only a successful write adds the name to the list and closes the form; on failure the
        ' dialog stays open with the user's text.
        If oData._WriteData(SQL, True, False) = True Then
            cmbName.Items.Add(cmbName.Text)
            MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    Private Sub txtDefinition_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDefinition.TextChanged
        ' Clearing the definition disables only Save; Delete still follows the name box, and
        ' editing the name enables Save again.
        If txtDefinition.Text.Length = Nothing Then
            cmdSave.Enabled = False
        Else
            cmdSave.Enabled = True
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim oData As New clsMarsData
        Dim ans As DialogResult = MessageBox.Show("Delete the selected formula?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If ans = DialogResult.Yes Then
            Dim SQL As String = "DELETE FROM FormulaAttr WHERE FormulaName ='" & _
            SQLPrepare(cmbName.Text) & "'"

            ' The definition and the list entry are cleared whatever _WriteData returns;
            ' Items.Remove does nothing if the typed name is not in the list.
            oData._WriteData(SQL, True, False)

            txtDefinition.Text = String.Empty

            cmbName.Items.Remove(cmbName.Text)
        End If
    End Sub

    Private Sub cmbName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbName.DropDown
        Dim oData As New clsMarsData

        ' The list is rebuilt from the table on every drop-down, so names added or deleted
        ' elsewhere show up; a Nothing recordset leaves it empty.
        cmbName.Items.Clear()

        Dim oRs As ADODB.Recordset
        Dim SQL As String = "SELECT DISTINCT FormulaName FROM FormulaAttr"

        oRs = oData._GetData(SQL, ADODB.CursorTypeEnum.adOpenForwardOnly)

        If oRs IsNot Nothing Then
            Do While oRs.EOF = False
                cmbName.Items.Add(oRs(0).Value)
                oRs.MoveNext()
            Loop

            oRs.Close()
        End If
    End Sub
End Class
