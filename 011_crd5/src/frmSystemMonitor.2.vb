Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

End Class
