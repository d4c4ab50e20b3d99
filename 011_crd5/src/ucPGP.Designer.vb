Partial Class ucPGP
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDbLoc As System.Windows.Forms.Button
    Friend WithEvents PGP As AxEasyByte_Cryptocx.AxCryptocx
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKeyLocation As System.Windows.Forms.TextBox
    Friend WithEvents tip As System.Windows.Forms.ToolTip
    Friend WithEvents ep As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPGPUserID As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ucPGP))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdDbLoc = New System.Windows.Forms.Button
        Me.PGP = New AxEasyByte_Cryptocx.AxCryptocx
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtKeyLocation = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPGPUserID = New System.Windows.Forms.TextBox
        Me.tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ep = New System.Windows.Forms.ErrorProvider
        Me.GroupBox1.SuspendLayout()
        CType(Me.PGP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdDbLoc)
        Me.GroupBox1.Controls.Add(Me.PGP)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtKeyLocation)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtPGPUserID)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 256)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'cmdDbLoc
        '
        Me.cmdDbLoc.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDbLoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdDbLoc.Image = CType(resources.GetObject("cmdDbLoc.Image"), System.Drawing.Image)
        Me.cmdDbLoc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDbLoc.Location = New System.Drawing.Point(360, 88)
        Me.cmdDbLoc.Name = "cmdDbLoc"
        Me.cmdDbLoc.Size = New System.Drawing.Size(40, 21)
        Me.cmdDbLoc.TabIndex = 6
        Me.cmdDbLoc.Text = "..."
        Me.cmdDbLoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PGP
        '
        Me.PGP.ContainingControl = Me
        Me.PGP.Enabled = True
        Me.PGP.Location = New System.Drawing.Point(120, 144)
        Me.PGP.Name = "PGP"
        Me.PGP.OcxState = CType(resources.GetObject("PGP.OcxState"), System.Windows.Forms.AxHost.State)
        Me.PGP.Size = New System.Drawing.Size(40, 24)
        Me.PGP.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "PGP Key Location"
        '
        'txtKeyLocation
        '
        Me.txtKeyLocation.BackColor = System.Drawing.Color.White
        Me.txtKeyLocation.Location = New System.Drawing.Point(8, 88)
        Me.txtKeyLocation.Name = "txtKeyLocation"
        Me.txtKeyLocation.ReadOnly = True
        Me.txtKeyLocation.Size = New System.Drawing.Size(328, 21)
        Me.txtKeyLocation.TabIndex = 5
        Me.txtKeyLocation.Tag = "memo"
        Me.txtKeyLocation.Text = ""
        Me.tip.SetToolTip(Me.txtKeyLocation, "Folder to place the new keys")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PGP UserID"
        '
        'txtPGPUserID
        '
        Me.txtPGPUserID.BackColor = System.Drawing.Color.White
        Me.txtPGPUserID.Location = New System.Drawing.Point(8, 40)
        Me.txtPGPUserID.Name = "txtPGPUserID"
        Me.txtPGPUserID.Size = New System.Drawing.Size(184, 21)
        Me.txtPGPUserID.TabIndex = 5
        Me.txtPGPUserID.Tag = "memo"
        Me.txtPGPUserID.Text = ""
        Me.tip.SetToolTip(Me.txtPGPUserID, "Folder to place the new keys")
        '
        'ep
        '
        Me.ep.ContainerControl = Me
        '
        'ucPGP
        '
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucPGP"
        Me.Size = New System.Drawing.Size(424, 272)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PGP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
