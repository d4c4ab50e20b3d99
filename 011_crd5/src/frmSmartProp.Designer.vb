Partial Public Class frmSmartProp
    Inherits frmSmartFolders

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'frmSmartProp
        '
        Me.Name = "frmSmartProp"
        Me.Text = "Smart Folder Properties"
        Me.ResumeLayout(False)

    End Sub

End Class
