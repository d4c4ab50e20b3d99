Partial Public Class frmRptOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend WithEvents lets this form and other code in the same assembly reach each control, and
    ''' lets handlers attach with Handles clauses; assigning a different control to one of these
    ''' fields moves its handlers to the new instance.
    ''' </summary>
    Friend WithEvents chkDateformats As System.Windows.Forms.CheckBox
    Friend WithEvents tabExcel As System.Windows.Forms.TabControl
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtExcelPass As System.Windows.Forms.TextBox
    Friend WithEvents chkExcelPass As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoFormats As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' ContextMenu is the older Windows Forms menu type, built from MenuItem objects rather than
    ''' ToolStrip items, so items such as mnuUndo and mnuSpell are MenuItem fields.
    ''' </summary>
    Friend WithEvents mnuInserter As System.Windows.Forms.ContextMenu
    Friend WithEvents cmbGroupColumns As System.Windows.Forms.ComboBox
    Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' UcDSN is typed as the ucDSN user control, so its members come from that control and not from
    ''' a standard Windows Forms class.
    ''' </summary>
    Friend WithEvents UcDSN As ucDSN
    Friend WithEvents txtWorksheetName As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' RapidSpellDialog is a Keyoti RapidSpell component that shows its own dialog for checking
    ''' spelling.
    ''' </summary>
    Friend WithEvents Speller As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents mnuSpell As System.Windows.Forms.MenuItem
    Friend WithEvents chkNavigator As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' NumericUpDown holds its value as a Decimal and keeps it between Minimum and Maximum, so code
    ''' reading line counts, widths or page numbers must convert from Decimal.
    ''' </summary>
    Friend WithEvents txtLines As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpText As System.Windows.Forms.GroupBox
    Friend WithEvents txtTableName As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents grpODBC As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The page-to and page-from boxes are independent NumericUpDown controls, and nothing in the
    ''' control type itself keeps the upper page at or above the lower one.
    ''' </summary>
    Friend WithEvents txtPageTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDelimiter As System.Windows.Forms.TextBox
    Friend WithEvents optPageRange As System.Windows.Forms.RadioButton
    Friend WithEvents optTab As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents optAllPages As System.Windows.Forms.RadioButton
    Friend WithEvents txtCharacter As System.Windows.Forms.TextBox
    Friend WithEvents txtPageFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents optCharacter As System.Windows.Forms.RadioButton
    Friend WithEvents grpCSV As System.Windows.Forms.GroupBox
    Friend WithEvents chkDateConv As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPageBreak As System.Windows.Forms.CheckBox
    Friend WithEvents chkExportHF As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents optWidth As System.Windows.Forms.RadioButton
    Friend WithEvents optObject As System.Windows.Forms.RadioButton
    Friend WithEvents txtWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpPDF As System.Windows.Forms.GroupBox
    Friend WithEvents cmbObject As System.Windows.Forms.ComboBox
    Friend WithEvents grpExcel As System.Windows.Forms.GroupBox
    Friend WithEvents tbOptions As System.Windows.Forms.TabControl
    Friend WithEvents chkMerge As System.Windows.Forms.CheckBox
    Friend WithEvents grpHTML As System.Windows.Forms.GroupBox
    Friend WithEvents chkPDFSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkEdit As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotes As System.Windows.Forms.CheckBox
    Friend WithEvents chkFill As System.Windows.Forms.CheckBox
    Friend WithEvents chkAccess As System.Windows.Forms.CheckBox
    Friend WithEvents chkAssemble As System.Windows.Forms.CheckBox
    Friend WithEvents chkFullRes As System.Windows.Forms.CheckBox
    Friend WithEvents txtOwnerPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUserPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtWatermark As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' DateTimePicker.Value is a DateTime, so the creation date reaches any caller as a date value
    ''' rather than as text.
    ''' </summary>
    Friend WithEvents txtInfoCreated As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtInfoTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtInfoAuthor As System.Windows.Forms.TextBox
    Friend WithEvents txtInfoSubject As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents txtInfoKeywords As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtInfoProducer As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tip As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' This field initializer runs for every new form after MyBase.New and before
    ''' InitializeComponent, so each dialog gets its own clsMarsData instance.
    ''' </summary>
    Dim oData As clsMarsData = New clsMarsData
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each form instance starts with UserCancel set to False.
    ''' </summary>
    Dim UserCancel As Boolean = False
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Dim oField As TextBox = Me.txtOwnerPassword
    Dim xFormat As String
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBurst As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The ErrorProvider is created in a field initializer and is never added to the components
    ''' container, so the Dispose override below does not reach it through that container.
    ''' </summary>
    Dim ep As New ErrorProvider
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each form instance starts with Dynamic set to False.
    ''' </summary>
    Dim Dynamic As Boolean = False
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' oRpt has no initializer, so it holds Nothing until it is assigned.
    ''' </summary>
    Dim oRpt As CRAXDRT.Report

    ''' <summary>
    ''' Designer-generated code places components that need disposal in this container, and the
    ''' Dispose override releases them through it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' In a Visual Basic constructor, MyBase.New runs first, then the field initializers above, and
    ''' then InitializeComponent. The controls exist only after InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        oField = Me.txtOwnerPassword
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are disposed only when disposing is True, which is the case for an
        ' explicit Dispose or for closing a form shown modelessly; a finalizer call passes False
        ' and skips them.
        If disposing Then
            ' components stays Nothing when the designer code creates nothing that needs the
            ' container, so it is checked before it is used.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether disposing is True or False, so the Form base class always
        ' releases its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
