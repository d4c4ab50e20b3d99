''' <summary>
''' The time-entry user control that frmPackageProp declares; no member of it is called.
''' </summary>
Public Class ucTime
    Inherits System.Windows.Forms.UserControl
End Class
