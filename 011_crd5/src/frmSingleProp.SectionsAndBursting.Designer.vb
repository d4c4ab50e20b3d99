Option Strict Off
Option Explicit On

Partial Class frmSingleProp
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents lsvSections As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkBursting As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutorefresh As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents UcBurst As crd5.ucBursting
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkStaticDest As System.Windows.Forms.CheckBox
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents grSort As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAdvancedLogin As System.Windows.Forms.Button
#End Region
End Class
