Partial Class frmViewOptons
    Inherits frmTaskMaster
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkDescription As System.Windows.Forms.CheckBox
    Friend WithEvents chkFrequency As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkNextRun As System.Windows.Forms.CheckBox
    Friend WithEvents chkRunTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkEndDate As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastRefreshed As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepeatUntil As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepeatInterval As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutputFormat As System.Windows.Forms.CheckBox
    Friend WithEvents chkDestination As System.Windows.Forms.CheckBox
    Friend WithEvents chkReportPath As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastRun As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastResult As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewOptons))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkLastRefreshed = New System.Windows.Forms.CheckBox
        Me.chkRepeatUntil = New System.Windows.Forms.CheckBox
        Me.chkRepeatInterval = New System.Windows.Forms.CheckBox
        Me.chkEndDate = New System.Windows.Forms.CheckBox
        Me.chkStartDate = New System.Windows.Forms.CheckBox
        Me.chkReportPath = New System.Windows.Forms.CheckBox
        Me.chkDestination = New System.Windows.Forms.CheckBox
        Me.chkOutputFormat = New System.Windows.Forms.CheckBox
        Me.chkRunTime = New System.Windows.Forms.CheckBox
        Me.chkNextRun = New System.Windows.Forms.CheckBox
        Me.chkFrequency = New System.Windows.Forms.CheckBox
        Me.chkDescription = New System.Windows.Forms.CheckBox
        Me.chkLastRun = New System.Windows.Forms.CheckBox
        Me.chkLastResult = New System.Windows.Forms.CheckBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkLastRefreshed)
        Me.GroupBox1.Controls.Add(Me.chkRepeatUntil)
        Me.GroupBox1.Controls.Add(Me.chkRepeatInterval)
        Me.GroupBox1.Controls.Add(Me.chkEndDate)
        Me.GroupBox1.Controls.Add(Me.chkStartDate)
        Me.GroupBox1.Controls.Add(Me.chkReportPath)
        Me.GroupBox1.Controls.Add(Me.chkDestination)
        Me.GroupBox1.Controls.Add(Me.chkOutputFormat)
        Me.GroupBox1.Controls.Add(Me.chkRunTime)
        Me.GroupBox1.Controls.Add(Me.chkNextRun)
        Me.GroupBox1.Controls.Add(Me.chkFrequency)
        Me.GroupBox1.Controls.Add(Me.chkDescription)
        Me.GroupBox1.Controls.Add(Me.chkLastRun)
        Me.GroupBox1.Controls.Add(Me.chkLastResult)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(376, 200)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select columns to view in detail view"
        '
        'chkLastRefreshed
        '
        Me.chkLastRefreshed.Location = New System.Drawing.Point(208, 144)
        Me.chkLastRefreshed.Name = "chkLastRefreshed"
        Me.chkLastRefreshed.Size = New System.Drawing.Size(160, 24)
        Me.chkLastRefreshed.TabIndex = 11
        Me.chkLastRefreshed.Tag = "LastRefreshed"
        Me.chkLastRefreshed.Text = "Last Refreshed"
        '
        'chkRepeatUntil
        '
        Me.chkRepeatUntil.Location = New System.Drawing.Point(208, 120)
        Me.chkRepeatUntil.Name = "chkRepeatUntil"
        Me.chkRepeatUntil.Size = New System.Drawing.Size(160, 24)
        Me.chkRepeatUntil.TabIndex = 10
        Me.chkRepeatUntil.Tag = "RepeatUntil"
        Me.chkRepeatUntil.Text = "Repeat Until"
        '
        'chkRepeatInterval
        '
        Me.chkRepeatInterval.Location = New System.Drawing.Point(208, 96)
        Me.chkRepeatInterval.Name = "chkRepeatInterval"
        Me.chkRepeatInterval.Size = New System.Drawing.Size(160, 24)
        Me.chkRepeatInterval.TabIndex = 9
        Me.chkRepeatInterval.Tag = "RepeatInterval"
        Me.chkRepeatInterval.Text = "Repeat Interval"
        '
        'chkEndDate
        '
        Me.chkEndDate.Location = New System.Drawing.Point(208, 72)
        Me.chkEndDate.Name = "chkEndDate"
        Me.chkEndDate.Size = New System.Drawing.Size(160, 24)
        Me.chkEndDate.TabIndex = 8
        Me.chkEndDate.Tag = "EndDate"
        Me.chkEndDate.Text = "End Date"
        '
        'chkStartDate
        '
        Me.chkStartDate.Location = New System.Drawing.Point(208, 48)
        Me.chkStartDate.Name = "chkStartDate"
        Me.chkStartDate.Size = New System.Drawing.Size(160, 24)
        Me.chkStartDate.TabIndex = 7
        Me.chkStartDate.Tag = "StartDate"
        Me.chkStartDate.Text = "Start Date"
        '
        'chkReportPath
        '
        Me.chkReportPath.Location = New System.Drawing.Point(208, 24)
        Me.chkReportPath.Name = "chkReportPath"
        Me.chkReportPath.Size = New System.Drawing.Size(160, 24)
        Me.chkReportPath.TabIndex = 6
        Me.chkReportPath.Tag = "DatabasePath"
        Me.chkReportPath.Text = "Report Path"
        '
        'chkDestination
        '
        Me.chkDestination.Location = New System.Drawing.Point(8, 144)
        Me.chkDestination.Name = "chkDestination"
        Me.chkDestination.Size = New System.Drawing.Size(176, 24)
        Me.chkDestination.TabIndex = 5
        Me.chkDestination.Tag = "DestinationType"
        Me.chkDestination.Text = "Destinations"
        '
        'chkOutputFormat
        '
        Me.chkOutputFormat.Location = New System.Drawing.Point(8, 120)
        Me.chkOutputFormat.Name = "chkOutputFormat"
        Me.chkOutputFormat.Size = New System.Drawing.Size(176, 24)
        Me.chkOutputFormat.TabIndex = 4
        Me.chkOutputFormat.Tag = "OutputFormat"
        Me.chkOutputFormat.Text = "Output Formats"
        '
        'chkRunTime
        '
        Me.chkRunTime.Location = New System.Drawing.Point(8, 96)
        Me.chkRunTime.Name = "chkRunTime"
        Me.chkRunTime.Size = New System.Drawing.Size(176, 24)
        Me.chkRunTime.TabIndex = 3
        Me.chkRunTime.Tag = "StartTime"
        Me.chkRunTime.Text = "Execution Time"
        '
        'chkNextRun
        '
        Me.chkNextRun.Location = New System.Drawing.Point(8, 72)
        Me.chkNextRun.Name = "chkNextRun"
        Me.chkNextRun.Size = New System.Drawing.Size(176, 24)
        Me.chkNextRun.TabIndex = 2
        Me.chkNextRun.Tag = "NextRun"
        Me.chkNextRun.Text = "Next Run"
        '
        'chkFrequency
        '
        Me.chkFrequency.Location = New System.Drawing.Point(8, 48)
        Me.chkFrequency.Name = "chkFrequency"
        Me.chkFrequency.Size = New System.Drawing.Size(176, 24)
        Me.chkFrequency.TabIndex = 1
        Me.chkFrequency.Tag = "Frequency"
        Me.chkFrequency.Text = "Frequency"
        '
        'chkDescription
        '
        Me.chkDescription.Location = New System.Drawing.Point(8, 24)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.Size = New System.Drawing.Size(176, 24)
        Me.chkDescription.TabIndex = 0
        Me.chkDescription.Tag = "Description"
        Me.chkDescription.Text = "Schedule Description"
        '
        'chkLastRun
        '
        Me.chkLastRun.Location = New System.Drawing.Point(8, 168)
        Me.chkLastRun.Name = "chkLastRun"
        Me.chkLastRun.Size = New System.Drawing.Size(176, 24)
        Me.chkLastRun.TabIndex = 5
        Me.chkLastRun.Tag = "EntryDate"
        Me.chkLastRun.Text = "Last Run"
        '
        'chkLastResult
        '
        Me.chkLastResult.Location = New System.Drawing.Point(208, 168)
        Me.chkLastResult.Name = "chkLastResult"
        Me.chkLastResult.Size = New System.Drawing.Size(160, 24)
        Me.chkLastResult.TabIndex = 11
        Me.chkLastResult.Tag = "Success"
        Me.chkLastResult.Text = "Last Result"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(224, 216)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(309, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Close"
        '
        'frmViewOptons
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(394, 248)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmViewOptons"
        Me.Text = "View Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
