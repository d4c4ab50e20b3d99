Public Class Form1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private bShow As Boolean
    Public Property ProgressShow() As Boolean
        Get
            Return bShow
        End Get
        Set(ByVal Value As Boolean)
            bShow = Value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing when progress is off, so the form never appears. DoEvents repaints the label
    ''' because the work runs on this thread without a message loop.
    ''' </summary>
    Sub _ShowProgress(ByVal sMsg As String)

        If bShow = False Then
            Exit Sub
        Else
            Show()
            Label1.Text = sMsg
            Windows.Forms.Application.DoEvents()
        End If
    End Sub
End Class
