Option Strict Off
Option Explicit On

Imports ADODB
''' <summary>
''' Re-runs a caller's ADODB recordset and lists its first field's values in a modal dialog.
''' _ShowResults clears the list and requeries, then names the column after the field. It adds one
''' row per record, closes the recordset and shows the form, while any error goes to _ErrorHandle.
''' </summary>
Public Class frmDBResults

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmDBResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Public Sub _ShowResults(ByVal oRs As Recordset)
        lsvResults.Items.Clear()
        Try
            oRs.Requery()

            ' On an empty result the recordset stays open and the dialog is never shown.
            If oRs.EOF Then
                MessageBox.Show("The query did not return any values", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            lsvResults.Columns(0).Text = oRs.Fields(0).Name

            Do While oRs.EOF = False
                lsvResults.Items.Add(IsNull(oRs.Fields(0).Value, ""))
                oRs.MoveNext()
            Loop

            oRs.Close()
            Me.ShowDialog()
        Catch ex As Exception
            _ErrorHandle(ex.Message, Err.Number, "frmDBresults._ShowResults", _GetLineNumber(ex.StackTrace), "", False)
        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
