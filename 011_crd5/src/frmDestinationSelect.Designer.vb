Partial Class frmDestinationSelect
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtZipCode As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtConfirmCode As System.Windows.Forms.TextBox
    Friend WithEvents grpZip As System.Windows.Forms.GroupBox
    Friend WithEvents tbPGP As System.Windows.Forms.TabPage
    Friend WithEvents chkPGP As System.Windows.Forms.CheckBox
    Friend WithEvents UcPGP As crd5.ucPGP
    Friend WithEvents chkDUN As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbDUN As System.Windows.Forms.ComboBox
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents grpSMS As System.Windows.Forms.GroupBox
    Friend WithEvents txtSMSMsg As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtSMSNumber As System.Windows.Forms.TextBox
    Friend WithEvents cmdSMSTo As System.Windows.Forms.Button

End Class
