Option Strict On
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdMDAC As System.Windows.Forms.Button
    Friend WithEvents cmdNet As System.Windows.Forms.Button
    Friend WithEvents cmdCrystal As System.Windows.Forms.Button
    Friend WithEvents cmdAcrobat As System.Windows.Forms.Button
    Friend WithEvents cmdContinue As System.Windows.Forms.Button
    Friend WithEvents cmdAbort As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdMDAC = New System.Windows.Forms.Button
        Me.cmdNet = New System.Windows.Forms.Button
        Me.cmdCrystal = New System.Windows.Forms.Button
        Me.cmdAcrobat = New System.Windows.Forms.Button
        Me.cmdContinue = New System.Windows.Forms.Button
        Me.cmdAbort = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(408, 256)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(0, 248)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(416, 8)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'cmdMDAC
        '
        Me.cmdMDAC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdMDAC.Location = New System.Drawing.Point(56, 376)
        Me.cmdMDAC.Name = "cmdMDAC"
        Me.cmdMDAC.TabIndex = 3
        Me.cmdMDAC.Text = "Get MDAC"
        '
        'cmdNet
        '
        Me.cmdNet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdNet.Location = New System.Drawing.Point(144, 376)
        Me.cmdNet.Name = "cmdNet"
        Me.cmdNet.TabIndex = 3
        Me.cmdNet.Text = "Get .NET"
        '
        'cmdCrystal
        '
        Me.cmdCrystal.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCrystal.Location = New System.Drawing.Point(232, 376)
        Me.cmdCrystal.Name = "cmdCrystal"
        Me.cmdCrystal.TabIndex = 3
        Me.cmdCrystal.Text = "Get Crystal"
        '
        'cmdAcrobat
        '
        Me.cmdAcrobat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAcrobat.Location = New System.Drawing.Point(317, 376)
        Me.cmdAcrobat.Name = "cmdAcrobat"
        Me.cmdAcrobat.TabIndex = 3
        Me.cmdAcrobat.Text = "Get Acrobat"
        '
        'cmdContinue
        '
        Me.cmdContinue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdContinue.Location = New System.Drawing.Point(317, 408)
        Me.cmdContinue.Name = "cmdContinue"
        Me.cmdContinue.TabIndex = 3
        Me.cmdContinue.Text = "Continue"
        '
        'cmdAbort
        '
        Me.cmdAbort.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAbort.Location = New System.Drawing.Point(232, 408)
        Me.cmdAbort.Name = "cmdAbort"
        Me.cmdAbort.TabIndex = 3
        Me.cmdAbort.Text = "Exit"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(0, 360)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(416, 8)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(8, 264)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(384, 96)
        Me.txtMsg.TabIndex = 4
        Me.txtMsg.Text = ""
        '
        'frmMain
        '
        Me.AcceptButton = Me.cmdContinue
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdAbort
        Me.ClientSize = New System.Drawing.Size(400, 441)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.cmdMDAC)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdNet)
        Me.Controls.Add(Me.cmdCrystal)
        Me.Controls.Add(Me.cmdAcrobat)
        Me.Controls.Add(Me.cmdContinue)
        Me.Controls.Add(Me.cmdAbort)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CRD 5 Installer"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
