Partial Class frmOptions
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	Friend WithEvents Label31 As System.Windows.Forms.Label
	Friend WithEvents cmdDBLoc As System.Windows.Forms.Button
	Friend WithEvents txtDefAttach As System.Windows.Forms.TextBox
	Friend WithEvents chkCompact As System.Windows.Forms.CheckBox
	Friend WithEvents dtAutoCompact As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents chkAutoCompact As System.Windows.Forms.CheckBox
	Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
	Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
	Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
	Friend WithEvents txtReportLoc As System.Windows.Forms.TextBox
	Friend WithEvents cmdRptLoc As System.Windows.Forms.Button
	Friend WithEvents tabMessaging As System.Windows.Forms.TabControl
	Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents cmbSMSDevice As System.Windows.Forms.ComboBox
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents Label38 As System.Windows.Forms.Label
	Friend WithEvents Label40 As System.Windows.Forms.Label
	Friend WithEvents txtSMSNumber As System.Windows.Forms.TextBox
	Friend WithEvents cmbSMSProtocol As System.Windows.Forms.ComboBox
	Friend WithEvents txtSMSPassword As System.Windows.Forms.TextBox
	Friend WithEvents optUseGSM As System.Windows.Forms.RadioButton
	Friend WithEvents cmbSMSFormat As System.Windows.Forms.ComboBox
	Friend WithEvents cmbSMSSpeed As System.Windows.Forms.ComboBox
	Friend WithEvents optUseSMSC As System.Windows.Forms.RadioButton
	Friend WithEvents txtSMSSender As System.Windows.Forms.TextBox
	Friend WithEvents chkUnicode As System.Windows.Forms.CheckBox
	Friend WithEvents grpSMSC As System.Windows.Forms.GroupBox
	Friend WithEvents optErrorSMS As System.Windows.Forms.CheckBox
	Friend WithEvents cmdAlertWho As System.Windows.Forms.Button
	Friend WithEvents cmdAlertSMS As System.Windows.Forms.Button
	Friend WithEvents txtAlertSMS As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
	Friend WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents cmbEncoding As System.Windows.Forms.ComboBox
	Friend WithEvents grpSystemPaths As System.Windows.Forms.GroupBox
	Friend WithEvents Label41 As System.Windows.Forms.Label
	Friend WithEvents txtReportCache As System.Windows.Forms.TextBox
	Friend WithEvents Label42 As System.Windows.Forms.Label
	Friend WithEvents txtCachedData As System.Windows.Forms.TextBox
	Friend WithEvents Label43 As System.Windows.Forms.Label
	Friend WithEvents txtSnapShots As System.Windows.Forms.TextBox
	Friend WithEvents cmdReportCache As System.Windows.Forms.Button
	Friend WithEvents cmdCachedData As System.Windows.Forms.Button
	Friend WithEvents cmdSnapshots As System.Windows.Forms.Button

#End Region

End Class
