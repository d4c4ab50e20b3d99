<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucScheduleUpdate
    Inherits ucScheduleSet

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NextRun As System.Windows.Forms.DateTimePicker
    Friend WithEvents NextRunTime As System.Windows.Forms.DateTimePicker

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label5 = New System.Windows.Forms.Label
        Me.NextRun = New System.Windows.Forms.DateTimePicker
        Me.NextRunTime = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Next Run"
        '
        'NextRun
        '
        Me.NextRun.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.NextRun.Location = New System.Drawing.Point(104, 256)
        Me.NextRun.Name = "NextRun"
        Me.NextRun.Size = New System.Drawing.Size(112, 21)
        Me.NextRun.TabIndex = 14
        '
        'NextRunTime
        '
        Me.NextRunTime.Enabled = False
        Me.NextRunTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.NextRunTime.Location = New System.Drawing.Point(232, 256)
        Me.NextRunTime.Name = "NextRunTime"
        Me.NextRunTime.ShowUpDown = True
        Me.NextRunTime.Size = New System.Drawing.Size(112, 21)
        Me.NextRunTime.TabIndex = 15
        '
        'ucScheduleUpdate
        '
        Me.Controls.Add(Me.NextRunTime)
        Me.Controls.Add(Me.NextRun)
        Me.Controls.Add(Me.Label5)
        Me.Name = "ucScheduleUpdate"
        Me.Size = New System.Drawing.Size(376, 288)
        Me.ResumeLayout(False)

    End Sub

End Class
