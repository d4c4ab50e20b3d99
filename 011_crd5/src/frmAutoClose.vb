Public Class frmAutoClose

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Sets the countdown start and the message, then blocks in ShowDialog until the timer or OK
    ''' closes the form.
    ''' </summary>
    Public Function _ShowMsg(ByVal sMsg As String, Optional ByVal nWait As Int32 = 20)
        lblCounter.Text = nWait
        Label2.Text = "This message will close in " & lblCounter.Text & " seconds"
        Label1.Text = sMsg
        Me.ShowDialog()
    End Function

    Private Sub frmAutoClose_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MarsGlobal.FormatForWinXP(Me)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The hidden lblCounter text holds the remaining seconds and is parsed back each tick, so
        ' with nWait 3 the ticks give 2, 1 and 0.
        lblCounter.Text = CType(lblCounter.Text, Double) - 1
        Label2.Text = "This message will close in " & lblCounter.Text & " seconds"

        ' Because the test is <= 0, a wait of zero or less closes on the first tick.
        If CType(lblCounter.Text, Double) <= 0 Then
            Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class
