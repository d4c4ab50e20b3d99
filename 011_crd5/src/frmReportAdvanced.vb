''' <summary>
''' Edits a report's record selection formula, with the report's database, parameter and formula
''' fields listed to insert at the caret by double-click.
''' </summary>
Public Class frmReportAdvanced

    ''' <summary>
    ''' The open report whose fields are listed.
    ''' </summary>
    Public oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Stays True unless cmdOK_Click clears it, so closing the dialog any other way, including the
    ''' window's close box, counts as cancel.
    ''' </summary>
    Dim UserCancel As Boolean = True

    ''' <summary>
    ''' Returns the edited formula, or Nothing on cancel. For a subreport the fields listed are
    ''' those of oSubRpt.
    ''' </summary>
    Public Function GetFormula(ByVal sFormula As String, Optional ByVal IsSubReport As Boolean = False, _
    Optional ByVal oSubRpt As CRAXDRT.Report = Nothing) As String
        Dim oReport As CRAXDRT.Report = oRpt
        Dim oNode As TreeNode

        If IsSubReport = True Then oReport = oSubRpt

        txtFormula.Text = sFormula

        Try
            oNode = tvFields.Nodes.Add("Database Fields")

            For Each oTable As CRAXDRT.DatabaseTable In oReport.Database.Tables
                With oNode.Nodes.Add(oTable.Name)
                    For Each oField As CRAXDRT.DatabaseFieldDefinition In oTable.Fields
                        ' Each field node's Tag holds the text a double-click inserts: the braced
                        ' table.field form, so field Id of table Orders gives "{Orders.Id}". Table
                        ' nodes get no Tag.
                        .Nodes.Add(oField.DatabaseFieldName).Tag = "{" & oTable.Name & "." & oField.DatabaseFieldName & "}"
                    Next
                End With
            Next

            oNode = tvFields.Nodes.Add("Parameter Fields")

            For Each oPar As CRAXDRT.ParameterFieldDefinition In oReport.ParameterFields
                ' Parameters are tagged with a "?" prefix and formulas below with "@", so
                ' parameter Region gives "{?Region}" and formula Total gives "{@Total}".
                oNode.Nodes.Add(oPar.ParameterFieldName).Tag = "{?" & oPar.ParameterFieldName & "}"
            Next

            oNode = tvFields.Nodes.Add("Formula Fields")

            For Each oFormula As CRAXDRT.FormulaFieldDefinition In oReport.FormulaFields
                oNode.Nodes.Add(oFormula.FormulaFieldName).Tag = "{@" & oFormula.FormulaFieldName & "}"
            Next
        Catch ex As Exception
            ' A failure while listing is reported, and the dialog still opens with whatever nodes
            ' were added before it.
            _ErrorHandle(ex.Message, Err.Number, "frmReportAdvanced.GetFormula", _GetLineNumber(ex.StackTrace))
        End Try

        ' Blocks until OK or Cancel closes the form.
        Me.ShowDialog()

        If UserCancel = True Then Return Nothing

        Return txtFormula.Text
    End Function

    Private Sub tvFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFields.DoubleClick
        ' Heading and table nodes carry no Tag, so double-clicking them inserts nothing.
        If tvFields.SelectedNode Is Nothing OrElse tvFields.SelectedNode.Tag Is Nothing Then Return

        ' Setting SelectedText replaces any selected text, or inserts at the caret when nothing is
        ' selected.
        txtFormula.SelectedText = tvFields.SelectedNode.Tag
        txtFormula.Focus()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmReportAdvanced_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
