Imports Microsoft.Win32
Imports ramwer
Imports AxFaxmanJr
Imports Keyoti.RapidSpell
Imports System.Runtime.InteropServices.Marshal

Partial Public Class frmDestinationSelect
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Field initializers like this one run right after MyBase.New and before InitializeComponent,
    ''' so each dialog instance gets its own clsMarsData object, shared by all of that instance's
    ''' handlers, before any control exists.
    ''' </summary>
    Dim oData As New clsMarsData

    ''' <summary>
    ''' Starts False because Boolean fields default to False; the form itself never sets it.
    ''' </summary>
    Dim UserCancel As Boolean
    ''' <summary>
    ''' The WithEvents fields let handler methods bind with Handles clauses, and assigning a new
    ''' control to one of them moves its handlers to that control automatically. Friend makes the
    ''' controls reachable from any code in the assembly, not only from this form.
    ''' </summary>
    Friend WithEvents mnuSubInsert As System.Windows.Forms.ContextMenu
    Friend WithEvents cmdInsert As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents cmbDestination As System.Windows.Forms.ComboBox
    Friend WithEvents txtFTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' A file picker; ShowDialog returns DialogResult.OK only when the user confirms a file, and
    ''' FileName is meaningful only in that case.
    ''' </summary>
    Friend WithEvents ofg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbDestination As System.Windows.Forms.TabPage
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbOutput As System.Windows.Forms.TabPage
    Friend WithEvents txtFTPUsername As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SetError with non-empty text shows an icon and tooltip beside a control, and SetError with
    ''' an empty string clears it, so a message stays visible until it is explicitly cleared.
    ''' </summary>
    Friend WithEvents ep As System.Windows.Forms.ErrorProvider
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tbNaming As System.Windows.Forms.TabPage
    Friend WithEvents txtFTPServer As System.Windows.Forms.TextBox
    Friend WithEvents chkIncludeAttach As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtFTPDir As System.Windows.Forms.TextBox
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkEmbed As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDateTime As System.Windows.Forms.ComboBox
    Friend WithEvents chkCustomExt As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomName As System.Windows.Forms.TextBox
    Friend WithEvents optNaming As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optCustomName As System.Windows.Forms.RadioButton
    Friend WithEvents txtCustomExt As System.Windows.Forms.TextBox
    Friend WithEvents chkAppendDateTime As System.Windows.Forms.CheckBox
    Friend WithEvents tabDestination As System.Windows.Forms.TabControl
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents chkZip As System.Windows.Forms.CheckBox
    Friend WithEvents cmdInsert2 As System.Windows.Forms.Button
    Friend WithEvents chkSplit As System.Windows.Forms.CheckBox
    Friend WithEvents mnuDefMsg As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSignature As System.Windows.Forms.MenuItem
    Friend WithEvents txtDefault As System.Windows.Forms.TextBox
    Friend WithEvents tbDelivery As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDefer As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Despite its txt prefix this is a NumericUpDown, so its Value is a Decimal clamped between
    ''' Minimum and Maximum rather than free text, and reading it needs a conversion when an Integer
    ''' is wanted.
    ''' </summary>
    Friend WithEvents txtDefer As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpHouseKeeping As System.Windows.Forms.GroupBox
    Friend WithEvents chkHouseKeeping As System.Windows.Forms.CheckBox
    Friend WithEvents mnuSelectAll As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Also a NumericUpDown, so the same Decimal Value and Minimum/Maximum clamping rules apply as
    ''' for txtDefer.
    ''' </summary>
    Friend WithEvents txtHouseNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkburst As System.Windows.Forms.CheckBox
    Friend WithEvents cmbServer As System.Windows.Forms.ComboBox
    Friend WithEvents grpFax As System.Windows.Forms.GroupBox
    Friend WithEvents cmdFaxTo As System.Windows.Forms.Button
    Friend WithEvents txtFaxNumber As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Folder picker; SelectedPath holds the chosen folder only after ShowDialog returns
    ''' DialogResult.OK.
    ''' </summary>
    Friend WithEvents fbg As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmbFaxDevice As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFaxTo As System.Windows.Forms.TextBox
    Friend WithEvents txtFaxFrom As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFaxComments As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' An ActiveX control hosted through an AxHost wrapper, so its properties and methods are
    ''' usable only once the control has been created on the form; touching them earlier raises
    ''' InvalidActiveXStateException.
    ''' </summary>
    Friend WithEvents AxFaxmanJr1 As AxFaxmanJr.AxFaxmanJr
    Friend WithEvents AxFaxFinder1 As AxFaxmanJr.AxFaxFinder
    Friend WithEvents mnuAttachment As System.Windows.Forms.MenuItem
    Friend WithEvents cmdProps As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkZipSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents cmbEncryptionLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmdFTPTest As System.Windows.Forms.Button
    Friend WithEvents grpFTP As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpFile As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRemovePrinter As System.Windows.Forms.Button
    Friend WithEvents cmbPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddPrinter As System.Windows.Forms.Button
    Friend WithEvents lsvPrinters As System.Windows.Forms.ListView
    Friend WithEvents grpPrinter As System.Windows.Forms.GroupBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents grpEmail As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpell As System.Windows.Forms.MenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Spell-check dialog from Keyoti RapidSpell, the library named in the Imports, held as a
    ''' component field so it lives as long as the form.
    ''' </summary>
    Friend WithEvents Speller As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents cmbMailFormat As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDefSubject As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents txtDirectory As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents cmdAttach As System.Windows.Forms.Button
    Friend WithEvents txtAttach As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents cmdTo As System.Windows.Forms.Button
    Friend WithEvents cmdCC As System.Windows.Forms.Button
    Friend WithEvents cmdBcc As System.Windows.Forms.Button
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents txtBCC As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label

    Friend WithEvents mnuContacts As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuMAPI As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMARS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDB As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInserter As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' Starts as Nothing, so any member access through it before a TextBox is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Dim oField As TextBox
    ''' <summary>
    ''' Initialised to the lowercase text "to" rather than left as Nothing, so it holds a usable
    ''' string from the moment the form is built.
    ''' </summary>
    Dim sField As String = "to"
    ''' <summary>
    ''' Both this flag and Package start False because Boolean fields default to False.
    ''' </summary>
    Dim Dynamic As Boolean
    Dim Package As Boolean
    ''' <summary>
    ''' Explicitly set to an empty string instead of Nothing, so string members such as Length or
    ''' Trim can be called on it without a null check.
    ''' </summary>
    Dim sTitle As String = ""
    ''' <summary>
    ''' Starts at 99999 rather than the Integer default of 0, so code reading it before it is
    ''' assigned sees 99999, not 0; the same holds for xReportID below.
    ''' </summary>
    Dim xDestinationID As Integer = 99999
    Dim xReportID As Integer = 99999
    ''' <summary>
    ''' Public and initially Nothing, so a caller can assign a Crystal Reports COM report object to
    ''' it; any use of its members before that assignment fails.
    ''' </summary>
    Public oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Public so callers can change it from outside the form; it starts False.
    ''' </summary>
    Public IsStatic As Boolean = False
    ''' <summary>
    ''' Created per form instance by its field initializer, like oData and oNet, so it exists before
    ''' InitializeComponent runs.
    ''' </summary>
    Dim oSec As clsMarsSecurity = New clsMarsSecurity
    ''' <summary>
    ''' Begins as "Add"; as a string, any comparison against it is sensitive to exact spelling and
    ''' to the module's Option Compare setting.
    ''' </summary>
    Dim sMode As String = "Add"
    Dim oNet As clsNetworking = New clsNetworking

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Construction order is fixed: MyBase.New builds the base Form, then the field initializers
    ''' create oData, oSec and oNet and set the default strings and numbers, and only then does
    ''' InitializeComponent create the controls.
    ''' </summary>
    Public Sub New()
        ' This call must come first, because Visual Basic runs the instance field initializers
        ' immediately after it and before the rest of the constructor body.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are disposed only when disposing is True, meaning an explicit Dispose
        ' call; a finalizer passes False and must not touch other managed objects, which may
        ' already be finalized.
        If disposing Then
            ' components stays Nothing when no non-visual component was registered with it, so it
            ' is checked before Dispose is called on it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether disposing is True or False, so the base Form always releases its window
        ' handle and child controls even when components was Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region
End Class
