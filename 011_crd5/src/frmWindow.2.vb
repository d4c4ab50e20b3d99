Imports DevComponents.DotNetBar
Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


End Class
