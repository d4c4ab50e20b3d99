Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSystemMonitor))
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem5 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem3 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem4 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem6 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem9 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem10 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem11 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarGroup2 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem2 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem8 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NavBarItem7 = New DevExpress.XtraNavBar.NavBarItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpSingle = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtKeepSingle = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkSingleFilter = New System.Windows.Forms.CheckBox()
        Me.cmdSingleClear = New System.Windows.Forms.Button()
        Me.cmdSingleRefresh = New System.Windows.Forms.Button()
        Me.grpSingleSort = New System.Windows.Forms.GroupBox()
        Me.optSingleAsc = New System.Windows.Forms.RadioButton()
        Me.optSingleDesc = New System.Windows.Forms.RadioButton()
        Me.tvSingle = New System.Windows.Forms.TreeView()
        Me.imgSingle = New System.Windows.Forms.ImageList(Me.components)
        Me.grpPackage = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtKeepPack = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chkPackageFilter = New System.Windows.Forms.CheckBox()
        Me.cmdPackClear = New System.Windows.Forms.Button()
        Me.cmdPackRefresh = New System.Windows.Forms.Button()
        Me.grpPackageSort = New System.Windows.Forms.GroupBox()
        Me.optPackageAsc = New System.Windows.Forms.RadioButton()
        Me.optPackageDesc = New System.Windows.Forms.RadioButton()
        Me.tvPackage = New System.Windows.Forms.TreeView()
        Me.imgPackage = New System.Windows.Forms.ImageList(Me.components)
        Me.grpLog = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtKeepLogs = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.optLogAsc = New System.Windows.Forms.RadioButton()
        Me.optLogDesc = New System.Windows.Forms.RadioButton()
        Me.cmdClearLog = New System.Windows.Forms.Button()
        Me.lsvLog = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.grpQue = New System.Windows.Forms.GroupBox()
        Me.chkOneEmailPerSchedule = New System.Windows.Forms.CheckBox()
        Me.cmdSendNow = New System.Windows.Forms.Button()
        Me.cmdRemoveAll = New System.Windows.Forms.Button()
        Me.cmdRemoveOne = New System.Windows.Forms.Button()
        Me.lsvEmailQueue = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
        Me.grpTaskManager = New System.Windows.Forms.GroupBox()
        Me.cmbFilter = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lsvTaskManager = New System.Windows.Forms.ListView()
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader()
        Me.mnuTaskMan = New System.Windows.Forms.ContextMenu()
        Me.mnuRemove = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuExecute = New System.Windows.Forms.MenuItem()
        Me.grpErrorLog = New System.Windows.Forms.GroupBox()
        Me.cmdErrorLog = New System.Windows.Forms.Button()
        Me.txtErrorLog = New System.Windows.Forms.TextBox()
        Me.grpEventHistory = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkEventFilter = New System.Windows.Forms.CheckBox()
        Me.cmdEventclear = New System.Windows.Forms.Button()
        Me.cmdEventRefresh = New System.Windows.Forms.Button()
        Me.grpSort = New System.Windows.Forms.GroupBox()
        Me.optAsc = New System.Windows.Forms.RadioButton()
        Me.optDesc = New System.Windows.Forms.RadioButton()
        Me.tvHistory = New System.Windows.Forms.TreeView()
        Me.imgHistory = New System.Windows.Forms.ImageList(Me.components)
        Me.grpAutoHistory = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtKeepAuto = New System.Windows.Forms.NumericUpDown()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.chkAutoFilter = New System.Windows.Forms.CheckBox()
        Me.cmdAutoClear = New System.Windows.Forms.Button()
        Me.cmdAutoRefresh = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optAutoAsc = New System.Windows.Forms.RadioButton()
        Me.optAutoDesc = New System.Windows.Forms.RadioButton()
        Me.tvAutoHistory = New System.Windows.Forms.TreeView()
        Me.imgAuto = New System.Windows.Forms.ImageList(Me.components)
        Me.grpDefer = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optDeferAsc = New System.Windows.Forms.RadioButton()
        Me.optDeferDesc = New System.Windows.Forms.RadioButton()
        Me.lsvDefer = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader()
        Me.mnuDefer = New System.Windows.Forms.ContextMenu()
        Me.mnuDeferDeliver = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuDeferRemove = New System.Windows.Forms.MenuItem()
        Me.grpBackup = New System.Windows.Forms.GroupBox()
        Me.chkBackups = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtKeep = New System.Windows.Forms.NumericUpDown()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtBackup = New System.Windows.Forms.DateTimePicker()
        Me.optDaily = New System.Windows.Forms.RadioButton()
        Me.optWeekly = New System.Windows.Forms.RadioButton()
        Me.optMonthly = New System.Windows.Forms.RadioButton()
        Me.optYearly = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmdSaveBackup = New System.Windows.Forms.Button()
        Me.tmScheduleMon = New System.Timers.Timer()
        Me.grpRefreshSchedule = New System.Windows.Forms.GroupBox()
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.tvObjects = New System.Windows.Forms.TreeView()
        Me.imgFolders = New System.Windows.Forms.ImageList(Me.components)
        Me.lsvSchedules = New System.Windows.Forms.ListView()
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader()
        Me.mnuRefresh = New System.Windows.Forms.ContextMenu()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.cmdAddSchedule = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtzRpt = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.dtRunTime = New System.Windows.Forms.DateTimePicker()
        Me.optrDaily = New System.Windows.Forms.RadioButton()
        Me.optrWeekly = New System.Windows.Forms.RadioButton()
        Me.optrMonthly = New System.Windows.Forms.RadioButton()
        Me.optrYearly = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tmEmailQueue = New System.Timers.Timer()
        Me.cmnuSingleClear = New System.Windows.Forms.ContextMenu()
        Me.mnuSingleClearAll = New System.Windows.Forms.MenuItem()
        Me.mnuSingleClearSel = New System.Windows.Forms.MenuItem()
        Me.cmnuPackageClear = New System.Windows.Forms.ContextMenu()
        Me.mnuPackageClear = New System.Windows.Forms.MenuItem()
        Me.mnuPackageClearSel = New System.Windows.Forms.MenuItem()
        Me.cmnuAutoClear = New System.Windows.Forms.ContextMenu()
        Me.mnuAutoClear = New System.Windows.Forms.MenuItem()
        Me.mnuAutoClearSel = New System.Windows.Forms.MenuItem()
        Me.imgTasks = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSingle.SuspendLayout()
        CType(Me.txtKeepSingle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.grpSingleSort.SuspendLayout()
        Me.grpPackage.SuspendLayout()
        CType(Me.txtKeepPack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.grpPackageSort.SuspendLayout()
        Me.grpLog.SuspendLayout()
        CType(Me.txtKeepLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.grpQue.SuspendLayout()
        Me.grpTaskManager.SuspendLayout()
        Me.grpErrorLog.SuspendLayout()
        Me.grpEventHistory.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpSort.SuspendLayout()
        Me.grpAutoHistory.SuspendLayout()
        CType(Me.txtKeepAuto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpDefer.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpBackup.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.txtKeep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmScheduleMon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRefreshSchedule.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.txtzRpt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmEmailQueue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.AllowDrop = True
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup2, Me.NavBarGroup1})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NavBarItem1, Me.NavBarItem2, Me.NavBarItem3, Me.NavBarItem4, Me.NavBarItem5, Me.NavBarItem6, Me.NavBarItem7, Me.NavBarItem8, Me.NavBarItem9, Me.NavBarItem10, Me.NavBarItem11})
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.Size = New System.Drawing.Size(140, 553)
        Me.NavBarControl1.Styles.AddReplace("GroupHeader", New DevExpress.Utils.ViewStyleEx("GroupHeader", "NavBarControl", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.NavBarControl1.Styles.AddReplace("Item", New DevExpress.Utils.ViewStyleEx("Item", "NavBarControl", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", True, True, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.NavBarControl1.TabIndex = 0
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.XP2ViewInfoRegistrator()
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "CRD System"
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem5), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem3), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem4), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem6), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem9), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem10), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem11)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'NavBarItem5
        '
        Me.NavBarItem5.Caption = "Schedule Manager"
        Me.NavBarItem5.LargeImage = CType(resources.GetObject("NavBarItem5.LargeImage"), System.Drawing.Image)
        Me.NavBarItem5.Name = "NavBarItem5"
        '
        'NavBarItem3
        '
        Me.NavBarItem3.Caption = "Email Log"
        Me.NavBarItem3.LargeImage = CType(resources.GetObject("NavBarItem3.LargeImage"), System.Drawing.Image)
        Me.NavBarItem3.Name = "NavBarItem3"
        '
        'NavBarItem4
        '
        Me.NavBarItem4.Caption = "Email Queue"
        Me.NavBarItem4.LargeImage = CType(resources.GetObject("NavBarItem4.LargeImage"), System.Drawing.Image)
        Me.NavBarItem4.Name = "NavBarItem4"
        '
        'NavBarItem6
        '
        Me.NavBarItem6.Caption = "Error Log"
        Me.NavBarItem6.LargeImage = CType(resources.GetObject("NavBarItem6.LargeImage"), System.Drawing.Image)
        Me.NavBarItem6.Name = "NavBarItem6"
        '
        'NavBarItem9
        '
        Me.NavBarItem9.Caption = "Deferred Delivery"
        Me.NavBarItem9.LargeImage = CType(resources.GetObject("NavBarItem9.LargeImage"), System.Drawing.Image)
        Me.NavBarItem9.Name = "NavBarItem9"
        '
        'NavBarItem10
        '
        Me.NavBarItem10.Caption = "System Backup Schedule"
        Me.NavBarItem10.LargeImage = CType(resources.GetObject("NavBarItem10.LargeImage"), System.Drawing.Image)
        Me.NavBarItem10.Name = "NavBarItem10"
        '
        'NavBarItem11
        '
        Me.NavBarItem11.Caption = "Refresh Schedule"
        Me.NavBarItem11.LargeImage = CType(resources.GetObject("NavBarItem11.LargeImage"), System.Drawing.Image)
        Me.NavBarItem11.Name = "NavBarItem11"
        '
        'NavBarGroup2
        '
        Me.NavBarGroup2.Caption = "Schedule History"
        Me.NavBarGroup2.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem1), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem2), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem8), New DevExpress.XtraNavBar.NavBarItemLink(Me.NavBarItem7)})
        Me.NavBarGroup2.Name = "NavBarGroup2"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Caption = "Single Schedules"
        Me.NavBarItem1.LargeImage = CType(resources.GetObject("NavBarItem1.LargeImage"), System.Drawing.Image)
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'NavBarItem2
        '
        Me.NavBarItem2.Caption = "Packages"
        Me.NavBarItem2.LargeImage = CType(resources.GetObject("NavBarItem2.LargeImage"), System.Drawing.Image)
        Me.NavBarItem2.Name = "NavBarItem2"
        '
        'NavBarItem8
        '
        Me.NavBarItem8.Caption = "Event-Based"
        Me.NavBarItem8.LargeImage = CType(resources.GetObject("NavBarItem8.LargeImage"), System.Drawing.Image)
        Me.NavBarItem8.Name = "NavBarItem8"
        '
        'NavBarItem7
        '
        Me.NavBarItem7.Caption = "Automation"
        Me.NavBarItem7.LargeImage = CType(resources.GetObject("NavBarItem7.LargeImage"), System.Drawing.Image)
        Me.NavBarItem7.Name = "NavBarItem7"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(147, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(152, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(638, 32)
        Me.Label1.TabIndex = 14
        '
        'grpSingle
        '
        Me.grpSingle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSingle.Controls.Add(Me.Label14)
        Me.grpSingle.Controls.Add(Me.txtKeepSingle)
        Me.grpSingle.Controls.Add(Me.Label13)
        Me.grpSingle.Controls.Add(Me.GroupBox8)
        Me.grpSingle.Controls.Add(Me.cmdSingleClear)
        Me.grpSingle.Controls.Add(Me.cmdSingleRefresh)
        Me.grpSingle.Controls.Add(Me.grpSingleSort)
        Me.grpSingle.Controls.Add(Me.tvSingle)
        Me.grpSingle.Location = New System.Drawing.Point(152, 48)
        Me.grpSingle.Name = "grpSingle"
        Me.grpSingle.Size = New System.Drawing.Size(638, 502)
        Me.grpSingle.TabIndex = 15
        Me.grpSingle.TabStop = False
        Me.grpSingle.Tag = "resize"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(184, 474)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "days"
        '
        'txtKeepSingle
        '
        Me.txtKeepSingle.Location = New System.Drawing.Point(120, 472)
        Me.txtKeepSingle.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtKeepSingle.Name = "txtKeepSingle"
        Me.txtKeepSingle.Size = New System.Drawing.Size(56, 21)
        Me.txtKeepSingle.TabIndex = 12
        Me.txtKeepSingle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 474)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Keep history for"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkSingleFilter)
        Me.GroupBox8.Location = New System.Drawing.Point(288, 8)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox8.TabIndex = 10
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Filter"
        '
        'chkSingleFilter
        '
        Me.chkSingleFilter.Location = New System.Drawing.Point(8, 16)
        Me.chkSingleFilter.Name = "chkSingleFilter"
        Me.chkSingleFilter.Size = New System.Drawing.Size(256, 24)
        Me.chkSingleFilter.TabIndex = 0
        Me.chkSingleFilter.Text = "Do not show disabled schedules"
        '
        'cmdSingleClear
        '
        Me.cmdSingleClear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSingleClear.Image = CType(resources.GetObject("cmdSingleClear.Image"), System.Drawing.Image)
        Me.cmdSingleClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSingleClear.Location = New System.Drawing.Point(464, 472)
        Me.cmdSingleClear.Name = "cmdSingleClear"
        Me.cmdSingleClear.TabIndex = 9
        Me.cmdSingleClear.Text = "Clear"
        Me.cmdSingleClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSingleRefresh
        '
        Me.cmdSingleRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSingleRefresh.Image = CType(resources.GetObject("cmdSingleRefresh.Image"), System.Drawing.Image)
        Me.cmdSingleRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSingleRefresh.Location = New System.Drawing.Point(544, 472)
        Me.cmdSingleRefresh.Name = "cmdSingleRefresh"
        Me.cmdSingleRefresh.TabIndex = 8
        Me.cmdSingleRefresh.Text = "Refresh"
        Me.cmdSingleRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpSingleSort
        '
        Me.grpSingleSort.Controls.Add(Me.optSingleAsc)
        Me.grpSingleSort.Controls.Add(Me.optSingleDesc)
        Me.grpSingleSort.Location = New System.Drawing.Point(8, 8)
        Me.grpSingleSort.Name = "grpSingleSort"
        Me.grpSingleSort.Size = New System.Drawing.Size(272, 48)
        Me.grpSingleSort.TabIndex = 2
        Me.grpSingleSort.TabStop = False
        Me.grpSingleSort.Text = "Sort"
        '
        'optSingleAsc
        '
        Me.optSingleAsc.Checked = True
        Me.optSingleAsc.Location = New System.Drawing.Point(16, 16)
        Me.optSingleAsc.Name = "optSingleAsc"
        Me.optSingleAsc.Size = New System.Drawing.Size(120, 24)
        Me.optSingleAsc.TabIndex = 1
        Me.optSingleAsc.TabStop = True
        Me.optSingleAsc.Tag = "ASC"
        Me.optSingleAsc.Text = "Ascending Order"
        '
        'optSingleDesc
        '
        Me.optSingleDesc.Location = New System.Drawing.Point(144, 16)
        Me.optSingleDesc.Name = "optSingleDesc"
        Me.optSingleDesc.Size = New System.Drawing.Size(120, 24)
        Me.optSingleDesc.TabIndex = 0
        Me.optSingleDesc.Tag = "DESC"
        Me.optSingleDesc.Text = "Descending Order"
        '
        'tvSingle
        '
        Me.tvSingle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvSingle.HideSelection = False
        Me.tvSingle.ImageList = Me.imgSingle
        Me.tvSingle.Location = New System.Drawing.Point(8, 72)
        Me.tvSingle.Name = "tvSingle"
        Me.tvSingle.Size = New System.Drawing.Size(622, 392)
        Me.tvSingle.TabIndex = 0
        '
        'imgSingle
        '
        Me.imgSingle.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgSingle.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgSingle.ImageStream = CType(resources.GetObject("imgSingle.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgSingle.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpPackage
        '
        Me.grpPackage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPackage.Controls.Add(Me.Label15)
        Me.grpPackage.Controls.Add(Me.txtKeepPack)
        Me.grpPackage.Controls.Add(Me.Label16)
        Me.grpPackage.Controls.Add(Me.GroupBox9)
        Me.grpPackage.Controls.Add(Me.cmdPackClear)
        Me.grpPackage.Controls.Add(Me.cmdPackRefresh)
        Me.grpPackage.Controls.Add(Me.grpPackageSort)
        Me.grpPackage.Controls.Add(Me.tvPackage)
        Me.grpPackage.Location = New System.Drawing.Point(152, 48)
        Me.grpPackage.Name = "grpPackage"
        Me.grpPackage.Size = New System.Drawing.Size(640, 504)
        Me.grpPackage.TabIndex = 16
        Me.grpPackage.TabStop = False
        Me.grpPackage.Tag = "resize"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(184, 474)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "days"
        '
        'txtKeepPack
        '
        Me.txtKeepPack.Location = New System.Drawing.Point(120, 472)
        Me.txtKeepPack.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtKeepPack.Name = "txtKeepPack"
        Me.txtKeepPack.Size = New System.Drawing.Size(56, 21)
        Me.txtKeepPack.TabIndex = 15
        Me.txtKeepPack.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 474)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 16)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Keep history for"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkPackageFilter)
        Me.GroupBox9.Location = New System.Drawing.Point(288, 8)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox9.TabIndex = 11
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Filter"
        '
        'chkPackageFilter
        '
        Me.chkPackageFilter.Location = New System.Drawing.Point(8, 16)
        Me.chkPackageFilter.Name = "chkPackageFilter"
        Me.chkPackageFilter.Size = New System.Drawing.Size(256, 24)
        Me.chkPackageFilter.TabIndex = 0
        Me.chkPackageFilter.Text = "Do not show disabled schedules"
        '
        'cmdPackClear
        '
        Me.cmdPackClear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPackClear.Image = CType(resources.GetObject("cmdPackClear.Image"), System.Drawing.Image)
        Me.cmdPackClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPackClear.Location = New System.Drawing.Point(472, 472)
        Me.cmdPackClear.Name = "cmdPackClear"
        Me.cmdPackClear.TabIndex = 7
        Me.cmdPackClear.Text = "Clear"
        Me.cmdPackClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdPackRefresh
        '
        Me.cmdPackRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPackRefresh.Image = CType(resources.GetObject("cmdPackRefresh.Image"), System.Drawing.Image)
        Me.cmdPackRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPackRefresh.Location = New System.Drawing.Point(552, 472)
        Me.cmdPackRefresh.Name = "cmdPackRefresh"
        Me.cmdPackRefresh.TabIndex = 6
        Me.cmdPackRefresh.Text = "Refresh"
        Me.cmdPackRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpPackageSort
        '
        Me.grpPackageSort.Controls.Add(Me.optPackageAsc)
        Me.grpPackageSort.Controls.Add(Me.optPackageDesc)
        Me.grpPackageSort.Location = New System.Drawing.Point(8, 8)
        Me.grpPackageSort.Name = "grpPackageSort"
        Me.grpPackageSort.Size = New System.Drawing.Size(272, 48)
        Me.grpPackageSort.TabIndex = 1
        Me.grpPackageSort.TabStop = False
        Me.grpPackageSort.Text = "Sort"
        '
        'optPackageAsc
        '
        Me.optPackageAsc.Checked = True
        Me.optPackageAsc.Location = New System.Drawing.Point(16, 16)
        Me.optPackageAsc.Name = "optPackageAsc"
        Me.optPackageAsc.Size = New System.Drawing.Size(120, 24)
        Me.optPackageAsc.TabIndex = 1
        Me.optPackageAsc.TabStop = True
        Me.optPackageAsc.Tag = "ASC"
        Me.optPackageAsc.Text = "Ascending Order"
        '
        'optPackageDesc
        '
        Me.optPackageDesc.Location = New System.Drawing.Point(144, 16)
        Me.optPackageDesc.Name = "optPackageDesc"
        Me.optPackageDesc.Size = New System.Drawing.Size(120, 24)
        Me.optPackageDesc.TabIndex = 0
        Me.optPackageDesc.Tag = "DESC"
        Me.optPackageDesc.Text = "Descending Order"
        '
        'tvPackage
        '
        Me.tvPackage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvPackage.HideSelection = False
        Me.tvPackage.ImageList = Me.imgPackage
        Me.tvPackage.Location = New System.Drawing.Point(8, 75)
        Me.tvPackage.Name = "tvPackage"
        Me.tvPackage.Size = New System.Drawing.Size(624, 389)
        Me.tvPackage.TabIndex = 0
        '
        'imgPackage
        '
        Me.imgPackage.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgPackage.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgPackage.ImageStream = CType(resources.GetObject("imgPackage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPackage.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpLog
        '
        Me.grpLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLog.Controls.Add(Me.Label19)
        Me.grpLog.Controls.Add(Me.txtKeepLogs)
        Me.grpLog.Controls.Add(Me.Label20)
        Me.grpLog.Controls.Add(Me.GroupBox6)
        Me.grpLog.Controls.Add(Me.cmdClearLog)
        Me.grpLog.Controls.Add(Me.lsvLog)
        Me.grpLog.Location = New System.Drawing.Point(152, 48)
        Me.grpLog.Name = "grpLog"
        Me.grpLog.Size = New System.Drawing.Size(638, 502)
        Me.grpLog.TabIndex = 17
        Me.grpLog.TabStop = False
        Me.grpLog.Tag = "resize"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(184, 474)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 16)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "days"
        '
        'txtKeepLogs
        '
        Me.txtKeepLogs.Location = New System.Drawing.Point(120, 472)
        Me.txtKeepLogs.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtKeepLogs.Name = "txtKeepLogs"
        Me.txtKeepLogs.Size = New System.Drawing.Size(56, 21)
        Me.txtKeepLogs.TabIndex = 18
        Me.txtKeepLogs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 474)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 16)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Keep history for"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.optLogAsc)
        Me.GroupBox6.Controls.Add(Me.optLogDesc)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Sort"
        '
        'optLogAsc
        '
        Me.optLogAsc.Checked = True
        Me.optLogAsc.Location = New System.Drawing.Point(16, 16)
        Me.optLogAsc.Name = "optLogAsc"
        Me.optLogAsc.Size = New System.Drawing.Size(120, 24)
        Me.optLogAsc.TabIndex = 1
        Me.optLogAsc.TabStop = True
        Me.optLogAsc.Tag = "ASC"
        Me.optLogAsc.Text = "Ascending Order"
        '
        'optLogDesc
        '
        Me.optLogDesc.Location = New System.Drawing.Point(144, 16)
        Me.optLogDesc.Name = "optLogDesc"
        Me.optLogDesc.Size = New System.Drawing.Size(120, 24)
        Me.optLogDesc.TabIndex = 0
        Me.optLogDesc.Tag = "DESC"
        Me.optLogDesc.Text = "Descending Order"
        '
        'cmdClearLog
        '
        Me.cmdClearLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClearLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClearLog.Location = New System.Drawing.Point(558, 473)
        Me.cmdClearLog.Name = "cmdClearLog"
        Me.cmdClearLog.Size = New System.Drawing.Size(75, 22)
        Me.cmdClearLog.TabIndex = 1
        Me.cmdClearLog.Text = "Clear Log"
        '
        'lsvLog
        '
        Me.lsvLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lsvLog.FullRowSelect = True
        Me.lsvLog.Location = New System.Drawing.Point(8, 75)
        Me.lsvLog.Name = "lsvLog"
        Me.lsvLog.Size = New System.Drawing.Size(622, 389)
        Me.lsvLog.TabIndex = 0
        Me.lsvLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Schedule Name"
        Me.ColumnHeader1.Width = 99
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Sent To"
        Me.ColumnHeader2.Width = 85
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Subject"
        Me.ColumnHeader3.Width = 172
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Date Sent"
        Me.ColumnHeader4.Width = 110
        '
        'grpQue
        '
        Me.grpQue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpQue.Controls.Add(Me.chkOneEmailPerSchedule)
        Me.grpQue.Controls.Add(Me.cmdSendNow)
        Me.grpQue.Controls.Add(Me.cmdRemoveAll)
        Me.grpQue.Controls.Add(Me.cmdRemoveOne)
        Me.grpQue.Controls.Add(Me.lsvEmailQueue)
        Me.grpQue.Location = New System.Drawing.Point(152, 48)
        Me.grpQue.Name = "grpQue"
        Me.grpQue.Size = New System.Drawing.Size(638, 502)
        Me.grpQue.TabIndex = 18
        Me.grpQue.TabStop = False
        Me.grpQue.Tag = "resize"
        '
        'chkOneEmailPerSchedule
        '
        Me.chkOneEmailPerSchedule.Location = New System.Drawing.Point(8, 16)
        Me.chkOneEmailPerSchedule.Name = "chkOneEmailPerSchedule"
        Me.chkOneEmailPerSchedule.Size = New System.Drawing.Size(600, 24)
        Me.chkOneEmailPerSchedule.TabIndex = 5
        Me.chkOneEmailPerSchedule.Text = "Only send one email alert per email failure"
        '
        'cmdSendNow
        '
        Me.cmdSendNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSendNow.Location = New System.Drawing.Point(288, 472)
        Me.cmdSendNow.Name = "cmdSendNow"
        Me.cmdSendNow.Size = New System.Drawing.Size(104, 23)
        Me.cmdSendNow.TabIndex = 4
        Me.cmdSendNow.Text = "Send Now"
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveAll.Location = New System.Drawing.Point(526, 472)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(104, 23)
        Me.cmdRemoveAll.TabIndex = 3
        Me.cmdRemoveAll.Text = "Remove All"
        '
        'cmdRemoveOne
        '
        Me.cmdRemoveOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveOne.Location = New System.Drawing.Point(408, 472)
        Me.cmdRemoveOne.Name = "cmdRemoveOne"
        Me.cmdRemoveOne.Size = New System.Drawing.Size(104, 23)
        Me.cmdRemoveOne.TabIndex = 2
        Me.cmdRemoveOne.Text = "Remove Selected"
        '
        'lsvEmailQueue
        '
        Me.lsvEmailQueue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvEmailQueue.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader5, Me.ColumnHeader8, Me.ColumnHeader6, Me.ColumnHeader10, Me.ColumnHeader9})
        Me.lsvEmailQueue.Location = New System.Drawing.Point(8, 48)
        Me.lsvEmailQueue.Name = "lsvEmailQueue"
        Me.lsvEmailQueue.Size = New System.Drawing.Size(622, 416)
        Me.lsvEmailQueue.TabIndex = 1
        Me.lsvEmailQueue.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Schedule Name"
        Me.ColumnHeader7.Width = 98
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Addresses"
        Me.ColumnHeader5.Width = 86
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "CC"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Subject"
        Me.ColumnHeader6.Width = 86
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Last Attempt"
        Me.ColumnHeader10.Width = 91
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Last Result"
        Me.ColumnHeader9.Width = 105
        '
        'grpTaskManager
        '
        Me.grpTaskManager.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTaskManager.Controls.Add(Me.cmbFilter)
        Me.grpTaskManager.Controls.Add(Me.Label2)
        Me.grpTaskManager.Controls.Add(Me.lsvTaskManager)
        Me.grpTaskManager.Location = New System.Drawing.Point(152, 48)
        Me.grpTaskManager.Name = "grpTaskManager"
        Me.grpTaskManager.Size = New System.Drawing.Size(638, 502)
        Me.grpTaskManager.TabIndex = 19
        Me.grpTaskManager.TabStop = False
        Me.grpTaskManager.Tag = "resize"
        '
        'cmbFilter
        '
        Me.cmbFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilter.Items.AddRange(New Object() {"None", "Being Processed", "DueToday - All", "Due Today - Next 5 Minutes", "Due Today - Next 30 Minutes", "Due Today - Next 60 Minutes"})
        Me.cmbFilter.Location = New System.Drawing.Point(8, 40)
        Me.cmbFilter.Name = "cmbFilter"
        Me.cmbFilter.Size = New System.Drawing.Size(256, 21)
        Me.cmbFilter.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Filter"
        '
        'lsvTaskManager
        '
        Me.lsvTaskManager.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvTaskManager.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20})
        Me.lsvTaskManager.ContextMenu = Me.mnuTaskMan
        Me.lsvTaskManager.FullRowSelect = True
        Me.lsvTaskManager.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvTaskManager.LargeImageList = Me.imgTasks
        Me.lsvTaskManager.Location = New System.Drawing.Point(8, 92)
        Me.lsvTaskManager.MultiSelect = False
        Me.lsvTaskManager.Name = "lsvTaskManager"
        Me.lsvTaskManager.Size = New System.Drawing.Size(622, 396)
        Me.lsvTaskManager.SmallImageList = Me.imgTasks
        Me.lsvTaskManager.TabIndex = 1
        Me.lsvTaskManager.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Schedule Name"
        Me.ColumnHeader17.Width = 120
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Due Time"
        Me.ColumnHeader18.Width = 132
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "PC Name"
        Me.ColumnHeader19.Width = 139
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Status"
        Me.ColumnHeader20.Width = 147
        '
        'mnuTaskMan
        '
        Me.mnuTaskMan.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRemove, Me.MenuItem3, Me.mnuExecute})
        '
        'mnuRemove
        '
        Me.mnuRemove.Index = 0
        Me.mnuRemove.Text = "Remove From Queue"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuExecute
        '
        Me.mnuExecute.Index = 2
        Me.mnuExecute.Text = "Execute Schedule"
        '
        'grpErrorLog
        '
        Me.grpErrorLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpErrorLog.Controls.Add(Me.cmdErrorLog)
        Me.grpErrorLog.Controls.Add(Me.txtErrorLog)
        Me.grpErrorLog.Location = New System.Drawing.Point(152, 48)
        Me.grpErrorLog.Name = "grpErrorLog"
        Me.grpErrorLog.Size = New System.Drawing.Size(638, 502)
        Me.grpErrorLog.TabIndex = 20
        Me.grpErrorLog.TabStop = False
        Me.grpErrorLog.Tag = "resize"
        '
        'cmdErrorLog
        '
        Me.cmdErrorLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdErrorLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdErrorLog.Location = New System.Drawing.Point(560, 472)
        Me.cmdErrorLog.Name = "cmdErrorLog"
        Me.cmdErrorLog.Size = New System.Drawing.Size(75, 22)
        Me.cmdErrorLog.TabIndex = 2
        Me.cmdErrorLog.Text = "Clear Log"
        '
        'txtErrorLog
        '
        Me.txtErrorLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtErrorLog.BackColor = System.Drawing.Color.White
        Me.txtErrorLog.ForeColor = System.Drawing.Color.Blue
        Me.txtErrorLog.Location = New System.Drawing.Point(8, 20)
        Me.txtErrorLog.Multiline = True
        Me.txtErrorLog.Name = "txtErrorLog"
        Me.txtErrorLog.ReadOnly = True
        Me.txtErrorLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrorLog.Size = New System.Drawing.Size(624, 444)
        Me.txtErrorLog.TabIndex = 0
        Me.txtErrorLog.Text = ""
        '
        'grpEventHistory
        '
        Me.grpEventHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpEventHistory.Controls.Add(Me.GroupBox7)
        Me.grpEventHistory.Controls.Add(Me.cmdEventclear)
        Me.grpEventHistory.Controls.Add(Me.cmdEventRefresh)
        Me.grpEventHistory.Controls.Add(Me.grpSort)
        Me.grpEventHistory.Controls.Add(Me.tvHistory)
        Me.grpEventHistory.Location = New System.Drawing.Point(152, 48)
        Me.grpEventHistory.Name = "grpEventHistory"
        Me.grpEventHistory.Size = New System.Drawing.Size(640, 504)
        Me.grpEventHistory.TabIndex = 22
        Me.grpEventHistory.TabStop = False
        Me.grpEventHistory.Tag = "resize"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkEventFilter)
        Me.GroupBox7.Location = New System.Drawing.Point(288, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Filter"
        '
        'chkEventFilter
        '
        Me.chkEventFilter.Location = New System.Drawing.Point(8, 16)
        Me.chkEventFilter.Name = "chkEventFilter"
        Me.chkEventFilter.Size = New System.Drawing.Size(256, 24)
        Me.chkEventFilter.TabIndex = 0
        Me.chkEventFilter.Text = "Do not show disabled schedules"
        '
        'cmdEventclear
        '
        Me.cmdEventclear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEventclear.Image = CType(resources.GetObject("cmdEventclear.Image"), System.Drawing.Image)
        Me.cmdEventclear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEventclear.Location = New System.Drawing.Point(472, 472)
        Me.cmdEventclear.Name = "cmdEventclear"
        Me.cmdEventclear.TabIndex = 5
        Me.cmdEventclear.Text = "Clear"
        Me.cmdEventclear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdEventRefresh
        '
        Me.cmdEventRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEventRefresh.Image = CType(resources.GetObject("cmdEventRefresh.Image"), System.Drawing.Image)
        Me.cmdEventRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEventRefresh.Location = New System.Drawing.Point(552, 472)
        Me.cmdEventRefresh.Name = "cmdEventRefresh"
        Me.cmdEventRefresh.TabIndex = 4
        Me.cmdEventRefresh.Text = "Refresh"
        Me.cmdEventRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpSort
        '
        Me.grpSort.Controls.Add(Me.optAsc)
        Me.grpSort.Controls.Add(Me.optDesc)
        Me.grpSort.Location = New System.Drawing.Point(8, 8)
        Me.grpSort.Name = "grpSort"
        Me.grpSort.Size = New System.Drawing.Size(272, 48)
        Me.grpSort.TabIndex = 3
        Me.grpSort.TabStop = False
        Me.grpSort.Text = "Sort"
        '
        'optAsc
        '
        Me.optAsc.Checked = True
        Me.optAsc.Location = New System.Drawing.Point(16, 16)
        Me.optAsc.Name = "optAsc"
        Me.optAsc.Size = New System.Drawing.Size(120, 24)
        Me.optAsc.TabIndex = 1
        Me.optAsc.TabStop = True
        Me.optAsc.Tag = "ASC"
        Me.optAsc.Text = "Ascending Order"
        '
        'optDesc
        '
        Me.optDesc.Location = New System.Drawing.Point(144, 16)
        Me.optDesc.Name = "optDesc"
        Me.optDesc.Size = New System.Drawing.Size(120, 24)
        Me.optDesc.TabIndex = 0
        Me.optDesc.Tag = "DESC"
        Me.optDesc.Text = "Descending Order"
        '
        'tvHistory
        '
        Me.tvHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvHistory.ImageList = Me.imgHistory
        Me.tvHistory.Location = New System.Drawing.Point(8, 67)
        Me.tvHistory.Name = "tvHistory"
        Me.tvHistory.Size = New System.Drawing.Size(624, 397)
        Me.tvHistory.TabIndex = 0
        '
        'imgHistory
        '
        Me.imgHistory.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.imgHistory.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgHistory.ImageStream = CType(resources.GetObject("imgHistory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgHistory.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpAutoHistory
        '
        Me.grpAutoHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAutoHistory.Controls.Add(Me.Label17)
        Me.grpAutoHistory.Controls.Add(Me.txtKeepAuto)
        Me.grpAutoHistory.Controls.Add(Me.Label18)
        Me.grpAutoHistory.Controls.Add(Me.GroupBox10)
        Me.grpAutoHistory.Controls.Add(Me.cmdAutoClear)
        Me.grpAutoHistory.Controls.Add(Me.cmdAutoRefresh)
        Me.grpAutoHistory.Controls.Add(Me.GroupBox1)
        Me.grpAutoHistory.Controls.Add(Me.tvAutoHistory)
        Me.grpAutoHistory.Location = New System.Drawing.Point(152, 48)
        Me.grpAutoHistory.Name = "grpAutoHistory"
        Me.grpAutoHistory.Size = New System.Drawing.Size(640, 504)
        Me.grpAutoHistory.TabIndex = 23
        Me.grpAutoHistory.TabStop = False
        Me.grpAutoHistory.Tag = "resize"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(184, 474)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(40, 16)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "days"
        '
        'txtKeepAuto
        '
        Me.txtKeepAuto.Location = New System.Drawing.Point(120, 472)
        Me.txtKeepAuto.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.txtKeepAuto.Name = "txtKeepAuto"
        Me.txtKeepAuto.Size = New System.Drawing.Size(56, 21)
        Me.txtKeepAuto.TabIndex = 18
        Me.txtKeepAuto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 474)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(100, 16)
        Me.Label18.TabIndex = 17
        Me.Label18.Text = "Keep history for"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.chkAutoFilter)
        Me.GroupBox10.Location = New System.Drawing.Point(288, 8)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox10.TabIndex = 12
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Filter"
        '
        'chkAutoFilter
        '
        Me.chkAutoFilter.Location = New System.Drawing.Point(8, 16)
        Me.chkAutoFilter.Name = "chkAutoFilter"
        Me.chkAutoFilter.Size = New System.Drawing.Size(256, 24)
        Me.chkAutoFilter.TabIndex = 0
        Me.chkAutoFilter.Text = "Do not show disabled schedules"
        '
        'cmdAutoClear
        '
        Me.cmdAutoClear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAutoClear.Image = CType(resources.GetObject("cmdAutoClear.Image"), System.Drawing.Image)
        Me.cmdAutoClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAutoClear.Location = New System.Drawing.Point(472, 472)
        Me.cmdAutoClear.Name = "cmdAutoClear"
        Me.cmdAutoClear.TabIndex = 11
        Me.cmdAutoClear.Text = "Clear"
        Me.cmdAutoClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAutoRefresh
        '
        Me.cmdAutoRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAutoRefresh.Image = CType(resources.GetObject("cmdAutoRefresh.Image"), System.Drawing.Image)
        Me.cmdAutoRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAutoRefresh.Location = New System.Drawing.Point(552, 472)
        Me.cmdAutoRefresh.Name = "cmdAutoRefresh"
        Me.cmdAutoRefresh.TabIndex = 10
        Me.cmdAutoRefresh.Text = "Refresh"
        Me.cmdAutoRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optAutoAsc)
        Me.GroupBox1.Controls.Add(Me.optAutoDesc)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sort"
        '
        'optAutoAsc
        '
        Me.optAutoAsc.Checked = True
        Me.optAutoAsc.Location = New System.Drawing.Point(16, 16)
        Me.optAutoAsc.Name = "optAutoAsc"
        Me.optAutoAsc.Size = New System.Drawing.Size(120, 24)
        Me.optAutoAsc.TabIndex = 1
        Me.optAutoAsc.TabStop = True
        Me.optAutoAsc.Tag = "ASC"
        Me.optAutoAsc.Text = "Ascending Order"
        '
        'optAutoDesc
        '
        Me.optAutoDesc.Location = New System.Drawing.Point(144, 16)
        Me.optAutoDesc.Name = "optAutoDesc"
        Me.optAutoDesc.Size = New System.Drawing.Size(120, 24)
        Me.optAutoDesc.TabIndex = 0
        Me.optAutoDesc.Tag = "DESC"
        Me.optAutoDesc.Text = "Descending Order"
        '
        'tvAutoHistory
        '
        Me.tvAutoHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvAutoHistory.HideSelection = False
        Me.tvAutoHistory.ImageList = Me.imgAuto
        Me.tvAutoHistory.Location = New System.Drawing.Point(8, 74)
        Me.tvAutoHistory.Name = "tvAutoHistory"
        Me.tvAutoHistory.Size = New System.Drawing.Size(624, 390)
        Me.tvAutoHistory.TabIndex = 0
        '
        'imgAuto
        '
        Me.imgAuto.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgAuto.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgAuto.ImageStream = CType(resources.GetObject("imgAuto.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgAuto.TransparentColor = System.Drawing.Color.Transparent
        '
        'grpDefer
        '
        Me.grpDefer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDefer.Controls.Add(Me.GroupBox2)
        Me.grpDefer.Controls.Add(Me.lsvDefer)
        Me.grpDefer.Location = New System.Drawing.Point(152, 48)
        Me.grpDefer.Name = "grpDefer"
        Me.grpDefer.Size = New System.Drawing.Size(640, 504)
        Me.grpDefer.TabIndex = 24
        Me.grpDefer.TabStop = False
        Me.grpDefer.Tag = "resize"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optDeferAsc)
        Me.GroupBox2.Controls.Add(Me.optDeferDesc)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(272, 48)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sort"
        '
        'optDeferAsc
        '
        Me.optDeferAsc.Checked = True
        Me.optDeferAsc.Location = New System.Drawing.Point(16, 16)
        Me.optDeferAsc.Name = "optDeferAsc"
        Me.optDeferAsc.Size = New System.Drawing.Size(120, 24)
        Me.optDeferAsc.TabIndex = 1
        Me.optDeferAsc.TabStop = True
        Me.optDeferAsc.Tag = "ASC"
        Me.optDeferAsc.Text = "Ascending Order"
        '
        'optDeferDesc
        '
        Me.optDeferDesc.Location = New System.Drawing.Point(144, 16)
        Me.optDeferDesc.Name = "optDeferDesc"
        Me.optDeferDesc.Size = New System.Drawing.Size(120, 24)
        Me.optDeferDesc.TabIndex = 0
        Me.optDeferDesc.Tag = "DESC"
        Me.optDeferDesc.Text = "Descending Order"
        '
        'lsvDefer
        '
        Me.lsvDefer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvDefer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13})
        Me.lsvDefer.ContextMenu = Me.mnuDefer
        Me.lsvDefer.FullRowSelect = True
        Me.lsvDefer.GridLines = True
        Me.lsvDefer.Location = New System.Drawing.Point(8, 112)
        Me.lsvDefer.Name = "lsvDefer"
        Me.lsvDefer.Size = New System.Drawing.Size(624, 384)
        Me.lsvDefer.TabIndex = 0
        Me.lsvDefer.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Report Name"
        Me.ColumnHeader11.Width = 140
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "File Path"
        Me.ColumnHeader12.Width = 323
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Due Date"
        Me.ColumnHeader13.Width = 126
        '
        'mnuDefer
        '
        Me.mnuDefer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDeferDeliver, Me.MenuItem1, Me.mnuDeferRemove})
        '
        'mnuDeferDeliver
        '
        Me.mnuDeferDeliver.Index = 0
        Me.mnuDeferDeliver.Text = "Deliver Now"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuDeferRemove
        '
        Me.mnuDeferRemove.Index = 2
        Me.mnuDeferRemove.Text = "Remove"
        '
        'grpBackup
        '
        Me.grpBackup.Controls.Add(Me.chkBackups)
        Me.grpBackup.Controls.Add(Me.GroupBox3)
        Me.grpBackup.Controls.Add(Me.cmdSaveBackup)
        Me.grpBackup.Location = New System.Drawing.Point(152, 48)
        Me.grpBackup.Name = "grpBackup"
        Me.grpBackup.Size = New System.Drawing.Size(630, 502)
        Me.grpBackup.TabIndex = 25
        Me.grpBackup.TabStop = False
        Me.grpBackup.Tag = "resize"
        '
        'chkBackups
        '
        Me.chkBackups.Location = New System.Drawing.Point(8, 24)
        Me.chkBackups.Name = "chkBackups"
        Me.chkBackups.Size = New System.Drawing.Size(464, 24)
        Me.chkBackups.TabIndex = 8
        Me.chkBackups.Text = "Enable scheduled system backups"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtKeep)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.txtPath)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtInterval)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.dtBackup)
        Me.GroupBox3.Controls.Add(Me.optDaily)
        Me.GroupBox3.Controls.Add(Me.optWeekly)
        Me.GroupBox3.Controls.Add(Me.optMonthly)
        Me.GroupBox3.Controls.Add(Me.optYearly)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(472, 288)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Perform a system backup every"
        '
        'txtKeep
        '
        Me.txtKeep.Location = New System.Drawing.Point(136, 254)
        Me.txtKeep.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.txtKeep.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtKeep.Name = "txtKeep"
        Me.txtKeep.Size = New System.Drawing.Size(80, 21)
        Me.txtKeep.TabIndex = 7
        Me.txtKeep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKeep.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(416, 224)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 21)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "..."
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.Location = New System.Drawing.Point(136, 224)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(256, 21)
        Me.txtPath.TabIndex = 5
        Me.txtPath.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 226)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Backup Path"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(136, 190)
        Me.txtInterval.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.txtInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(80, 21)
        Me.txtInterval.TabIndex = 3
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInterval.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 162)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "At"
        '
        'dtBackup
        '
        Me.dtBackup.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtBackup.Location = New System.Drawing.Point(136, 160)
        Me.dtBackup.Name = "dtBackup"
        Me.dtBackup.ShowUpDown = True
        Me.dtBackup.Size = New System.Drawing.Size(80, 21)
        Me.dtBackup.TabIndex = 1
        '
        'optDaily
        '
        Me.optDaily.Checked = True
        Me.optDaily.Location = New System.Drawing.Point(8, 24)
        Me.optDaily.Name = "optDaily"
        Me.optDaily.TabIndex = 0
        Me.optDaily.TabStop = True
        Me.optDaily.Text = "Day"
        '
        'optWeekly
        '
        Me.optWeekly.Location = New System.Drawing.Point(8, 56)
        Me.optWeekly.Name = "optWeekly"
        Me.optWeekly.TabIndex = 0
        Me.optWeekly.Text = "Week"
        '
        'optMonthly
        '
        Me.optMonthly.Location = New System.Drawing.Point(8, 88)
        Me.optMonthly.Name = "optMonthly"
        Me.optMonthly.TabIndex = 0
        Me.optMonthly.Text = "Month"
        '
        'optYearly
        '
        Me.optYearly.Location = New System.Drawing.Point(8, 120)
        Me.optYearly.Name = "optYearly"
        Me.optYearly.TabIndex = 0
        Me.optYearly.Text = "Year"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "And repeat every "
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(224, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "days"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 256)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Only keep backups for "
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(224, 256)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "days"
        '
        'cmdSaveBackup
        '
        Me.cmdSaveBackup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSaveBackup.Image = CType(resources.GetObject("cmdSaveBackup.Image"), System.Drawing.Image)
        Me.cmdSaveBackup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSaveBackup.Location = New System.Drawing.Point(408, 344)
        Me.cmdSaveBackup.Name = "cmdSaveBackup"
        Me.cmdSaveBackup.TabIndex = 7
        Me.cmdSaveBackup.Text = "&OK"
        '
        'tmScheduleMon
        '
        Me.tmScheduleMon.Interval = 2000
        Me.tmScheduleMon.SynchronizingObject = Me
        '
        'grpRefreshSchedule
        '
        Me.grpRefreshSchedule.Controls.Add(Me.chkAutoRefresh)
        Me.grpRefreshSchedule.Controls.Add(Me.Label7)
        Me.grpRefreshSchedule.Controls.Add(Me.GroupBox5)
        Me.grpRefreshSchedule.Controls.Add(Me.lsvSchedules)
        Me.grpRefreshSchedule.Controls.Add(Me.cmdAddSchedule)
        Me.grpRefreshSchedule.Controls.Add(Me.GroupBox4)
        Me.grpRefreshSchedule.Controls.Add(Me.PictureBox1)
        Me.grpRefreshSchedule.Location = New System.Drawing.Point(152, 48)
        Me.grpRefreshSchedule.Name = "grpRefreshSchedule"
        Me.grpRefreshSchedule.Size = New System.Drawing.Size(630, 502)
        Me.grpRefreshSchedule.TabIndex = 26
        Me.grpRefreshSchedule.TabStop = False
        Me.grpRefreshSchedule.Tag = "resize"
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.Location = New System.Drawing.Point(8, 56)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.Size = New System.Drawing.Size(408, 24)
        Me.chkAutoRefresh.TabIndex = 10
        Me.chkAutoRefresh.Text = "Enable schedule auto-refresh"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(616, 32)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = """Schedule Refresh"" copies the structure of the source Crystal Report and replace" & _
        "s the local copy with this.  If you have made changes in the source report, this" & _
        " is how the changes are ""pulled"" into CRD"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.tvObjects)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(288, 200)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Select object to refresh"
        '
        'tvObjects
        '
        Me.tvObjects.ImageList = Me.imgFolders
        Me.tvObjects.Location = New System.Drawing.Point(8, 16)
        Me.tvObjects.Name = "tvObjects"
        Me.tvObjects.Size = New System.Drawing.Size(272, 176)
        Me.tvObjects.TabIndex = 7
        '
        'imgFolders
        '
        Me.imgFolders.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgFolders.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgFolders.ImageStream = CType(resources.GetObject("imgFolders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFolders.TransparentColor = System.Drawing.Color.Transparent
        '
        'lsvSchedules
        '
        Me.lsvSchedules.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader24})
        Me.lsvSchedules.ContextMenu = Me.mnuRefresh
        Me.lsvSchedules.FullRowSelect = True
        Me.lsvSchedules.GridLines = True
        Me.lsvSchedules.Location = New System.Drawing.Point(8, 320)
        Me.lsvSchedules.Name = "lsvSchedules"
        Me.lsvSchedules.Size = New System.Drawing.Size(608, 168)
        Me.lsvSchedules.TabIndex = 6
        Me.lsvSchedules.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Type"
        Me.ColumnHeader14.Width = 74
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Name"
        Me.ColumnHeader15.Width = 117
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Frequency"
        Me.ColumnHeader16.Width = 74
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Last Run"
        Me.ColumnHeader21.Width = 87
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Due Next"
        Me.ColumnHeader22.Width = 116
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Repeat Interval"
        Me.ColumnHeader24.Width = 95
        '
        'mnuRefresh
        '
        Me.mnuRefresh.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Delete"
        '
        'cmdAddSchedule
        '
        Me.cmdAddSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddSchedule.Image = CType(resources.GetObject("cmdAddSchedule.Image"), System.Drawing.Image)
        Me.cmdAddSchedule.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddSchedule.Location = New System.Drawing.Point(288, 288)
        Me.cmdAddSchedule.Name = "cmdAddSchedule"
        Me.cmdAddSchedule.Size = New System.Drawing.Size(56, 23)
        Me.cmdAddSchedule.TabIndex = 5
        Me.cmdAddSchedule.Text = "Add"
        Me.cmdAddSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtzRpt)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.dtRunTime)
        Me.GroupBox4.Controls.Add(Me.optrDaily)
        Me.GroupBox4.Controls.Add(Me.optrWeekly)
        Me.GroupBox4.Controls.Add(Me.optrMonthly)
        Me.GroupBox4.Controls.Add(Me.optrYearly)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Location = New System.Drawing.Point(336, 80)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(288, 200)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Refresh the schedule every"
        '
        'txtzRpt
        '
        Me.txtzRpt.Location = New System.Drawing.Point(112, 142)
        Me.txtzRpt.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.txtzRpt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtzRpt.Name = "txtzRpt"
        Me.txtzRpt.Size = New System.Drawing.Size(80, 21)
        Me.txtzRpt.TabIndex = 3
        Me.txtzRpt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtzRpt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 120)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "At"
        '
        'dtRunTime
        '
        Me.dtRunTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtRunTime.Location = New System.Drawing.Point(112, 120)
        Me.dtRunTime.Name = "dtRunTime"
        Me.dtRunTime.ShowUpDown = True
        Me.dtRunTime.Size = New System.Drawing.Size(80, 21)
        Me.dtRunTime.TabIndex = 1
        '
        'optrDaily
        '
        Me.optrDaily.Checked = True
        Me.optrDaily.Location = New System.Drawing.Point(8, 24)
        Me.optrDaily.Name = "optrDaily"
        Me.optrDaily.TabIndex = 0
        Me.optrDaily.TabStop = True
        Me.optrDaily.Text = "Day"
        '
        'optrWeekly
        '
        Me.optrWeekly.Location = New System.Drawing.Point(8, 48)
        Me.optrWeekly.Name = "optrWeekly"
        Me.optrWeekly.TabIndex = 0
        Me.optrWeekly.Text = "Week"
        '
        'optrMonthly
        '
        Me.optrMonthly.Location = New System.Drawing.Point(8, 72)
        Me.optrMonthly.Name = "optrMonthly"
        Me.optrMonthly.TabIndex = 0
        Me.optrMonthly.Text = "Month"
        '
        'optrYearly
        '
        Me.optrYearly.Location = New System.Drawing.Point(8, 96)
        Me.optrYearly.Name = "optrYearly"
        Me.optrYearly.TabIndex = 0
        Me.optrYearly.Text = "Year"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 144)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "And repeat every "
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(200, 144)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "days"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(304, 160)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'tmEmailQueue
        '
        Me.tmEmailQueue.Interval = 10000
        Me.tmEmailQueue.SynchronizingObject = Me
        '
        'cmnuSingleClear
        '
        Me.cmnuSingleClear.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSingleClearAll, Me.mnuSingleClearSel})
        '
        'mnuSingleClearAll
        '
        Me.mnuSingleClearAll.Index = 0
        Me.mnuSingleClearAll.Text = "Clear All"
        '
        'mnuSingleClearSel
        '
        Me.mnuSingleClearSel.Index = 1
        Me.mnuSingleClearSel.Text = "Clear Selected"
        '
        'cmnuPackageClear
        '
        Me.cmnuPackageClear.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPackageClear, Me.mnuPackageClearSel})
        '
        'mnuPackageClear
        '
        Me.mnuPackageClear.Index = 0
        Me.mnuPackageClear.Text = "Clear All"
        '
        'mnuPackageClearSel
        '
        Me.mnuPackageClearSel.Index = 1
        Me.mnuPackageClearSel.Text = "Clear Selected"
        '
        'cmnuAutoClear
        '
        Me.cmnuAutoClear.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAutoClear, Me.mnuAutoClearSel})
        '
        'mnuAutoClear
        '
        Me.mnuAutoClear.Index = 0
        Me.mnuAutoClear.Text = "Clear All"
        '
        'mnuAutoClearSel
        '
        Me.mnuAutoClearSel.Index = 1
        Me.mnuAutoClearSel.Text = "Clear Selected"
        '
        'imgTasks
        '
        Me.imgTasks.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgTasks.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTasks.ImageStream = CType(resources.GetObject("imgTasks.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTasks.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmSystemMonitor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(800, 553)
        Me.Controls.Add(Me.grpTaskManager)
        Me.Controls.Add(Me.grpRefreshSchedule)
        Me.Controls.Add(Me.grpPackage)
        Me.Controls.Add(Me.grpLog)
        Me.Controls.Add(Me.grpEventHistory)
        Me.Controls.Add(Me.grpErrorLog)
        Me.Controls.Add(Me.grpAutoHistory)
        Me.Controls.Add(Me.grpSingle)
        Me.Controls.Add(Me.grpBackup)
        Me.Controls.Add(Me.grpQue)
        Me.Controls.Add(Me.grpDefer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSystemMonitor"
        Me.ShowInTaskbar = False
        Me.Text = "System Monitor"
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSingle.ResumeLayout(False)
        CType(Me.txtKeepSingle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.grpSingleSort.ResumeLayout(False)
        Me.grpPackage.ResumeLayout(False)
        CType(Me.txtKeepPack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.grpPackageSort.ResumeLayout(False)
        Me.grpLog.ResumeLayout(False)
        CType(Me.txtKeepLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.grpQue.ResumeLayout(False)
        Me.grpTaskManager.ResumeLayout(False)
        Me.grpErrorLog.ResumeLayout(False)
        Me.grpEventHistory.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.grpSort.ResumeLayout(False)
        Me.grpAutoHistory.ResumeLayout(False)
        CType(Me.txtKeepAuto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDefer.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpBackup.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.txtKeep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmScheduleMon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRefreshSchedule.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.txtzRpt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmEmailQueue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
