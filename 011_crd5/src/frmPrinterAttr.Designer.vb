<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrinterAttr
    Inherits frmTaskMaster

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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbPrintMethod As System.Windows.Forms.ComboBox
    Friend WithEvents grpDefault As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkCollate As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpCrystal As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbOrientation As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbPapersize As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPageFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents optAllPages As System.Windows.Forms.RadioButton
    Friend WithEvents optPageRange As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPageTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPrinter As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPagesPerReport As System.Windows.Forms.NumericUpDown
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrinterAttr))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbPrintMethod = New System.Windows.Forms.ComboBox
        Me.grpDefault = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPagesPerReport = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCopies = New System.Windows.Forms.NumericUpDown
        Me.chkCollate = New System.Windows.Forms.CheckBox
        Me.grpCrystal = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtPageFrom = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.optAllPages = New System.Windows.Forms.RadioButton
        Me.optPageRange = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPageTo = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbOrientation = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbPapersize = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPrinter = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Panel1.SuspendLayout()
        Me.grpDefault.SuspendLayout()
        CType(Me.txtPagesPerReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCopies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCrystal.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtPageFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPageTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 64)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 32)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Printer Setup"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(232, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 50)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(-8, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 8)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "3dline"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Print Method"
        '
        'cmbPrintMethod
        '
        Me.cmbPrintMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrintMethod.Items.AddRange(New Object() {"Default", "Crystal Engine"})
        Me.cmbPrintMethod.Location = New System.Drawing.Point(8, 32)
        Me.cmbPrintMethod.Name = "cmbPrintMethod"
        Me.cmbPrintMethod.Size = New System.Drawing.Size(248, 21)
        Me.cmbPrintMethod.TabIndex = 3
        '
        'grpDefault
        '
        Me.grpDefault.Controls.Add(Me.Label4)
        Me.grpDefault.Controls.Add(Me.txtPagesPerReport)
        Me.grpDefault.Location = New System.Drawing.Point(8, 112)
        Me.grpDefault.Name = "grpDefault"
        Me.grpDefault.Size = New System.Drawing.Size(272, 56)
        Me.grpDefault.TabIndex = 4
        Me.grpDefault.TabStop = False
        Me.grpDefault.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Average Pages/Report"
        '
        'txtPagesPerReport
        '
        Me.txtPagesPerReport.Location = New System.Drawing.Point(160, 22)
        Me.txtPagesPerReport.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtPagesPerReport.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPagesPerReport.Name = "txtPagesPerReport"
        Me.txtPagesPerReport.Size = New System.Drawing.Size(72, 21)
        Me.txtPagesPerReport.TabIndex = 6
        Me.txtPagesPerReport.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPagesPerReport.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "# Copies"
        '
        'txtCopies
        '
        Me.txtCopies.Location = New System.Drawing.Point(8, 80)
        Me.txtCopies.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtCopies.Name = "txtCopies"
        Me.txtCopies.Size = New System.Drawing.Size(104, 21)
        Me.txtCopies.TabIndex = 6
        Me.txtCopies.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkCollate
        '
        Me.chkCollate.Location = New System.Drawing.Point(120, 78)
        Me.chkCollate.Name = "chkCollate"
        Me.chkCollate.TabIndex = 7
        Me.chkCollate.Text = "Collate"
        Me.chkCollate.Visible = False
        '
        'grpCrystal
        '
        Me.grpCrystal.Controls.Add(Me.GroupBox2)
        Me.grpCrystal.Controls.Add(Me.Label5)
        Me.grpCrystal.Controls.Add(Me.cmbOrientation)
        Me.grpCrystal.Controls.Add(Me.Label6)
        Me.grpCrystal.Controls.Add(Me.cmbPapersize)
        Me.grpCrystal.Location = New System.Drawing.Point(8, 112)
        Me.grpCrystal.Name = "grpCrystal"
        Me.grpCrystal.Size = New System.Drawing.Size(272, 216)
        Me.grpCrystal.TabIndex = 8
        Me.grpCrystal.TabStop = False
        Me.grpCrystal.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPageFrom)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.optAllPages)
        Me.GroupBox2.Controls.Add(Me.optPageRange)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtPageTo)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 112)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Page Range"
        '
        'txtPageFrom
        '
        Me.txtPageFrom.Enabled = False
        Me.txtPageFrom.Location = New System.Drawing.Point(56, 80)
        Me.txtPageFrom.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtPageFrom.Name = "txtPageFrom"
        Me.txtPageFrom.Size = New System.Drawing.Size(48, 21)
        Me.txtPageFrom.TabIndex = 8
        Me.txtPageFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "From"
        '
        'optAllPages
        '
        Me.optAllPages.Checked = True
        Me.optAllPages.Location = New System.Drawing.Point(8, 24)
        Me.optAllPages.Name = "optAllPages"
        Me.optAllPages.Size = New System.Drawing.Size(216, 24)
        Me.optAllPages.TabIndex = 3
        Me.optAllPages.TabStop = True
        Me.optAllPages.Text = "All Pages"
        '
        'optPageRange
        '
        Me.optPageRange.Location = New System.Drawing.Point(8, 48)
        Me.optPageRange.Name = "optPageRange"
        Me.optPageRange.Size = New System.Drawing.Size(216, 24)
        Me.optPageRange.TabIndex = 4
        Me.optPageRange.Text = "Page Range"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(120, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "To"
        '
        'txtPageTo
        '
        Me.txtPageTo.Enabled = False
        Me.txtPageTo.Location = New System.Drawing.Point(168, 80)
        Me.txtPageTo.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtPageTo.Name = "txtPageTo"
        Me.txtPageTo.Size = New System.Drawing.Size(48, 21)
        Me.txtPageTo.TabIndex = 7
        Me.txtPageTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Orientation"
        '
        'cmbOrientation
        '
        Me.cmbOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrientation.Items.AddRange(New Object() {"Default", "Potrait", "Landscape"})
        Me.cmbOrientation.Location = New System.Drawing.Point(96, 24)
        Me.cmbOrientation.Name = "cmbOrientation"
        Me.cmbOrientation.Size = New System.Drawing.Size(152, 21)
        Me.cmbOrientation.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Paper Size"
        '
        'cmbPapersize
        '
        Me.cmbPapersize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPapersize.Items.AddRange(New Object() {"10x14", "11x17", "A3", "A4", "A4Small", "A5", "B4", "B5", "Csheet", "DefaultPaperSize", "Dsheet", "Envelope10", "Envelope11", "Envelope12", "Envelope14", "Envelope9", "EnvelopeB4", "EnvelopeB5", "EnvelopeB6", "EnvelopeC3", "EnvelopeC4", "EnvelopeC5", "EnvelopeC6", "EnvelopeC65", "EnvelopeDL", "EnvelopeItaly", "EnvelopeMonarch", "EnvelopePersonal", "Esheet", "Executive", "FanFoldLegalGerman", "FanFoldStdGerman", "FanFoldUS", "Folio", "Ledger", "Legal", "Letter", "LetterSmall", "Note", "Quarto", "Statement", "Tabloid", "User"})
        Me.cmbPapersize.Location = New System.Drawing.Point(96, 56)
        Me.cmbPapersize.Name = "cmbPapersize"
        Me.cmbPapersize.Size = New System.Drawing.Size(152, 21)
        Me.cmbPapersize.Sorted = True
        Me.cmbPapersize.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(-16, 464)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(352, 8)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = "3dline"
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOK.Image = CType(resources.GetObject("cmdOK.Image"), System.Drawing.Image)
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(144, 480)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(224, 480)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "&Cancel"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 72)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Printer Details"
        '
        'txtPrinter
        '
        Me.txtPrinter.Location = New System.Drawing.Point(8, 88)
        Me.txtPrinter.Name = "txtPrinter"
        Me.txtPrinter.ReadOnly = True
        Me.txtPrinter.Size = New System.Drawing.Size(288, 21)
        Me.txtPrinter.TabIndex = 12
        Me.txtPrinter.Text = ""
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.grpCrystal)
        Me.GroupBox4.Controls.Add(Me.grpDefault)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.cmbPrintMethod)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtCopies)
        Me.GroupBox4.Controls.Add(Me.chkCollate)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(288, 336)
        Me.GroupBox4.TabIndex = 13
        Me.GroupBox4.TabStop = False
        '
        'frmPrinterAttr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(306, 512)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.txtPrinter)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label9)
        Me.MaximizeBox = False
        Me.Name = "frmPrinterAttr"
        Me.Text = "Printer Setup"
        Me.Panel1.ResumeLayout(False)
        Me.grpDefault.ResumeLayout(False)
        CType(Me.txtPagesPerReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCopies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCrystal.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.txtPageFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPageTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
