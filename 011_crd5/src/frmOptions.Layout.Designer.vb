Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        ListViewItem1 = New System.Windows.Forms.ListViewItem("Collaboration Data Objects")
        ListViewItem2 = New System.Windows.Forms.ListViewItem("Compression Support")
        ListViewItem3 = New System.Windows.Forms.ListViewItem("Extended MAPI Support")
        ListViewItem4 = New System.Windows.Forms.ListViewItem("MAPI Profiles Enumerator")
        ListViewItem5 = New System.Windows.Forms.ListViewItem("CRD - Crystal Connector")
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpGeneral = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkCompact = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreSel = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkMaintainColAlign = New System.Windows.Forms.CheckBox()
        Me.chkUseFormat = New System.Windows.Forms.CheckBox()
        Me.chkKeepImages = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkThreading = New System.Windows.Forms.CheckBox()
        Me.cmbPollInt = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdAlertWho = New System.Windows.Forms.Button()
        Me.txtErrorAlertWho = New System.Windows.Forms.TextBox()
        Me.optErrorLog = New System.Windows.Forms.CheckBox()
        Me.optErrorMail = New System.Windows.Forms.CheckBox()
        Me.optErrorSMS = New System.Windows.Forms.CheckBox()
        Me.cmdAlertSMS = New System.Windows.Forms.Button()
        Me.txtAlertSMS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCustomerNo = New System.Windows.Forms.TextBox()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpMessaging = New System.Windows.Forms.GroupBox()
        Me.tabMessaging = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.grpSMTP = New System.Windows.Forms.GroupBox()
        Me.cmdSMTPMore = New System.Windows.Forms.Button()
        Me.cmbSMTPTimeout = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSMTPUserID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSMTPPassword = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSMTPServer = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSMTPSenderAddress = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSMTPSenderName = New System.Windows.Forms.TextBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.cmbEncoding = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.grpCRDMail = New System.Windows.Forms.GroupBox()
        Me.cmdActivate = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtCRDAddress = New System.Windows.Forms.TextBox()
        Me.txtCRDSender = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbMailType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpMAPI = New System.Windows.Forms.GroupBox()
        Me.txtMAPIPassword = New System.Windows.Forms.TextBox()
        Me.cmbMAPIProfile = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkEmailRetry = New System.Windows.Forms.CheckBox()
        Me.cmdMailTest = New System.Windows.Forms.Button()
        Me.cmdClearSettings = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.chkUnicode = New System.Windows.Forms.CheckBox()
        Me.grpSMSC = New System.Windows.Forms.GroupBox()
        Me.txtSMSNumber = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmbSMSProtocol = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtSMSPassword = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtSMSSender = New System.Windows.Forms.TextBox()
        Me.optUseGSM = New System.Windows.Forms.RadioButton()
        Me.cmbSMSDevice = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbSMSFormat = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmbSMSSpeed = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.optUseSMSC = New System.Windows.Forms.RadioButton()
        Me.grpScheduling = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chkCheckService = New System.Windows.Forms.CheckBox()
        Me.cmdServiceApply = New System.Windows.Forms.Button()
        Me.grpServices = New System.Windows.Forms.GroupBox()
        Me.grpNTService = New System.Windows.Forms.GroupBox()
        Me.txtWinDomain = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtWinUser = New System.Windows.Forms.TextBox()
        Me.txtWinPassword = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.optNoScheduling = New System.Windows.Forms.RadioButton()
        Me.optBackgroundApp = New System.Windows.Forms.RadioButton()
        Me.optNTService = New System.Windows.Forms.RadioButton()
        Me.cmdServiceStart = New System.Windows.Forms.Button()
        Me.grpHouseKeeping = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chkArchive = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtArchive = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkAutoCompact = New System.Windows.Forms.CheckBox()
        Me.dtAutoCompact = New System.Windows.Forms.DateTimePicker()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lsvComponents = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.cmbAgedValue = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmdTempFolder = New System.Windows.Forms.Button()
        Me.txtTempFolder = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.cmbAgedUnit = New System.Windows.Forms.ComboBox()
        Me.cmdPurge = New System.Windows.Forms.Button()
        Me.grpUserDefaults = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdDBLoc = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDefSubject = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtDefaultEmail = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSig = New System.Windows.Forms.TextBox()
        Me.cmdSpell = New System.Windows.Forms.Button()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtDefAttach = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.UcLogin = New ucLoginDetails()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.cmdRptLoc = New System.Windows.Forms.Button()
        Me.txtReportLoc = New System.Windows.Forms.TextBox()
        Me.ofd = New System.Windows.Forms.FolderBrowserDialog()
        Me.ep = New System.Windows.Forms.ErrorProvider()
        Me.mnuContacts = New System.Windows.Forms.ContextMenu()
        Me.mnuMAPI = New System.Windows.Forms.MenuItem()
        Me.mnuMARS = New System.Windows.Forms.MenuItem()
        Me.Speller = New Keyoti.RapidSpell.RapidSpellDialog()
        Me.MyTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarGroup1 = New DevExpress.XtraNavBar.NavBarGroup()
        Me.navGeneral = New DevExpress.XtraNavBar.NavBarItem()
        Me.navMessaging = New DevExpress.XtraNavBar.NavBarItem()
        Me.navScheduling = New DevExpress.XtraNavBar.NavBarItem()
        Me.navHousekeeping = New DevExpress.XtraNavBar.NavBarItem()
        Me.navUserDefaults = New DevExpress.XtraNavBar.NavBarItem()
        Me.navDefaultDest = New DevExpress.XtraNavBar.NavBarItem()
        Me.navCluster = New DevExpress.XtraNavBar.NavBarItem()
        Me.grpDefaultDest = New System.Windows.Forms.GroupBox()
        Me.UcDest = New ucDestination()
        Me.grpClustering = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.grpSlaves = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmdAddReport = New System.Windows.Forms.Button()
        Me.cmdRemoveReport = New System.Windows.Forms.Button()
        Me.lsvSlaves = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtSlaveTimeout = New System.Windows.Forms.NumericUpDown()
        Me.txtSlavePoll = New System.Windows.Forms.NumericUpDown()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.grpMaster = New System.Windows.Forms.GroupBox()
        Me.cmdMaster = New System.Windows.Forms.Button()
        Me.txtMaster = New System.Windows.Forms.TextBox()
        Me.cmbClusterType = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chkCluster = New System.Windows.Forms.CheckBox()
        Me.grpSystemPaths = New System.Windows.Forms.GroupBox()
        Me.cmdReportCache = New System.Windows.Forms.Button()
        Me.txtReportCache = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtCachedData = New System.Windows.Forms.TextBox()
        Me.cmdCachedData = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtSnapShots = New System.Windows.Forms.TextBox()
        Me.cmdSnapshots = New System.Windows.Forms.Button()
        Me.grpGeneral.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpMessaging.SuspendLayout()
        Me.tabMessaging.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.grpSMTP.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.grpCRDMail.SuspendLayout()
        Me.grpMAPI.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.grpSMSC.SuspendLayout()
        Me.grpScheduling.SuspendLayout()
        Me.grpServices.SuspendLayout()
        Me.grpNTService.SuspendLayout()
        Me.grpHouseKeeping.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.txtArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.grpUserDefaults.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefaultDest.SuspendLayout()
        Me.grpClustering.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpSlaves.SuspendLayout()
        CType(Me.txtSlaveTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSlavePoll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMaster.SuspendLayout()
        Me.grpSystemPaths.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(47, Byte), CType(85, Byte), CType(147, Byte))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("Arial", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(144, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(504, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "General"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpGeneral
        '
        Me.grpGeneral.Controls.Add(Me.GroupBox7)
        Me.grpGeneral.Controls.Add(Me.GroupBox5)
        Me.grpGeneral.Controls.Add(Me.GroupBox2)
        Me.grpGeneral.Controls.Add(Me.cmbPollInt)
        Me.grpGeneral.Controls.Add(Me.GroupBox1)
        Me.grpGeneral.Controls.Add(Me.Label2)
        Me.grpGeneral.Controls.Add(Me.Label3)
        Me.grpGeneral.Controls.Add(Me.txtCustomerNo)
        Me.grpGeneral.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpGeneral.Location = New System.Drawing.Point(144, 24)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.Size = New System.Drawing.Size(504, 416)
        Me.grpGeneral.TabIndex = 2
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkCompact)
        Me.GroupBox7.Controls.Add(Me.chkIgnoreSel)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 336)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(488, 72)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Misc"
        '
        'chkCompact
        '
        Me.chkCompact.Location = New System.Drawing.Point(8, 40)
        Me.chkCompact.Name = "chkCompact"
        Me.chkCompact.Size = New System.Drawing.Size(456, 24)
        Me.chkCompact.TabIndex = 1
        Me.chkCompact.Text = "Do not prompt me to compact the system when it grows over 50MB"
        '
        'chkIgnoreSel
        '
        Me.chkIgnoreSel.Location = New System.Drawing.Point(8, 16)
        Me.chkIgnoreSel.Name = "chkIgnoreSel"
        Me.chkIgnoreSel.Size = New System.Drawing.Size(464, 24)
        Me.chkIgnoreSel.TabIndex = 0
        Me.chkIgnoreSel.Text = "Do not update record selection formula when refreshing schedule (NOT recommended)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkMaintainColAlign)
        Me.GroupBox5.Controls.Add(Me.chkUseFormat)
        Me.GroupBox5.Controls.Add(Me.chkKeepImages)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 232)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(488, 104)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Excel Output (Applies to Excel Data Only Output Options)"
        '
        'chkMaintainColAlign
        '
        Me.chkMaintainColAlign.Location = New System.Drawing.Point(8, 24)
        Me.chkMaintainColAlign.Name = "chkMaintainColAlign"
        Me.chkMaintainColAlign.Size = New System.Drawing.Size(160, 16)
        Me.chkMaintainColAlign.TabIndex = 0
        Me.chkMaintainColAlign.Text = "Maintain Column Alignment"
        '
        'chkUseFormat
        '
        Me.chkUseFormat.Location = New System.Drawing.Point(8, 72)
        Me.chkUseFormat.Name = "chkUseFormat"
        Me.chkUseFormat.Size = New System.Drawing.Size(200, 16)
        Me.chkUseFormat.TabIndex = 0
        Me.chkUseFormat.Text = "Maintain Format"
        '
        'chkKeepImages
        '
        Me.chkKeepImages.Location = New System.Drawing.Point(8, 48)
        Me.chkKeepImages.Name = "chkKeepImages"
        Me.chkKeepImages.Size = New System.Drawing.Size(200, 16)
        Me.chkKeepImages.TabIndex = 0
        Me.chkKeepImages.Text = "Include Images"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.chkThreading)
        Me.GroupBox2.Location = New System.Drawing.Point(216, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 88)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Multi-Threading"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(264, 32)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Multi-threading enables more than one report to be run concurrently"
        '
        'chkThreading
        '
        Me.chkThreading.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkThreading.Location = New System.Drawing.Point(8, 56)
        Me.chkThreading.Name = "chkThreading"
        Me.chkThreading.Size = New System.Drawing.Size(216, 24)
        Me.chkThreading.TabIndex = 1
        Me.chkThreading.Text = "Enable Multi-Threading technology"
        Me.MyTip.SetToolTip(Me.chkThreading, "Allows CRD to execute more than one schedule at once")
        '
        'cmbPollInt
        '
        Me.cmbPollInt.Location = New System.Drawing.Point(8, 32)
        Me.cmbPollInt.Name = "cmbPollInt"
        Me.cmbPollInt.Size = New System.Drawing.Size(160, 21)
        Me.cmbPollInt.TabIndex = 0
        Me.MyTip.SetToolTip(Me.cmbPollInt, "The amount of time between schedule checks")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdAlertWho)
        Me.GroupBox1.Controls.Add(Me.txtErrorAlertWho)
        Me.GroupBox1.Controls.Add(Me.optErrorLog)
        Me.GroupBox1.Controls.Add(Me.optErrorMail)
        Me.GroupBox1.Controls.Add(Me.optErrorSMS)
        Me.GroupBox1.Controls.Add(Me.cmdAlertSMS)
        Me.GroupBox1.Controls.Add(Me.txtAlertSMS)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(488, 112)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Error Handling"
        '
        'cmdAlertWho
        '
        Me.cmdAlertWho.Enabled = False
        Me.cmdAlertWho.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAlertWho.Image = CType(resources.GetObject("cmdAlertWho.Image"), System.Drawing.Image)
        Me.cmdAlertWho.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAlertWho.Location = New System.Drawing.Point(168, 48)
        Me.cmdAlertWho.Name = "cmdAlertWho"
        Me.cmdAlertWho.Size = New System.Drawing.Size(48, 23)
        Me.cmdAlertWho.TabIndex = 3
        Me.cmdAlertWho.Text = "To..."
        Me.cmdAlertWho.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtErrorAlertWho
        '
        Me.txtErrorAlertWho.Enabled = False
        Me.txtErrorAlertWho.ForeColor = System.Drawing.Color.Blue
        Me.txtErrorAlertWho.Location = New System.Drawing.Point(224, 50)
        Me.txtErrorAlertWho.Name = "txtErrorAlertWho"
        Me.txtErrorAlertWho.Size = New System.Drawing.Size(232, 21)
        Me.txtErrorAlertWho.TabIndex = 2
        Me.txtErrorAlertWho.Text = ""
        Me.MyTip.SetToolTip(Me.txtErrorAlertWho, "The error alert recipient")
        '
        'optErrorLog
        '
        Me.optErrorLog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optErrorLog.Location = New System.Drawing.Point(8, 16)
        Me.optErrorLog.Name = "optErrorLog"
        Me.optErrorLog.Size = New System.Drawing.Size(160, 24)
        Me.optErrorLog.TabIndex = 0
        Me.optErrorLog.Text = "Write to error log file"
        Me.MyTip.SetToolTip(Me.optErrorLog, "Write the error into the error log (crderror.log)")
        '
        'optErrorMail
        '
        Me.optErrorMail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optErrorMail.Location = New System.Drawing.Point(8, 48)
        Me.optErrorMail.Name = "optErrorMail"
        Me.optErrorMail.Size = New System.Drawing.Size(136, 24)
        Me.optErrorMail.TabIndex = 1
        Me.optErrorMail.Text = "Send an email"
        Me.MyTip.SetToolTip(Me.optErrorMail, "Send an email when an error occurs")
        '
        'optErrorSMS
        '
        Me.optErrorSMS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optErrorSMS.Location = New System.Drawing.Point(8, 80)
        Me.optErrorSMS.Name = "optErrorSMS"
        Me.optErrorSMS.Size = New System.Drawing.Size(136, 24)
        Me.optErrorSMS.TabIndex = 1
        Me.optErrorSMS.Text = "Send an SMS Message"
        Me.MyTip.SetToolTip(Me.optErrorSMS, "Send an email when an error occurs")
        '
        'cmdAlertSMS
        '
        Me.cmdAlertSMS.Enabled = False
        Me.cmdAlertSMS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAlertSMS.Image = CType(resources.GetObject("cmdAlertSMS.Image"), System.Drawing.Image)
        Me.cmdAlertSMS.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAlertSMS.Location = New System.Drawing.Point(168, 80)
        Me.cmdAlertSMS.Name = "cmdAlertSMS"
        Me.cmdAlertSMS.Size = New System.Drawing.Size(48, 23)
        Me.cmdAlertSMS.TabIndex = 3
        Me.cmdAlertSMS.Text = "To..."
        Me.cmdAlertSMS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAlertSMS
        '
        Me.txtAlertSMS.Enabled = False
        Me.txtAlertSMS.ForeColor = System.Drawing.Color.Blue
        Me.txtAlertSMS.Location = New System.Drawing.Point(224, 80)
        Me.txtAlertSMS.Name = "txtAlertSMS"
        Me.txtAlertSMS.Size = New System.Drawing.Size(232, 21)
        Me.txtAlertSMS.TabIndex = 2
        Me.txtAlertSMS.Text = ""
        Me.MyTip.SetToolTip(Me.txtAlertSMS, "The error alert recipient")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Polling Interval"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Customer #"
        '
        'txtCustomerNo
        '
        Me.txtCustomerNo.ForeColor = System.Drawing.Color.Blue
        Me.txtCustomerNo.Location = New System.Drawing.Point(8, 80)
        Me.txtCustomerNo.Name = "txtCustomerNo"
        Me.txtCustomerNo.Size = New System.Drawing.Size(160, 21)
        Me.txtCustomerNo.TabIndex = 1
        Me.txtCustomerNo.Text = ""
        Me.MyTip.SetToolTip(Me.txtCustomerNo, "Your customer number. ")
        '
        'cmdApply
        '
        Me.cmdApply.Enabled = False
        Me.cmdApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdApply.Location = New System.Drawing.Point(576, 448)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.TabIndex = 4
        Me.cmdApply.Text = "&Apply"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(488, 448)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(400, 448)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'grpMessaging
        '
        Me.grpMessaging.Controls.Add(Me.tabMessaging)
        Me.grpMessaging.Location = New System.Drawing.Point(144, 24)
        Me.grpMessaging.Name = "grpMessaging"
        Me.grpMessaging.Size = New System.Drawing.Size(504, 416)
        Me.grpMessaging.TabIndex = 2
        Me.grpMessaging.TabStop = False
        Me.grpMessaging.Visible = False
        '
        'tabMessaging
        '
        Me.tabMessaging.Controls.Add(Me.TabPage4)
        Me.tabMessaging.Controls.Add(Me.TabPage5)
        Me.tabMessaging.Location = New System.Drawing.Point(16, 16)
        Me.tabMessaging.Name = "tabMessaging"
        Me.tabMessaging.SelectedIndex = 0
        Me.tabMessaging.Size = New System.Drawing.Size(480, 392)
        Me.tabMessaging.TabIndex = 8
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.grpSMTP)
        Me.TabPage4.Controls.Add(Me.GroupBox11)
        Me.TabPage4.Controls.Add(Me.grpCRDMail)
        Me.TabPage4.Controls.Add(Me.cmbMailType)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Controls.Add(Me.grpMAPI)
        Me.TabPage4.Controls.Add(Me.chkEmailRetry)
        Me.TabPage4.Controls.Add(Me.cmdMailTest)
        Me.TabPage4.Controls.Add(Me.cmdClearSettings)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(472, 366)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Email"
        '
        'grpSMTP
        '
        Me.grpSMTP.Controls.Add(Me.cmdSMTPMore)
        Me.grpSMTP.Controls.Add(Me.cmbSMTPTimeout)
        Me.grpSMTP.Controls.Add(Me.Label19)
        Me.grpSMTP.Controls.Add(Me.txtSMTPUserID)
        Me.grpSMTP.Controls.Add(Me.Label8)
        Me.grpSMTP.Controls.Add(Me.Label9)
        Me.grpSMTP.Controls.Add(Me.txtSMTPPassword)
        Me.grpSMTP.Controls.Add(Me.Label10)
        Me.grpSMTP.Controls.Add(Me.txtSMTPServer)
        Me.grpSMTP.Controls.Add(Me.Label11)
        Me.grpSMTP.Controls.Add(Me.txtSMTPSenderAddress)
        Me.grpSMTP.Controls.Add(Me.Label12)
        Me.grpSMTP.Controls.Add(Me.txtSMTPSenderName)
        Me.grpSMTP.Location = New System.Drawing.Point(8, 40)
        Me.grpSMTP.Name = "grpSMTP"
        Me.grpSMTP.Size = New System.Drawing.Size(424, 216)
        Me.grpSMTP.TabIndex = 2
        Me.grpSMTP.TabStop = False
        Me.grpSMTP.Text = "SMTP Mail"
        '
        'cmdSMTPMore
        '
        Me.cmdSMTPMore.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSMTPMore.Image = CType(resources.GetObject("cmdSMTPMore.Image"), System.Drawing.Image)
        Me.cmdSMTPMore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSMTPMore.Location = New System.Drawing.Point(264, 184)
        Me.cmdSMTPMore.Name = "cmdSMTPMore"
        Me.cmdSMTPMore.Size = New System.Drawing.Size(104, 21)
        Me.cmdSMTPMore.TabIndex = 6
        Me.cmdSMTPMore.Text = "Add more"
        Me.cmdSMTPMore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSMTPTimeout
        '
        Me.cmbSMTPTimeout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSMTPTimeout.ForeColor = System.Drawing.Color.Blue
        Me.cmbSMTPTimeout.Location = New System.Drawing.Point(136, 184)
        Me.cmbSMTPTimeout.Name = "cmbSMTPTimeout"
        Me.cmbSMTPTimeout.Size = New System.Drawing.Size(104, 21)
        Me.cmbSMTPTimeout.TabIndex = 5
        Me.MyTip.SetToolTip(Me.cmbSMTPTimeout, "SMTP Server timeout")
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 184)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 16)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "SMTP Timeout"
        '
        'txtSMTPUserID
        '
        Me.txtSMTPUserID.ForeColor = System.Drawing.Color.Blue
        Me.txtSMTPUserID.Location = New System.Drawing.Point(136, 24)
        Me.txtSMTPUserID.Name = "txtSMTPUserID"
        Me.txtSMTPUserID.Size = New System.Drawing.Size(232, 21)
        Me.txtSMTPUserID.TabIndex = 0
        Me.txtSMTPUserID.Text = ""
        Me.MyTip.SetToolTip(Me.txtSMTPUserID, "SMTP UserID")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "User ID"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Password"
        '
        'txtSMTPPassword
        '
        Me.txtSMTPPassword.ForeColor = System.Drawing.Color.Blue
        Me.txtSMTPPassword.Location = New System.Drawing.Point(136, 56)
        Me.txtSMTPPassword.Name = "txtSMTPPassword"
        Me.txtSMTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtSMTPPassword.Size = New System.Drawing.Size(232, 21)
        Me.txtSMTPPassword.TabIndex = 1
        Me.txtSMTPPassword.Text = ""
        Me.MyTip.SetToolTip(Me.txtSMTPPassword, "SMTP Password")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Server Name"
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.ForeColor = System.Drawing.Color.Blue
        Me.txtSMTPServer.Location = New System.Drawing.Point(136, 88)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(232, 21)
        Me.txtSMTPServer.TabIndex = 2
        Me.txtSMTPServer.Text = ""
        Me.MyTip.SetToolTip(Me.txtSMTPServer, "SMTP Server address")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Sender Address"
        '
        'txtSMTPSenderAddress
        '
        Me.txtSMTPSenderAddress.ForeColor = System.Drawing.Color.Blue
        Me.txtSMTPSenderAddress.Location = New System.Drawing.Point(136, 120)
        Me.txtSMTPSenderAddress.Name = "txtSMTPSenderAddress"
        Me.txtSMTPSenderAddress.Size = New System.Drawing.Size(232, 21)
        Me.txtSMTPSenderAddress.TabIndex = 3
        Me.txtSMTPSenderAddress.Text = ""
        Me.MyTip.SetToolTip(Me.txtSMTPSenderAddress, "Your reply-to email address")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 16)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Sender Name"
        '
        'txtSMTPSenderName
        '
        Me.txtSMTPSenderName.ForeColor = System.Drawing.Color.Blue
        Me.txtSMTPSenderName.Location = New System.Drawing.Point(136, 152)
        Me.txtSMTPSenderName.Name = "txtSMTPSenderName"
        Me.txtSMTPSenderName.Size = New System.Drawing.Size(232, 21)
        Me.txtSMTPSenderName.TabIndex = 4
        Me.txtSMTPSenderName.Text = ""
        Me.MyTip.SetToolTip(Me.txtSMTPSenderName, "Your name (as it will appear at the recipients)")
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.cmbEncoding)
        Me.GroupBox11.Controls.Add(Me.Label39)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 296)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(416, 64)
        Me.GroupBox11.TabIndex = 5
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Text Character Encoding"
        '
        'cmbEncoding
        '
        Me.cmbEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncoding.Items.AddRange(New Object() {"US-ASCII", "ISO-2022-JP"})
        Me.cmbEncoding.Location = New System.Drawing.Point(136, 32)
        Me.cmbEncoding.Name = "cmbEncoding"
        Me.cmbEncoding.Size = New System.Drawing.Size(224, 21)
        Me.cmbEncoding.TabIndex = 0
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 32)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(100, 16)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "Encoding Type"
        '
        'grpCRDMail
        '
        Me.grpCRDMail.Controls.Add(Me.cmdActivate)
        Me.grpCRDMail.Controls.Add(Me.Label23)
        Me.grpCRDMail.Controls.Add(Me.txtCRDAddress)
        Me.grpCRDMail.Controls.Add(Me.txtCRDSender)
        Me.grpCRDMail.Controls.Add(Me.Label24)
        Me.grpCRDMail.Location = New System.Drawing.Point(8, 40)
        Me.grpCRDMail.Name = "grpCRDMail"
        Me.grpCRDMail.Size = New System.Drawing.Size(424, 216)
        Me.grpCRDMail.TabIndex = 4
        Me.grpCRDMail.TabStop = False
        Me.grpCRDMail.Text = "CRD Mail"
        Me.grpCRDMail.Visible = False
        '
        'cmdActivate
        '
        Me.cmdActivate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdActivate.Location = New System.Drawing.Point(264, 88)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(104, 23)
        Me.cmdActivate.TabIndex = 3
        Me.cmdActivate.Text = "Activate Account"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 16)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Sender Name"
        '
        'txtCRDAddress
        '
        Me.txtCRDAddress.Location = New System.Drawing.Point(136, 54)
        Me.txtCRDAddress.Name = "txtCRDAddress"
        Me.txtCRDAddress.Size = New System.Drawing.Size(232, 21)
        Me.txtCRDAddress.TabIndex = 1
        Me.txtCRDAddress.Text = ""
        '
        'txtCRDSender
        '
        Me.txtCRDSender.Location = New System.Drawing.Point(136, 24)
        Me.txtCRDSender.Name = "txtCRDSender"
        Me.txtCRDSender.Size = New System.Drawing.Size(232, 21)
        Me.txtCRDSender.TabIndex = 0
        Me.txtCRDSender.Text = ""
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 56)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 16)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Sender Address"
        '
        'cmbMailType
        '
        Me.cmbMailType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailType.ForeColor = System.Drawing.Color.Blue
        Me.cmbMailType.Items.AddRange(New Object() {"MAPI", "SMTP", "CRDMAIL", "NONE"})
        Me.cmbMailType.Location = New System.Drawing.Point(144, 8)
        Me.cmbMailType.Name = "cmbMailType"
        Me.cmbMailType.Size = New System.Drawing.Size(232, 21)
        Me.cmbMailType.TabIndex = 0
        Me.MyTip.SetToolTip(Me.cmbMailType, "Select the mail system that CRD will use for messaging")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Mail Type"
        '
        'grpMAPI
        '
        Me.grpMAPI.Controls.Add(Me.txtMAPIPassword)
        Me.grpMAPI.Controls.Add(Me.cmbMAPIProfile)
        Me.grpMAPI.Controls.Add(Me.Label6)
        Me.grpMAPI.Controls.Add(Me.Label7)
        Me.grpMAPI.Location = New System.Drawing.Point(8, 40)
        Me.grpMAPI.Name = "grpMAPI"
        Me.grpMAPI.Size = New System.Drawing.Size(424, 184)
        Me.grpMAPI.TabIndex = 2
        Me.grpMAPI.TabStop = False
        Me.grpMAPI.Text = "MAPI Mail"
        '
        'txtMAPIPassword
        '
        Me.txtMAPIPassword.ForeColor = System.Drawing.Color.Blue
        Me.txtMAPIPassword.Location = New System.Drawing.Point(8, 88)
        Me.txtMAPIPassword.Name = "txtMAPIPassword"
        Me.txtMAPIPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtMAPIPassword.Size = New System.Drawing.Size(360, 21)
        Me.txtMAPIPassword.TabIndex = 1
        Me.txtMAPIPassword.Text = ""
        Me.MyTip.SetToolTip(Me.txtMAPIPassword, "MAPI Password")
        '
        'cmbMAPIProfile
        '
        Me.cmbMAPIProfile.ForeColor = System.Drawing.Color.Blue
        Me.cmbMAPIProfile.Location = New System.Drawing.Point(8, 40)
        Me.cmbMAPIProfile.Name = "cmbMAPIProfile"
        Me.cmbMAPIProfile.Size = New System.Drawing.Size(360, 21)
        Me.cmbMAPIProfile.TabIndex = 0
        Me.MyTip.SetToolTip(Me.cmbMAPIProfile, "MAPI profile name")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "MAPI Profile"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Password"
        '
        'chkEmailRetry
        '
        Me.chkEmailRetry.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkEmailRetry.Location = New System.Drawing.Point(8, 264)
        Me.chkEmailRetry.Name = "chkEmailRetry"
        Me.chkEmailRetry.Size = New System.Drawing.Size(152, 24)
        Me.chkEmailRetry.TabIndex = 1
        Me.chkEmailRetry.Text = "Try re-sending failed emails"
        Me.MyTip.SetToolTip(Me.chkEmailRetry, "CRD should try resending failed emails")
        '
        'cmdMailTest
        '
        Me.cmdMailTest.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMailTest.Image = CType(resources.GetObject("cmdMailTest.Image"), System.Drawing.Image)
        Me.cmdMailTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMailTest.Location = New System.Drawing.Point(328, 264)
        Me.cmdMailTest.Name = "cmdMailTest"
        Me.cmdMailTest.Size = New System.Drawing.Size(104, 23)
        Me.cmdMailTest.TabIndex = 3
        Me.cmdMailTest.Text = "Test Settings"
        Me.cmdMailTest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyTip.SetToolTip(Me.cmdMailTest, "Test the current settings")
        '
        'cmdClearSettings
        '
        Me.cmdClearSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdClearSettings.Image = CType(resources.GetObject("cmdClearSettings.Image"), System.Drawing.Image)
        Me.cmdClearSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClearSettings.Location = New System.Drawing.Point(208, 264)
        Me.cmdClearSettings.Name = "cmdClearSettings"
        Me.cmdClearSettings.Size = New System.Drawing.Size(104, 23)
        Me.cmdClearSettings.TabIndex = 2
        Me.cmdClearSettings.Text = "Clear Settings"
        Me.cmdClearSettings.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyTip.SetToolTip(Me.cmdClearSettings, "Clear the mail settings from the selected mail type")
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.chkUnicode)
        Me.TabPage5.Controls.Add(Me.grpSMSC)
        Me.TabPage5.Controls.Add(Me.optUseGSM)
        Me.TabPage5.Controls.Add(Me.cmbSMSDevice)
        Me.TabPage5.Controls.Add(Me.Label33)
        Me.TabPage5.Controls.Add(Me.cmbSMSFormat)
        Me.TabPage5.Controls.Add(Me.Label34)
        Me.TabPage5.Controls.Add(Me.cmbSMSSpeed)
        Me.TabPage5.Controls.Add(Me.Label35)
        Me.TabPage5.Controls.Add(Me.optUseSMSC)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(472, 366)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "SMS Text"
        '
        'chkUnicode
        '
        Me.chkUnicode.Location = New System.Drawing.Point(88, 280)
        Me.chkUnicode.Name = "chkUnicode"
        Me.chkUnicode.Size = New System.Drawing.Size(360, 32)
        Me.chkUnicode.TabIndex = 6
        Me.chkUnicode.Text = "Use Unicode (to support Arabic, Chinese and other wide style character sets"
        '
        'grpSMSC
        '
        Me.grpSMSC.Controls.Add(Me.txtSMSNumber)
        Me.grpSMSC.Controls.Add(Me.Label36)
        Me.grpSMSC.Controls.Add(Me.cmbSMSProtocol)
        Me.grpSMSC.Controls.Add(Me.Label37)
        Me.grpSMSC.Controls.Add(Me.Label38)
        Me.grpSMSC.Controls.Add(Me.txtSMSPassword)
        Me.grpSMSC.Controls.Add(Me.Label40)
        Me.grpSMSC.Controls.Add(Me.txtSMSSender)
        Me.grpSMSC.Location = New System.Drawing.Point(88, 128)
        Me.grpSMSC.Name = "grpSMSC"
        Me.grpSMSC.Size = New System.Drawing.Size(304, 144)
        Me.grpSMSC.TabIndex = 5
        Me.grpSMSC.TabStop = False
        Me.grpSMSC.Text = "SMSC Details"
        '
        'txtSMSNumber
        '
        Me.txtSMSNumber.Location = New System.Drawing.Point(120, 24)
        Me.txtSMSNumber.Name = "txtSMSNumber"
        Me.txtSMSNumber.Size = New System.Drawing.Size(160, 21)
        Me.txtSMSNumber.TabIndex = 4
        Me.txtSMSNumber.Text = ""
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(8, 24)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(88, 16)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "SMSC Number "
        '
        'cmbSMSProtocol
        '
        Me.cmbSMSProtocol.Items.AddRange(New Object() {"TAP", "UCP"})
        Me.cmbSMSProtocol.Location = New System.Drawing.Point(120, 56)
        Me.cmbSMSProtocol.Name = "cmbSMSProtocol"
        Me.cmbSMSProtocol.Size = New System.Drawing.Size(160, 21)
        Me.cmbSMSProtocol.TabIndex = 1
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(8, 56)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(96, 16)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Provider Protocol"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 80)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(104, 16)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Password (optional)"
        '
        'txtSMSPassword
        '
        Me.txtSMSPassword.Location = New System.Drawing.Point(120, 80)
        Me.txtSMSPassword.Name = "txtSMSPassword"
        Me.txtSMSPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtSMSPassword.Size = New System.Drawing.Size(160, 21)
        Me.txtSMSPassword.TabIndex = 4
        Me.txtSMSPassword.Text = ""
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 117)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(104, 16)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "Sender Number"
        '
        'txtSMSSender
        '
        Me.txtSMSSender.Location = New System.Drawing.Point(120, 112)
        Me.txtSMSSender.Name = "txtSMSSender"
        Me.txtSMSSender.Size = New System.Drawing.Size(160, 21)
        Me.txtSMSSender.TabIndex = 4
        Me.txtSMSSender.Text = ""
        Me.MyTip.SetToolTip(Me.txtSMSSender, "Use country code, followed by mobile number unless advised otherwise. E.g. to sen" & _
        "d to 07700900123 in the UK (44), use 447700900123. Only digits are allowed")
        '
        'optUseGSM
        '
        Me.optUseGSM.Location = New System.Drawing.Point(88, 80)
        Me.optUseGSM.Name = "optUseGSM"
        Me.optUseGSM.Size = New System.Drawing.Size(312, 24)
        Me.optUseGSM.TabIndex = 2
        Me.optUseGSM.Text = "Send through GSM phone or SMS device"
        '
        'cmbSMSDevice
        '
        Me.cmbSMSDevice.Location = New System.Drawing.Point(88, 16)
        Me.cmbSMSDevice.Name = "cmbSMSDevice"
        Me.cmbSMSDevice.Size = New System.Drawing.Size(256, 21)
        Me.cmbSMSDevice.TabIndex = 1
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(48, 16)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Device"
        '
        'cmbSMSFormat
        '
        Me.cmbSMSFormat.Items.AddRange(New Object() {"Default", "8,n,1", "7,e,1"})
        Me.cmbSMSFormat.Location = New System.Drawing.Point(88, 48)
        Me.cmbSMSFormat.Name = "cmbSMSFormat"
        Me.cmbSMSFormat.Size = New System.Drawing.Size(96, 21)
        Me.cmbSMSFormat.TabIndex = 1
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(8, 50)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 16)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Data Format"
        '
        'cmbSMSSpeed
        '
        Me.cmbSMSSpeed.Items.AddRange(New Object() {"Default", "1200", "2400", "9600", "19200", "38400", "57600", "115200"})
        Me.cmbSMSSpeed.Location = New System.Drawing.Point(240, 48)
        Me.cmbSMSSpeed.Name = "cmbSMSSpeed"
        Me.cmbSMSSpeed.Size = New System.Drawing.Size(104, 21)
        Me.cmbSMSSpeed.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(191, 50)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(40, 16)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Speed"
        '
        'optUseSMSC
        '
        Me.optUseSMSC.Checked = True
        Me.optUseSMSC.Location = New System.Drawing.Point(88, 104)
        Me.optUseSMSC.Name = "optUseSMSC"
        Me.optUseSMSC.Size = New System.Drawing.Size(312, 24)
        Me.optUseSMSC.TabIndex = 2
        Me.optUseSMSC.TabStop = True
        Me.optUseSMSC.Text = "Send through service provider"
        '
        'grpScheduling
        '
        Me.grpScheduling.Controls.Add(Me.Label25)
        Me.grpScheduling.Controls.Add(Me.chkCheckService)
        Me.grpScheduling.Controls.Add(Me.cmdServiceApply)
        Me.grpScheduling.Controls.Add(Me.grpServices)
        Me.grpScheduling.Controls.Add(Me.cmdServiceStart)
        Me.grpScheduling.Location = New System.Drawing.Point(144, 24)
        Me.grpScheduling.Name = "grpScheduling"
        Me.grpScheduling.Size = New System.Drawing.Size(504, 416)
        Me.grpScheduling.TabIndex = 2
        Me.grpScheduling.TabStop = False
        Me.grpScheduling.Visible = False
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(8, 360)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(488, 16)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "Use for Terminal Services"
        '
        'chkCheckService
        '
        Me.chkCheckService.Location = New System.Drawing.Point(8, 336)
        Me.chkCheckService.Name = "chkCheckService"
        Me.chkCheckService.Size = New System.Drawing.Size(488, 24)
        Me.chkCheckService.TabIndex = 3
        Me.chkCheckService.Text = "Do not check and restart the scheduler on editor start-up (not recommended)"
        '
        'cmdServiceApply
        '
        Me.cmdServiceApply.Enabled = False
        Me.cmdServiceApply.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdServiceApply.Image = CType(resources.GetObject("cmdServiceApply.Image"), System.Drawing.Image)
        Me.cmdServiceApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdServiceApply.Location = New System.Drawing.Point(400, 16)
        Me.cmdServiceApply.Name = "cmdServiceApply"
        Me.cmdServiceApply.Size = New System.Drawing.Size(96, 23)
        Me.cmdServiceApply.TabIndex = 1
        Me.cmdServiceApply.Text = "Apply Setting"
        Me.cmdServiceApply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpServices
        '
        Me.grpServices.Controls.Add(Me.grpNTService)
        Me.grpServices.Controls.Add(Me.optNoScheduling)
        Me.grpServices.Controls.Add(Me.optBackgroundApp)
        Me.grpServices.Controls.Add(Me.optNTService)
        Me.grpServices.Location = New System.Drawing.Point(8, 8)
        Me.grpServices.Name = "grpServices"
        Me.grpServices.Size = New System.Drawing.Size(384, 320)
        Me.grpServices.TabIndex = 0
        Me.grpServices.TabStop = False
        '
        'grpNTService
        '
        Me.grpNTService.Controls.Add(Me.txtWinDomain)
        Me.grpNTService.Controls.Add(Me.Label13)
        Me.grpNTService.Controls.Add(Me.Label14)
        Me.grpNTService.Controls.Add(Me.txtWinUser)
        Me.grpNTService.Controls.Add(Me.txtWinPassword)
        Me.grpNTService.Controls.Add(Me.Label15)
        Me.grpNTService.Location = New System.Drawing.Point(8, 128)
        Me.grpNTService.Name = "grpNTService"
        Me.grpNTService.Size = New System.Drawing.Size(368, 184)
        Me.grpNTService.TabIndex = 3
        Me.grpNTService.TabStop = False
        Me.grpNTService.Text = "NT Service Logon Credentials"
        Me.grpNTService.Visible = False
        '
        'txtWinDomain
        '
        Me.txtWinDomain.ForeColor = System.Drawing.Color.Blue
        Me.txtWinDomain.Location = New System.Drawing.Point(8, 40)
        Me.txtWinDomain.Name = "txtWinDomain"
        Me.txtWinDomain.Size = New System.Drawing.Size(352, 21)
        Me.txtWinDomain.TabIndex = 0
        Me.txtWinDomain.Text = ""
        Me.MyTip.SetToolTip(Me.txtWinDomain, "Your Windows domain name")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Windows Domain"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 72)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(168, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Windows User Name"
        '
        'txtWinUser
        '
        Me.txtWinUser.ForeColor = System.Drawing.Color.Blue
        Me.txtWinUser.Location = New System.Drawing.Point(8, 88)
        Me.txtWinUser.Name = "txtWinUser"
        Me.txtWinUser.Size = New System.Drawing.Size(352, 21)
        Me.txtWinUser.TabIndex = 1
        Me.txtWinUser.Text = ""
        Me.MyTip.SetToolTip(Me.txtWinUser, "Your domain username")
        '
        'txtWinPassword
        '
        Me.txtWinPassword.ForeColor = System.Drawing.Color.Blue
        Me.txtWinPassword.Location = New System.Drawing.Point(8, 136)
        Me.txtWinPassword.Name = "txtWinPassword"
        Me.txtWinPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtWinPassword.Size = New System.Drawing.Size(352, 21)
        Me.txtWinPassword.TabIndex = 2
        Me.txtWinPassword.Text = ""
        Me.MyTip.SetToolTip(Me.txtWinPassword, "Your domain password")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 16)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Windows Password"
        '
        'optNoScheduling
        '
        Me.optNoScheduling.Checked = True
        Me.optNoScheduling.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optNoScheduling.Location = New System.Drawing.Point(8, 16)
        Me.optNoScheduling.Name = "optNoScheduling"
        Me.optNoScheduling.Size = New System.Drawing.Size(352, 24)
        Me.optNoScheduling.TabIndex = 0
        Me.optNoScheduling.TabStop = True
        Me.optNoScheduling.Text = "No Scheduling required"
        Me.MyTip.SetToolTip(Me.optNoScheduling, "CRD will not automatically deliver reports")
        '
        'optBackgroundApp
        '
        Me.optBackgroundApp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optBackgroundApp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.optBackgroundApp.Location = New System.Drawing.Point(8, 56)
        Me.optBackgroundApp.Name = "optBackgroundApp"
        Me.optBackgroundApp.Size = New System.Drawing.Size(352, 24)
        Me.optBackgroundApp.TabIndex = 1
        Me.optBackgroundApp.Text = "Use background scheduling application (recommended)"
        Me.MyTip.SetToolTip(Me.optBackgroundApp, "Use the background scheduling application")
        '
        'optNTService
        '
        Me.optNTService.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optNTService.Location = New System.Drawing.Point(8, 96)
        Me.optNTService.Name = "optNTService"
        Me.optNTService.Size = New System.Drawing.Size(352, 24)
        Me.optNTService.TabIndex = 2
        Me.optNTService.Text = "Use NT Service (advanced users on Windows NT, 2000 or later)"
        Me.MyTip.SetToolTip(Me.optNTService, "Use the Windows Service scheduler")
        '
        'cmdServiceStart
        '
        Me.cmdServiceStart.Enabled = False
        Me.cmdServiceStart.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdServiceStart.Image = CType(resources.GetObject("cmdServiceStart.Image"), System.Drawing.Image)
        Me.cmdServiceStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdServiceStart.Location = New System.Drawing.Point(400, 48)
        Me.cmdServiceStart.Name = "cmdServiceStart"
        Me.cmdServiceStart.Size = New System.Drawing.Size(96, 23)
        Me.cmdServiceStart.TabIndex = 2
        Me.cmdServiceStart.Text = "Start Service"
        Me.cmdServiceStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpHouseKeeping
        '
        Me.grpHouseKeeping.Controls.Add(Me.GroupBox9)
        Me.grpHouseKeeping.Controls.Add(Me.GroupBox8)
        Me.grpHouseKeeping.Controls.Add(Me.lsvComponents)
        Me.grpHouseKeeping.Controls.Add(Me.cmbAgedValue)
        Me.grpHouseKeeping.Controls.Add(Me.Label17)
        Me.grpHouseKeeping.Controls.Add(Me.cmdTempFolder)
        Me.grpHouseKeeping.Controls.Add(Me.txtTempFolder)
        Me.grpHouseKeeping.Controls.Add(Me.Label16)
        Me.grpHouseKeeping.Controls.Add(Me.GroupBox4)
        Me.grpHouseKeeping.Controls.Add(Me.cmdRegister)
        Me.grpHouseKeeping.Controls.Add(Me.cmbAgedUnit)
        Me.grpHouseKeeping.Controls.Add(Me.cmdPurge)
        Me.grpHouseKeeping.Location = New System.Drawing.Point(144, 24)
        Me.grpHouseKeeping.Name = "grpHouseKeeping"
        Me.grpHouseKeeping.Size = New System.Drawing.Size(504, 416)
        Me.grpHouseKeeping.TabIndex = 2
        Me.grpHouseKeeping.TabStop = False
        Me.grpHouseKeeping.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkArchive)
        Me.GroupBox9.Controls.Add(Me.Label22)
        Me.GroupBox9.Controls.Add(Me.txtArchive)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 248)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(488, 48)
        Me.GroupBox9.TabIndex = 13
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Archiving"
        '
        'chkArchive
        '
        Me.chkArchive.Location = New System.Drawing.Point(8, 16)
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Size = New System.Drawing.Size(264, 24)
        Me.chkArchive.TabIndex = 7
        Me.chkArchive.Text = "Archive schedules that have been disabled for"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(344, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 14)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Days"
        '
        'txtArchive
        '
        Me.txtArchive.Enabled = False
        Me.txtArchive.Location = New System.Drawing.Point(272, 16)
        Me.txtArchive.Maximum = New Decimal(New Integer() {366, 0, 0, 0})
        Me.txtArchive.Name = "txtArchive"
        Me.txtArchive.Size = New System.Drawing.Size(48, 21)
        Me.txtArchive.TabIndex = 8
        Me.txtArchive.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkAutoCompact)
        Me.GroupBox8.Controls.Add(Me.dtAutoCompact)
        Me.GroupBox8.Controls.Add(Me.Label32)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 304)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(488, 104)
        Me.GroupBox8.TabIndex = 12
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Auto-Compact"
        '
        'chkAutoCompact
        '
        Me.chkAutoCompact.Location = New System.Drawing.Point(8, 24)
        Me.chkAutoCompact.Name = "chkAutoCompact"
        Me.chkAutoCompact.Size = New System.Drawing.Size(232, 24)
        Me.chkAutoCompact.TabIndex = 9
        Me.chkAutoCompact.Text = "Auto-compact and repair system files at :"
        '
        'dtAutoCompact
        '
        Me.dtAutoCompact.Enabled = False
        Me.dtAutoCompact.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtAutoCompact.Location = New System.Drawing.Point(248, 24)
        Me.dtAutoCompact.Name = "dtAutoCompact"
        Me.dtAutoCompact.ShowUpDown = True
        Me.dtAutoCompact.Size = New System.Drawing.Size(72, 21)
        Me.dtAutoCompact.TabIndex = 10
        Me.dtAutoCompact.Value = New Date(2005, 1, 7, 18, 30, 0, 0)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 56)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(472, 32)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "CAUTION: Auto-compact reqires that the CRD editor is closed. The system will close" & _
        " itself down at this time."
        '
        'lsvComponents
        '
        Me.lsvComponents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lsvComponents.ForeColor = System.Drawing.Color.Blue
        Me.lsvComponents.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lsvComponents.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5})
        Me.lsvComponents.Location = New System.Drawing.Point(8, 16)
        Me.lsvComponents.Name = "lsvComponents"
        Me.lsvComponents.Size = New System.Drawing.Size(488, 88)
        Me.lsvComponents.TabIndex = 0
        Me.lsvComponents.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 478
        '
        'cmbAgedValue
        '
        Me.cmbAgedValue.ForeColor = System.Drawing.Color.Blue
        Me.cmbAgedValue.Location = New System.Drawing.Point(152, 205)
        Me.cmbAgedValue.Name = "cmbAgedValue"
        Me.cmbAgedValue.Size = New System.Drawing.Size(72, 21)
        Me.cmbAgedValue.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 208)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 14)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Delete items older than"
        '
        'cmdTempFolder
        '
        Me.cmdTempFolder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdTempFolder.Image = CType(resources.GetObject("cmdTempFolder.Image"), System.Drawing.Image)
        Me.cmdTempFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdTempFolder.Location = New System.Drawing.Point(432, 176)
        Me.cmdTempFolder.Name = "cmdTempFolder"
        Me.cmdTempFolder.Size = New System.Drawing.Size(64, 23)
        Me.cmdTempFolder.TabIndex = 3
        Me.cmdTempFolder.Text = "..."
        '
        'txtTempFolder
        '
        Me.txtTempFolder.BackColor = System.Drawing.Color.White
        Me.txtTempFolder.ForeColor = System.Drawing.Color.Blue
        Me.txtTempFolder.Location = New System.Drawing.Point(8, 176)
        Me.txtTempFolder.Name = "txtTempFolder"
        Me.txtTempFolder.ReadOnly = True
        Me.txtTempFolder.Size = New System.Drawing.Size(408, 21)
        Me.txtTempFolder.TabIndex = 2
        Me.txtTempFolder.Text = ""
        Me.MyTip.SetToolTip(Me.txtTempFolder, "Location where CRD will keep its temporary output files")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 160)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(264, 16)
        Me.Label16.TabIndex = 3
        Me.Label16.Text = "Temporary Output Folder"
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(488, 8)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = "3dline"
        '
        'cmdRegister
        '
        Me.cmdRegister.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRegister.Image = CType(resources.GetObject("cmdRegister.Image"), System.Drawing.Image)
        Me.cmdRegister.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRegister.Location = New System.Drawing.Point(368, 112)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(128, 23)
        Me.cmdRegister.TabIndex = 1
        Me.cmdRegister.Text = "Register Component"
        Me.cmdRegister.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyTip.SetToolTip(Me.cmdRegister, "Register the selected component")
        '
        'cmbAgedUnit
        '
        Me.cmbAgedUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAgedUnit.ForeColor = System.Drawing.Color.Blue
        Me.cmbAgedUnit.Items.AddRange(New Object() {"Minutes", "Hours", "Days", "Weeks", "Months"})
        Me.cmbAgedUnit.Location = New System.Drawing.Point(240, 205)
        Me.cmbAgedUnit.Name = "cmbAgedUnit"
        Me.cmbAgedUnit.Size = New System.Drawing.Size(88, 21)
        Me.cmbAgedUnit.TabIndex = 5
        '
        'cmdPurge
        '
        Me.cmdPurge.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPurge.Image = CType(resources.GetObject("cmdPurge.Image"), System.Drawing.Image)
        Me.cmdPurge.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdPurge.Location = New System.Drawing.Point(344, 205)
        Me.cmdPurge.Name = "cmdPurge"
        Me.cmdPurge.Size = New System.Drawing.Size(75, 21)
        Me.cmdPurge.TabIndex = 6
        Me.cmdPurge.Text = "Purge"
        Me.cmdPurge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyTip.SetToolTip(Me.cmdPurge, "Purge all files from the temporary output folder now")
        '
        'grpUserDefaults
        '
        Me.grpUserDefaults.Controls.Add(Me.TabControl1)
        Me.grpUserDefaults.Location = New System.Drawing.Point(144, 24)
        Me.grpUserDefaults.Name = "grpUserDefaults"
        Me.grpUserDefaults.Size = New System.Drawing.Size(504, 416)
        Me.grpUserDefaults.TabIndex = 2
        Me.grpUserDefaults.TabStop = False
        Me.grpUserDefaults.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(8, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(488, 392)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(480, 366)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Messaging Defaults"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdDBLoc)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.txtDefSubject)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txtDefaultEmail)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtSig)
        Me.GroupBox3.Controls.Add(Me.cmdSpell)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.txtDefAttach)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(464, 352)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'cmdDBLoc
        '
        Me.cmdDBLoc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDBLoc.Image = CType(resources.GetObject("cmdDBLoc.Image"), System.Drawing.Image)
        Me.cmdDBLoc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDBLoc.Location = New System.Drawing.Point(392, 72)
        Me.cmdDBLoc.Name = "cmdDBLoc"
        Me.cmdDBLoc.Size = New System.Drawing.Size(56, 21)
        Me.cmdDBLoc.TabIndex = 3
        Me.cmdDBLoc.Text = "..."
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(216, 16)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Default Email Subject"
        '
        'txtDefSubject
        '
        Me.txtDefSubject.ForeColor = System.Drawing.Color.Blue
        Me.txtDefSubject.Location = New System.Drawing.Point(8, 33)
        Me.txtDefSubject.Name = "txtDefSubject"
        Me.txtDefSubject.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDefSubject.Size = New System.Drawing.Size(440, 21)
        Me.txtDefSubject.TabIndex = 0
        Me.txtDefSubject.Tag = "memo"
        Me.txtDefSubject.Text = ""
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 96)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(216, 16)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Default Email Message"
        '
        'txtDefaultEmail
        '
        Me.txtDefaultEmail.ForeColor = System.Drawing.Color.Blue
        Me.txtDefaultEmail.Location = New System.Drawing.Point(8, 112)
        Me.txtDefaultEmail.Multiline = True
        Me.txtDefaultEmail.Name = "txtDefaultEmail"
        Me.txtDefaultEmail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDefaultEmail.Size = New System.Drawing.Size(440, 120)
        Me.txtDefaultEmail.TabIndex = 0
        Me.txtDefaultEmail.Tag = "memo"
        Me.txtDefaultEmail.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 240)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Default Email Signature"
        '
        'txtSig
        '
        Me.txtSig.ForeColor = System.Drawing.Color.Blue
        Me.txtSig.Location = New System.Drawing.Point(8, 256)
        Me.txtSig.Multiline = True
        Me.txtSig.Name = "txtSig"
        Me.txtSig.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSig.Size = New System.Drawing.Size(440, 56)
        Me.txtSig.TabIndex = 0
        Me.txtSig.Tag = "memo"
        Me.txtSig.Text = ""
        '
        'cmdSpell
        '
        Me.cmdSpell.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSpell.Image = CType(resources.GetObject("cmdSpell.Image"), System.Drawing.Image)
        Me.cmdSpell.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSpell.Location = New System.Drawing.Point(8, 320)
        Me.cmdSpell.Name = "cmdSpell"
        Me.cmdSpell.Size = New System.Drawing.Size(88, 23)
        Me.cmdSpell.TabIndex = 2
        Me.cmdSpell.Text = "Spell Check"
        Me.cmdSpell.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MyTip.SetToolTip(Me.cmdSpell, "Check the spelling in all the text fields")
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(8, 56)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(216, 16)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Default Attachment"
        '
        'txtDefAttach
        '
        Me.txtDefAttach.BackColor = System.Drawing.Color.White
        Me.txtDefAttach.ForeColor = System.Drawing.Color.Blue
        Me.txtDefAttach.Location = New System.Drawing.Point(8, 72)
        Me.txtDefAttach.Name = "txtDefAttach"
        Me.txtDefAttach.ReadOnly = True
        Me.txtDefAttach.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDefAttach.Size = New System.Drawing.Size(376, 21)
        Me.txtDefAttach.TabIndex = 0
        Me.txtDefAttach.Tag = "memo"
        Me.txtDefAttach.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.UcLogin)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(480, 366)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Database Defaults"
        '
        'UcLogin
        '
        Me.UcLogin.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcLogin.Location = New System.Drawing.Point(8, 8)
        Me.UcLogin.Name = "UcLogin"
        Me.UcLogin.Size = New System.Drawing.Size(312, 128)
        Me.UcLogin.TabIndex = 4
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(480, 366)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Miscellaneous"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.cmdRptLoc)
        Me.GroupBox10.Controls.Add(Me.txtReportLoc)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(464, 56)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Default Report Location"
        '
        'cmdRptLoc
        '
        Me.cmdRptLoc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRptLoc.Image = CType(resources.GetObject("cmdRptLoc.Image"), System.Drawing.Image)
        Me.cmdRptLoc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRptLoc.Location = New System.Drawing.Point(400, 24)
        Me.cmdRptLoc.Name = "cmdRptLoc"
        Me.cmdRptLoc.Size = New System.Drawing.Size(52, 21)
        Me.cmdRptLoc.TabIndex = 4
        Me.cmdRptLoc.Text = "..."
        '
        'txtReportLoc
        '
        Me.txtReportLoc.Location = New System.Drawing.Point(8, 24)
        Me.txtReportLoc.Name = "txtReportLoc"
        Me.txtReportLoc.Size = New System.Drawing.Size(376, 21)
        Me.txtReportLoc.TabIndex = 1
        Me.txtReportLoc.Text = ""
        Me.MyTip.SetToolTip(Me.txtReportLoc, "Default location where your Crystal reports are stored")
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'mnuContacts
        '
        Me.mnuContacts.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMAPI, Me.mnuMARS})
        '
        'mnuMAPI
        '
        Me.mnuMAPI.Index = 0
        Me.mnuMAPI.Text = "MAPI Address Book"
        '
        'mnuMARS
        '
        Me.mnuMARS.Index = 1
        Me.mnuMARS.Text = "CRD Address Book"
        '
        'Speller
        '
        Me.Speller.AlwaysShowDialog = False
        Me.Speller.CheckCompoundWords = False
        Me.Speller.ConsiderationRange = 80
        Me.Speller.DictFilePath = Nothing
        Me.Speller.GUILanguage = Keyoti.RapidSpell.LanguageType.English
        Me.Speller.Icon = CType(resources.GetObject("Speller.Icon"), System.Drawing.Icon)
        Me.Speller.IgnoreCapitalizedWords = False
        Me.Speller.IgnoreWordsWithDigits = True
        Me.Speller.IgnoreXML = False
        Me.Speller.IncludeUserDictionaryInSuggestions = False
        Me.Speller.LanguageParser = Keyoti.RapidSpell.LanguageType.English
        Me.Speller.Location = New System.Drawing.Point(300, 200)
        Me.Speller.LookIntoHyphenatedText = True
        Me.Speller.MdiParent = Nothing
        Me.Speller.MinimizeBox = True
        Me.Speller.Modal = False
        Me.Speller.ModalOwner = Nothing
        Me.Speller.Parent = Nothing
        Me.Speller.QueryTextBoxMultiline = True
        Me.Speller.SeparateHyphenWords = False
        Me.Speller.ShowFinishedBoxAtEnd = True
        Me.Speller.ShowInTaskbar = False
        Me.Speller.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.HashingSuggestions
        Me.Speller.SuggestSplitWords = True
        Me.Speller.TextBoxBaseToCheck = Nothing
        Me.Speller.Texts.AddButtonText = "Add"
        Me.Speller.Texts.CancelButtonText = "Cancel"
        Me.Speller.Texts.ChangeAllButtonText = "Change All"
        Me.Speller.Texts.ChangeButtonText = "Change"
        Me.Speller.Texts.CheckCompletePopUpText = "The spelling check is complete."
        Me.Speller.Texts.CheckCompletePopUpTitle = "Spelling"
        Me.Speller.Texts.CheckingSpellingText = "Checking Document..."
        Me.Speller.Texts.DialogTitleText = "Spelling"
        Me.Speller.Texts.FindingSuggestionsLabelText = "Finding Suggestions..."
        Me.Speller.Texts.FindSuggestionsLabelText = "Find Suggestions?"
        Me.Speller.Texts.FinishedCheckingSelectionPopUpText = "Finished checking selection, would you like to check the rest of the text?"
        Me.Speller.Texts.FinishedCheckingSelectionPopUpTitle = "Finished Checking Selection"
        Me.Speller.Texts.IgnoreAllButtonText = "Ignore All"
        Me.Speller.Texts.IgnoreButtonText = "Ignore"
        Me.Speller.Texts.InDictionaryLabelText = "In Dictionary:"
        Me.Speller.Texts.NoSuggestionsText = "No Suggestions."
        Me.Speller.Texts.NotInDictionaryLabelText = "Not In Dictionary:"
        Me.Speller.Texts.RemoveDuplicateWordText = "Remove duplicate word"
        Me.Speller.Texts.ResumeButtonText = "Resume"
        Me.Speller.Texts.SuggestionsLabelText = "Suggestions:"
        Me.Speller.ThirdPartyTextComponentToCheck = Nothing
        Me.Speller.TopLevel = True
        Me.Speller.TopMost = False
        Me.Speller.UserDictionaryFile = Nothing
        Me.Speller.WarnDuplicates = True
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NavBarGroup1
        Me.NavBarControl1.AllowDrop = True
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarGroup1})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.navGeneral, Me.navMessaging, Me.navScheduling, Me.navHousekeeping, Me.navUserDefaults, Me.navDefaultDest, Me.navCluster})
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 0)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.Size = New System.Drawing.Size(136, 483)
        Me.NavBarControl1.Styles.AddReplace("GroupHeader", New DevExpress.Utils.ViewStyleEx("GroupHeader", "NavBarControl", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", True, False, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.Color.Navy, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.NavBarControl1.Styles.AddReplace("Item", New DevExpress.Utils.ViewStyleEx("Item", "NavBarControl", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", True, True, False, DevExpress.Utils.HorzAlignment.Center, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Control, System.Drawing.Color.Navy, System.Drawing.Color.Empty, System.Drawing.Drawing2D.LinearGradientMode.Horizontal))
        Me.NavBarControl1.TabIndex = 5
        Me.NavBarControl1.Text = "NavBarControl1"
        Me.NavBarControl1.View = New DevExpress.XtraNavBar.ViewInfo.XP2ViewInfoRegistrator()
        '
        'NavBarGroup1
        '
        Me.NavBarGroup1.Caption = "Options"
        Me.NavBarGroup1.Expanded = True
        Me.NavBarGroup1.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.navGeneral), New DevExpress.XtraNavBar.NavBarItemLink(Me.navMessaging), New DevExpress.XtraNavBar.NavBarItemLink(Me.navScheduling), New DevExpress.XtraNavBar.NavBarItemLink(Me.navHousekeeping), New DevExpress.XtraNavBar.NavBarItemLink(Me.navUserDefaults), New DevExpress.XtraNavBar.NavBarItemLink(Me.navDefaultDest), New DevExpress.XtraNavBar.NavBarItemLink(Me.navCluster)})
        Me.NavBarGroup1.Name = "NavBarGroup1"
        '
        'navGeneral
        '
        Me.navGeneral.Caption = "General"
        Me.navGeneral.LargeImage = CType(resources.GetObject("navGeneral.LargeImage"), System.Drawing.Image)
        Me.navGeneral.Name = "navGeneral"
        '
        'navMessaging
        '
        Me.navMessaging.Caption = "Messaging"
        Me.navMessaging.LargeImage = CType(resources.GetObject("navMessaging.LargeImage"), System.Drawing.Image)
        Me.navMessaging.Name = "navMessaging"
        '
        'navScheduling
        '
        Me.navScheduling.Caption = "Scheduling"
        Me.navScheduling.LargeImage = CType(resources.GetObject("navScheduling.LargeImage"), System.Drawing.Image)
        Me.navScheduling.Name = "navScheduling"
        '
        'navHousekeeping
        '
        Me.navHousekeeping.Caption = "House Keeping"
        Me.navHousekeeping.LargeImage = CType(resources.GetObject("navHousekeeping.LargeImage"), System.Drawing.Image)
        Me.navHousekeeping.Name = "navHousekeeping"
        '
        'navUserDefaults
        '
        Me.navUserDefaults.Caption = "User Defaults"
        Me.navUserDefaults.LargeImage = CType(resources.GetObject("navUserDefaults.LargeImage"), System.Drawing.Image)
        Me.navUserDefaults.Name = "navUserDefaults"
        '
        'navDefaultDest
        '
        Me.navDefaultDest.Caption = "Default Destinations"
        Me.navDefaultDest.LargeImage = CType(resources.GetObject("navDefaultDest.LargeImage"), System.Drawing.Image)
        Me.navDefaultDest.Name = "navDefaultDest"
        '
        'navCluster
        '
        Me.navCluster.Caption = "Clustering"
        Me.navCluster.LargeImage = CType(resources.GetObject("navCluster.LargeImage"), System.Drawing.Image)
        Me.navCluster.Name = "navCluster"
        '
        'grpDefaultDest
        '
        Me.grpDefaultDest.Controls.Add(Me.UcDest)
        Me.grpDefaultDest.Location = New System.Drawing.Point(144, 24)
        Me.grpDefaultDest.Name = "grpDefaultDest"
        Me.grpDefaultDest.Size = New System.Drawing.Size(504, 416)
        Me.grpDefaultDest.TabIndex = 6
        Me.grpDefaultDest.TabStop = False
        Me.grpDefaultDest.Visible = False
        '
        'UcDest
        '
        Me.UcDest.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcDest.Location = New System.Drawing.Point(8, 16)
        Me.UcDest.Name = "UcDest"
        Me.UcDest.Size = New System.Drawing.Size(488, 392)
        Me.UcDest.TabIndex = 0
        '
        'grpClustering
        '
        Me.grpClustering.Controls.Add(Me.GroupBox6)
        Me.grpClustering.Controls.Add(Me.chkCluster)
        Me.grpClustering.Location = New System.Drawing.Point(144, 24)
        Me.grpClustering.Name = "grpClustering"
        Me.grpClustering.Size = New System.Drawing.Size(504, 416)
        Me.grpClustering.TabIndex = 7
        Me.grpClustering.TabStop = False
        Me.grpClustering.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.grpSlaves)
        Me.GroupBox6.Controls.Add(Me.grpMaster)
        Me.GroupBox6.Controls.Add(Me.cmbClusterType)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Enabled = False
        Me.GroupBox6.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(488, 360)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'grpSlaves
        '
        Me.grpSlaves.Controls.Add(Me.Label30)
        Me.grpSlaves.Controls.Add(Me.Label29)
        Me.grpSlaves.Controls.Add(Me.cmdAddReport)
        Me.grpSlaves.Controls.Add(Me.cmdRemoveReport)
        Me.grpSlaves.Controls.Add(Me.lsvSlaves)
        Me.grpSlaves.Controls.Add(Me.Label27)
        Me.grpSlaves.Controls.Add(Me.txtSlaveTimeout)
        Me.grpSlaves.Controls.Add(Me.txtSlavePoll)
        Me.grpSlaves.Controls.Add(Me.Label28)
        Me.grpSlaves.Location = New System.Drawing.Point(8, 64)
        Me.grpSlaves.Name = "grpSlaves"
        Me.grpSlaves.Size = New System.Drawing.Size(472, 288)
        Me.grpSlaves.TabIndex = 3
        Me.grpSlaves.TabStop = False
        Me.grpSlaves.Text = "Slaves"
        Me.grpSlaves.Visible = False
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(240, 26)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(96, 16)
        Me.Label30.TabIndex = 13
        Me.Label30.Text = "Seconds"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(240, 58)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(96, 16)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "Seconds"
        '
        'cmdAddReport
        '
        Me.cmdAddReport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddReport.Image = CType(resources.GetObject("cmdAddReport.Image"), System.Drawing.Image)
        Me.cmdAddReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddReport.Location = New System.Drawing.Point(392, 88)
        Me.cmdAddReport.Name = "cmdAddReport"
        Me.cmdAddReport.Size = New System.Drawing.Size(75, 24)
        Me.cmdAddReport.TabIndex = 11
        Me.cmdAddReport.Text = "&Add"
        '
        'cmdRemoveReport
        '
        Me.cmdRemoveReport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemoveReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRemoveReport.Image = CType(resources.GetObject("cmdRemoveReport.Image"), System.Drawing.Image)
        Me.cmdRemoveReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemoveReport.Location = New System.Drawing.Point(392, 120)
        Me.cmdRemoveReport.Name = "cmdRemoveReport"
        Me.cmdRemoveReport.Size = New System.Drawing.Size(75, 24)
        Me.cmdRemoveReport.TabIndex = 10
        Me.cmdRemoveReport.Text = "&Remove"
        Me.cmdRemoveReport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lsvSlaves
        '
        Me.lsvSlaves.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lsvSlaves.FullRowSelect = True
        Me.lsvSlaves.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvSlaves.Location = New System.Drawing.Point(8, 88)
        Me.lsvSlaves.Name = "lsvSlaves"
        Me.lsvSlaves.Size = New System.Drawing.Size(376, 192)
        Me.lsvSlaves.TabIndex = 2
        Me.lsvSlaves.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Slave"
        Me.ColumnHeader2.Width = 130
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Path"
        Me.ColumnHeader3.Width = 237
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 24)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 16)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Slave Timeout"
        '
        'txtSlaveTimeout
        '
        Me.txtSlaveTimeout.Location = New System.Drawing.Point(176, 24)
        Me.txtSlaveTimeout.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.txtSlaveTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSlaveTimeout.Name = "txtSlaveTimeout"
        Me.txtSlaveTimeout.Size = New System.Drawing.Size(56, 21)
        Me.txtSlaveTimeout.TabIndex = 0
        Me.txtSlaveTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSlaveTimeout.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtSlavePoll
        '
        Me.txtSlavePoll.Location = New System.Drawing.Point(176, 56)
        Me.txtSlavePoll.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.txtSlavePoll.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSlavePoll.Name = "txtSlavePoll"
        Me.txtSlavePoll.Size = New System.Drawing.Size(56, 21)
        Me.txtSlavePoll.TabIndex = 0
        Me.txtSlavePoll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSlavePoll.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 56)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(112, 16)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "Slave polling interval"
        '
        'grpMaster
        '
        Me.grpMaster.Controls.Add(Me.cmdMaster)
        Me.grpMaster.Controls.Add(Me.txtMaster)
        Me.grpMaster.Location = New System.Drawing.Point(8, 64)
        Me.grpMaster.Name = "grpMaster"
        Me.grpMaster.Size = New System.Drawing.Size(472, 72)
        Me.grpMaster.TabIndex = 4
        Me.grpMaster.TabStop = False
        Me.grpMaster.Text = "Master"
        Me.grpMaster.Visible = False
        '
        'cmdMaster
        '
        Me.cmdMaster.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMaster.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMaster.Image = CType(resources.GetObject("cmdMaster.Image"), System.Drawing.Image)
        Me.cmdMaster.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMaster.Location = New System.Drawing.Point(408, 32)
        Me.cmdMaster.Name = "cmdMaster"
        Me.cmdMaster.Size = New System.Drawing.Size(56, 21)
        Me.cmdMaster.TabIndex = 3
        Me.cmdMaster.Text = "..."
        '
        'txtMaster
        '
        Me.txtMaster.Location = New System.Drawing.Point(8, 32)
        Me.txtMaster.Name = "txtMaster"
        Me.txtMaster.Size = New System.Drawing.Size(376, 21)
        Me.txtMaster.TabIndex = 0
        Me.txtMaster.Text = ""
        '
        'cmbClusterType
        '
        Me.cmbClusterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClusterType.Items.AddRange(New Object() {"Master", "Slave"})
        Me.cmbClusterType.Location = New System.Drawing.Point(8, 32)
        Me.cmbClusterType.Name = "cmbClusterType"
        Me.cmbClusterType.Size = New System.Drawing.Size(248, 21)
        Me.cmbClusterType.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(256, 16)
        Me.Label26.TabIndex = 1
        Me.Label26.Text = "In this cluster, this machine will have the role of"
        '
        'chkCluster
        '
        Me.chkCluster.Location = New System.Drawing.Point(8, 16)
        Me.chkCluster.Name = "chkCluster"
        Me.chkCluster.Size = New System.Drawing.Size(440, 24)
        Me.chkCluster.TabIndex = 0
        Me.chkCluster.Text = "Enable CRD Clustering on this machine"
        '
        'grpSystemPaths
        '
        Me.grpSystemPaths.Controls.Add(Me.cmdReportCache)
        Me.grpSystemPaths.Controls.Add(Me.txtReportCache)
        Me.grpSystemPaths.Controls.Add(Me.Label41)
        Me.grpSystemPaths.Controls.Add(Me.Label42)
        Me.grpSystemPaths.Controls.Add(Me.txtCachedData)
        Me.grpSystemPaths.Controls.Add(Me.cmdCachedData)
        Me.grpSystemPaths.Controls.Add(Me.Label43)
        Me.grpSystemPaths.Controls.Add(Me.txtSnapShots)
        Me.grpSystemPaths.Controls.Add(Me.cmdSnapshots)
        Me.grpSystemPaths.Location = New System.Drawing.Point(144, 24)
        Me.grpSystemPaths.Name = "grpSystemPaths"
        Me.grpSystemPaths.Size = New System.Drawing.Size(504, 416)
        Me.grpSystemPaths.TabIndex = 8
        Me.grpSystemPaths.TabStop = False
        '
        'cmdReportCache
        '
        Me.cmdReportCache.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdReportCache.Image = CType(resources.GetObject("cmdReportCache.Image"), System.Drawing.Image)
        Me.cmdReportCache.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdReportCache.Location = New System.Drawing.Point(440, 56)
        Me.cmdReportCache.Name = "cmdReportCache"
        Me.cmdReportCache.Size = New System.Drawing.Size(52, 21)
        Me.cmdReportCache.TabIndex = 5
        Me.cmdReportCache.Text = "..."
        '
        'txtReportCache
        '
        Me.txtReportCache.Location = New System.Drawing.Point(8, 56)
        Me.txtReportCache.Name = "txtReportCache"
        Me.txtReportCache.Size = New System.Drawing.Size(424, 21)
        Me.txtReportCache.TabIndex = 1
        Me.txtReportCache.Text = ""
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 40)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(216, 16)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Report Cache Folder"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 88)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(216, 16)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Cached Data Folder"
        '
        'txtCachedData
        '
        Me.txtCachedData.Location = New System.Drawing.Point(8, 104)
        Me.txtCachedData.Name = "txtCachedData"
        Me.txtCachedData.Size = New System.Drawing.Size(424, 21)
        Me.txtCachedData.TabIndex = 1
        Me.txtCachedData.Text = ""
        '
        'cmdCachedData
        '
        Me.cmdCachedData.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCachedData.Image = CType(resources.GetObject("cmdCachedData.Image"), System.Drawing.Image)
        Me.cmdCachedData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCachedData.Location = New System.Drawing.Point(440, 104)
        Me.cmdCachedData.Name = "cmdCachedData"
        Me.cmdCachedData.Size = New System.Drawing.Size(52, 21)
        Me.cmdCachedData.TabIndex = 5
        Me.cmdCachedData.Text = "..."
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(8, 136)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(216, 16)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Snapshots Folder"
        '
        'txtSnapShots
        '
        Me.txtSnapShots.Location = New System.Drawing.Point(8, 152)
        Me.txtSnapShots.Name = "txtSnapShots"
        Me.txtSnapShots.Size = New System.Drawing.Size(424, 21)
        Me.txtSnapShots.TabIndex = 1
        Me.txtSnapShots.Text = ""
        '
        'cmdSnapshots
        '
        Me.cmdSnapshots.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSnapshots.Image = CType(resources.GetObject("cmdSnapshots.Image"), System.Drawing.Image)
        Me.cmdSnapshots.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSnapshots.Location = New System.Drawing.Point(440, 152)
        Me.cmdSnapshots.Name = "cmdSnapshots"
        Me.cmdSnapshots.Size = New System.Drawing.Size(52, 21)
        Me.cmdSnapshots.TabIndex = 5
        Me.cmdSnapshots.Text = "..."
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(656, 483)
        Me.Controls.Add(Me.grpMessaging)
        Me.Controls.Add(Me.grpSystemPaths)
        Me.Controls.Add(Me.grpUserDefaults)
        Me.Controls.Add(Me.grpScheduling)
        Me.Controls.Add(Me.grpHouseKeeping)
        Me.Controls.Add(Me.grpGeneral)
        Me.Controls.Add(Me.grpDefaultDest)
        Me.Controls.Add(Me.grpClustering)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.grpGeneral.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpMessaging.ResumeLayout(False)
        Me.tabMessaging.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.grpSMTP.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.grpCRDMail.ResumeLayout(False)
        Me.grpMAPI.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.grpSMSC.ResumeLayout(False)
        Me.grpScheduling.ResumeLayout(False)
        Me.grpServices.ResumeLayout(False)
        Me.grpNTService.ResumeLayout(False)
        Me.grpHouseKeeping.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.txtArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.grpUserDefaults.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefaultDest.ResumeLayout(False)
        Me.grpClustering.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.grpSlaves.ResumeLayout(False)
        CType(Me.txtSlaveTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSlavePoll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMaster.ResumeLayout(False)
        Me.grpSystemPaths.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
