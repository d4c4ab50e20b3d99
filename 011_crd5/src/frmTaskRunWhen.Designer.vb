<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskRunWhen
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optBefore As System.Windows.Forms.RadioButton
    Friend WithEvents optAfter As System.Windows.Forms.RadioButton
    Friend WithEvents optBoth As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optDelivery As System.Windows.Forms.RadioButton
    Friend WithEvents optProduction As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optBefore = New System.Windows.Forms.RadioButton
        Me.optAfter = New System.Windows.Forms.RadioButton
        Me.optBoth = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optDelivery = New System.Windows.Forms.RadioButton
        Me.optProduction = New System.Windows.Forms.RadioButton
        Me.cmdOK = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optBefore)
        Me.GroupBox1.Controls.Add(Me.optAfter)
        Me.GroupBox1.Controls.Add(Me.optBoth)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 96)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Run the task"
        '
        'optBefore
        '
        Me.optBefore.Location = New System.Drawing.Point(8, 20)
        Me.optBefore.Name = "optBefore"
        Me.optBefore.Size = New System.Drawing.Size(120, 20)
        Me.optBefore.TabIndex = 0
        Me.optBefore.Text = "Before"
        '
        'optAfter
        '
        Me.optAfter.Checked = True
        Me.optAfter.Location = New System.Drawing.Point(8, 44)
        Me.optAfter.Name = "optAfter"
        Me.optAfter.Size = New System.Drawing.Size(120, 20)
        Me.optAfter.TabIndex = 1
        Me.optAfter.TabStop = True
        Me.optAfter.Text = "After"
        '
        'optBoth
        '
        Me.optBoth.Location = New System.Drawing.Point(8, 68)
        Me.optBoth.Name = "optBoth"
        Me.optBoth.Size = New System.Drawing.Size(120, 20)
        Me.optBoth.TabIndex = 2
        Me.optBoth.Text = "Before and after"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optDelivery)
        Me.GroupBox2.Controls.Add(Me.optProduction)
        Me.GroupBox2.Location = New System.Drawing.Point(152, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(136, 96)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "After the report's"
        '
        'optDelivery
        '
        Me.optDelivery.Checked = True
        Me.optDelivery.Location = New System.Drawing.Point(8, 20)
        Me.optDelivery.Name = "optDelivery"
        Me.optDelivery.Size = New System.Drawing.Size(120, 20)
        Me.optDelivery.TabIndex = 0
        Me.optDelivery.TabStop = True
        Me.optDelivery.Text = "Delivery"
        '
        'optProduction
        '
        Me.optProduction.Location = New System.Drawing.Point(8, 44)
        Me.optProduction.Name = "optProduction"
        Me.optProduction.Size = New System.Drawing.Size(120, 20)
        Me.optProduction.TabIndex = 1
        Me.optProduction.Text = "Production"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(213, 112)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        '
        'frmTaskRunWhen
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(296, 168)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmTaskRunWhen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Task Run Time"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
