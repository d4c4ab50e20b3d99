Imports DevComponents.DotNetBar


''' <summary>
''' Help balloon whose layout and caption are built by InitializeComponent in the designer partial
''' class.
''' </summary>
Public Class AlertCustom

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Opens the link target through the shell.
    ''' </summary>
    Private Sub linkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start("http://www.devcomponents.com")
    End Sub

End Class
