Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDestinationSelect))
        Me.grpEmail = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmdAttach = New System.Windows.Forms.Button
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdTo = New System.Windows.Forms.Button
        Me.cmdCC = New System.Windows.Forms.Button
        Me.cmdBcc = New System.Windows.Forms.Button
        Me.txtCC = New System.Windows.Forms.TextBox
        Me.cmdInsert = New System.Windows.Forms.Button
        Me.cmbMailFormat = New System.Windows.Forms.ComboBox
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.mnuInserter = New System.Windows.Forms.ContextMenu
        Me.mnuUndo = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCut = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuPaste = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuSelectAll = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuDatabase = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuDefSubject = New System.Windows.Forms.MenuItem
        Me.mnuDefMsg = New System.Windows.Forms.MenuItem
        Me.mnuSignature = New System.Windows.Forms.MenuItem
        Me.mnuAttachment = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnuSpell = New System.Windows.Forms.MenuItem
        Me.txtBCC = New System.Windows.Forms.TextBox
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtAttach = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbServer = New System.Windows.Forms.ComboBox
        Me.chkEmbed = New System.Windows.Forms.CheckBox
        Me.chkburst = New System.Windows.Forms.CheckBox
        Me.grpPrinter = New System.Windows.Forms.GroupBox
        Me.lsvPrinters = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.cmdAddPrinter = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbPrinters = New System.Windows.Forms.ComboBox
        Me.cmdRemovePrinter = New System.Windows.Forms.Button
        Me.grpFile = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.cmbDUN = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.chkDUN = New System.Windows.Forms.CheckBox
        Me.chkHouseKeeping = New System.Windows.Forms.CheckBox
        Me.grpHouseKeeping = New System.Windows.Forms.GroupBox
        Me.cmbUnit = New System.Windows.Forms.ComboBox
        Me.txtHouseNum = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtDirectory = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.cmdInsert2 = New System.Windows.Forms.Button
        Me.grpFTP = New System.Windows.Forms.GroupBox
        Me.cmdFTPTest = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtFTPDir = New System.Windows.Forms.TextBox
        Me.txtFTPServer = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtFTPUsername = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtFTPPassword = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbDestination = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tabDestination = New System.Windows.Forms.TabControl
        Me.tbDestination = New System.Windows.Forms.TabPage
        Me.grpSMS = New System.Windows.Forms.GroupBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtSMSMsg = New System.Windows.Forms.TextBox
        Me.txtSMSNumber = New System.Windows.Forms.TextBox
        Me.cmdSMSTo = New System.Windows.Forms.Button
        Me.grpFax = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txtFaxTo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFaxFrom = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtFaxComments = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbFaxDevice = New System.Windows.Forms.ComboBox
        Me.txtFaxNumber = New System.Windows.Forms.TextBox
        Me.cmdFaxTo = New System.Windows.Forms.Button
        Me.AxFaxmanJr1 = New AxFaxmanJr.AxFaxmanJr
        Me.AxFaxFinder1 = New AxFaxmanJr.AxFaxFinder
        Me.tbOutput = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.grpZip = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtZipCode = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmbEncryptionLevel = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtConfirmCode = New System.Windows.Forms.TextBox
        Me.chkZipSecurity = New System.Windows.Forms.CheckBox
        Me.cmdProps = New System.Windows.Forms.Button
        Me.chkZip = New System.Windows.Forms.CheckBox
        Me.cmbFormat = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.chkSplit = New System.Windows.Forms.CheckBox
        Me.chkIncludeAttach = New System.Windows.Forms.CheckBox
        Me.tbNaming = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmbDateTime = New System.Windows.Forms.ComboBox
        Me.chkCustomExt = New System.Windows.Forms.CheckBox
        Me.txtCustomName = New System.Windows.Forms.TextBox
        Me.optNaming = New System.Windows.Forms.RadioButton
        Me.optCustomName = New System.Windows.Forms.RadioButton
        Me.txtCustomExt = New System.Windows.Forms.TextBox
        Me.chkAppendDateTime = New System.Windows.Forms.CheckBox
        Me.txtDefault = New System.Windows.Forms.TextBox
        Me.tbDelivery = New System.Windows.Forms.TabPage
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDefer = New System.Windows.Forms.NumericUpDown
        Me.chkDefer = New System.Windows.Forms.CheckBox
        Me.tbPGP = New System.Windows.Forms.TabPage
        Me.UcPGP = New crd5.ucPGP
        Me.chkPGP = New System.Windows.Forms.CheckBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ep = New System.Windows.Forms.ErrorProvider
        Me.fbg = New System.Windows.Forms.FolderBrowserDialog
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.mnuContacts = New System.Windows.Forms.ContextMenu
        Me.mnuMAPI = New System.Windows.Forms.MenuItem
        Me.mnuMARS = New System.Windows.Forms.MenuItem
        Me.mnuDB = New System.Windows.Forms.MenuItem
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.ofg = New System.Windows.Forms.OpenFileDialog
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.mnuSubInsert = New System.Windows.Forms.ContextMenu
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.Speller = New Keyoti.RapidSpell.RapidSpellDialog
        Me.grpEmail.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.grpPrinter.SuspendLayout()
        Me.grpFile.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.grpHouseKeeping.SuspendLayout()
        CType(Me.txtHouseNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFTP.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabDestination.SuspendLayout()
        Me.tbDestination.SuspendLayout()
        Me.grpSMS.SuspendLayout()
        Me.grpFax.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.AxFaxmanJr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFaxFinder1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbOutput.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpZip.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tbNaming.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tbDelivery.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.txtDefer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPGP.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpEmail
        '
        Me.grpEmail.Controls.Add(Me.GroupBox5)
        Me.grpEmail.Location = New System.Drawing.Point(8, 8)
        Me.grpEmail.Name = "grpEmail"
        Me.grpEmail.Size = New System.Drawing.Size(424, 320)
        Me.grpEmail.TabIndex = 8
        Me.grpEmail.TabStop = False
        Me.grpEmail.Text = "Email"
        Me.grpEmail.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cmdAttach)
        Me.GroupBox5.Controls.Add(Me.txtTo)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.cmdTo)
        Me.GroupBox5.Controls.Add(Me.cmdCC)
        Me.GroupBox5.Controls.Add(Me.cmdBcc)
        Me.GroupBox5.Controls.Add(Me.txtCC)
        Me.GroupBox5.Controls.Add(Me.cmdInsert)
        Me.GroupBox5.Controls.Add(Me.cmbMailFormat)
        Me.GroupBox5.Controls.Add(Me.txtMsg)
        Me.GroupBox5.Controls.Add(Me.txtBCC)
        Me.GroupBox5.Controls.Add(Me.txtSubject)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.txtAttach)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cmbServer)
        Me.GroupBox5.Controls.Add(Me.chkEmbed)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(408, 296)
        Me.GroupBox5.TabIndex = 25
        Me.GroupBox5.TabStop = False
        '
        'cmdAttach
        '
        Me.cmdAttach.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAttach.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAttach.Image = CType(resources.GetObject("cmdAttach.Image"), System.Drawing.Image)
        Me.cmdAttach.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAttach.Location = New System.Drawing.Point(8, 112)
        Me.cmdAttach.Name = "cmdAttach"
        Me.cmdAttach.Size = New System.Drawing.Size(64, 21)
        Me.cmdAttach.TabIndex = 7
        Me.cmdAttach.Text = "Attach"
        Me.cmdAttach.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTo
        '
        Me.txtTo.ForeColor = System.Drawing.Color.Blue
        Me.txtTo.Location = New System.Drawing.Point(88, 16)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(296, 21)
        Me.txtTo.TabIndex = 1
        Me.txtTo.Tag = "memo"
        Me.txtTo.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 242)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Mail Format"
        '
        'cmdTo
        '
        Me.cmdTo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdTo.Image = CType(resources.GetObject("cmdTo.Image"), System.Drawing.Image)
        Me.cmdTo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdTo.Location = New System.Drawing.Point(8, 16)
        Me.cmdTo.Name = "cmdTo"
        Me.cmdTo.Size = New System.Drawing.Size(64, 21)
        Me.cmdTo.TabIndex = 0
        Me.cmdTo.Text = "To..."
        Me.cmdTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdCC
        '
        Me.cmdCC.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCC.Image = CType(resources.GetObject("cmdCC.Image"), System.Drawing.Image)
        Me.cmdCC.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCC.Location = New System.Drawing.Point(8, 40)
        Me.cmdCC.Name = "cmdCC"
        Me.cmdCC.Size = New System.Drawing.Size(64, 21)
        Me.cmdCC.TabIndex = 2
        Me.cmdCC.Text = "CC..."
        Me.cmdCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBcc
        '
        Me.cmdBcc.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBcc.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBcc.Image = CType(resources.GetObject("cmdBcc.Image"), System.Drawing.Image)
        Me.cmdBcc.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdBcc.Location = New System.Drawing.Point(8, 64)
        Me.cmdBcc.Name = "cmdBcc"
        Me.cmdBcc.Size = New System.Drawing.Size(64, 21)
        Me.cmdBcc.TabIndex = 4
        Me.cmdBcc.Text = "BCC..."
        Me.cmdBcc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCC
        '
        Me.txtCC.ForeColor = System.Drawing.Color.Blue
        Me.txtCC.Location = New System.Drawing.Point(88, 40)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(296, 21)
        Me.txtCC.TabIndex = 3
        Me.txtCC.Tag = "memo"
        Me.txtCC.Text = ""
        '
        'cmdInsert
        '
        Me.cmdInsert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdInsert.Image = CType(resources.GetObject("cmdInsert.Image"), System.Drawing.Image)
        Me.cmdInsert.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdInsert.Location = New System.Drawing.Point(360, 264)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.Size = New System.Drawing.Size(24, 23)
        Me.cmdInsert.TabIndex = 24
        Me.cmdInsert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbMailFormat
        '
        Me.cmbMailFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMailFormat.Items.AddRange(New Object() {"TEXT", "HTML"})
        Me.cmbMailFormat.Location = New System.Drawing.Point(80, 240)
        Me.cmbMailFormat.Name = "cmbMailFormat"
        Me.cmbMailFormat.Size = New System.Drawing.Size(120, 21)
        Me.cmbMailFormat.TabIndex = 26
        '
        'txtMsg
        '
        Me.txtMsg.ContextMenu = Me.mnuInserter
        Me.txtMsg.ForeColor = System.Drawing.Color.Blue
        Me.txtMsg.Location = New System.Drawing.Point(8, 144)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(376, 88)
        Me.txtMsg.TabIndex = 9
        Me.txtMsg.Tag = "memo"
        Me.txtMsg.Text = ""
        '
        'mnuInserter
        '
        Me.mnuInserter.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUndo, Me.MenuItem3, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuDelete, Me.MenuItem6, Me.mnuSelectAll, Me.MenuItem7, Me.MenuItem1, Me.MenuItem13, Me.mnuSpell})
        '
        'mnuUndo
        '
        Me.mnuUndo.Index = 0
        Me.mnuUndo.Text = "Undo"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuCut
        '
        Me.mnuCut.Index = 2
        Me.mnuCut.Text = "Cut"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 3
        Me.mnuCopy.Text = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Index = 4
        Me.mnuPaste.Text = "Paste"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 5
        Me.mnuDelete.Text = "Delete"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 6
        Me.MenuItem6.Text = "-"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Index = 7
        Me.mnuSelectAll.Text = "Select All"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 8
        Me.MenuItem7.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem4, Me.mnuDatabase, Me.MenuItem5, Me.mnuDefSubject, Me.mnuDefMsg, Me.mnuSignature, Me.mnuAttachment})
        Me.MenuItem1.Text = "Insert"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "Constants"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "-"
        '
        'mnuDatabase
        '
        Me.mnuDatabase.Index = 2
        Me.mnuDatabase.Text = "Database Field"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'mnuDefSubject
        '
        Me.mnuDefSubject.Index = 4
        Me.mnuDefSubject.Text = "Default Subject"
        '
        'mnuDefMsg
        '
        Me.mnuDefMsg.Index = 5
        Me.mnuDefMsg.Text = "Default Message"
        '
        'mnuSignature
        '
        Me.mnuSignature.Index = 6
        Me.mnuSignature.Text = "Default Signature"
        '
        'mnuAttachment
        '
        Me.mnuAttachment.Index = 7
        Me.mnuAttachment.Text = "Default Attachment"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 10
        Me.MenuItem13.Text = "-"
        '
        'mnuSpell
        '
        Me.mnuSpell.Index = 11
        Me.mnuSpell.Text = "Spell Check"
        '
        'txtBCC
        '
        Me.txtBCC.ForeColor = System.Drawing.Color.Blue
        Me.txtBCC.Location = New System.Drawing.Point(88, 64)
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.Size = New System.Drawing.Size(296, 21)
        Me.txtBCC.TabIndex = 5
        Me.txtBCC.Tag = "memo"
        Me.txtBCC.Text = ""
        '
        'txtSubject
        '
        Me.txtSubject.ContextMenu = Me.mnuInserter
        Me.txtSubject.ForeColor = System.Drawing.Color.Blue
        Me.txtSubject.Location = New System.Drawing.Point(88, 88)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(296, 21)
        Me.txtSubject.TabIndex = 6
        Me.txtSubject.Tag = "memo"
        Me.txtSubject.Text = ""
        '
        'Label14
        '
        Me.Label14.Enabled = False
        Me.Label14.Location = New System.Drawing.Point(8, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 16)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "Subject"
        '
        'txtAttach
        '
        Me.txtAttach.BackColor = System.Drawing.Color.White
        Me.txtAttach.ContextMenu = Me.mnuInserter
        Me.txtAttach.ForeColor = System.Drawing.Color.Blue
        Me.txtAttach.Location = New System.Drawing.Point(88, 112)
        Me.txtAttach.Name = "txtAttach"
        Me.txtAttach.Size = New System.Drawing.Size(296, 21)
        Me.txtAttach.TabIndex = 8
        Me.txtAttach.Tag = "memo"
        Me.txtAttach.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 266)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Mail Server"
        '
        'cmbServer
        '
        Me.cmbServer.Items.AddRange(New Object() {"Default"})
        Me.cmbServer.Location = New System.Drawing.Point(80, 264)
        Me.cmbServer.Name = "cmbServer"
        Me.cmbServer.Size = New System.Drawing.Size(120, 21)
        Me.cmbServer.TabIndex = 26
        '
        'chkEmbed
        '
        Me.chkEmbed.BackColor = System.Drawing.SystemColors.Control
        Me.chkEmbed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmbed.ForeColor = System.Drawing.Color.Navy
        Me.chkEmbed.Location = New System.Drawing.Point(208, 240)
        Me.chkEmbed.Name = "chkEmbed"
        Me.chkEmbed.Size = New System.Drawing.Size(192, 21)
        Me.chkEmbed.TabIndex = 10
        Me.chkEmbed.Text = "Embed report into email body"
        '
        'chkburst
        '
        Me.chkburst.Location = New System.Drawing.Point(24, 488)
        Me.chkburst.Name = "chkburst"
        Me.chkburst.Size = New System.Drawing.Size(192, 24)
        Me.chkburst.TabIndex = 26
        Me.chkburst.Text = "Use report bursting for emails"
        Me.chkburst.Visible = False
        '
        'grpPrinter
        '
        Me.grpPrinter.Controls.Add(Me.lsvPrinters)
        Me.grpPrinter.Controls.Add(Me.cmdAddPrinter)
        Me.grpPrinter.Controls.Add(Me.Label16)
        Me.grpPrinter.Controls.Add(Me.cmbPrinters)
        Me.grpPrinter.Controls.Add(Me.cmdRemovePrinter)
        Me.grpPrinter.Location = New System.Drawing.Point(8, 8)
        Me.grpPrinter.Name = "grpPrinter"
        Me.grpPrinter.Size = New System.Drawing.Size(424, 320)
        Me.grpPrinter.TabIndex = 10
        Me.grpPrinter.TabStop = False
        Me.grpPrinter.Text = "Printer"
        Me.grpPrinter.Visible = False
        '
        'lsvPrinters
        '
        Me.lsvPrinters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lsvPrinters.FullRowSelect = True
        Me.lsvPrinters.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lsvPrinters.Location = New System.Drawing.Point(8, 96)
        Me.lsvPrinters.Name = "lsvPrinters"
        Me.lsvPrinters.Size = New System.Drawing.Size(392, 192)
        Me.lsvPrinters.TabIndex = 3
        Me.lsvPrinters.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Printer Name"
        Me.ColumnHeader3.Width = 325
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Copies"
        '
        'cmdAddPrinter
        '
        Me.cmdAddPrinter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddPrinter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAddPrinter.Image = CType(resources.GetObject("cmdAddPrinter.Image"), System.Drawing.Image)
        Me.cmdAddPrinter.Location = New System.Drawing.Point(365, 64)
        Me.cmdAddPrinter.Name = "cmdAddPrinter"
        Me.cmdAddPrinter.Size = New System.Drawing.Size(35, 24)
        Me.cmdAddPrinter.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.Enabled = False
        Me.Label16.Location = New System.Drawing.Point(8, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(160, 16)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Select Printers"
        '
        'cmbPrinters
        '
        Me.cmbPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinters.ForeColor = System.Drawing.Color.Blue
        Me.cmbPrinters.Location = New System.Drawing.Point(8, 40)
        Me.cmbPrinters.Name = "cmbPrinters"
        Me.cmbPrinters.Size = New System.Drawing.Size(392, 21)
        Me.cmbPrinters.TabIndex = 0
        '
        'cmdRemovePrinter
        '
        Me.cmdRemovePrinter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemovePrinter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRemovePrinter.Image = CType(resources.GetObject("cmdRemovePrinter.Image"), System.Drawing.Image)
        Me.cmdRemovePrinter.Location = New System.Drawing.Point(8, 64)
        Me.cmdRemovePrinter.Name = "cmdRemovePrinter"
        Me.cmdRemovePrinter.Size = New System.Drawing.Size(35, 24)
        Me.cmdRemovePrinter.TabIndex = 2
        '
        'grpFile
        '
        Me.grpFile.Controls.Add(Me.GroupBox8)
        Me.grpFile.Controls.Add(Me.GroupBox7)
        Me.grpFile.Controls.Add(Me.chkDUN)
        Me.grpFile.Controls.Add(Me.chkHouseKeeping)
        Me.grpFile.Controls.Add(Me.grpHouseKeeping)
        Me.grpFile.Controls.Add(Me.Label15)
        Me.grpFile.Controls.Add(Me.txtDirectory)
        Me.grpFile.Controls.Add(Me.cmdBrowse)
        Me.grpFile.Controls.Add(Me.cmdInsert2)
        Me.grpFile.Location = New System.Drawing.Point(8, 8)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(424, 320)
        Me.grpFile.TabIndex = 1
        Me.grpFile.TabStop = False
        Me.grpFile.Text = "File"
        Me.grpFile.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(408, 8)
        Me.GroupBox8.TabIndex = 29
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Tag = "3dline"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cmbDUN)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Controls.Add(Me.cmdConnect)
        Me.GroupBox7.Enabled = False
        Me.GroupBox7.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(408, 72)
        Me.GroupBox7.TabIndex = 28
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Dial-Up Networking Setup"
        '
        'cmbDUN
        '
        Me.cmbDUN.Location = New System.Drawing.Point(8, 40)
        Me.cmbDUN.Name = "cmbDUN"
        Me.cmbDUN.Size = New System.Drawing.Size(280, 21)
        Me.cmbDUN.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(192, 16)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Connection Name"
        '
        'cmdConnect
        '
        Me.cmdConnect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdConnect.Image = CType(resources.GetObject("cmdConnect.Image"), System.Drawing.Image)
        Me.cmdConnect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdConnect.Location = New System.Drawing.Point(312, 40)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(88, 21)
        Me.cmdConnect.TabIndex = 1
        Me.cmdConnect.Text = "Connect"
        Me.cmdConnect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDUN
        '
        Me.chkDUN.Location = New System.Drawing.Point(8, 16)
        Me.chkDUN.Name = "chkDUN"
        Me.chkDUN.Size = New System.Drawing.Size(200, 24)
        Me.chkDUN.TabIndex = 27
        Me.chkDUN.Text = "Connect using dial-up networking"
        '
        'chkHouseKeeping
        '
        Me.chkHouseKeeping.Location = New System.Drawing.Point(8, 208)
        Me.chkHouseKeeping.Name = "chkHouseKeeping"
        Me.chkHouseKeeping.Size = New System.Drawing.Size(336, 24)
        Me.chkHouseKeeping.TabIndex = 26
        Me.chkHouseKeeping.Text = "Enable housekeeping for this destination"
        '
        'grpHouseKeeping
        '
        Me.grpHouseKeeping.Controls.Add(Me.cmbUnit)
        Me.grpHouseKeeping.Controls.Add(Me.txtHouseNum)
        Me.grpHouseKeeping.Controls.Add(Me.Label4)
        Me.grpHouseKeeping.Enabled = False
        Me.grpHouseKeeping.Location = New System.Drawing.Point(8, 232)
        Me.grpHouseKeeping.Name = "grpHouseKeeping"
        Me.grpHouseKeeping.Size = New System.Drawing.Size(408, 72)
        Me.grpHouseKeeping.TabIndex = 25
        Me.grpHouseKeeping.TabStop = False
        Me.grpHouseKeeping.Text = "House Keeping"
        '
        'cmbUnit
        '
        Me.cmbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnit.Items.AddRange(New Object() {"Minutes", "Hours", "Days", "Weeks", "Months"})
        Me.cmbUnit.Location = New System.Drawing.Point(232, 32)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(168, 21)
        Me.cmbUnit.TabIndex = 2
        '
        'txtHouseNum
        '
        Me.txtHouseNum.Location = New System.Drawing.Point(160, 32)
        Me.txtHouseNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtHouseNum.Name = "txtHouseNum"
        Me.txtHouseNum.Size = New System.Drawing.Size(64, 21)
        Me.txtHouseNum.TabIndex = 1
        Me.txtHouseNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHouseNum.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Delete reports older than"
        '
        'Label15
        '
        Me.Label15.Enabled = False
        Me.Label15.Location = New System.Drawing.Point(16, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(160, 16)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Destination Directory"
        '
        'txtDirectory
        '
        Me.txtDirectory.BackColor = System.Drawing.Color.White
        Me.txtDirectory.ContextMenu = Me.mnuInserter
        Me.txtDirectory.ForeColor = System.Drawing.Color.Blue
        Me.txtDirectory.Location = New System.Drawing.Point(16, 136)
        Me.txtDirectory.Name = "txtDirectory"
        Me.txtDirectory.Size = New System.Drawing.Size(336, 21)
        Me.txtDirectory.TabIndex = 0
        Me.txtDirectory.Tag = "memo"
        Me.txtDirectory.Text = ""
        '
        'cmdBrowse
        '
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBrowse.Image = CType(resources.GetObject("cmdBrowse.Image"), System.Drawing.Image)
        Me.cmdBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBrowse.Location = New System.Drawing.Point(368, 136)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(40, 21)
        Me.cmdBrowse.TabIndex = 1
        Me.cmdBrowse.Text = "..."
        Me.cmdBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdInsert2
        '
        Me.cmdInsert2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdInsert2.Image = CType(resources.GetObject("cmdInsert2.Image"), System.Drawing.Image)
        Me.cmdInsert2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdInsert2.Location = New System.Drawing.Point(328, 160)
        Me.cmdInsert2.Name = "cmdInsert2"
        Me.cmdInsert2.Size = New System.Drawing.Size(24, 23)
        Me.cmdInsert2.TabIndex = 24
        Me.cmdInsert2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpFTP
        '
        Me.grpFTP.Controls.Add(Me.cmdFTPTest)
        Me.grpFTP.Controls.Add(Me.Label20)
        Me.grpFTP.Controls.Add(Me.txtFTPDir)
        Me.grpFTP.Controls.Add(Me.txtFTPServer)
        Me.grpFTP.Controls.Add(Me.Label17)
        Me.grpFTP.Controls.Add(Me.txtFTPUsername)
        Me.grpFTP.Controls.Add(Me.Label18)
        Me.grpFTP.Controls.Add(Me.Label19)
        Me.grpFTP.Controls.Add(Me.txtFTPPassword)
        Me.grpFTP.Location = New System.Drawing.Point(8, 8)
        Me.grpFTP.Name = "grpFTP"
        Me.grpFTP.Size = New System.Drawing.Size(424, 320)
        Me.grpFTP.TabIndex = 11
        Me.grpFTP.TabStop = False
        Me.grpFTP.Text = "File Transfer Protocol"
        Me.grpFTP.Visible = False
        '
        'cmdFTPTest
        '
        Me.cmdFTPTest.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFTPTest.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFTPTest.Location = New System.Drawing.Point(264, 120)
        Me.cmdFTPTest.Name = "cmdFTPTest"
        Me.cmdFTPTest.Size = New System.Drawing.Size(56, 21)
        Me.cmdFTPTest.TabIndex = 4
        Me.cmdFTPTest.Text = "Test..."
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 144)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(272, 16)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "FTP Directory (leave blank for root)"
        '
        'txtFTPDir
        '
        Me.txtFTPDir.ForeColor = System.Drawing.Color.Blue
        Me.txtFTPDir.Location = New System.Drawing.Point(8, 160)
        Me.txtFTPDir.Name = "txtFTPDir"
        Me.txtFTPDir.Size = New System.Drawing.Size(384, 21)
        Me.txtFTPDir.TabIndex = 3
        Me.txtFTPDir.Text = ""
        '
        'txtFTPServer
        '
        Me.txtFTPServer.ForeColor = System.Drawing.Color.Blue
        Me.txtFTPServer.Location = New System.Drawing.Point(8, 40)
        Me.txtFTPServer.Name = "txtFTPServer"
        Me.txtFTPServer.Size = New System.Drawing.Size(384, 21)
        Me.txtFTPServer.TabIndex = 0
        Me.txtFTPServer.Text = ""
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(272, 16)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "FTP Server Address"
        '
        'txtFTPUsername
        '
        Me.txtFTPUsername.ForeColor = System.Drawing.Color.Blue
        Me.txtFTPUsername.Location = New System.Drawing.Point(8, 80)
        Me.txtFTPUsername.Name = "txtFTPUsername"
        Me.txtFTPUsername.Size = New System.Drawing.Size(232, 21)
        Me.txtFTPUsername.TabIndex = 1
        Me.txtFTPUsername.Text = ""
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 64)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(272, 16)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "FTP UserName"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 104)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(272, 16)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "FTP Password"
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.ForeColor = System.Drawing.Color.Blue
        Me.txtFTPPassword.Location = New System.Drawing.Point(8, 120)
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtFTPPassword.Size = New System.Drawing.Size(232, 21)
        Me.txtFTPPassword.TabIndex = 2
        Me.txtFTPPassword.Text = ""
        '
        'Label9
        '
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(8, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(160, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Destination"
        '
        'cmbDestination
        '
        Me.cmbDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDestination.ForeColor = System.Drawing.Color.Blue
        Me.cmbDestination.Location = New System.Drawing.Point(8, 32)
        Me.cmbDestination.Name = "cmbDestination"
        Me.cmbDestination.Size = New System.Drawing.Size(160, 21)
        Me.cmbDestination.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbDestination)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.tabDestination)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 432)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'tabDestination
        '
        Me.tabDestination.Controls.Add(Me.tbDestination)
        Me.tabDestination.Controls.Add(Me.tbOutput)
        Me.tabDestination.Controls.Add(Me.tbNaming)
        Me.tabDestination.Controls.Add(Me.tbDelivery)
        Me.tabDestination.Controls.Add(Me.tbPGP)
        Me.tabDestination.Location = New System.Drawing.Point(8, 64)
        Me.tabDestination.Name = "tabDestination"
        Me.tabDestination.SelectedIndex = 0
        Me.tabDestination.Size = New System.Drawing.Size(448, 360)
        Me.tabDestination.TabIndex = 12
        Me.tabDestination.Visible = False
        '
        'tbDestination
        '
        Me.tbDestination.Controls.Add(Me.grpFTP)
        Me.tbDestination.Controls.Add(Me.grpEmail)
        Me.tbDestination.Controls.Add(Me.grpFile)
        Me.tbDestination.Controls.Add(Me.grpSMS)
        Me.tbDestination.Controls.Add(Me.grpFax)
        Me.tbDestination.Controls.Add(Me.grpPrinter)
        Me.tbDestination.Location = New System.Drawing.Point(4, 22)
        Me.tbDestination.Name = "tbDestination"
        Me.tbDestination.Size = New System.Drawing.Size(440, 334)
        Me.tbDestination.TabIndex = 0
        Me.tbDestination.Text = "Destination Setup"
        '
        'grpSMS
        '
        Me.grpSMS.Controls.Add(Me.Label23)
        Me.grpSMS.Controls.Add(Me.txtSMSMsg)
        Me.grpSMS.Controls.Add(Me.txtSMSNumber)
        Me.grpSMS.Controls.Add(Me.cmdSMSTo)
        Me.grpSMS.Location = New System.Drawing.Point(8, 8)
        Me.grpSMS.Name = "grpSMS"
        Me.grpSMS.Size = New System.Drawing.Size(424, 320)
        Me.grpSMS.TabIndex = 27
        Me.grpSMS.TabStop = False
        Me.grpSMS.Text = "SMS"
        Me.grpSMS.Visible = False
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 296)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(168, 16)
        Me.Label23.TabIndex = 5
        Me.Label23.Text = "Characters Left: "
        '
        'txtSMSMsg
        '
        Me.txtSMSMsg.ContextMenu = Me.mnuInserter
        Me.txtSMSMsg.Location = New System.Drawing.Point(8, 56)
        Me.txtSMSMsg.MaxLength = 160
        Me.txtSMSMsg.Multiline = True
        Me.txtSMSMsg.Name = "txtSMSMsg"
        Me.txtSMSMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSMSMsg.Size = New System.Drawing.Size(376, 232)
        Me.txtSMSMsg.TabIndex = 4
        Me.txtSMSMsg.Tag = "memo"
        Me.txtSMSMsg.Text = ""
        '
        'txtSMSNumber
        '
        Me.txtSMSNumber.ForeColor = System.Drawing.Color.Blue
        Me.txtSMSNumber.Location = New System.Drawing.Point(88, 24)
        Me.txtSMSNumber.Name = "txtSMSNumber"
        Me.txtSMSNumber.Size = New System.Drawing.Size(296, 21)
        Me.txtSMSNumber.TabIndex = 3
        Me.txtSMSNumber.Tag = "memo"
        Me.txtSMSNumber.Text = ""
        '
        'cmdSMSTo
        '
        Me.cmdSMSTo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSMSTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSMSTo.Image = CType(resources.GetObject("cmdSMSTo.Image"), System.Drawing.Image)
        Me.cmdSMSTo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSMSTo.Location = New System.Drawing.Point(8, 24)
        Me.cmdSMSTo.Name = "cmdSMSTo"
        Me.cmdSMSTo.Size = New System.Drawing.Size(64, 21)
        Me.cmdSMSTo.TabIndex = 2
        Me.cmdSMSTo.Text = "To..."
        Me.cmdSMSTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpFax
        '
        Me.grpFax.Controls.Add(Me.GroupBox6)
        Me.grpFax.Controls.Add(Me.Label6)
        Me.grpFax.Controls.Add(Me.cmbFaxDevice)
        Me.grpFax.Controls.Add(Me.txtFaxNumber)
        Me.grpFax.Controls.Add(Me.cmdFaxTo)
        Me.grpFax.Controls.Add(Me.AxFaxmanJr1)
        Me.grpFax.Controls.Add(Me.AxFaxFinder1)
        Me.grpFax.Location = New System.Drawing.Point(8, 8)
        Me.grpFax.Name = "grpFax"
        Me.grpFax.Size = New System.Drawing.Size(424, 320)
        Me.grpFax.TabIndex = 13
        Me.grpFax.TabStop = False
        Me.grpFax.Text = "Fax"
        Me.grpFax.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtFaxTo)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.txtFaxFrom)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.txtFaxComments)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 88)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(392, 224)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Cover Page"
        '
        'txtFaxTo
        '
        Me.txtFaxTo.Location = New System.Drawing.Point(88, 24)
        Me.txtFaxTo.Name = "txtFaxTo"
        Me.txtFaxTo.Size = New System.Drawing.Size(288, 21)
        Me.txtFaxTo.TabIndex = 1
        Me.txtFaxTo.Text = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "To"
        '
        'txtFaxFrom
        '
        Me.txtFaxFrom.Location = New System.Drawing.Point(88, 56)
        Me.txtFaxFrom.Name = "txtFaxFrom"
        Me.txtFaxFrom.Size = New System.Drawing.Size(288, 21)
        Me.txtFaxFrom.TabIndex = 1
        Me.txtFaxFrom.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 16)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "From"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 88)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Comments"
        '
        'txtFaxComments
        '
        Me.txtFaxComments.Location = New System.Drawing.Point(8, 104)
        Me.txtFaxComments.Multiline = True
        Me.txtFaxComments.Name = "txtFaxComments"
        Me.txtFaxComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFaxComments.Size = New System.Drawing.Size(368, 112)
        Me.txtFaxComments.TabIndex = 1
        Me.txtFaxComments.Text = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Fax Device"
        '
        'cmbFaxDevice
        '
        Me.cmbFaxDevice.Location = New System.Drawing.Point(96, 56)
        Me.cmbFaxDevice.Name = "cmbFaxDevice"
        Me.cmbFaxDevice.Size = New System.Drawing.Size(304, 21)
        Me.cmbFaxDevice.TabIndex = 2
        '
        'txtFaxNumber
        '
        Me.txtFaxNumber.Location = New System.Drawing.Point(96, 24)
        Me.txtFaxNumber.Name = "txtFaxNumber"
        Me.txtFaxNumber.Size = New System.Drawing.Size(304, 21)
        Me.txtFaxNumber.TabIndex = 1
        Me.txtFaxNumber.Text = ""
        '
        'cmdFaxTo
        '
        Me.cmdFaxTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFaxTo.Image = CType(resources.GetObject("cmdFaxTo.Image"), System.Drawing.Image)
        Me.cmdFaxTo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdFaxTo.Location = New System.Drawing.Point(8, 24)
        Me.cmdFaxTo.Name = "cmdFaxTo"
        Me.cmdFaxTo.TabIndex = 0
        Me.cmdFaxTo.Text = "Fax No."
        Me.cmdFaxTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AxFaxmanJr1
        '
        Me.AxFaxmanJr1.ContainingControl = Me
        Me.AxFaxmanJr1.Enabled = True
        Me.AxFaxmanJr1.Location = New System.Drawing.Point(72, 48)
        Me.AxFaxmanJr1.Name = "AxFaxmanJr1"
        Me.AxFaxmanJr1.OcxState = CType(resources.GetObject("AxFaxmanJr1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFaxmanJr1.Size = New System.Drawing.Size(32, 32)
        Me.AxFaxmanJr1.TabIndex = 13
        '
        'AxFaxFinder1
        '
        Me.AxFaxFinder1.ContainingControl = Me
        Me.AxFaxFinder1.Enabled = True
        Me.AxFaxFinder1.Location = New System.Drawing.Point(384, 72)
        Me.AxFaxFinder1.Name = "AxFaxFinder1"
        Me.AxFaxFinder1.OcxState = CType(resources.GetObject("AxFaxFinder1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFaxFinder1.Size = New System.Drawing.Size(32, 32)
        Me.AxFaxFinder1.TabIndex = 14
        '
        'tbOutput
        '
        Me.tbOutput.Controls.Add(Me.GroupBox2)
        Me.tbOutput.Controls.Add(Me.chkIncludeAttach)
        Me.tbOutput.Location = New System.Drawing.Point(4, 22)
        Me.tbOutput.Name = "tbOutput"
        Me.tbOutput.Size = New System.Drawing.Size(440, 334)
        Me.tbOutput.TabIndex = 1
        Me.tbOutput.Text = "Output Format"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.grpZip)
        Me.GroupBox2.Controls.Add(Me.cmdProps)
        Me.GroupBox2.Controls.Add(Me.chkZip)
        Me.GroupBox2.Controls.Add(Me.cmbFormat)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.chkSplit)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(424, 304)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'grpZip
        '
        Me.grpZip.Controls.Add(Me.Panel1)
        Me.grpZip.Controls.Add(Me.chkZipSecurity)
        Me.grpZip.Location = New System.Drawing.Point(56, 80)
        Me.grpZip.Name = "grpZip"
        Me.grpZip.Size = New System.Drawing.Size(360, 160)
        Me.grpZip.TabIndex = 15
        Me.grpZip.TabStop = False
        Me.grpZip.Text = "Zip File Encryption"
        Me.grpZip.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtZipCode)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.cmbEncryptionLevel)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.txtConfirmCode)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(8, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(344, 104)
        Me.Panel1.TabIndex = 2
        '
        'txtZipCode
        '
        Me.txtZipCode.Location = New System.Drawing.Point(112, 40)
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtZipCode.Size = New System.Drawing.Size(160, 21)
        Me.txtZipCode.TabIndex = 4
        Me.txtZipCode.Text = ""
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 16)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Password"
        '
        'cmbEncryptionLevel
        '
        Me.cmbEncryptionLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEncryptionLevel.Items.AddRange(New Object() {"128", "192", "256"})
        Me.cmbEncryptionLevel.Location = New System.Drawing.Point(112, 8)
        Me.cmbEncryptionLevel.Name = "cmbEncryptionLevel"
        Me.cmbEncryptionLevel.Size = New System.Drawing.Size(160, 21)
        Me.cmbEncryptionLevel.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Encryption Level"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Confirm Password"
        '
        'txtConfirmCode
        '
        Me.txtConfirmCode.Location = New System.Drawing.Point(112, 72)
        Me.txtConfirmCode.Name = "txtConfirmCode"
        Me.txtConfirmCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtConfirmCode.Size = New System.Drawing.Size(160, 21)
        Me.txtConfirmCode.TabIndex = 4
        Me.txtConfirmCode.Text = ""
        '
        'chkZipSecurity
        '
        Me.chkZipSecurity.Location = New System.Drawing.Point(8, 24)
        Me.chkZipSecurity.Name = "chkZipSecurity"
        Me.chkZipSecurity.Size = New System.Drawing.Size(320, 24)
        Me.chkZipSecurity.TabIndex = 0
        Me.chkZipSecurity.Text = "Enable zip encryption"
        '
        'cmdProps
        '
        Me.cmdProps.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdProps.Location = New System.Drawing.Point(264, 24)
        Me.cmdProps.Name = "cmdProps"
        Me.cmdProps.Size = New System.Drawing.Size(32, 21)
        Me.cmdProps.TabIndex = 14
        Me.cmdProps.Text = "..."
        '
        'chkZip
        '
        Me.chkZip.BackColor = System.Drawing.SystemColors.Control
        Me.chkZip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZip.ForeColor = System.Drawing.Color.Navy
        Me.chkZip.Location = New System.Drawing.Point(56, 56)
        Me.chkZip.Name = "chkZip"
        Me.chkZip.Size = New System.Drawing.Size(152, 16)
        Me.chkZip.TabIndex = 13
        Me.chkZip.Text = "Compress (ZIP) output"
        '
        'cmbFormat
        '
        Me.cmbFormat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFormat.ForeColor = System.Drawing.Color.Blue
        Me.cmbFormat.ItemHeight = 13
        Me.cmbFormat.Items.AddRange(New Object() {"Acrobat Format (*.pdf)", "Crystal Reports (*.rpt)", "CSV (*.csv)", "Data Interchange Format (*.dif)", "dBase II (*.dbf)", "dBase III (*.dbf)", "dBase IV (*.dbf)", "HTML (*.htm)", "Lotus 1-2-3 (*.wk1)", "Lotus 1-2-3 (*.wk3)", "Lotus 1-2-3 (*.wk4)", "Lotus 1-2-3 (*.wks)", "MS Excel - Data Only (*.xls)", "MS Excel 7 (*.xls)", "MS Excel 8 (*.xls)", "MS Excel 97-2000 (*.xls)", "MS Word (*.doc)", "ODBC (*.odbc)", "Rich Text Format (*.rtf)", "Tab Separated (*.txt)", "Text (*.txt)", "TIFF (*.tif)", "XML (*.xml)"})
        Me.cmbFormat.Location = New System.Drawing.Point(56, 24)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(184, 21)
        Me.cmbFormat.Sorted = True
        Me.cmbFormat.TabIndex = 9
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(8, 26)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 16)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Format"
        '
        'chkSplit
        '
        Me.chkSplit.BackColor = System.Drawing.SystemColors.Control
        Me.chkSplit.Enabled = False
        Me.chkSplit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSplit.ForeColor = System.Drawing.Color.Navy
        Me.chkSplit.Location = New System.Drawing.Point(344, 24)
        Me.chkSplit.Name = "chkSplit"
        Me.chkSplit.Size = New System.Drawing.Size(16, 16)
        Me.chkSplit.TabIndex = 10
        Me.chkSplit.Text = "Split into seperate HTML files"
        Me.chkSplit.Visible = False
        '
        'chkIncludeAttach
        '
        Me.chkIncludeAttach.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncludeAttach.Checked = True
        Me.chkIncludeAttach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeAttach.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeAttach.ForeColor = System.Drawing.Color.Navy
        Me.chkIncludeAttach.Location = New System.Drawing.Point(8, 8)
        Me.chkIncludeAttach.Name = "chkIncludeAttach"
        Me.chkIncludeAttach.Size = New System.Drawing.Size(152, 16)
        Me.chkIncludeAttach.TabIndex = 11
        Me.chkIncludeAttach.Text = "Include attachment"
        Me.chkIncludeAttach.Visible = False
        '
        'tbNaming
        '
        Me.tbNaming.Controls.Add(Me.GroupBox3)
        Me.tbNaming.Location = New System.Drawing.Point(4, 22)
        Me.tbNaming.Name = "tbNaming"
        Me.tbNaming.Size = New System.Drawing.Size(440, 334)
        Me.tbNaming.TabIndex = 2
        Me.tbNaming.Text = "Naming"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbDateTime)
        Me.GroupBox3.Controls.Add(Me.chkCustomExt)
        Me.GroupBox3.Controls.Add(Me.txtCustomName)
        Me.GroupBox3.Controls.Add(Me.optNaming)
        Me.GroupBox3.Controls.Add(Me.optCustomName)
        Me.GroupBox3.Controls.Add(Me.txtCustomExt)
        Me.GroupBox3.Controls.Add(Me.chkAppendDateTime)
        Me.GroupBox3.Controls.Add(Me.txtDefault)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(424, 320)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        '
        'cmbDateTime
        '
        Me.cmbDateTime.Enabled = False
        Me.cmbDateTime.ForeColor = System.Drawing.Color.Blue
        Me.cmbDateTime.Items.AddRange(New Object() {"ddHH", "ddMM", "ddMMyy", "ddMMyyHHmm", "ddMMyyHHmmss", "ddMMyyyy", "ddMMyyyyHHmm", "ddMMyyyyHHmmss", "HHmm", "HHmmss", "MMddyy", "MMddyyHHmm", "MMddyyHHmmss", "MMddyyyy", "MMddyyyyHHmm", "MMddyyyyHHmmss", "yyMMdd", "yyMMddHHmm", "yyMMddHHmmss", "yyyyMMdd", "yyyyMMddHHmm", "yyyyMMddHHmmss", "MMMMM"})
        Me.cmbDateTime.Location = New System.Drawing.Point(200, 138)
        Me.cmbDateTime.Name = "cmbDateTime"
        Me.cmbDateTime.Size = New System.Drawing.Size(200, 21)
        Me.cmbDateTime.TabIndex = 16
        '
        'chkCustomExt
        '
        Me.chkCustomExt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCustomExt.Location = New System.Drawing.Point(8, 96)
        Me.chkCustomExt.Name = "chkCustomExt"
        Me.chkCustomExt.Size = New System.Drawing.Size(184, 24)
        Me.chkCustomExt.TabIndex = 15
        Me.chkCustomExt.Text = "Customize output extension"
        '
        'txtCustomName
        '
        Me.txtCustomName.ContextMenu = Me.mnuInserter
        Me.txtCustomName.Enabled = False
        Me.txtCustomName.ForeColor = System.Drawing.Color.Blue
        Me.txtCustomName.Location = New System.Drawing.Point(200, 56)
        Me.txtCustomName.Name = "txtCustomName"
        Me.txtCustomName.Size = New System.Drawing.Size(200, 21)
        Me.txtCustomName.TabIndex = 13
        Me.txtCustomName.Text = ""
        '
        'optNaming
        '
        Me.optNaming.Checked = True
        Me.optNaming.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optNaming.Location = New System.Drawing.Point(8, 16)
        Me.optNaming.Name = "optNaming"
        Me.optNaming.Size = New System.Drawing.Size(192, 24)
        Me.optNaming.TabIndex = 10
        Me.optNaming.TabStop = True
        Me.optNaming.Text = "Use the default naming convention"
        '
        'optCustomName
        '
        Me.optCustomName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.optCustomName.Location = New System.Drawing.Point(8, 56)
        Me.optCustomName.Name = "optCustomName"
        Me.optCustomName.Size = New System.Drawing.Size(184, 24)
        Me.optCustomName.TabIndex = 11
        Me.optCustomName.Text = "Customize the output file name"
        '
        'txtCustomExt
        '
        Me.txtCustomExt.ContextMenu = Me.mnuInserter
        Me.txtCustomExt.Enabled = False
        Me.txtCustomExt.ForeColor = System.Drawing.Color.Blue
        Me.txtCustomExt.Location = New System.Drawing.Point(200, 96)
        Me.txtCustomExt.Name = "txtCustomExt"
        Me.txtCustomExt.Size = New System.Drawing.Size(200, 21)
        Me.txtCustomExt.TabIndex = 12
        Me.txtCustomExt.Text = ""
        '
        'chkAppendDateTime
        '
        Me.chkAppendDateTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAppendDateTime.Location = New System.Drawing.Point(8, 136)
        Me.chkAppendDateTime.Name = "chkAppendDateTime"
        Me.chkAppendDateTime.Size = New System.Drawing.Size(192, 24)
        Me.chkAppendDateTime.TabIndex = 14
        Me.chkAppendDateTime.Text = "Append date/time to report output"
        '
        'txtDefault
        '
        Me.txtDefault.ContextMenu = Me.mnuInserter
        Me.txtDefault.ForeColor = System.Drawing.Color.Blue
        Me.txtDefault.Location = New System.Drawing.Point(200, 18)
        Me.txtDefault.Name = "txtDefault"
        Me.txtDefault.ReadOnly = True
        Me.txtDefault.Size = New System.Drawing.Size(200, 21)
        Me.txtDefault.TabIndex = 13
        Me.txtDefault.Text = ""
        '
        'tbDelivery
        '
        Me.tbDelivery.Controls.Add(Me.GroupBox4)
        Me.tbDelivery.Location = New System.Drawing.Point(4, 22)
        Me.tbDelivery.Name = "tbDelivery"
        Me.tbDelivery.Size = New System.Drawing.Size(440, 334)
        Me.tbDelivery.TabIndex = 3
        Me.tbDelivery.Text = "Deferred Delivery"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtDefer)
        Me.GroupBox4.Controls.Add(Me.chkDefer)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(424, 320)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(240, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Hours"
        '
        'txtDefer
        '
        Me.txtDefer.Enabled = False
        Me.txtDefer.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.txtDefer.Location = New System.Drawing.Point(168, 24)
        Me.txtDefer.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtDefer.Name = "txtDefer"
        Me.txtDefer.Size = New System.Drawing.Size(64, 21)
        Me.txtDefer.TabIndex = 1
        Me.txtDefer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkDefer
        '
        Me.chkDefer.Location = New System.Drawing.Point(8, 22)
        Me.chkDefer.Name = "chkDefer"
        Me.chkDefer.Size = New System.Drawing.Size(160, 24)
        Me.chkDefer.TabIndex = 0
        Me.chkDefer.Text = "Defer delivery by"
        '
        'tbPGP
        '
        Me.tbPGP.Controls.Add(Me.UcPGP)
        Me.tbPGP.Controls.Add(Me.chkPGP)
        Me.tbPGP.Location = New System.Drawing.Point(4, 22)
        Me.tbPGP.Name = "tbPGP"
        Me.tbPGP.Size = New System.Drawing.Size(440, 334)
        Me.tbPGP.TabIndex = 4
        Me.tbPGP.Text = "PGP Encryption"
        '
        'UcPGP
        '
        Me.UcPGP.Enabled = False
        Me.UcPGP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcPGP.Location = New System.Drawing.Point(8, 32)
        Me.UcPGP.Name = "UcPGP"
        Me.UcPGP.Size = New System.Drawing.Size(424, 272)
        Me.UcPGP.TabIndex = 1
        '
        'chkPGP
        '
        Me.chkPGP.Location = New System.Drawing.Point(8, 8)
        Me.chkPGP.Name = "chkPGP"
        Me.chkPGP.Size = New System.Drawing.Size(344, 24)
        Me.chkPGP.TabIndex = 0
        Me.chkPGP.Text = "Enable PGP Encryption"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(312, 488)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(397, 488)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(8, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(400, 21)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Destination Name"
        '
        'mnuContacts
        '
        Me.mnuContacts.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMAPI, Me.mnuMARS, Me.mnuDB, Me.mnuFile})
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
        'mnuDB
        '
        Me.mnuDB.Index = 2
        Me.mnuDB.Text = "Database Source"
        '
        'mnuFile
        '
        Me.mnuFile.Index = 3
        Me.mnuFile.Text = "Text File"
        '
        'TabItem1
        '
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.PredefinedColor = DevComponents.DotNetBar.eTabItemColor.Default
        Me.TabItem1.Text = "TabItem1"
        '
        'mnuSubInsert
        '
        Me.mnuSubInsert.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem15})
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 0
        Me.MenuItem15.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.MenuItem17, Me.MenuItem18, Me.MenuItem8, Me.MenuItem11, Me.MenuItem9, Me.MenuItem10, Me.MenuItem12})
        Me.MenuItem15.Text = "Insert"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 0
        Me.MenuItem16.Text = "Constants"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 1
        Me.MenuItem17.Text = "-"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 2
        Me.MenuItem18.Text = "Database Field"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 4
        Me.MenuItem11.Text = "Default Subject"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 5
        Me.MenuItem9.Text = "Default Message"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "Default Signature"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 7
        Me.MenuItem12.Text = "Default Attachment"
        '
        'Speller
        '
        Me.Speller.AlwaysShowDialog = True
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
        Me.Speller.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.Phonetic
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
        'frmDestinationSelect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(482, 520)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkburst)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmDestinationSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Destination"
        Me.grpEmail.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.grpPrinter.ResumeLayout(False)
        Me.grpFile.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.grpHouseKeeping.ResumeLayout(False)
        CType(Me.txtHouseNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFTP.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tabDestination.ResumeLayout(False)
        Me.tbDestination.ResumeLayout(False)
        Me.grpSMS.ResumeLayout(False)
        Me.grpFax.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.AxFaxmanJr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFaxFinder1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbOutput.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.grpZip.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.tbNaming.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tbDelivery.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.txtDefer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPGP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
