Partial Public Class frmSystemMonitor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column headers only define columns, and the numbers in their names say nothing about order.
    ''' A column's position in its list view comes from the order it was added to that view's
    ''' Columns collection, and ColumnClick reports that position as ColumnIndex.
    ''' </summary>
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Because this field is declared WithEvents, any method with a Handles clause naming it is
    ''' wired up automatically. Assigning a different control to the field unhooks those handlers
    ''' from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents lsvEmailQueue As System.Windows.Forms.ListView
    Friend WithEvents grpQue As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClearLog As System.Windows.Forms.Button
    Friend WithEvents lsvLog As System.Windows.Forms.ListView
    Friend WithEvents grpLog As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRemoveOne As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveAll As System.Windows.Forms.Button
    Friend WithEvents cmdSendNow As System.Windows.Forms.Button
    Friend WithEvents grpTaskManager As System.Windows.Forms.GroupBox
    Friend WithEvents grpSingleSort As System.Windows.Forms.GroupBox
    Friend WithEvents grpPackageSort As System.Windows.Forms.GroupBox
    Friend WithEvents lsvTaskManager As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Radio buttons exclude each other only among siblings in the same parent container. Each
    ''' Asc/Desc pair must therefore share one parent to act as a single choice, and checking one
    ''' button clears the other.
    ''' </summary>
    Friend WithEvents optSingleDesc As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpErrorLog As System.Windows.Forms.GroupBox
    Friend WithEvents txtErrorLog As System.Windows.Forms.TextBox
    Friend WithEvents grpEventHistory As System.Windows.Forms.GroupBox
    Friend WithEvents grpAutoHistory As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tvAutoHistory As System.Windows.Forms.TreeView
    Friend WithEvents optAutoAsc As System.Windows.Forms.RadioButton
    Friend WithEvents optSingleAsc As System.Windows.Forms.RadioButton
    Friend WithEvents optAutoDesc As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A ContextMenu appears only for a control whose ContextMenu property refers to it, or when
    ''' Show is called with a control and a point. Its MenuItems raise Click when chosen.
    ''' </summary>
    Friend WithEvents mnuTaskMan As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents cmbFilter As System.Windows.Forms.ComboBox
    Friend WithEvents grpDefer As System.Windows.Forms.GroupBox
    Friend WithEvents lsvDefer As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents optPackageAsc As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents optDeferAsc As System.Windows.Forms.RadioButton
    Friend WithEvents optDeferDesc As System.Windows.Forms.RadioButton
    Friend WithEvents optPackageDesc As System.Windows.Forms.RadioButton
    Friend WithEvents tvPackage As System.Windows.Forms.TreeView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpPackage As System.Windows.Forms.GroupBox
    Friend WithEvents tvSingle As System.Windows.Forms.TreeView
    Friend WithEvents grpSingle As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' NavBarItems raise LinkClicked when chosen in the navigation bar. Switching views therefore
    ''' depends on handlers for that event rather than on the item order.
    ''' </summary>
    Friend WithEvents NavBarItem3 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem8 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents imgSingle As System.Windows.Forms.ImageList
    Friend WithEvents NavBarItem4 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem5 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents imgPackage As System.Windows.Forms.ImageList
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' NavBarControl1 holds the groups and items used for side navigation. Its groups can be
    ''' collapsed, so an item is reachable only while its group is expanded.
    ''' </summary>
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem2 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem6 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarItem7 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents tvHistory As System.Windows.Forms.TreeView
    Friend WithEvents optAsc As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents optDesc As System.Windows.Forms.RadioButton
    Friend WithEvents grpSort As System.Windows.Forms.GroupBox
    Friend WithEvents imgAuto As System.Windows.Forms.ImageList
    ''' <summary>
    ''' In Visual Basic, instance field initializers run right after MyBase.New and before the rest
    ''' of the constructor. These objects are therefore created before InitializeComponent, while
    ''' every control field is still Nothing, and their constructors must not reach back into the
    ''' form's controls. Each form instance gets its own set.
    ''' </summary>
    Dim oData As New clsMarsData
    Dim oUI As New clsMarsUI
    Dim ep As New ErrorProvider
    ''' <summary>
    ''' A String field starts as Nothing, so calling its members before it is assigned throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim sPersist As String
    Dim oSchedule As New clsMarsScheduler
    ''' <summary>
    ''' Starts False on every new instance, and nothing in the constructor sets it.
    ''' </summary>
    Dim IsLoaded As Boolean = False
    ''' <summary>
    ''' Starts as Nothing and holds no column until one is assigned, so code that reads it has to
    ''' allow for Nothing.
    ''' </summary>
    Dim m_SortingColumn As ColumnHeader
    ''' <summary>
    ''' Holds the components that Dispose releases. It stays Nothing unless something assigns it a
    ''' container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The form must be built through this constructor so that its controls exist before it is
    ''' shown or its fields are used.
    ''' </summary>
    Public Sub New()
        ' MyBase.New must be the first statement of the constructor. The field initializers above
        ' run immediately after it, then InitializeComponent creates and lays out the controls.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called directly. On the finalizer path it is
        ' False, and other managed objects may already be finalized, so they are left alone.
        If disposing Then
            ' The check is needed because components may never have been assigned. Calling Dispose
            ' on Nothing would throw.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call sits outside both If blocks, so the window handle and the child controls
        ' are released on both the Dispose path and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub
End Class
