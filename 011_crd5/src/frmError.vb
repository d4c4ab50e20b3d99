''' <summary>
''' The error dialog of _ErrorHandle: the message, its number, source and line, and what the user
''' can do about it.
''' </summary>
Public Class frmError

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub _ShowError(ByVal nNumber As Long, ByVal sSource As String, ByVal sMsg As String, _
    ByVal nLine As Integer, ByVal sSuggest As String)
        txtMsg.Text = sMsg
        lblNumber.Text = "Error Number: " & nNumber
        lblSource.Text = "Error Source: " & sSource
        lblLine.Text = "Line Number: " & nLine

        ' The suggestion box shows only when the caller gave one.
        txtSuggest.Text = IsNull(sSuggest, "")
        Label1.Visible = txtSuggest.Text.Length > 0
        txtSuggest.Visible = Label1.Visible

        Me.ShowDialog()
    End Sub

    Private Sub frmError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
        Me.Text = Application.ProductName & " Error"
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
