Partial Public Class frmWindow
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmWindow))
        Me.ToolBarMenu = New System.Windows.Forms.ContextMenu()
        Me.mnuSingleSchedule = New System.Windows.Forms.MenuItem()
        Me.mnuPackagedSchedule = New System.Windows.Forms.MenuItem()
        Me.imgToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.imgFolders = New System.Windows.Forms.ImageList(Me.components)
        Me.imgDesktopLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.imgDesktopSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuSingleReport = New System.Windows.Forms.ContextMenu()
        Me.mnuReportCopy = New System.Windows.Forms.MenuItem()
        Me.mnuReportPaste = New System.Windows.Forms.MenuItem()
        Me.mnuReportRename = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.mnuReportDisable = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuSingleRefresh = New System.Windows.Forms.MenuItem()
        Me.MenuItem23 = New System.Windows.Forms.MenuItem()
        Me.mnuReportSingle = New System.Windows.Forms.MenuItem()
        Me.mnuSingleExecute = New System.Windows.Forms.MenuItem()
        Me.mnuReportDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.mnuReportProperties = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.mnuToPackage = New System.Windows.Forms.MenuItem()
        Me.mnuTestSchedule = New System.Windows.Forms.MenuItem()
        Me.mnuPackage = New System.Windows.Forms.ContextMenu()
        Me.mnuPackageAdd = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.mnuPackageCopy = New System.Windows.Forms.MenuItem()
        Me.mnuPackagePaste = New System.Windows.Forms.MenuItem()
        Me.mnuPackageRename = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.mnuPackageDisable = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuPackageRefresh = New System.Windows.Forms.MenuItem()
        Me.mnuPackageOpen = New System.Windows.Forms.MenuItem()
        Me.mnuPackageExecute = New System.Windows.Forms.MenuItem()
        Me.mnuPackageDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.mnuPackageProperties = New System.Windows.Forms.MenuItem()
        Me.mnuSplitPackage = New System.Windows.Forms.MenuItem()
        Me.mnuTestPackage = New System.Windows.Forms.MenuItem()
        Me.mnuFolder = New System.Windows.Forms.ContextMenu()
        Me.mnuFolderOpen = New System.Windows.Forms.MenuItem()
        Me.mnuFolderMove = New System.Windows.Forms.MenuItem()
        Me.mnuFolderRename = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.mnuFolderDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem16 = New System.Windows.Forms.MenuItem()
        Me.mnuRefreshAll = New System.Windows.Forms.MenuItem()
        Me.mnuDisableAll = New System.Windows.Forms.MenuItem()
        Me.mnuExecuteAll = New System.Windows.Forms.MenuItem()
        Me.mnuEnableAll = New System.Windows.Forms.MenuItem()
        Me.mnuPackedReport = New System.Windows.Forms.ContextMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuPackedRefresh = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.MenuItem24 = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.mnuAuto = New System.Windows.Forms.ContextMenu()
        Me.mnuAutoCopy = New System.Windows.Forms.MenuItem()
        Me.mnuAutoPaste = New System.Windows.Forms.MenuItem()
        Me.mnuAutoRename = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.mnuAutoStatus = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.mnuAutoExecute = New System.Windows.Forms.MenuItem()
        Me.mnuAutoDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem22 = New System.Windows.Forms.MenuItem()
        Me.mnuAutoProperties = New System.Windows.Forms.MenuItem()
        Me.NavBar = New DevComponents.DotNetBar.NavigationPane()
        Me.NavBarPanel1 = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.NavigationPanePanel2 = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.tvSystemFolders = New System.Windows.Forms.TreeView()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.NavigationPanePanel1 = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.tvSmartFolders = New System.Windows.Forms.TreeView()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.lsvWindow = New System.Windows.Forms.ListView()
        Me.mnuEvent = New System.Windows.Forms.ContextMenu()
        Me.mnuEventCopy = New System.Windows.Forms.MenuItem()
        Me.mnuEventPaste = New System.Windows.Forms.MenuItem()
        Me.mnuEventRename = New System.Windows.Forms.MenuItem()
        Me.MenuItem18 = New System.Windows.Forms.MenuItem()
        Me.mnuEventStatus = New System.Windows.Forms.MenuItem()
        Me.MenuItem21 = New System.Windows.Forms.MenuItem()
        Me.mnuEventDelete = New System.Windows.Forms.MenuItem()
        Me.mnuEventProperties = New System.Windows.Forms.MenuItem()
        Me.mnuEventTest = New System.Windows.Forms.MenuItem()
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.barBottomDockSite = New DevComponents.DotNetBar.DockSite()
        Me.barLeftDockSite = New DevComponents.DotNetBar.DockSite()
        Me.barRightDockSite = New DevComponents.DotNetBar.DockSite()
        Me.barTopDockSite = New DevComponents.DotNetBar.DockSite()
        Me.Timer1 = New System.Timers.Timer()
        Me.mnuPackedStatus = New System.Windows.Forms.MenuItem()
        Me.NavBar.SuspendLayout()
        Me.NavBarPanel1.SuspendLayout()
        Me.NavigationPanePanel2.SuspendLayout()
        Me.NavigationPanePanel1.SuspendLayout()
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBarMenu
        '
        Me.ToolBarMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSingleSchedule, Me.mnuPackagedSchedule})
        '
        'mnuSingleSchedule
        '
        Me.mnuSingleSchedule.Index = 0
        Me.mnuSingleSchedule.Text = "Single Schedule Wizard"
        '
        'mnuPackagedSchedule
        '
        Me.mnuPackagedSchedule.Index = 1
        Me.mnuPackagedSchedule.Text = "Packaged Schedule Wizard"
        '
        'imgToolBar
        '
        Me.imgToolBar.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgToolBar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgToolBar.ImageStream = CType(resources.GetObject("imgToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgToolBar.TransparentColor = System.Drawing.Color.Transparent
        '
        'tvFolders
        '
        Me.tvFolders.AllowDrop = True
        Me.tvFolders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFolders.ForeColor = System.Drawing.Color.Navy
        Me.tvFolders.HideSelection = False
        Me.tvFolders.ImageList = Me.imgFolders
        Me.tvFolders.LabelEdit = True
        Me.tvFolders.Location = New System.Drawing.Point(1, 1)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.ShowLines = False
        Me.tvFolders.ShowRootLines = False
        Me.tvFolders.Size = New System.Drawing.Size(158, 444)
        Me.tvFolders.Sorted = True
        Me.tvFolders.TabIndex = 7
        '
        'imgFolders
        '
        Me.imgFolders.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgFolders.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgFolders.ImageStream = CType(resources.GetObject("imgFolders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFolders.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgDesktopLarge
        '
        Me.imgDesktopLarge.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgDesktopLarge.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgDesktopLarge.ImageStream = CType(resources.GetObject("imgDesktopLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDesktopLarge.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgDesktopSmall
        '
        Me.imgDesktopSmall.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgDesktopSmall.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgDesktopSmall.ImageStream = CType(resources.GetObject("imgDesktopSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDesktopSmall.TransparentColor = System.Drawing.Color.Transparent
        '
        'mnuSingleReport
        '
        Me.mnuSingleReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReportCopy, Me.mnuReportPaste, Me.mnuReportRename, Me.MenuItem4, Me.mnuReportDisable, Me.MenuItem6, Me.mnuSingleRefresh, Me.MenuItem23, Me.mnuReportSingle, Me.mnuSingleExecute, Me.mnuReportDelete, Me.MenuItem10, Me.mnuReportProperties, Me.MenuItem15, Me.mnuToPackage, Me.mnuTestSchedule})
        '
        'mnuReportCopy
        '
        Me.mnuReportCopy.Index = 0
        Me.mnuReportCopy.Text = "Copy"
        '
        'mnuReportPaste
        '
        Me.mnuReportPaste.Enabled = False
        Me.mnuReportPaste.Index = 1
        Me.mnuReportPaste.Text = "Paste"
        '
        'mnuReportRename
        '
        Me.mnuReportRename.Index = 2
        Me.mnuReportRename.Text = "Rename"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnuReportDisable
        '
        Me.mnuReportDisable.Index = 4
        Me.mnuReportDisable.Text = "Disable"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'mnuSingleRefresh
        '
        Me.mnuSingleRefresh.Index = 6
        Me.mnuSingleRefresh.Text = "Refresh Schedule"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 7
        Me.MenuItem23.Text = "-"
        '
        'mnuReportSingle
        '
        Me.mnuReportSingle.Index = 8
        Me.mnuReportSingle.Text = "Preview Report"
        '
        'mnuSingleExecute
        '
        Me.mnuSingleExecute.Index = 9
        Me.mnuSingleExecute.Text = "Execute Schedule"
        '
        'mnuReportDelete
        '
        Me.mnuReportDelete.Index = 10
        Me.mnuReportDelete.Text = "Delete Schedule"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 11
        Me.MenuItem10.Text = "-"
        '
        'mnuReportProperties
        '
        Me.mnuReportProperties.Index = 12
        Me.mnuReportProperties.Text = "Properties"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 13
        Me.MenuItem15.Text = "-"
        '
        'mnuToPackage
        '
        Me.mnuToPackage.Index = 14
        Me.mnuToPackage.Text = "Convert To Package"
        '
        'mnuTestSchedule
        '
        Me.mnuTestSchedule.Index = 15
        Me.mnuTestSchedule.Text = "Test Schedule"
        '
        'mnuPackage
        '
        Me.mnuPackage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPackageAdd, Me.MenuItem20, Me.mnuPackageCopy, Me.mnuPackagePaste, Me.mnuPackageRename, Me.MenuItem14, Me.mnuPackageDisable, Me.MenuItem3, Me.mnuPackageRefresh, Me.mnuPackageOpen, Me.mnuPackageExecute, Me.mnuPackageDelete, Me.MenuItem12, Me.mnuPackageProperties, Me.mnuSplitPackage, Me.mnuTestPackage})
        '
        'mnuPackageAdd
        '
        Me.mnuPackageAdd.Index = 0
        Me.mnuPackageAdd.Text = "Add Report"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 1
        Me.MenuItem20.Text = "-"
        '
        'mnuPackageCopy
        '
        Me.mnuPackageCopy.Index = 2
        Me.mnuPackageCopy.Text = "Copy"
        '
        'mnuPackagePaste
        '
        Me.mnuPackagePaste.Index = 3
        Me.mnuPackagePaste.Text = "Paste"
        '
        'mnuPackageRename
        '
        Me.mnuPackageRename.Index = 4
        Me.mnuPackageRename.Text = "Rename"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 5
        Me.MenuItem14.Text = "-"
        '
        'mnuPackageDisable
        '
        Me.mnuPackageDisable.Index = 6
        Me.mnuPackageDisable.Text = "Disable"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 7
        Me.MenuItem3.Text = "-"
        '
        'mnuPackageRefresh
        '
        Me.mnuPackageRefresh.Index = 8
        Me.mnuPackageRefresh.Text = "Refresh"
        '
        'mnuPackageOpen
        '
        Me.mnuPackageOpen.Index = 9
        Me.mnuPackageOpen.Text = "Open Package"
        '
        'mnuPackageExecute
        '
        Me.mnuPackageExecute.Index = 10
        Me.mnuPackageExecute.Text = "Execute Schedule"
        '
        'mnuPackageDelete
        '
        Me.mnuPackageDelete.Index = 11
        Me.mnuPackageDelete.Text = "Delete Package"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 12
        Me.MenuItem12.Text = "-"
        '
        'mnuPackageProperties
        '
        Me.mnuPackageProperties.Index = 13
        Me.mnuPackageProperties.Text = "Properties"
        '
        'mnuSplitPackage
        '
        Me.mnuSplitPackage.Index = 14
        Me.mnuSplitPackage.Text = "Split into Single Schedules"
        '
        'mnuTestPackage
        '
        Me.mnuTestPackage.Index = 15
        Me.mnuTestPackage.Text = "Test Schedule"
        '
        'mnuFolder
        '
        Me.mnuFolder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFolderOpen, Me.mnuFolderMove, Me.mnuFolderRename, Me.MenuItem8, Me.mnuFolderDelete, Me.MenuItem16})
        '
        'mnuFolderOpen
        '
        Me.mnuFolderOpen.Index = 0
        Me.mnuFolderOpen.Text = "Open..."
        '
        'mnuFolderMove
        '
        Me.mnuFolderMove.Index = 1
        Me.mnuFolderMove.Text = "Move..."
        '
        'mnuFolderRename
        '
        Me.mnuFolderRename.Index = 2
        Me.mnuFolderRename.Text = "Rename..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'mnuFolderDelete
        '
        Me.mnuFolderDelete.Index = 4
        Me.mnuFolderDelete.Text = "Delete..."
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 5
        Me.MenuItem16.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRefreshAll, Me.mnuDisableAll, Me.mnuExecuteAll, Me.mnuEnableAll})
        Me.MenuItem16.Text = "All"
        '
        'mnuRefreshAll
        '
        Me.mnuRefreshAll.Index = 0
        Me.mnuRefreshAll.Text = "Refresh"
        '
        'mnuDisableAll
        '
        Me.mnuDisableAll.Index = 1
        Me.mnuDisableAll.Text = "Disable"
        '
        'mnuExecuteAll
        '
        Me.mnuExecuteAll.Index = 2
        Me.mnuExecuteAll.Text = "Execute"
        '
        'mnuEnableAll
        '
        Me.mnuEnableAll.Index = 3
        Me.mnuEnableAll.Text = "Enable"
        '
        'mnuPackedReport
        '
        Me.mnuPackedReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.mnuPackedStatus, Me.mnuPackedRefresh, Me.MenuItem5, Me.MenuItem7, Me.MenuItem24, Me.MenuItem9, Me.MenuItem11, Me.MenuItem13})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Add Repot"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuPackedRefresh
        '
        Me.mnuPackedRefresh.Index = 3
        Me.mnuPackedRefresh.Text = "Refresh"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Rename"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 5
        Me.MenuItem7.Text = "Preview Report"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 6
        Me.MenuItem24.Text = "Execute Report"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Text = "Delete Report"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 8
        Me.MenuItem11.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 9
        Me.MenuItem13.Text = "Properties"
        '
        'mnuAuto
        '
        Me.mnuAuto.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAutoCopy, Me.mnuAutoPaste, Me.mnuAutoRename, Me.MenuItem17, Me.mnuAutoStatus, Me.MenuItem19, Me.mnuAutoExecute, Me.mnuAutoDelete, Me.MenuItem22, Me.mnuAutoProperties})
        '
        'mnuAutoCopy
        '
        Me.mnuAutoCopy.Index = 0
        Me.mnuAutoCopy.Text = "Copy"
        '
        'mnuAutoPaste
        '
        Me.mnuAutoPaste.Index = 1
        Me.mnuAutoPaste.Text = "Paste"
        '
        'mnuAutoRename
        '
        Me.mnuAutoRename.Index = 2
        Me.mnuAutoRename.Text = "Rename"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 3
        Me.MenuItem17.Text = "-"
        '
        'mnuAutoStatus
        '
        Me.mnuAutoStatus.Index = 4
        Me.mnuAutoStatus.Text = "Enabled"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 5
        Me.MenuItem19.Text = "-"
        '
        'mnuAutoExecute
        '
        Me.mnuAutoExecute.Index = 6
        Me.mnuAutoExecute.Text = "Execute Schedule"
        '
        'mnuAutoDelete
        '
        Me.mnuAutoDelete.Index = 7
        Me.mnuAutoDelete.Text = "Delete Schedule"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 8
        Me.MenuItem22.Text = "-"
        '
        'mnuAutoProperties
        '
        Me.mnuAutoProperties.Index = 9
        Me.mnuAutoProperties.Text = "Properties"
        '
        'NavBar
        '
        Me.NavBar.Controls.Add(Me.NavBarPanel1)
        Me.NavBar.Controls.Add(Me.NavigationPanePanel2)
        Me.NavBar.Controls.Add(Me.NavigationPanePanel1)
        Me.NavBar.Controls.Add(Me.NavBar.TitlePanel)
        Me.NavBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBar.ItemPaddingBottom = 2
        Me.NavBar.ItemPaddingTop = 2
        Me.NavBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.ButtonItem2, Me.ButtonItem3})
        Me.NavBar.Location = New System.Drawing.Point(0, 25)
        Me.NavBar.Name = "NavBar"
        Me.NavBar.NavigationBarHeight = 115
        Me.NavBar.Size = New System.Drawing.Size(160, 584)
        Me.NavBar.TabIndex = 13
        Me.NavBar.TitlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.NavBar.TitlePanel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NavBar.TitlePanel.Location = New System.Drawing.Point(0, 0)
        Me.NavBar.TitlePanel.Name = "panelEx1"
        Me.NavBar.TitlePanel.Size = New System.Drawing.Size(160, 24)
        Me.NavBar.TitlePanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.NavBar.TitlePanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.NavBar.TitlePanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.NavBar.TitlePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NavBar.TitlePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.NavBar.TitlePanel.Style.GradientAngle = 90
        Me.NavBar.TitlePanel.Style.MarginLeft = 4
        Me.NavBar.TitlePanel.TabIndex = 0
        Me.NavBar.TitlePanel.Text = "CRD"
        '
        'NavBarPanel1
        '
        Me.NavBarPanel1.Controls.Add(Me.tvFolders)
        Me.NavBarPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavBarPanel1.DockPadding.Left = 1
        Me.NavBarPanel1.DockPadding.Right = 1
        Me.NavBarPanel1.DockPadding.Top = 1
        Me.NavBarPanel1.Location = New System.Drawing.Point(0, 24)
        Me.NavBarPanel1.Name = "NavBarPanel1"
        Me.NavBarPanel1.ParentItem = Me.ButtonItem1
        Me.NavBarPanel1.Size = New System.Drawing.Size(160, 445)
        Me.NavBarPanel1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NavBarPanel1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.NavBarPanel1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.NavBarPanel1.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.NavBarPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.NavBarPanel1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NavBarPanel1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.NavBarPanel1.Style.GradientAngle = 90
        Me.NavBarPanel1.TabIndex = 2
        '
        'ButtonItem1
        '
        Me.ButtonItem1.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem1.Checked = True
        Me.ButtonItem1.Image = CType(resources.GetObject("ButtonItem1.Image"), System.Drawing.Image)
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.OptionGroup = "navBar"
        Me.ButtonItem1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ButtonItem1.Text = "CRD"
        '
        'NavigationPanePanel2
        '
        Me.NavigationPanePanel2.Controls.Add(Me.tvSystemFolders)
        Me.NavigationPanePanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavigationPanePanel2.DockPadding.Left = 1
        Me.NavigationPanePanel2.DockPadding.Right = 1
        Me.NavigationPanePanel2.DockPadding.Top = 1
        Me.NavigationPanePanel2.Location = New System.Drawing.Point(0, 24)
        Me.NavigationPanePanel2.Name = "NavigationPanePanel2"
        Me.NavigationPanePanel2.ParentItem = Me.ButtonItem3
        Me.NavigationPanePanel2.Size = New System.Drawing.Size(160, 445)
        Me.NavigationPanePanel2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NavigationPanePanel2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.NavigationPanePanel2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.NavigationPanePanel2.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.NavigationPanePanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.NavigationPanePanel2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NavigationPanePanel2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.NavigationPanePanel2.Style.GradientAngle = 90
        Me.NavigationPanePanel2.TabIndex = 4
        '
        'tvSystemFolders
        '
        Me.tvSystemFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSystemFolders.FullRowSelect = True
        Me.tvSystemFolders.HideSelection = False
        Me.tvSystemFolders.ImageList = Me.imgFolders
        Me.tvSystemFolders.Location = New System.Drawing.Point(1, 1)
        Me.tvSystemFolders.Name = "tvSystemFolders"
        Me.tvSystemFolders.ShowLines = False
        Me.tvSystemFolders.ShowRootLines = False
        Me.tvSystemFolders.Size = New System.Drawing.Size(158, 444)
        Me.tvSystemFolders.TabIndex = 0
        '
        'ButtonItem3
        '
        Me.ButtonItem3.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem3.Image = CType(resources.GetObject("ButtonItem3.Image"), System.Drawing.Image)
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.OptionGroup = "navBar"
        Me.ButtonItem3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ButtonItem3.Text = "System SmartFolders"
        '
        'NavigationPanePanel1
        '
        Me.NavigationPanePanel1.Controls.Add(Me.tvSmartFolders)
        Me.NavigationPanePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NavigationPanePanel1.DockPadding.Left = 1
        Me.NavigationPanePanel1.DockPadding.Right = 1
        Me.NavigationPanePanel1.DockPadding.Top = 1
        Me.NavigationPanePanel1.Location = New System.Drawing.Point(0, 24)
        Me.NavigationPanePanel1.Name = "NavigationPanePanel1"
        Me.NavigationPanePanel1.ParentItem = Me.ButtonItem2
        Me.NavigationPanePanel1.Size = New System.Drawing.Size(160, 445)
        Me.NavigationPanePanel1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NavigationPanePanel1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.NavigationPanePanel1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.NavigationPanePanel1.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.NavigationPanePanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.NavigationPanePanel1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NavigationPanePanel1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.NavigationPanePanel1.Style.GradientAngle = 90
        Me.NavigationPanePanel1.TabIndex = 3
        '
        'tvSmartFolders
        '
        Me.tvSmartFolders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DotNetBarManager1.SetContextMenuEx(Me.tvSmartFolders, "mSmartFolders")
        Me.tvSmartFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSmartFolders.ImageList = Me.imgFolders
        Me.tvSmartFolders.Location = New System.Drawing.Point(1, 1)
        Me.tvSmartFolders.Name = "tvSmartFolders"
        Me.tvSmartFolders.ShowLines = False
        Me.tvSmartFolders.ShowRootLines = False
        Me.tvSmartFolders.Size = New System.Drawing.Size(158, 444)
        Me.tvSmartFolders.TabIndex = 0
        '
        'ButtonItem2
        '
        Me.ButtonItem2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem2.Image = CType(resources.GetObject("ButtonItem2.Image"), System.Drawing.Image)
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.OptionGroup = "navBar"
        Me.ButtonItem2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2003
        Me.ButtonItem2.Text = "SmartFolders"
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(160, 25)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 584)
        Me.Splitter1.TabIndex = 14
        Me.Splitter1.TabStop = False
        '
        'lsvWindow
        '
        Me.lsvWindow.AllowColumnReorder = True
        Me.lsvWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvWindow.FullRowSelect = True
        Me.lsvWindow.HideSelection = False
        Me.lsvWindow.LabelEdit = True
        Me.lsvWindow.LargeImageList = Me.imgDesktopLarge
        Me.lsvWindow.Location = New System.Drawing.Point(163, 25)
        Me.lsvWindow.Name = "lsvWindow"
        Me.lsvWindow.Size = New System.Drawing.Size(653, 584)
        Me.lsvWindow.SmallImageList = Me.imgDesktopSmall
        Me.lsvWindow.TabIndex = 15
        '
        'mnuEvent
        '
        Me.mnuEvent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEventCopy, Me.mnuEventPaste, Me.mnuEventRename, Me.MenuItem18, Me.mnuEventStatus, Me.MenuItem21, Me.mnuEventDelete, Me.mnuEventProperties, Me.mnuEventTest})
        '
        'mnuEventCopy
        '
        Me.mnuEventCopy.Index = 0
        Me.mnuEventCopy.Text = "Copy"
        '
        'mnuEventPaste
        '
        Me.mnuEventPaste.Index = 1
        Me.mnuEventPaste.Text = "Paste"
        '
        'mnuEventRename
        '
        Me.mnuEventRename.Index = 2
        Me.mnuEventRename.Text = "Rename"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 3
        Me.MenuItem18.Text = "-"
        '
        'mnuEventStatus
        '
        Me.mnuEventStatus.Index = 4
        Me.mnuEventStatus.Text = "Enabled"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 5
        Me.MenuItem21.Text = "-"
        '
        'mnuEventDelete
        '
        Me.mnuEventDelete.Index = 6
        Me.mnuEventDelete.Text = "Delete Schedule"
        '
        'mnuEventProperties
        '
        Me.mnuEventProperties.Index = 7
        Me.mnuEventProperties.Text = "Properties"
        '
        'mnuEventTest
        '
        Me.mnuEventTest.Index = 8
        Me.mnuEventTest.Text = "Test"
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.BottomDockSite = Me.barBottomDockSite
        Me.DotNetBarManager1.DefinitionName = "frmWindow.DotNetBarManager1.xml"
        Me.DotNetBarManager1.LeftDockSite = Me.barLeftDockSite
        Me.DotNetBarManager1.ParentForm = Me
        Me.DotNetBarManager1.RightDockSite = Me.barRightDockSite
        Me.DotNetBarManager1.TopDockSite = Me.barTopDockSite
        '
        'barBottomDockSite
        '
        Me.barBottomDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barBottomDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barBottomDockSite.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barBottomDockSite.Location = New System.Drawing.Point(0, 609)
        Me.barBottomDockSite.Name = "barBottomDockSite"
        Me.barBottomDockSite.Size = New System.Drawing.Size(816, 0)
        Me.barBottomDockSite.TabIndex = 19
        Me.barBottomDockSite.TabStop = False
        '
        'barLeftDockSite
        '
        Me.barLeftDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barLeftDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barLeftDockSite.Dock = System.Windows.Forms.DockStyle.Left
        Me.barLeftDockSite.Location = New System.Drawing.Point(0, 25)
        Me.barLeftDockSite.Name = "barLeftDockSite"
        Me.barLeftDockSite.Size = New System.Drawing.Size(0, 584)
        Me.barLeftDockSite.TabIndex = 16
        Me.barLeftDockSite.TabStop = False
        '
        'barRightDockSite
        '
        Me.barRightDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barRightDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barRightDockSite.Dock = System.Windows.Forms.DockStyle.Right
        Me.barRightDockSite.Location = New System.Drawing.Point(816, 25)
        Me.barRightDockSite.Name = "barRightDockSite"
        Me.barRightDockSite.Size = New System.Drawing.Size(0, 584)
        Me.barRightDockSite.TabIndex = 17
        Me.barRightDockSite.TabStop = False
        '
        'barTopDockSite
        '
        Me.barTopDockSite.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.barTopDockSite.BackgroundImageAlpha = CType(255, Byte)
        Me.barTopDockSite.Dock = System.Windows.Forms.DockStyle.Top
        Me.barTopDockSite.Location = New System.Drawing.Point(0, 0)
        Me.barTopDockSite.Name = "barTopDockSite"
        Me.barTopDockSite.Size = New System.Drawing.Size(816, 25)
        Me.barTopDockSite.TabIndex = 18
        Me.barTopDockSite.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2500
        Me.Timer1.SynchronizingObject = Me
        '
        'mnuPackedStatus
        '
        Me.mnuPackedStatus.Index = 2
        Me.mnuPackedStatus.Text = "Enable"
        '
        'frmWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(816, 609)
        Me.Controls.Add(Me.lsvWindow)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.NavBar)
        Me.Controls.Add(Me.barLeftDockSite)
        Me.Controls.Add(Me.barRightDockSite)
        Me.Controls.Add(Me.barTopDockSite)
        Me.Controls.Add(Me.barBottomDockSite)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWindow"
        Me.NavBar.ResumeLayout(False)
        Me.NavBarPanel1.ResumeLayout(False)
        Me.NavigationPanePanel2.ResumeLayout(False)
        Me.NavigationPanePanel1.ResumeLayout(False)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
