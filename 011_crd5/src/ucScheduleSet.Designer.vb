<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucScheduleSet
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents grpFrequency As System.Windows.Forms.GroupBox
    Friend WithEvents optDaily As System.Windows.Forms.RadioButton
    Friend WithEvents optWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents optWeekDaily As System.Windows.Forms.RadioButton
    Friend WithEvents optMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents optYearly As System.Windows.Forms.RadioButton
    Friend WithEvents optCustom As System.Windows.Forms.RadioButton
    Friend WithEvents cmbCustom As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents EndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkNoEnd As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RunAt As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents cmbRpt As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RepeatUntil As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpFrequency = New System.Windows.Forms.GroupBox
        Me.optDaily = New System.Windows.Forms.RadioButton
        Me.optWeekly = New System.Windows.Forms.RadioButton
        Me.optWeekDaily = New System.Windows.Forms.RadioButton
        Me.optMonthly = New System.Windows.Forms.RadioButton
        Me.optYearly = New System.Windows.Forms.RadioButton
        Me.optCustom = New System.Windows.Forms.RadioButton
        Me.cmbCustom = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.StartDate = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.EndDate = New System.Windows.Forms.DateTimePicker
        Me.chkNoEnd = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.RunAt = New System.Windows.Forms.DateTimePicker
        Me.chkRepeat = New System.Windows.Forms.CheckBox
        Me.cmbRpt = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.RepeatUntil = New System.Windows.Forms.DateTimePicker
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.grpFrequency.SuspendLayout()
        CType(Me.cmbRpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpFrequency
        '
        Me.grpFrequency.Controls.Add(Me.cmbCustom)
        Me.grpFrequency.Controls.Add(Me.optCustom)
        Me.grpFrequency.Controls.Add(Me.optYearly)
        Me.grpFrequency.Controls.Add(Me.optMonthly)
        Me.grpFrequency.Controls.Add(Me.optWeekDaily)
        Me.grpFrequency.Controls.Add(Me.optWeekly)
        Me.grpFrequency.Controls.Add(Me.optDaily)
        Me.grpFrequency.Location = New System.Drawing.Point(8, 0)
        Me.grpFrequency.Name = "grpFrequency"
        Me.grpFrequency.Size = New System.Drawing.Size(360, 96)
        Me.grpFrequency.TabIndex = 0
        Me.grpFrequency.TabStop = False
        Me.grpFrequency.Text = "Frequency"
        '
        'optDaily
        '
        Me.optDaily.Checked = True
        Me.optDaily.Location = New System.Drawing.Point(8, 16)
        Me.optDaily.Name = "optDaily"
        Me.optDaily.Size = New System.Drawing.Size(104, 20)
        Me.optDaily.TabIndex = 0
        Me.optDaily.TabStop = True
        Me.optDaily.Text = "Daily"
        '
        'optWeekly
        '
        Me.optWeekly.Location = New System.Drawing.Point(8, 40)
        Me.optWeekly.Name = "optWeekly"
        Me.optWeekly.Size = New System.Drawing.Size(104, 20)
        Me.optWeekly.TabIndex = 1
        Me.optWeekly.Text = "Weekly"
        '
        'optWeekDaily
        '
        Me.optWeekDaily.Location = New System.Drawing.Point(8, 64)
        Me.optWeekDaily.Name = "optWeekDaily"
        Me.optWeekDaily.Size = New System.Drawing.Size(104, 20)
        Me.optWeekDaily.TabIndex = 2
        Me.optWeekDaily.Text = "Week Days"
        '
        'optMonthly
        '
        Me.optMonthly.Location = New System.Drawing.Point(120, 16)
        Me.optMonthly.Name = "optMonthly"
        Me.optMonthly.Size = New System.Drawing.Size(104, 20)
        Me.optMonthly.TabIndex = 3
        Me.optMonthly.Text = "Monthly"
        '
        'optYearly
        '
        Me.optYearly.Location = New System.Drawing.Point(120, 40)
        Me.optYearly.Name = "optYearly"
        Me.optYearly.Size = New System.Drawing.Size(104, 20)
        Me.optYearly.TabIndex = 4
        Me.optYearly.Text = "Yearly"
        '
        'optCustom
        '
        Me.optCustom.Location = New System.Drawing.Point(120, 64)
        Me.optCustom.Name = "optCustom"
        Me.optCustom.Size = New System.Drawing.Size(104, 20)
        Me.optCustom.TabIndex = 5
        Me.optCustom.Text = "Custom Calendar"
        '
        'cmbCustom
        '
        Me.cmbCustom.Enabled = False
        Me.cmbCustom.Location = New System.Drawing.Point(232, 64)
        Me.cmbCustom.Name = "cmbCustom"
        Me.cmbCustom.Size = New System.Drawing.Size(120, 21)
        Me.cmbCustom.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Start Date"
        '
        'StartDate
        '
        Me.StartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDate.Location = New System.Drawing.Point(104, 108)
        Me.StartDate.Name = "StartDate"
        Me.StartDate.Size = New System.Drawing.Size(112, 21)
        Me.StartDate.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "End Date"
        '
        'EndDate
        '
        Me.EndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDate.Location = New System.Drawing.Point(104, 136)
        Me.EndDate.Name = "EndDate"
        Me.EndDate.Size = New System.Drawing.Size(112, 21)
        Me.EndDate.TabIndex = 4
        '
        'chkNoEnd
        '
        Me.chkNoEnd.Location = New System.Drawing.Point(232, 136)
        Me.chkNoEnd.Name = "chkNoEnd"
        Me.chkNoEnd.Size = New System.Drawing.Size(120, 20)
        Me.chkNoEnd.TabIndex = 5
        Me.chkNoEnd.Text = "No end date"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Run At"
        '
        'RunAt
        '
        Me.RunAt.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.RunAt.Location = New System.Drawing.Point(104, 164)
        Me.RunAt.Name = "RunAt"
        Me.RunAt.ShowUpDown = True
        Me.RunAt.Size = New System.Drawing.Size(112, 21)
        Me.RunAt.TabIndex = 7
        '
        'chkRepeat
        '
        Me.chkRepeat.Location = New System.Drawing.Point(8, 196)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(96, 20)
        Me.chkRepeat.TabIndex = 8
        Me.chkRepeat.Text = "Repeat every"
        '
        'cmbRpt
        '
        Me.cmbRpt.DecimalPlaces = 2
        Me.cmbRpt.Enabled = False
        Me.cmbRpt.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.cmbRpt.Location = New System.Drawing.Point(104, 196)
        Me.cmbRpt.Name = "cmbRpt"
        Me.cmbRpt.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.cmbRpt.Size = New System.Drawing.Size(56, 21)
        Me.cmbRpt.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(168, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "hours until"
        '
        'RepeatUntil
        '
        Me.RepeatUntil.Enabled = False
        Me.RepeatUntil.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.RepeatUntil.Location = New System.Drawing.Point(232, 196)
        Me.RepeatUntil.Name = "RepeatUntil"
        Me.RepeatUntil.ShowUpDown = True
        Me.RepeatUntil.Size = New System.Drawing.Size(112, 21)
        Me.RepeatUntil.TabIndex = 11
        '
        'chkStatus
        '
        Me.chkStatus.Checked = True
        Me.chkStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStatus.Location = New System.Drawing.Point(8, 228)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(200, 20)
        Me.chkStatus.TabIndex = 12
        Me.chkStatus.Text = "Enabled"
        '
        'ucScheduleSet
        '
        Me.Controls.Add(Me.chkStatus)
        Me.Controls.Add(Me.RepeatUntil)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbRpt)
        Me.Controls.Add(Me.chkRepeat)
        Me.Controls.Add(Me.RunAt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkNoEnd)
        Me.Controls.Add(Me.EndDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.StartDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpFrequency)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucScheduleSet"
        Me.Size = New System.Drawing.Size(376, 256)
        Me.grpFrequency.ResumeLayout(False)
        CType(Me.cmbRpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
