Partial Class Form1
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents opt8 As System.Windows.Forms.RadioButton
    Friend WithEvents opt9 As System.Windows.Forms.RadioButton
    Friend WithEvents opt10 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents opt11 As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.opt10 = New System.Windows.Forms.RadioButton()
        Me.opt9 = New System.Windows.Forms.RadioButton()
        Me.opt8 = New System.Windows.Forms.RadioButton()
        Me.opt11 = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.opt10)
        Me.GroupBox1.Controls.Add(Me.opt9)
        Me.GroupBox1.Controls.Add(Me.opt8)
        Me.GroupBox1.Controls.Add(Me.opt11)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 296)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(432, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Please select the version of Crystal Reports that you are using"
        '
        'opt10
        '
        Me.opt10.Location = New System.Drawing.Point(8, 168)
        Me.opt10.Name = "opt10"
        Me.opt10.Size = New System.Drawing.Size(432, 56)
        Me.opt10.TabIndex = 2
        Me.opt10.Text = "Crystal Reports 10.xx: If you have CR 10 Developer or Advanced installed, select " & _
        "10.xx.  CRD will use the dlls on your PC to export Crystal Reports written in Cr" & _
        "ystal Versions 8.5, 9.xx and 10.xx"
        '
        'opt9
        '
        Me.opt9.Location = New System.Drawing.Point(8, 104)
        Me.opt9.Name = "opt9"
        Me.opt9.Size = New System.Drawing.Size(432, 56)
        Me.opt9.TabIndex = 1
        Me.opt9.Text = "Crystal Reports 9.xx: If you have CR 9 Developer or Advanced installed, select 9" & _
        ".xx.  CRD will use the dlls on your PC to export Crystal Reports written in Crys" & _
        "tal Versions 8.5 and 9.xx"
        '
        'opt8
        '
        Me.opt8.Location = New System.Drawing.Point(8, 40)
        Me.opt8.Name = "opt8"
        Me.opt8.Size = New System.Drawing.Size(432, 56)
        Me.opt8.TabIndex = 0
        Me.opt8.Text = "Crystal Reports 8.5.x: If you have CR 8.5 Developer or Advanced above installed s" & _
        "elect 8.5.  CRD will use the dlls on your PC to export Crystal Reports written i" & _
        "n Crystal Versions up to 8.5."
        '
        'opt11
        '
        Me.opt11.Location = New System.Drawing.Point(8, 232)
        Me.opt11.Name = "opt11"
        Me.opt11.Size = New System.Drawing.Size(432, 56)
        Me.opt11.TabIndex = 2
        Me.opt11.Text = "Crystal Reports 11.xx: If you have CR 11 Developer or Advanced installed, select " & _
        "11.xx.  CRD will use the dlls on your PC to export Crystal Reports written in Cr" & _
        "ystal Versions 8.5, 9.xx, 10.xx and 11.xx"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(384, 312)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "OK"
        '
        'Form1
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(466, 344)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Crystal Reports Versions"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
