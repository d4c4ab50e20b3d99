''' <summary>
''' Shows a message and caption in a modal dialog with a read-only text box; _ShowMsg sets both
''' before ShowDialog, which blocks until OK closes the form.
''' </summary>
Public Class frmCustomMsg

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Public Sub _ShowMsg(ByVal sMsg As String, ByVal sCaption As String)
        Me.Text = sCaption
        Me.txtMsg.Text = sMsg
        Me.ShowDialog()
    End Sub

    Private Sub frmCustomMsg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormatForWinXP(Me)
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        ' Selecting all first makes Copy take the whole message, not just the user's selection.
        Me.txtMsg.SelectAll()
        Me.txtMsg.Copy()
    End Sub

End Class
