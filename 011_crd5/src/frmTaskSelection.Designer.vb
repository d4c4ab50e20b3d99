Partial Class frmTaskSelection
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
    Friend WithEvents tvTaskTypes As System.Windows.Forms.TreeView
    Friend WithEvents imgTasks As System.Windows.Forms.ImageList
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTaskSelection))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tvTaskTypes = New System.Windows.Forms.TreeView
        Me.imgTasks = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tvTaskTypes)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 360)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'tvTaskTypes
        '
        Me.tvTaskTypes.BackColor = System.Drawing.Color.White
        Me.tvTaskTypes.ForeColor = System.Drawing.Color.Navy
        Me.tvTaskTypes.ImageList = Me.imgTasks
        Me.tvTaskTypes.ItemHeight = 20
        Me.tvTaskTypes.Location = New System.Drawing.Point(8, 16)
        Me.tvTaskTypes.Name = "tvTaskTypes"
        Me.tvTaskTypes.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("General", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Run Program/Open Document", 1, 1), New System.Windows.Forms.TreeNode("Print Document", 2, 2), New System.Windows.Forms.TreeNode("Wait/Pause", 14, 14), New System.Windows.Forms.TreeNode("Execute Schedule", 40, 40)}), New System.Windows.Forms.TreeNode("Files and Folders", 4, 4, New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Copy File", 5, 5), New System.Windows.Forms.TreeNode("Rename/Move File", 6, 6), New System.Windows.Forms.TreeNode("Delete File", 7, 7), New System.Windows.Forms.TreeNode("Write Text File", 8, 8), New System.Windows.Forms.TreeNode("Create Folder", 9, 9), New System.Windows.Forms.TreeNode("Rename/Move Folder", 11, 11), New System.Windows.Forms.TreeNode("Zip Files", 41, 41), New System.Windows.Forms.TreeNode("Unzip File", 42, 42), New System.Windows.Forms.TreeNode("Merge PDF Files", 43, 43)}), New System.Windows.Forms.TreeNode("Internet", 12, 12, New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Send Email", 13, 13), New System.Windows.Forms.TreeNode("Open Web Address", 15, 15), New System.Windows.Forms.TreeNode("FTP", 28, 28, New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Upload File(s)", 29, 29), New System.Windows.Forms.TreeNode("Download File", 30, 30), New System.Windows.Forms.TreeNode("Delete FTP File", 31, 31), New System.Windows.Forms.TreeNode("Create Directory", 32, 32), New System.Windows.Forms.TreeNode("Delete Directory", 31, 31)})}), New System.Windows.Forms.TreeNode("Database", 16, 16, New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Execute SQL Script (from file)", 22, 22), New System.Windows.Forms.TreeNode("Update a database record", 35, 35), New System.Windows.Forms.TreeNode("Insert a database record", 33, 33), New System.Windows.Forms.TreeNode("Delete a database record", 34, 34), New System.Windows.Forms.TreeNode("Run a stored procedure", 21, 21), New System.Windows.Forms.TreeNode("Table", 27, 27, New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Create a table", 23, 23), New System.Windows.Forms.TreeNode("Delete a table", 24, 24), New System.Windows.Forms.TreeNode("Add column to table", 25, 25), New System.Windows.Forms.TreeNode("Delete column from table", 26, 26)})}), New System.Windows.Forms.TreeNode("Registry", 36, 36, New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Set Value", 37, 37), New System.Windows.Forms.TreeNode("Delete Key", 38, 38), New System.Windows.Forms.TreeNode("Create Key", 39, 39)})})
        Me.tvTaskTypes.Size = New System.Drawing.Size(344, 336)
        Me.tvTaskTypes.TabIndex = 0
        '
        'imgTasks
        '
        Me.imgTasks.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgTasks.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTasks.ImageStream = CType(resources.GetObject("imgTasks.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTasks.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(293, 376)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Done"
        '
        'cmdSelect
        '
        Me.cmdSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSelect.Image = CType(resources.GetObject("cmdSelect.Image"), System.Drawing.Image)
        Me.cmdSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSelect.Location = New System.Drawing.Point(208, 376)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.TabIndex = 2
        Me.cmdSelect.Text = "&Select"
        '
        'frmTaskSelection
        '
        Me.AcceptButton = Me.cmdSelect
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(378, 408)
        Me.Controls.Add(Me.cmdSelect)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Navy
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmTaskSelection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Task"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
