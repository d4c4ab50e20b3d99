Partial Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkEventFilter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSingleFilter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPackageFilter As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoFilter As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents cmnuSingleClear As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSingleClearAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSingleClearSel As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuPackageClear As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPackageClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageClearSel As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuAutoClear As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuAutoClear As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoClearSel As System.Windows.Forms.MenuItem
    Friend WithEvents chkOneEmailPerSchedule As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtKeep As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtKeepSingle As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtKeepPack As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtKeepAuto As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmdErrorLog As System.Windows.Forms.Button
    Friend WithEvents imgHistory As System.Windows.Forms.ImageList
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtKeepLogs As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExecute As System.Windows.Forms.MenuItem
    Friend WithEvents imgTasks As System.Windows.Forms.ImageList

End Class
