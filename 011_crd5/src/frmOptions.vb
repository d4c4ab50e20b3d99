#Region "Imports"
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Quiksoft.EasyMail.SMTP
Imports DevExpress.XtraNavBar
#End Region


Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents Speller As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents grpMessaging As System.Windows.Forms.GroupBox
    Friend WithEvents UcLogin As crd5.ucLoginDetails
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkIgnoreSel As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmdSMTPMore As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents navCluster As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdMaster As System.Windows.Forms.Button
    Friend WithEvents grpUserDefaults As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMaster As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents grpMaster As System.Windows.Forms.GroupBox
    Friend WithEvents cmbClusterType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSpell As System.Windows.Forms.Button
    Friend WithEvents grpSlaves As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lsvSlaves As System.Windows.Forms.ListView
    Friend WithEvents cmdRemoveReport As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents UcDest As crd5.ucDestination
    Friend WithEvents cmdAddReport As System.Windows.Forms.Button
    Friend WithEvents mnuMARS As System.Windows.Forms.MenuItem
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents mnuMAPI As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContacts As System.Windows.Forms.ContextMenu
    Friend WithEvents MyTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The ErrorProvider marks a control when SetError is called on it with a message. The icon
    ''' stays beside that control until its error text is cleared again.
    ''' </summary>
    Friend WithEvents ep As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' txtSlavePoll, and txtSlaveTimeout below, are NumericUpDown controls despite the txt prefix.
    ''' Their numbers come from the Decimal Value property, which Minimum and Maximum keep in range,
    ''' rather than from parsed Text.
    ''' </summary>
    Friend WithEvents txtSlavePoll As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSlaveTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents grpHouseKeeping As System.Windows.Forms.GroupBox
    Friend WithEvents grpSMTP As System.Windows.Forms.GroupBox
    Friend WithEvents chkCluster As System.Windows.Forms.CheckBox
    Friend WithEvents grpClustering As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents chkCheckService As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents grpDefaultDest As System.Windows.Forms.GroupBox
    Friend WithEvents navDefaultDest As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdActivate As System.Windows.Forms.Button
    Friend WithEvents txtCRDAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtCRDSender As System.Windows.Forms.TextBox
    Friend WithEvents grpCRDMail As System.Windows.Forms.GroupBox
    Friend WithEvents chkKeepImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseFormat As System.Windows.Forms.CheckBox
    Friend WithEvents chkMaintainColAlign As System.Windows.Forms.CheckBox
    Friend WithEvents navUserDefaults As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navHousekeeping As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navScheduling As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navMessaging As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navGeneral As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents chkArchive As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' txtArchive is also a NumericUpDown, so its count is read from Value as a Decimal and is
    ''' already bounded by the control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents txtArchive As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDefSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtSig As System.Windows.Forms.TextBox
    ''' <summary>
    ''' cmbSMTPTimeout, cmbPollInt and the other combo boxes hold their choices as list items. Any
    ''' numeric setting picked from them must be converted from the selected item or Text before it
    ''' can be used as a number.
    ''' </summary>
    Friend WithEvents cmbSMTPTimeout As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAgedUnit As System.Windows.Forms.ComboBox
    Friend WithEvents grpServices As System.Windows.Forms.GroupBox
    Friend WithEvents grpNTService As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPollInt As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultEmail As System.Windows.Forms.TextBox
    Friend WithEvents lsvComponents As System.Windows.Forms.ListView
    Friend WithEvents cmdPurge As System.Windows.Forms.Button
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents txtTempFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdTempFolder As System.Windows.Forms.Button
    Friend WithEvents cmbAgedValue As System.Windows.Forms.ComboBox
    Friend WithEvents grpScheduling As System.Windows.Forms.GroupBox
    Friend WithEvents cmdServiceStart As System.Windows.Forms.Button
    ''' <summary>
    ''' optNTService, optBackgroundApp and optNoScheduling are RadioButtons. With AutoCheck at its
    ''' default, they clear each other when they share a parent, so at most one scheduling mode per
    ''' container shows as checked.
    ''' </summary>
    Friend WithEvents optNTService As System.Windows.Forms.RadioButton
    Friend WithEvents optBackgroundApp As System.Windows.Forms.RadioButton
    Friend WithEvents optNoScheduling As System.Windows.Forms.RadioButton
    Friend WithEvents txtWinPassword As System.Windows.Forms.TextBox
    Friend WithEvents grpGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents txtWinUser As System.Windows.Forms.TextBox
    Friend WithEvents txtWinDomain As System.Windows.Forms.TextBox
    Friend WithEvents cmdServiceApply As System.Windows.Forms.Button
    ''' <summary>
    ''' ofd is a FolderBrowserDialog, not a file dialog. It returns a chosen folder through
    ''' SelectedPath only when ShowDialog reports OK, so it can supply folder paths but never a file
    ''' name.
    ''' </summary>
    Friend WithEvents ofd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbMailType As System.Windows.Forms.ComboBox
    Friend WithEvents chkEmailRetry As System.Windows.Forms.CheckBox
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents cmbMAPIProfile As System.Windows.Forms.ComboBox
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents txtMAPIPassword As System.Windows.Forms.TextBox
    Friend WithEvents grpMAPI As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSMTPSenderName As System.Windows.Forms.TextBox
    Friend WithEvents txtSMTPSenderAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents txtSMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtSMTPUserID As System.Windows.Forms.TextBox
    Friend WithEvents txtCustomerNo As System.Windows.Forms.TextBox
    Friend WithEvents optErrorMail As System.Windows.Forms.CheckBox
    Friend WithEvents optErrorLog As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtErrorAlertWho As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdMailTest As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkThreading As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmdClearSettings As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label

#Region "Local Variables"
    ''' <summary>
    ''' oUI and oMsg are created for each form instance when it is constructed. VB runs field
    ''' initializers right after the implicit base constructor call, so they exist before
    ''' InitializeComponent runs.
    ''' </summary>
    Private oUI As clsMarsUI = New clsMarsUI
    Private oMsg As clsMarsMessaging = New clsMarsMessaging
    ''' <summary>
    ''' oReg starts at the HKEY_LOCAL_MACHINE root. Settings written through it are therefore
    ''' machine-wide and shared by every Windows user, unlike keys under HKEY_CURRENT_USER. Writing
    ''' there generally needs administrative rights.
    ''' </summary>
    Private oReg As RegistryKey = Registry.LocalMachine
    ''' <summary>
    ''' sKey is a path relative to oReg, not a full key. Its last part comes from
    ''' Application.ProductName, which is read from the assembly's product attribute. Renaming the
    ''' product therefore moves where the settings live, and values stored under the old name would
    ''' no longer be found.
    ''' </summary>
    Private sKey As String = "Software\SelreTor\" & Application.ProductName
    ''' <summary>
    ''' The SMTP object is created eagerly with the form and lives as long as that instance. It is
    ''' declared WithEvents so its events can be handled through Handles clauses in the class.
    ''' </summary>
    Private WithEvents oSMTP As Quiksoft.EasyMail.SMTP.SMTP = New Quiksoft.EasyMail.SMTP.SMTP

    ''' <summary>
    ''' Both flags start False on every new instance of the form. They are plain instance fields, so
    ''' any value set on them lasts only as long as that dialog object.
    ''' </summary>
    Private UpdateAutoCompact As Boolean = False
    Private ShowCompactMsg As Boolean = False
    ''' <summary>
    ''' At class level, Dim gives Private access, the same as the fields above. The field is
    ''' initialised to a String rather than left Nothing, so string members can be called on it
    ''' without a Nothing check.
    ''' </summary>
    Dim sCrystalKey As String = ""

#End Region

    ''' <summary>
    ''' components holds the non-visual designer components that need disposing. It stays Nothing
    ''' unless InitializeComponent creates it, which is why Dispose tests it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' InitializeComponent must run before any control field is touched, because it creates the
    ''' controls, sets their properties and attaches them to the form. The field initializers of
    ''' this class have already run by the time it is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is True when Dispose() is called explicitly, or when a modeless form is closed. It
    ''' is False when called from the finalizer. Managed components are released only in the True
    ''' case, because during finalization they may already have been collected.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' This guard covers forms on which no non-visual component was ever created. There
            ' components is Nothing, and calling Dispose on it would throw a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whatever disposing is and even when components is Nothing. This way
        ' the form's own window handle and its child controls are always released.
        MyBase.Dispose(disposing)
    End Sub
End Class
