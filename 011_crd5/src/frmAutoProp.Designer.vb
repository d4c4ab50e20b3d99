Partial Public Class frmAutoProp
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
    Friend WithEvents tabProp As System.Windows.Forms.TabControl
    Friend WithEvents tbGeneral As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdLoc As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKeyWord As System.Windows.Forms.TextBox
    Friend WithEvents tbSchedule As System.Windows.Forms.TabPage
    Friend WithEvents ucUpdate As crd5.ucScheduleUpdate
    Friend WithEvents tbTasks As System.Windows.Forms.TabPage
    Friend WithEvents UcTasks As crd5.ucTasks
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tabProp = New System.Windows.Forms.TabControl()
        Me.tbGeneral = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.cmdLoc = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKeyWord = New System.Windows.Forms.TextBox()
        Me.tbSchedule = New System.Windows.Forms.TabPage()
        Me.ucUpdate = New crd5.ucScheduleUpdate()
        Me.tbTasks = New System.Windows.Forms.TabPage()
        Me.UcTasks = New crd5.ucTasks()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tabProp.SuspendLayout()
        Me.tbGeneral.SuspendLayout()
        Me.tbSchedule.SuspendLayout()
        Me.tbTasks.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabProp
        '
        Me.tabProp.Controls.Add(Me.tbGeneral)
        Me.tabProp.Controls.Add(Me.tbSchedule)
        Me.tabProp.Controls.Add(Me.tbTasks)
        Me.tabProp.Location = New System.Drawing.Point(8, 8)
        Me.tabProp.Name = "tabProp"
        Me.tabProp.Size = New System.Drawing.Size(484, 430)
        Me.tabProp.TabIndex = 0
        '
        'tbGeneral
        '
        Me.tbGeneral.Controls.Add(Me.Label1)
        Me.tbGeneral.Controls.Add(Me.txtName)
        Me.tbGeneral.Controls.Add(Me.Label2)
        Me.tbGeneral.Controls.Add(Me.txtFolder)
        Me.tbGeneral.Controls.Add(Me.cmdLoc)
        Me.tbGeneral.Controls.Add(Me.Label3)
        Me.tbGeneral.Controls.Add(Me.txtDesc)
        Me.tbGeneral.Controls.Add(Me.Label4)
        Me.tbGeneral.Controls.Add(Me.txtKeyWord)
        Me.tbGeneral.Name = "tbGeneral"
        Me.tbGeneral.TabIndex = 0
        Me.tbGeneral.Text = "General"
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
        'tbSchedule
        '
        Me.tbSchedule.Controls.Add(Me.ucUpdate)
        Me.tbSchedule.Name = "tbSchedule"
        Me.tbSchedule.TabIndex = 1
        Me.tbSchedule.Text = "Schedule"
        '
        'ucUpdate
        '
        Me.ucUpdate.Location = New System.Drawing.Point(8, 8)
        Me.ucUpdate.Name = "ucUpdate"
        Me.ucUpdate.Size = New System.Drawing.Size(384, 360)
        Me.ucUpdate.TabIndex = 0
        '
        'tbTasks
        '
        Me.tbTasks.Controls.Add(Me.UcTasks)
        Me.tbTasks.Name = "tbTasks"
        Me.tbTasks.TabIndex = 2
        Me.tbTasks.Text = "Tasks"
        '
        'UcTasks
        '
        Me.UcTasks.Location = New System.Drawing.Point(8, 8)
        Me.UcTasks.Name = "UcTasks"
        Me.UcTasks.Size = New System.Drawing.Size(464, 384)
        Me.UcTasks.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(336, 445)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(417, 445)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmAutoProp
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(500, 480)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabProp)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmAutoProp"
        Me.Text = "Automation Schedule Properties"
        Me.tabProp.ResumeLayout(False)
        Me.tbGeneral.ResumeLayout(False)
        Me.tbSchedule.ResumeLayout(False)
        Me.tbTasks.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
