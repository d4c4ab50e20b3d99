Partial Public Class frmError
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
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSuggest As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtMsg = New System.Windows.Forms.TextBox()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.lblLine = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSuggest = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtMsg
        '
        Me.txtMsg.Multiline = True
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMsg.ForeColor = System.Drawing.Color.Red
        Me.txtMsg.Location = New System.Drawing.Point(12, 12)
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(416, 90)
        Me.txtMsg.TabIndex = 0
        '
        'lblNumber
        '
        Me.lblNumber.Location = New System.Drawing.Point(12, 110)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(416, 16)
        Me.lblNumber.TabIndex = 1
        '
        'lblSource
        '
        Me.lblSource.Location = New System.Drawing.Point(12, 128)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(416, 16)
        Me.lblSource.TabIndex = 2
        '
        'lblLine
        '
        Me.lblLine.Location = New System.Drawing.Point(12, 146)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(416, 16)
        Me.lblLine.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(416, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Suggestion"
        '
        'txtSuggest
        '
        Me.txtSuggest.Multiline = True
        Me.txtSuggest.ReadOnly = True
        Me.txtSuggest.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSuggest.Location = New System.Drawing.Point(12, 186)
        Me.txtSuggest.Name = "txtSuggest"
        Me.txtSuggest.Size = New System.Drawing.Size(416, 70)
        Me.txtSuggest.TabIndex = 5
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(353, 265)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "&OK"
        '
        'frmError
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AcceptButton = Me.cmdOK
        Me.ShowInTaskbar = False
        Me.ClientSize = New System.Drawing.Size(440, 300)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtSuggest)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.lblNumber)
        Me.Controls.Add(Me.txtMsg)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmError"
        Me.Text = "Error"
        Me.ResumeLayout(False)

    End Sub

End Class
