Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic

Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A single clsMarsUI instance is created with the form and kept for its lifetime, so every
    ''' method of this window shares the same object rather than creating its own.
    ''' </summary>
    Private oUI As clsMarsUI = New clsMarsUI
    ''' <summary>
    ''' The key path is a relative subkey, so the registry hive it sits under is chosen wherever the
    ''' path is opened. Application.ProductName is read when the field is initialised, so changing
    ''' the product name in the assembly attributes moves the key, and values stored under the old
    ''' name are then no longer found.
    ''' </summary>
    Dim sKey As String = "Software\SelreTor\" & Application.ProductName
    ''' <summary>
    ''' Field initialisers run before the body of New calls InitializeComponent. This field
    ''' therefore takes whatever tvFolders refers to at that moment and keeps its own reference.
    ''' Later assignments to tvFolders do not change it; only code that assigns oSelTree directly
    ''' does.
    ''' </summary>
    Dim oSelTree As TreeView = tvFolders

#Region " Windows Form Designer generated code "

	''' <summary>
	''' MyBase.New must run first so the form exists. InitializeComponent then creates the controls
	''' and menus declared below, so any setup code that touches them belongs after that call, never
	''' before it.
	''' </summary>
	Public Sub New()
		MyBase.New()

		'Required by the Windows Form Designer
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called from code. On the finalizer path it is
        ' False, and managed objects such as the component container must not be touched, because
        ' they may already have been collected.
        If disposing Then
            ' components stays Nothing when the designer registered no container-owned components,
            ' so this check avoids a NullReferenceException on that path.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the form releases its window handle and child
        ' controls whether or not the container existed.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' This container holds the components the designer registers in it, so disposing it in Dispose
    ''' frees them all together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any method with a Handles clause on one of them is
    ''' attached when the field is assigned and detached when it is replaced. Setting a field to a
    ''' new object therefore moves its handlers to that object.
    ''' </summary>
    Friend WithEvents imgToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents imgFolders As System.Windows.Forms.ImageList
    Friend WithEvents imgDesktopLarge As System.Windows.Forms.ImageList
    Friend WithEvents mnuSingleSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackagedSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSingleReport As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportDisable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportSingle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSingleExecute As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportProperties As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackage As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuEventPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackedReport As System.Windows.Forms.ContextMenu
    Friend WithEvents imgDesktopSmall As System.Windows.Forms.ImageList
    Friend WithEvents mnuAuto As System.Windows.Forms.ContextMenu
    ''' <summary>
    ''' The four DockSite fields are the form edges where DotNetBarManager1 can dock bars, one field
    ''' for each side.
    ''' </summary>
    Friend WithEvents barRightDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents mnuEventCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEventRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderMove As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEventStatus As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEventDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEventProperties As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEvent As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFolderOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackagePaste As System.Windows.Forms.MenuItem
    Friend WithEvents NavigationPanePanel2 As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents mnuPackageProperties As System.Windows.Forms.MenuItem
    Friend WithEvents DotNetBarManager1 As DevComponents.DotNetBar.DotNetBarManager
    Friend WithEvents mnuPackageDelete As System.Windows.Forms.MenuItem
    Friend WithEvents tvSmartFolders As System.Windows.Forms.TreeView
    Friend WithEvents mnuPackageCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToPackage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSplitPackage As System.Windows.Forms.MenuItem
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents mnuSingleRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackedRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mnuDisableAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExecuteAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefreshAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnableAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTestSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTestPackage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEventTest As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents barTopDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents NavBar As DevComponents.DotNetBar.NavigationPane
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoProperties As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolder As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoPaste As System.Windows.Forms.MenuItem
    Friend WithEvents barBottomDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents mnuAutoRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoStatus As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This is System.Timers.Timer, not the Windows Forms timer. Its Elapsed event runs on a
    ''' thread-pool thread unless SynchronizingObject is set, so a handler that updates controls on
    ''' this form needs that property or a call through Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents barLeftDockSite As DevComponents.DotNetBar.DockSite
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoExecute As System.Windows.Forms.MenuItem

#End Region

    ''' <summary>
    ''' This field is Nothing until code assigns the header of the column the list is being sorted
    ''' by.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' The array is declared without bounds, so it is Nothing until it is assigned or resized with
    ''' ReDim. Because it is Public, code outside the form can replace or read it.
    ''' </summary>
    Public gItemList() As ListViewItem

    ''' <summary>
    ''' The Crystal Reports report object is declared without WithEvents, so no Handles clauses can
    ''' bind to its events. It is Public, so code outside the form can set or replace it.
    ''' </summary>
    Public oRpt As CRAXDRT.Report
    ''' <summary>
    ''' Although it is declared outside the designer region, this list is still Friend WithEvents,
    ''' so Handles clauses bind to it in the same way as to the designer-declared controls.
    ''' </summary>
    Friend WithEvents lsvWindow As System.Windows.Forms.ListView
    Friend WithEvents tvSystemFolders As System.Windows.Forms.TreeView
    Friend WithEvents mnuPackedStatus As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageExecute As System.Windows.Forms.MenuItem
    Friend WithEvents NavigationPanePanel1 As DevComponents.DotNetBar.NavigationPanePanel
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' This text box item is Private rather than Friend, so only code inside this class can reach
    ''' it or replace it. It is still WithEvents, so its Handles clauses bind when the field is
    ''' assigned.
    ''' </summary>
    Private WithEvents oTextBoxItem As DevComponents.DotNetBar.TextBoxItem

    Friend WithEvents NavBarPanel1 As DevComponents.DotNetBar.NavigationPanePanel

    ''' <summary>
    ''' This tree node reference is Nothing until code stores a node in it.
    ''' </summary>
    Dim m_node As TreeNode
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAutoCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageDisable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPackageAdd As System.Windows.Forms.MenuItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
End Class
