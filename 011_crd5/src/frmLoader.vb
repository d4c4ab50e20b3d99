''' <summary>
''' Small window that tells the user what Main is doing while the editor starts. Main creates it,
''' passes each step to _SetMsg and closes it before the login.
''' </summary>
Public Class frmLoader

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the form on the first message and paints each message at once, since Main keeps the
    ''' UI thread busy between messages.
    ''' </summary>
    Public Sub _SetMsg(ByVal sMsg As String)
        lblMsg.Text = sMsg

        If Me.Visible = False Then Me.Show()

        Me.Refresh()
        Application.DoEvents()
    End Sub

End Class
