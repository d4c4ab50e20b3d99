Partial Public Class frmAutoScheduleWizard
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
    Friend WithEvents lblStep As System.Windows.Forms.Label
    Friend WithEvents Step1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdLoc As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKeyWord As System.Windows.Forms.TextBox
    Friend WithEvents Step2 As System.Windows.Forms.Panel
    Friend WithEvents UcSet As crd5.ucScheduleSet
    Friend WithEvents Step3 As System.Windows.Forms.Panel
    Friend WithEvents UcTasks As crd5.ucTasks
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdFinish As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblStep = New System.Windows.Forms.Label()
        Me.Step1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.cmdLoc = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKeyWord = New System.Windows.Forms.TextBox()
        Me.Step2 = New System.Windows.Forms.Panel()
        Me.UcSet = New crd5.ucScheduleSet()
        Me.Step3 = New System.Windows.Forms.Panel()
        Me.UcTasks = New crd5.ucTasks()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdFinish = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Step1.SuspendLayout()
        Me.Step2.SuspendLayout()
        Me.Step3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStep
        '
        Me.lblStep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblStep.Location = New System.Drawing.Point(12, 9)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.Size = New System.Drawing.Size(476, 20)
        Me.lblStep.TabIndex = 0
        Me.lblStep.Text = "Step 1: General"
        '
        'Step1
        '
        Me.Step1.Controls.Add(Me.Label1)
        Me.Step1.Controls.Add(Me.txtName)
        Me.Step1.Controls.Add(Me.Label2)
        Me.Step1.Controls.Add(Me.txtFolder)
        Me.Step1.Controls.Add(Me.cmdLoc)
        Me.Step1.Controls.Add(Me.Label3)
        Me.Step1.Controls.Add(Me.txtDesc)
        Me.Step1.Controls.Add(Me.Label4)
        Me.Step1.Controls.Add(Me.txtKeyWord)
        Me.Step1.Location = New System.Drawing.Point(12, 35)
        Me.Step1.Name = "Step1"
        Me.Step1.Size = New System.Drawing.Size(476, 400)
        Me.Step1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Schedule Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(110, 5)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(354, 21)
        Me.txtName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Create In"
        '
        'txtFolder
        '
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Location = New System.Drawing.Point(110, 35)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(273, 21)
        Me.txtFolder.TabIndex = 3
        '
        'cmdLoc
        '
        Me.cmdLoc.Location = New System.Drawing.Point(389, 34)
        Me.cmdLoc.Name = "cmdLoc"
        Me.cmdLoc.Size = New System.Drawing.Size(75, 23)
        Me.cmdLoc.TabIndex = 4
        Me.cmdLoc.Text = "..."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(0, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Description"
        '
        'txtDesc
        '
        Me.txtDesc.Multiline = True
        Me.txtDesc.Location = New System.Drawing.Point(110, 65)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(354, 80)
        Me.txtDesc.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 158)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Keyword"
        '
        'txtKeyWord
        '
        Me.txtKeyWord.Location = New System.Drawing.Point(110, 155)
        Me.txtKeyWord.Name = "txtKeyWord"
        Me.txtKeyWord.Size = New System.Drawing.Size(354, 21)
        Me.txtKeyWord.TabIndex = 8
        '
        'Step2
        '
        Me.Step2.Controls.Add(Me.UcSet)
        Me.Step2.Visible = False
        Me.Step2.Location = New System.Drawing.Point(12, 35)
        Me.Step2.Name = "Step2"
        Me.Step2.Size = New System.Drawing.Size(476, 400)
        Me.Step2.TabIndex = 2
        '
        'UcSet
        '
        Me.UcSet.Location = New System.Drawing.Point(0, 0)
        Me.UcSet.Name = "UcSet"
        Me.UcSet.Size = New System.Drawing.Size(432, 304)
        Me.UcSet.TabIndex = 0
        '
        'Step3
        '
        Me.Step3.Controls.Add(Me.UcTasks)
        Me.Step3.Visible = False
        Me.Step3.Location = New System.Drawing.Point(12, 35)
        Me.Step3.Name = "Step3"
        Me.Step3.Size = New System.Drawing.Size(476, 400)
        Me.Step3.TabIndex = 3
        '
        'UcTasks
        '
        Me.UcTasks.Location = New System.Drawing.Point(0, 0)
        Me.UcTasks.Name = "UcTasks"
        Me.UcTasks.Size = New System.Drawing.Size(464, 384)
        Me.UcTasks.TabIndex = 0
        '
        'cmdBack
        '
        Me.cmdBack.Location = New System.Drawing.Point(170, 445)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(75, 23)
        Me.cmdBack.TabIndex = 4
        Me.cmdBack.Text = "< &Back"
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(251, 445)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 5
        Me.cmdNext.Text = "&Next >"
        '
        'cmdFinish
        '
        Me.cmdFinish.Location = New System.Drawing.Point(332, 445)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(75, 23)
        Me.cmdFinish.TabIndex = 6
        Me.cmdFinish.Text = "&Finish"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(413, 445)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmAutoScheduleWizard
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(500, 480)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdFinish)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.Step3)
        Me.Controls.Add(Me.Step2)
        Me.Controls.Add(Me.Step1)
        Me.Controls.Add(Me.lblStep)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmAutoScheduleWizard"
        Me.Text = "Automation Schedule Wizard"
        Me.Step1.ResumeLayout(False)
        Me.Step2.ResumeLayout(False)
        Me.Step3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
