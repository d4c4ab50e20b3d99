''' <summary>
''' Asks for the fixed value of a dynamic schedule's key parameter, offering the default values
''' the report gives that parameter.
''' </summary>
Public Class frmKeyParameter

    Dim UserCancel As Boolean = True

    ''' <summary>
    ''' Returns the value chosen or typed for parameter sKeyParameter of oRpt, starting from sValue; an empty
    ''' string on cancel.
    ''' </summary>
    Public Function _GetParameterValue(ByVal oRpt As CRAXDRT.Report, ByVal sKeyParameter As String, ByVal sValue As String) As String
        Label1.Text = "Value of the key parameter '" & sKeyParameter & "'"

        Try
            For Each oPar As CRAXDRT.ParameterFieldDefinition In oRpt.ParameterFields
                If oPar.ParameterFieldName = sKeyParameter Then
                    For I As Integer = 1 To oPar.NumberOfDefaultValues
                        cmbValue.Items.Add(Convert.ToString(oPar.GetNthDefaultValue(I)))
                    Next
                End If
            Next
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmKeyParameter._GetParameterValue", _GetLineNumber(ex.StackTrace))
        End Try

        cmbValue.Text = sValue

        Me.ShowDialog()

        If UserCancel = True Then Return String.Empty

        Return cmbValue.Text
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If cmbValue.Text.Length = 0 Then
            ep.SetError(cmbValue, "Please enter the value of the key parameter")
            cmbValue.Focus()
            Return
        End If

        UserCancel = False
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmKeyParameter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

End Class
