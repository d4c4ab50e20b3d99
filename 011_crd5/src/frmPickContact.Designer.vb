<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPickContact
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
    Friend WithEvents lsvContacts As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdTo As System.Windows.Forms.Button
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents cmdCc As System.Windows.Forms.Button
    Friend WithEvents txtCc As System.Windows.Forms.TextBox
    Friend WithEvents cmdBcc As System.Windows.Forms.Button
    Friend WithEvents txtBcc As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lsvContacts = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.cmdTo = New System.Windows.Forms.Button()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.cmdCc = New System.Windows.Forms.Button()
        Me.txtCc = New System.Windows.Forms.TextBox()
        Me.cmdBcc = New System.Windows.Forms.Button()
        Me.txtBcc = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lsvContacts
        '
        Me.lsvContacts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lsvContacts.FullRowSelect = True
        Me.lsvContacts.HideSelection = False
        Me.lsvContacts.Location = New System.Drawing.Point(8, 8)
        Me.lsvContacts.Name = "lsvContacts"
        Me.lsvContacts.Size = New System.Drawing.Size(384, 200)
        Me.lsvContacts.TabIndex = 0
        Me.lsvContacts.UseCompatibleStateImageBehavior = False
        Me.lsvContacts.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 260
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        Me.ColumnHeader2.Width = 100
        '
        'cmdTo
        '
        Me.cmdTo.Location = New System.Drawing.Point(8, 216)
        Me.cmdTo.Name = "cmdTo"
        Me.cmdTo.Size = New System.Drawing.Size(64, 23)
        Me.cmdTo.TabIndex = 1
        Me.cmdTo.Text = "To ->"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(80, 217)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(312, 21)
        Me.txtTo.TabIndex = 2
        '
        'cmdCc
        '
        Me.cmdCc.Location = New System.Drawing.Point(8, 244)
        Me.cmdCc.Name = "cmdCc"
        Me.cmdCc.Size = New System.Drawing.Size(64, 23)
        Me.cmdCc.TabIndex = 3
        Me.cmdCc.Text = "Cc ->"
        '
        'txtCc
        '
        Me.txtCc.Location = New System.Drawing.Point(80, 245)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.Size = New System.Drawing.Size(312, 21)
        Me.txtCc.TabIndex = 4
        '
        'cmdBcc
        '
        Me.cmdBcc.Location = New System.Drawing.Point(8, 272)
        Me.cmdBcc.Name = "cmdBcc"
        Me.cmdBcc.Size = New System.Drawing.Size(64, 23)
        Me.cmdBcc.TabIndex = 5
        Me.cmdBcc.Text = "Bcc ->"
        '
        'txtBcc
        '
        Me.txtBcc.Location = New System.Drawing.Point(80, 273)
        Me.txtBcc.Name = "txtBcc"
        Me.txtBcc.Size = New System.Drawing.Size(312, 21)
        Me.txtBcc.TabIndex = 6
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(236, 308)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(317, 308)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmPickContact
        '
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(400, 340)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtBcc)
        Me.Controls.Add(Me.cmdBcc)
        Me.Controls.Add(Me.txtCc)
        Me.Controls.Add(Me.cmdCc)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.cmdTo)
        Me.Controls.Add(Me.lsvContacts)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPickContact"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Contacts"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
