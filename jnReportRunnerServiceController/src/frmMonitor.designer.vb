Imports DevComponents.DotNetBar

Partial Class frmMonitor
    Inherits DevComponents.DotNetBar.Office2007Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMonitor))
        Me.RibbonControl = New DevComponents.DotNetBar.RibbonControl()
        Me.ribPanOptionsGroup = New DevComponents.DotNetBar.RibbonPanel()
        Me.rbpRunnerServer = New DevComponents.DotNetBar.RibbonBar()
        Me.btnRunnerServerStop = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerStart = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerRestart = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerGet = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerCancel = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerViewXMLConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerSetXMLConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnEditRunnerServerXMLConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerEnableDDDisable = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerEnableRefresh = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerEnabled = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServerDisable = New DevComponents.DotNetBar.ButtonItem()
        Me.rbiRunnerServer = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.btnKillRunnerServer = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonClientPanel2 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonClientPanel10 = New DevComponents.DotNetBar.RibbonPanel()
        Me.clsRunnerServices = New DevComponents.DotNetBar.RibbonTabItem()
        Me.btnRunnerServiceStop = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceStart = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceRestart = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceGet = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceCancel = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceViewXMLConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceSetXMLConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceEnableRefresh = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceEnableDDDisable = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceEnabled = New DevComponents.DotNetBar.ButtonItem()
        Me.btnRunnerServiceDisable = New DevComponents.DotNetBar.ButtonItem()
        Me.btnEditRunnerServiceXMLConfig = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonClientPanel15 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonTabItem2 = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonTabItem3 = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonTabItem5 = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonTabItem6 = New DevComponents.DotNetBar.RibbonTabItem()
        Me.RibbonTabItem7 = New DevComponents.DotNetBar.RibbonTabItem()
        Me.ribPanMain = New DevComponents.DotNetBar.RibbonPanel()
        Me.ButtonItem10 = New DevComponents.DotNetBar.ButtonItem()
        Me.SideNavItemMonitorDashboard = New DevComponents.DotNetBar.SideNavItem()
        Me.SideNavItem1 = New DevComponents.DotNetBar.SideNavItem()
        Me.ToolTipRunnerServer = New DevComponents.DotNetBar.SuperTooltip()
        Me.ToolTipRunnerService = New DevComponents.DotNetBar.SuperTooltip()
        Me.ToolTipProxyServer = New DevComponents.DotNetBar.SuperTooltip()
        Me.StyleManager = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.SideNav = New DevComponents.DotNetBar.Controls.SideNav()
        Me.RibbonClientPanel6 = New DevComponents.DotNetBar.RibbonPanel()
        Me.SideNavPanelProxy = New DevComponents.DotNetBar.SideNavPanel()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.GroupBoxInput = New System.Windows.Forms.GroupBox()
        Me.GroupBoxError = New System.Windows.Forms.GroupBox()
        Me.GroupBoxProcessed = New System.Windows.Forms.GroupBox()
        Me.ListViewInput = New QueueListBox()
        Me.ListViewError = New QueueListBox()
        Me.ListViewProcessed = New QueueListBox()
        Me.rbInputSortNewestToOldest = New System.Windows.Forms.RadioButton()
        Me.rbInputSortOldestToNewest = New System.Windows.Forms.RadioButton()
        Me.rbErrorSortNewestToOldest = New System.Windows.Forms.RadioButton()
        Me.rbErrorSortOldestToNewest = New System.Windows.Forms.RadioButton()
        Me.rbProcessedSortNewestToOldest = New System.Windows.Forms.RadioButton()
        Me.rbProcessedSortOldestToNewest = New System.Windows.Forms.RadioButton()
        Me.JnButtonClearInput = New jnWindowsControlsLibrary.jnButtonControl()
        Me.JnButtonClearError = New jnWindowsControlsLibrary.jnButtonControl()
        Me.JnButtonClearProcessed = New jnWindowsControlsLibrary.jnButtonControl()
        Me.updLastUpdateLogger = New LogFileView()
        Me.btnShowLogger = New jnWindowsControlsLibrary.jnButtonControl()
        Me.JnButtonOpenQueues = New jnWindowsControlsLibrary.jnButtonControl()
        Me.JnButtonOpenServices = New jnWindowsControlsLibrary.jnButtonControl()
        Me.JnButtonOpenEventViewer = New jnWindowsControlsLibrary.jnButtonControl()
        Me.JnButtonOK = New jnWindowsControlsLibrary.jnButtonControl()
        Me.Timer1RefreshQueues = New System.Windows.Forms.Timer(Me.components)
        Me.RibbonControl.SuspendLayout()
        Me.ribPanOptionsGroup.SuspendLayout()
        Me.rbpRunnerServer.SuspendLayout()
        Me.RibbonBar1.SuspendLayout()
        Me.RibbonClientPanel2.SuspendLayout()
        Me.RibbonClientPanel10.SuspendLayout()
        Me.RibbonClientPanel15.SuspendLayout()
        Me.ribPanMain.SuspendLayout()
        Me.SideNav.SuspendLayout()
        Me.RibbonClientPanel6.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.GroupBoxInput.SuspendLayout()
        Me.GroupBoxError.SuspendLayout()
        Me.GroupBoxProcessed.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        '
        '
        '
        Me.RibbonControl.BackgroundStyle.Class = ""
        Me.RibbonControl.CanCustomize = False
        Me.RibbonControl.CaptionVisible = True
        Me.RibbonControl.Controls.Add(Me.ribPanOptionsGroup)
        Me.RibbonControl.Controls.Add(Me.ribPanMain)
        Me.RibbonControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.RibbonControl.EnableKeyTips = True
        Me.RibbonControl.ForeColor = System.Drawing.Color.Black
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.Margin = New System.Windows.Forms.Padding(4)
        Me.RibbonControl.MinimumSize = New System.Drawing.Size(0, 713)
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.ShowKeyTips = True
        Me.RibbonControl.Size = New System.Drawing.Size(1260, 713)
        Me.RibbonControl.TabIndex = 1
        Me.RibbonControl.Text = "RibbonControl1"
        '
        'ribPanOptionsGroup
        '
        Me.ribPanOptionsGroup.CaptionVisible = True
        Me.ribPanOptionsGroup.Controls.Add(Me.rbpRunnerServer)
        Me.ribPanOptionsGroup.Controls.Add(Me.RibbonBar1)
        Me.ribPanOptionsGroup.Controls.Add(Me.RibbonClientPanel2)
        Me.ribPanOptionsGroup.Controls.Add(Me.RibbonPanel1)
        Me.ribPanOptionsGroup.Controls.Add(Me.RibbonClientPanel10)
        Me.ribPanOptionsGroup.Controls.Add(Me.RibbonClientPanel15)
        Me.ribPanOptionsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribPanOptionsGroup.Location = New System.Drawing.Point(0, 128)
        Me.ribPanOptionsGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.ribPanOptionsGroup.Name = "ribPanOptionsGroup"
        Me.ribPanOptionsGroup.Size = New System.Drawing.Size(1260, 117)
        '
        '
        '
        Me.ribPanOptionsGroup.Style.Class = ""
        Me.ribPanOptionsGroup.StyleMouseDown.Class = ""
        Me.ribPanOptionsGroup.StyleMouseOver.Class = ""
        Me.ribPanOptionsGroup.TabIndex = 1
        '
        'rbpRunnerServer
        '
        Me.rbpRunnerServer.AutoOverflowEnabled = True
        '
        '
        '
        Me.rbpRunnerServer.BackgroundMouseOverStyle.Class = ""
        Me.rbpRunnerServer.BackgroundStyle.Class = ""
        Me.rbpRunnerServer.ContainerControlProcessDialogKey = True
        Me.rbpRunnerServer.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbpRunnerServer.DragDropSupport = True
        Me.rbpRunnerServer.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnRunnerServerStop, Me.btnRunnerServerStart, Me.btnRunnerServerRestart, Me.btnRunnerServerGet, Me.btnRunnerServerCancel, Me.btnRunnerServerViewXMLConfig, Me.btnRunnerServerSetXMLConfig, Me.btnEditRunnerServerXMLConfig, Me.btnRunnerServerEnableDDDisable, Me.btnRunnerServerEnableRefresh, Me.btnRunnerServerEnabled, Me.btnRunnerServerDisable})
        Me.rbpRunnerServer.Location = New System.Drawing.Point(0, 0)
        Me.rbpRunnerServer.Name = "rbpRunnerServer"
        Me.rbpRunnerServer.Size = New System.Drawing.Size(362, 94)
        Me.rbpRunnerServer.TabIndex = 0
        '
        '
        '
        Me.rbpRunnerServer.TitleStyle.Class = ""
        Me.rbpRunnerServer.TitleStyleMouseOver.Class = ""
        '
        'btnRunnerServerStop
        '
        Me.btnRunnerServerStop.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerStop.Name = "btnRunnerServerStop"
        Me.btnRunnerServerStop.SubItemsExpandWidth = 14
        Me.btnRunnerServerStop.Visible = False
        '
        'btnRunnerServerStart
        '
        Me.btnRunnerServerStart.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerStart.Name = "btnRunnerServerStart"
        Me.btnRunnerServerStart.SubItemsExpandWidth = 14
        Me.btnRunnerServerStart.Visible = False
        '
        'btnRunnerServerRestart
        '
        Me.btnRunnerServerRestart.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerRestart.Name = "btnRunnerServerRestart"
        Me.btnRunnerServerRestart.SubItemsExpandWidth = 14
        Me.btnRunnerServerRestart.Visible = False
        '
        'btnRunnerServerGet
        '
        Me.btnRunnerServerGet.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerGet.Name = "btnRunnerServerGet"
        Me.btnRunnerServerGet.SubItemsExpandWidth = 14
        '
        'btnRunnerServerCancel
        '
        Me.btnRunnerServerCancel.Image = CType(resources.GetObject("btnRunnerServerCancel.Image"), System.Drawing.Image)
        Me.btnRunnerServerCancel.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerCancel.Name = "btnRunnerServerCancel"
        Me.btnRunnerServerCancel.SubItemsExpandWidth = 14
        '
        'btnRunnerServerViewXMLConfig
        '
        Me.btnRunnerServerViewXMLConfig.BeginGroup = True
        Me.btnRunnerServerViewXMLConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerViewXMLConfig.Name = "btnRunnerServerViewXMLConfig"
        Me.btnRunnerServerViewXMLConfig.SubItemsExpandWidth = 14
        Me.btnRunnerServerViewXMLConfig.Visible = False
        '
        'btnRunnerServerSetXMLConfig
        '
        Me.btnRunnerServerSetXMLConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerSetXMLConfig.Name = "btnRunnerServerSetXMLConfig"
        Me.btnRunnerServerSetXMLConfig.SubItemsExpandWidth = 14
        Me.btnRunnerServerSetXMLConfig.Visible = False
        '
        'btnEditRunnerServerXMLConfig
        '
        Me.btnEditRunnerServerXMLConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnEditRunnerServerXMLConfig.Name = "btnEditRunnerServerXMLConfig"
        Me.btnEditRunnerServerXMLConfig.SubItemsExpandWidth = 14
        Me.btnEditRunnerServerXMLConfig.Visible = False
        '
        'btnRunnerServerEnableDDDisable
        '
        Me.btnRunnerServerEnableDDDisable.BeginGroup = True
        Me.btnRunnerServerEnableDDDisable.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerEnableDDDisable.Name = "btnRunnerServerEnableDDDisable"
        Me.btnRunnerServerEnableDDDisable.SubItemsExpandWidth = 14
        Me.btnRunnerServerEnableDDDisable.Visible = False
        '
        'btnRunnerServerEnableRefresh
        '
        Me.btnRunnerServerEnableRefresh.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerEnableRefresh.Name = "btnRunnerServerEnableRefresh"
        Me.btnRunnerServerEnableRefresh.SubItemsExpandWidth = 14
        '
        'btnRunnerServerEnabled
        '
        Me.btnRunnerServerEnabled.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerEnabled.Name = "btnRunnerServerEnabled"
        Me.btnRunnerServerEnabled.SubItemsExpandWidth = 14
        Me.btnRunnerServerEnabled.Visible = False
        '
        'btnRunnerServerDisable
        '
        Me.btnRunnerServerDisable.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServerDisable.Name = "btnRunnerServerDisable"
        Me.btnRunnerServerDisable.SubItemsExpandWidth = 14
        Me.btnRunnerServerDisable.Visible = False
        '
        'rbiRunnerServer
        '
        Me.rbiRunnerServer.Panel = Me.ribPanOptionsGroup
        Me.rbiRunnerServer.Text = "Runner Server"
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.Class = ""
        Me.RibbonBar1.BackgroundStyle.Class = ""
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnKillRunnerServer})
        Me.RibbonBar1.Location = New System.Drawing.Point(990, 0)
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Size = New System.Drawing.Size(88, 94)
        Me.RibbonBar1.TabIndex = 2
        '
        '
        '
        Me.RibbonBar1.TitleStyle.Class = ""
        Me.RibbonBar1.TitleStyleMouseOver.Class = ""
        '
        'btnKillRunnerServer
        '
        Me.btnKillRunnerServer.BeginGroup = True
        Me.btnKillRunnerServer.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnKillRunnerServer.Name = "btnKillRunnerServer"
        Me.btnKillRunnerServer.SubItemsExpandWidth = 14
        '
        'RibbonClientPanel2
        '
        Me.RibbonClientPanel2.Controls.Add(Me.rbpRunnerServer)
        Me.RibbonClientPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonClientPanel2.Location = New System.Drawing.Point(0, 0)
        Me.RibbonClientPanel2.Margin = New System.Windows.Forms.Padding(4)
        Me.RibbonClientPanel2.Name = "RibbonClientPanel2"
        Me.RibbonClientPanel2.Size = New System.Drawing.Size(362, 94)
        '
        '
        '
        Me.RibbonClientPanel2.Style.Class = ""
        Me.RibbonClientPanel2.StyleMouseDown.Class = ""
        Me.RibbonClientPanel2.StyleMouseOver.Class = ""
        Me.RibbonClientPanel2.TabIndex = 3
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonPanel1.Location = New System.Drawing.Point(362, 0)
        Me.RibbonPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Size = New System.Drawing.Size(150, 94)
        '
        '
        '
        Me.RibbonPanel1.Style.Class = ""
        Me.RibbonPanel1.StyleMouseDown.Class = ""
        Me.RibbonPanel1.StyleMouseOver.Class = ""
        Me.RibbonPanel1.TabIndex = 4
        '
        'RibbonClientPanel10
        '
        Me.RibbonClientPanel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonClientPanel10.Location = New System.Drawing.Point(512, 0)
        Me.RibbonClientPanel10.Margin = New System.Windows.Forms.Padding(4)
        Me.RibbonClientPanel10.Name = "RibbonClientPanel10"
        Me.RibbonClientPanel10.Size = New System.Drawing.Size(150, 94)
        '
        '
        '
        Me.RibbonClientPanel10.Style.Class = ""
        Me.RibbonClientPanel10.StyleMouseDown.Class = ""
        Me.RibbonClientPanel10.StyleMouseOver.Class = ""
        Me.RibbonClientPanel10.TabIndex = 6
        '
        'clsRunnerServices
        '
        Me.clsRunnerServices.Panel = Me.ribPanMain
        Me.clsRunnerServices.Text = "Proxy"
        '
        'btnRunnerServiceStop
        '
        Me.btnRunnerServiceStop.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceStop.Name = "btnRunnerServiceStop"
        Me.btnRunnerServiceStop.SubItemsExpandWidth = 14
        Me.btnRunnerServiceStop.Visible = False
        '
        'btnRunnerServiceStart
        '
        Me.btnRunnerServiceStart.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceStart.Name = "btnRunnerServiceStart"
        Me.btnRunnerServiceStart.SubItemsExpandWidth = 14
        Me.btnRunnerServiceStart.Visible = False
        '
        'btnRunnerServiceRestart
        '
        Me.btnRunnerServiceRestart.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceRestart.Name = "btnRunnerServiceRestart"
        Me.btnRunnerServiceRestart.SubItemsExpandWidth = 14
        Me.btnRunnerServiceRestart.Visible = False
        '
        'btnRunnerServiceGet
        '
        Me.btnRunnerServiceGet.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceGet.Name = "btnRunnerServiceGet"
        Me.btnRunnerServiceGet.SubItemsExpandWidth = 14
        '
        'btnRunnerServiceCancel
        '
        Me.btnRunnerServiceCancel.Image = CType(resources.GetObject("btnRunnerServiceCancel.Image"), System.Drawing.Image)
        Me.btnRunnerServiceCancel.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceCancel.Name = "btnRunnerServiceCancel"
        Me.btnRunnerServiceCancel.SubItemsExpandWidth = 14
        '
        'btnRunnerServiceViewXMLConfig
        '
        Me.btnRunnerServiceViewXMLConfig.BeginGroup = True
        Me.btnRunnerServiceViewXMLConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceViewXMLConfig.Name = "btnRunnerServiceViewXMLConfig"
        Me.btnRunnerServiceViewXMLConfig.SubItemsExpandWidth = 14
        Me.btnRunnerServiceViewXMLConfig.Visible = False
        '
        'btnRunnerServiceSetXMLConfig
        '
        Me.btnRunnerServiceSetXMLConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceSetXMLConfig.Name = "btnRunnerServiceSetXMLConfig"
        Me.btnRunnerServiceSetXMLConfig.SubItemsExpandWidth = 14
        Me.btnRunnerServiceSetXMLConfig.Visible = False
        '
        'btnRunnerServiceEnableRefresh
        '
        Me.btnRunnerServiceEnableRefresh.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceEnableRefresh.Name = "btnRunnerServiceEnableRefresh"
        Me.btnRunnerServiceEnableRefresh.SubItemsExpandWidth = 14
        '
        'btnRunnerServiceEnableDDDisable
        '
        Me.btnRunnerServiceEnableDDDisable.BeginGroup = True
        Me.btnRunnerServiceEnableDDDisable.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceEnableDDDisable.Name = "btnRunnerServiceEnableDDDisable"
        Me.btnRunnerServiceEnableDDDisable.SubItemsExpandWidth = 14
        Me.btnRunnerServiceEnableDDDisable.Visible = False
        '
        'btnRunnerServiceEnabled
        '
        Me.btnRunnerServiceEnabled.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceEnabled.Name = "btnRunnerServiceEnabled"
        Me.btnRunnerServiceEnabled.SubItemsExpandWidth = 14
        Me.btnRunnerServiceEnabled.Visible = False
        '
        'btnRunnerServiceDisable
        '
        Me.btnRunnerServiceDisable.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnRunnerServiceDisable.Name = "btnRunnerServiceDisable"
        Me.btnRunnerServiceDisable.SubItemsExpandWidth = 14
        Me.btnRunnerServiceDisable.Visible = False
        '
        'btnEditRunnerServiceXMLConfig
        '
        Me.btnEditRunnerServiceXMLConfig.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.btnEditRunnerServiceXMLConfig.Name = "btnEditRunnerServiceXMLConfig"
        Me.btnEditRunnerServiceXMLConfig.SubItemsExpandWidth = 14
        Me.btnEditRunnerServiceXMLConfig.Visible = False
        '
        'RibbonClientPanel15
        '
        Me.RibbonClientPanel15.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonClientPanel15.Location = New System.Drawing.Point(662, 0)
        Me.RibbonClientPanel15.Name = "RibbonClientPanel15"
        Me.RibbonClientPanel15.Size = New System.Drawing.Size(328, 94)
        '
        '
        '
        Me.RibbonClientPanel15.Style.Class = ""
        Me.RibbonClientPanel15.StyleMouseDown.Class = ""
        Me.RibbonClientPanel15.StyleMouseOver.Class = ""
        Me.RibbonClientPanel15.TabIndex = 3
        '
        'RibbonTabItem2
        '
        Me.RibbonTabItem2.Name = "RibbonTabItem2"
        Me.RibbonTabItem2.Text = "Runner Server"
        '
        'RibbonTabItem3
        '
        Me.RibbonTabItem3.Name = "RibbonTabItem3"
        Me.RibbonTabItem3.Panel = Me.RibbonClientPanel15
        Me.RibbonTabItem3.Text = "Proxy"
        '
        'RibbonTabItem5
        '
        Me.RibbonTabItem5.Name = "RibbonTabItem5"
        Me.RibbonTabItem5.Text = "Proxy"
        '
        'RibbonTabItem6
        '
        Me.RibbonTabItem6.Name = "RibbonTabItem6"
        '
        'RibbonTabItem7
        '
        Me.RibbonTabItem7.Name = "RibbonTabItem7"
        '
        'ribPanMain
        '
        Me.ribPanMain.CaptionVisible = True
        Me.ribPanMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ribPanMain.Location = New System.Drawing.Point(0, 0)
        Me.ribPanMain.Margin = New System.Windows.Forms.Padding(4)
        Me.ribPanMain.Name = "ribPanMain"
        Me.ribPanMain.Size = New System.Drawing.Size(1260, 128)
        '
        '
        '
        Me.ribPanMain.Style.Class = ""
        Me.ribPanMain.StyleMouseDown.Class = ""
        Me.ribPanMain.StyleMouseOver.Class = ""
        Me.ribPanMain.TabIndex = 2
        '
        'ButtonItem10
        '
        Me.ButtonItem10.Name = "ButtonItem10"
        Me.ButtonItem10.SubItemsExpandWidth = 14
        '
        'SideNavItemMonitorDashboard
        '
        Me.SideNavItemMonitorDashboard.Name = "SideNavItemMonitorDashboard"
        Me.SideNavItemMonitorDashboard.Text = "Proxy"
        '
        'SideNavItem1
        '
        Me.SideNavItem1.Name = "SideNavItem1"
        Me.SideNavItem1.Text = "Runner Server"
        '
        'ToolTipRunnerServer
        '
        Me.ToolTipRunnerServer.PlaySound = True
        '
        '
        '
        Me.ToolTipRunnerServer.Style.BackColorGradientAngle = 0
        Me.ToolTipRunnerServer.Style.BorderColor = System.Drawing.Color.Black
        Me.ToolTipRunnerServer.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipRunnerServer.Style.ForeColor = System.Drawing.Color.Black
        Me.ToolTipRunnerServer.Style.MarginBottom = 12
        Me.ToolTipRunnerServer.Style.MarginLeft = 4
        Me.ToolTipRunnerServer.Style.MarginRight = 12
        Me.ToolTipRunnerServer.Style.MarginTop = 4
        Me.ToolTipRunnerServer.Style.WordWrap = True
        '
        '
        '
        Me.ToolTipRunnerServer.StyleDesc.BackColorGradientAngle = 0
        Me.ToolTipRunnerServer.StyleDesc.BorderColor = System.Drawing.Color.Black
        Me.ToolTipRunnerServer.StyleDesc.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipRunnerServer.StyleDesc.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ToolTipRunnerServer.StyleDesc.ForeColor = System.Drawing.Color.Black
        Me.ToolTipRunnerServer.StyleDesc.MarginBottom = 12
        Me.ToolTipRunnerServer.StyleDesc.MarginLeft = 4
        Me.ToolTipRunnerServer.StyleDesc.MarginRight = 12
        Me.ToolTipRunnerServer.StyleDesc.MarginTop = 4
        Me.ToolTipRunnerServer.StyleDesc.WordWrap = True
        '
        '
        '
        Me.ToolTipRunnerServer.StyleTitle.BackColorGradientAngle = 0
        Me.ToolTipRunnerServer.StyleTitle.BorderColor = System.Drawing.Color.Black
        Me.ToolTipRunnerServer.StyleTitle.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipRunnerServer.StyleTitle.ForeColor = System.Drawing.Color.Black
        Me.ToolTipRunnerServer.StyleTitle.MarginBottom = 2
        Me.ToolTipRunnerServer.StyleTitle.MarginLeft = 4
        Me.ToolTipRunnerServer.StyleTitle.MarginRight = 4
        Me.ToolTipRunnerServer.StyleTitle.MarginTop = 2
        Me.ToolTipRunnerServer.TooltipDuration = 10
        '
        'ToolTipRunnerService
        '
        Me.ToolTipRunnerService.PlaySound = True
        '
        '
        '
        Me.ToolTipRunnerService.Style.BackColorGradientAngle = 0
        Me.ToolTipRunnerService.Style.BorderColor = System.Drawing.Color.Black
        Me.ToolTipRunnerService.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipRunnerService.Style.ForeColor = System.Drawing.Color.Black
        Me.ToolTipRunnerService.Style.MarginBottom = 12
        Me.ToolTipRunnerService.Style.MarginLeft = 4
        Me.ToolTipRunnerService.Style.MarginRight = 12
        Me.ToolTipRunnerService.Style.MarginTop = 4
        Me.ToolTipRunnerService.Style.WordWrap = True
        '
        '
        '
        Me.ToolTipRunnerService.StyleDesc.BackColorGradientAngle = 0
        Me.ToolTipRunnerService.StyleDesc.BorderColor = System.Drawing.Color.Black
        Me.ToolTipRunnerService.StyleDesc.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipRunnerService.StyleDesc.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ToolTipRunnerService.StyleDesc.ForeColor = System.Drawing.Color.Black
        Me.ToolTipRunnerService.StyleDesc.MarginBottom = 12
        Me.ToolTipRunnerService.StyleDesc.MarginLeft = 4
        Me.ToolTipRunnerService.StyleDesc.MarginRight = 12
        Me.ToolTipRunnerService.StyleDesc.MarginTop = 4
        Me.ToolTipRunnerService.StyleDesc.WordWrap = True
        '
        '
        '
        Me.ToolTipRunnerService.StyleTitle.BackColorGradientAngle = 0
        Me.ToolTipRunnerService.StyleTitle.BorderColor = System.Drawing.Color.Black
        Me.ToolTipRunnerService.StyleTitle.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipRunnerService.StyleTitle.ForeColor = System.Drawing.Color.Black
        Me.ToolTipRunnerService.StyleTitle.MarginBottom = 2
        Me.ToolTipRunnerService.StyleTitle.MarginLeft = 4
        Me.ToolTipRunnerService.StyleTitle.MarginRight = 4
        Me.ToolTipRunnerService.StyleTitle.MarginTop = 2
        Me.ToolTipRunnerService.TooltipDuration = 10
        '
        'ToolTipProxyServer
        '
        Me.ToolTipProxyServer.PlaySound = True
        '
        '
        '
        Me.ToolTipProxyServer.Style.BackColorGradientAngle = 0
        Me.ToolTipProxyServer.Style.BorderColor = System.Drawing.Color.Black
        Me.ToolTipProxyServer.Style.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipProxyServer.Style.ForeColor = System.Drawing.Color.Black
        Me.ToolTipProxyServer.Style.MarginBottom = 12
        Me.ToolTipProxyServer.Style.MarginLeft = 4
        Me.ToolTipProxyServer.Style.MarginRight = 12
        Me.ToolTipProxyServer.Style.MarginTop = 4
        Me.ToolTipProxyServer.Style.WordWrap = True
        '
        '
        '
        Me.ToolTipProxyServer.StyleDesc.BackColorGradientAngle = 0
        Me.ToolTipProxyServer.StyleDesc.BorderColor = System.Drawing.Color.Black
        Me.ToolTipProxyServer.StyleDesc.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipProxyServer.StyleDesc.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.ToolTipProxyServer.StyleDesc.ForeColor = System.Drawing.Color.Black
        Me.ToolTipProxyServer.StyleDesc.MarginBottom = 12
        Me.ToolTipProxyServer.StyleDesc.MarginLeft = 4
        Me.ToolTipProxyServer.StyleDesc.MarginRight = 12
        Me.ToolTipProxyServer.StyleDesc.MarginTop = 4
        Me.ToolTipProxyServer.StyleDesc.WordWrap = True
        '
        '
        '
        Me.ToolTipProxyServer.StyleTitle.BackColorGradientAngle = 0
        Me.ToolTipProxyServer.StyleTitle.BorderColor = System.Drawing.Color.Black
        Me.ToolTipProxyServer.StyleTitle.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.ToolTipProxyServer.StyleTitle.ForeColor = System.Drawing.Color.Black
        Me.ToolTipProxyServer.StyleTitle.MarginBottom = 2
        Me.ToolTipProxyServer.StyleTitle.MarginLeft = 4
        Me.ToolTipProxyServer.StyleTitle.MarginRight = 4
        Me.ToolTipProxyServer.StyleTitle.MarginTop = 2
        Me.ToolTipProxyServer.TooltipDuration = 10
        '
        'StyleManager
        '
        Me.StyleManager.ManagerColorTint = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.StyleManager.ManagerStyle = DevComponents.DotNetBar.eStyle.OfficeSkyBlue2016
        Me.StyleManager.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(43, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(154, Byte), Integer)))
        '
        'SideNav
        '
        Me.SideNav.Alignment = DevComponents.DotNetBar.eSideAlignment.Top
        Me.SideNav.Controls.Add(Me.RibbonClientPanel6)
        Me.SideNav.DisabledBackColor = System.Drawing.Color.Empty
        Me.SideNav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideNav.ItemPaddingBottom = 2
        Me.SideNav.ItemPaddingTop = 2
        Me.SideNav.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SideNavItemMonitorDashboard, Me.SideNavItem1})
        Me.SideNav.Location = New System.Drawing.Point(0, 128)
        Me.SideNav.Name = "SideNav"
        Me.SideNav.Padding = New System.Windows.Forms.Padding(1)
        Me.SideNav.Size = New System.Drawing.Size(1260, 585)
        Me.SideNav.TabIndex = 2
        Me.SideNav.Text = "SideNav1"
        Me.SideNav.ThemeAware = True
        '
        'RibbonClientPanel6
        '
        Me.RibbonClientPanel6.Controls.Add(Me.SideNavPanelProxy)
        Me.RibbonClientPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonClientPanel6.Location = New System.Drawing.Point(192, 1)
        Me.RibbonClientPanel6.Name = "RibbonClientPanel6"
        Me.RibbonClientPanel6.Size = New System.Drawing.Size(1067, 583)
        '
        '
        '
        Me.RibbonClientPanel6.Style.Class = ""
        Me.RibbonClientPanel6.StyleMouseDown.Class = ""
        Me.RibbonClientPanel6.StyleMouseOver.Class = ""
        Me.RibbonClientPanel6.TabIndex = 4
        '
        'SideNavPanelProxy
        '
        Me.SideNavPanelProxy.BackColor = System.Drawing.Color.White
        Me.SideNavPanelProxy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideNavPanelProxy.Location = New System.Drawing.Point(0, 0)
        Me.SideNavPanelProxy.Name = "SideNavPanelProxy"
        Me.SideNavPanelProxy.Size = New System.Drawing.Size(1067, 583)
        Me.SideNavPanelProxy.TabIndex = 1
        '
        'PanelTop
        '
        Me.PanelTop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelTop.Controls.Add(Me.GroupBoxInput)
        Me.PanelTop.Controls.Add(Me.GroupBoxError)
        Me.PanelTop.Controls.Add(Me.GroupBoxProcessed)
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1260, 560)
        Me.PanelTop.TabIndex = 3
        '
        'GroupBoxInput
        '
        Me.GroupBoxInput.Controls.Add(Me.rbInputSortNewestToOldest)
        Me.GroupBoxInput.Controls.Add(Me.rbInputSortOldestToNewest)
        Me.GroupBoxInput.Controls.Add(Me.ListViewInput)
        Me.GroupBoxInput.Controls.Add(Me.JnButtonClearInput)
        Me.GroupBoxInput.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxInput.Name = "GroupBoxInput"
        Me.GroupBoxInput.Size = New System.Drawing.Size(408, 544)
        Me.GroupBoxInput.TabIndex = 0
        Me.GroupBoxInput.TabStop = False
        Me.GroupBoxInput.Text = "Input Queue"
        '
        'rbInputSortNewestToOldest
        '
        Me.rbInputSortNewestToOldest.AutoSize = True
        Me.rbInputSortNewestToOldest.Checked = True
        Me.rbInputSortNewestToOldest.Location = New System.Drawing.Point(8, 22)
        Me.rbInputSortNewestToOldest.Name = "rbInputSortNewestToOldest"
        Me.rbInputSortNewestToOldest.TabIndex = 0
        Me.rbInputSortNewestToOldest.TabStop = True
        Me.rbInputSortNewestToOldest.Text = "Newest first"
        '
        'rbInputSortOldestToNewest
        '
        Me.rbInputSortOldestToNewest.AutoSize = True
        Me.rbInputSortOldestToNewest.Location = New System.Drawing.Point(140, 22)
        Me.rbInputSortOldestToNewest.Name = "rbInputSortOldestToNewest"
        Me.rbInputSortOldestToNewest.TabIndex = 1
        Me.rbInputSortOldestToNewest.Text = "Oldest first"
        '
        'ListViewInput
        '
        Me.ListViewInput.FormattingEnabled = True
        Me.ListViewInput.IntegralHeight = False
        Me.ListViewInput.Location = New System.Drawing.Point(8, 50)
        Me.ListViewInput.Name = "ListViewInput"
        Me.ListViewInput.Size = New System.Drawing.Size(392, 446)
        Me.ListViewInput.TabIndex = 2
        '
        'JnButtonClearInput
        '
        Me.JnButtonClearInput.Location = New System.Drawing.Point(8, 504)
        Me.JnButtonClearInput.Name = "JnButtonClearInput"
        Me.JnButtonClearInput.Size = New System.Drawing.Size(120, 30)
        Me.JnButtonClearInput.TabIndex = 3
        Me.JnButtonClearInput.Text = "Clear"
        Me.JnButtonClearInput.UseVisualStyleBackColor = True
        '
        'GroupBoxError
        '
        Me.GroupBoxError.Controls.Add(Me.rbErrorSortNewestToOldest)
        Me.GroupBoxError.Controls.Add(Me.rbErrorSortOldestToNewest)
        Me.GroupBoxError.Controls.Add(Me.ListViewError)
        Me.GroupBoxError.Controls.Add(Me.JnButtonClearError)
        Me.GroupBoxError.Location = New System.Drawing.Point(424, 8)
        Me.GroupBoxError.Name = "GroupBoxError"
        Me.GroupBoxError.Size = New System.Drawing.Size(408, 544)
        Me.GroupBoxError.TabIndex = 1
        Me.GroupBoxError.TabStop = False
        Me.GroupBoxError.Text = "Error Queue"
        '
        'rbErrorSortNewestToOldest
        '
        Me.rbErrorSortNewestToOldest.AutoSize = True
        Me.rbErrorSortNewestToOldest.Checked = True
        Me.rbErrorSortNewestToOldest.Location = New System.Drawing.Point(8, 22)
        Me.rbErrorSortNewestToOldest.Name = "rbErrorSortNewestToOldest"
        Me.rbErrorSortNewestToOldest.TabIndex = 0
        Me.rbErrorSortNewestToOldest.TabStop = True
        Me.rbErrorSortNewestToOldest.Text = "Newest first"
        '
        'rbErrorSortOldestToNewest
        '
        Me.rbErrorSortOldestToNewest.AutoSize = True
        Me.rbErrorSortOldestToNewest.Location = New System.Drawing.Point(140, 22)
        Me.rbErrorSortOldestToNewest.Name = "rbErrorSortOldestToNewest"
        Me.rbErrorSortOldestToNewest.TabIndex = 1
        Me.rbErrorSortOldestToNewest.Text = "Oldest first"
        '
        'ListViewError
        '
        Me.ListViewError.FormattingEnabled = True
        Me.ListViewError.IntegralHeight = False
        Me.ListViewError.Location = New System.Drawing.Point(8, 50)
        Me.ListViewError.Name = "ListViewError"
        Me.ListViewError.Size = New System.Drawing.Size(392, 446)
        Me.ListViewError.TabIndex = 2
        '
        'JnButtonClearError
        '
        Me.JnButtonClearError.Location = New System.Drawing.Point(8, 504)
        Me.JnButtonClearError.Name = "JnButtonClearError"
        Me.JnButtonClearError.Size = New System.Drawing.Size(120, 30)
        Me.JnButtonClearError.TabIndex = 3
        Me.JnButtonClearError.Text = "Clear"
        Me.JnButtonClearError.UseVisualStyleBackColor = True
        '
        'GroupBoxProcessed
        '
        Me.GroupBoxProcessed.Controls.Add(Me.rbProcessedSortNewestToOldest)
        Me.GroupBoxProcessed.Controls.Add(Me.rbProcessedSortOldestToNewest)
        Me.GroupBoxProcessed.Controls.Add(Me.ListViewProcessed)
        Me.GroupBoxProcessed.Controls.Add(Me.JnButtonClearProcessed)
        Me.GroupBoxProcessed.Location = New System.Drawing.Point(840, 8)
        Me.GroupBoxProcessed.Name = "GroupBoxProcessed"
        Me.GroupBoxProcessed.Size = New System.Drawing.Size(408, 544)
        Me.GroupBoxProcessed.TabIndex = 2
        Me.GroupBoxProcessed.TabStop = False
        Me.GroupBoxProcessed.Text = "Processed Queue"
        '
        'rbProcessedSortNewestToOldest
        '
        Me.rbProcessedSortNewestToOldest.AutoSize = True
        Me.rbProcessedSortNewestToOldest.Checked = True
        Me.rbProcessedSortNewestToOldest.Location = New System.Drawing.Point(8, 22)
        Me.rbProcessedSortNewestToOldest.Name = "rbProcessedSortNewestToOldest"
        Me.rbProcessedSortNewestToOldest.TabIndex = 0
        Me.rbProcessedSortNewestToOldest.TabStop = True
        Me.rbProcessedSortNewestToOldest.Text = "Newest first"
        '
        'rbProcessedSortOldestToNewest
        '
        Me.rbProcessedSortOldestToNewest.AutoSize = True
        Me.rbProcessedSortOldestToNewest.Location = New System.Drawing.Point(140, 22)
        Me.rbProcessedSortOldestToNewest.Name = "rbProcessedSortOldestToNewest"
        Me.rbProcessedSortOldestToNewest.TabIndex = 1
        Me.rbProcessedSortOldestToNewest.Text = "Oldest first"
        '
        'ListViewProcessed
        '
        Me.ListViewProcessed.FormattingEnabled = True
        Me.ListViewProcessed.IntegralHeight = False
        Me.ListViewProcessed.Location = New System.Drawing.Point(8, 50)
        Me.ListViewProcessed.Name = "ListViewProcessed"
        Me.ListViewProcessed.Size = New System.Drawing.Size(392, 446)
        Me.ListViewProcessed.TabIndex = 2
        '
        'JnButtonClearProcessed
        '
        Me.JnButtonClearProcessed.Location = New System.Drawing.Point(8, 504)
        Me.JnButtonClearProcessed.Name = "JnButtonClearProcessed"
        Me.JnButtonClearProcessed.Size = New System.Drawing.Size(120, 30)
        Me.JnButtonClearProcessed.TabIndex = 3
        Me.JnButtonClearProcessed.Text = "Clear"
        Me.JnButtonClearProcessed.UseVisualStyleBackColor = True
        '
        'PanelBottom
        '
        Me.PanelBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelBottom.Controls.Add(Me.updLastUpdateLogger)
        Me.PanelBottom.Controls.Add(Me.btnShowLogger)
        Me.PanelBottom.Controls.Add(Me.JnButtonOpenQueues)
        Me.PanelBottom.Controls.Add(Me.JnButtonOpenServices)
        Me.PanelBottom.Controls.Add(Me.JnButtonOpenEventViewer)
        Me.PanelBottom.Controls.Add(Me.JnButtonOK)
        Me.PanelBottom.Location = New System.Drawing.Point(0, 560)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(1260, 153)
        Me.PanelBottom.TabIndex = 4
        '
        'updLastUpdateLogger
        '
        Me.updLastUpdateLogger.Location = New System.Drawing.Point(8, 8)
        Me.updLastUpdateLogger.Multiline = True
        Me.updLastUpdateLogger.Name = "updLastUpdateLogger"
        Me.updLastUpdateLogger.ReadOnly = True
        Me.updLastUpdateLogger.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.updLastUpdateLogger.Size = New System.Drawing.Size(824, 137)
        Me.updLastUpdateLogger.TabIndex = 0
        '
        'btnShowLogger
        '
        Me.btnShowLogger.Location = New System.Drawing.Point(840, 8)
        Me.btnShowLogger.Name = "btnShowLogger"
        Me.btnShowLogger.Size = New System.Drawing.Size(132, 32)
        Me.btnShowLogger.TabIndex = 1
        Me.btnShowLogger.Text = "Log"
        Me.btnShowLogger.UseVisualStyleBackColor = True
        '
        'JnButtonOpenQueues
        '
        Me.JnButtonOpenQueues.Location = New System.Drawing.Point(980, 8)
        Me.JnButtonOpenQueues.Name = "JnButtonOpenQueues"
        Me.JnButtonOpenQueues.Size = New System.Drawing.Size(132, 32)
        Me.JnButtonOpenQueues.TabIndex = 2
        Me.JnButtonOpenQueues.Text = "Control File"
        Me.JnButtonOpenQueues.UseVisualStyleBackColor = True
        '
        'JnButtonOpenServices
        '
        Me.JnButtonOpenServices.Location = New System.Drawing.Point(1120, 8)
        Me.JnButtonOpenServices.Name = "JnButtonOpenServices"
        Me.JnButtonOpenServices.Size = New System.Drawing.Size(132, 32)
        Me.JnButtonOpenServices.TabIndex = 3
        Me.JnButtonOpenServices.Text = "Services"
        Me.JnButtonOpenServices.UseVisualStyleBackColor = True
        '
        'JnButtonOpenEventViewer
        '
        Me.JnButtonOpenEventViewer.Location = New System.Drawing.Point(840, 48)
        Me.JnButtonOpenEventViewer.Name = "JnButtonOpenEventViewer"
        Me.JnButtonOpenEventViewer.Size = New System.Drawing.Size(132, 32)
        Me.JnButtonOpenEventViewer.TabIndex = 4
        Me.JnButtonOpenEventViewer.Text = "Event Viewer"
        Me.JnButtonOpenEventViewer.UseVisualStyleBackColor = True
        '
        'JnButtonOK
        '
        Me.JnButtonOK.Location = New System.Drawing.Point(980, 48)
        Me.JnButtonOK.Name = "JnButtonOK"
        Me.JnButtonOK.Size = New System.Drawing.Size(132, 32)
        Me.JnButtonOK.TabIndex = 5
        Me.JnButtonOK.Text = "OK"
        Me.JnButtonOK.UseVisualStyleBackColor = True
        '
        'Timer1RefreshQueues
        '
        Me.Timer1RefreshQueues.Interval = 5000
        '
        'frmMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1260, 713)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.SideNav)
        Me.Controls.Add(Me.RibbonControl)
        Me.EnableGlass = False
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMonitor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Monitor"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.GroupBoxInput.ResumeLayout(False)
        Me.GroupBoxInput.PerformLayout()
        Me.GroupBoxError.ResumeLayout(False)
        Me.GroupBoxError.PerformLayout()
        Me.GroupBoxProcessed.ResumeLayout(False)
        Me.GroupBoxProcessed.PerformLayout()
        Me.RibbonControl.ResumeLayout(False)
        Me.ribPanOptionsGroup.ResumeLayout(False)
        Me.rbpRunnerServer.ResumeLayout(False)
        Me.RibbonBar1.ResumeLayout(False)
        Me.RibbonClientPanel2.ResumeLayout(False)
        Me.RibbonClientPanel10.ResumeLayout(False)
        Me.RibbonClientPanel15.ResumeLayout(False)
        Me.ribPanMain.ResumeLayout(False)
        Me.SideNav.ResumeLayout(False)
        Me.RibbonClientPanel6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RibbonControl As DevComponents.DotNetBar.RibbonControl
    Friend WithEvents ribPanOptionsGroup As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents rbpRunnerServer As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btnRunnerServerStop As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerStart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerRestart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerGet As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerCancel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerViewXMLConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerSetXMLConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnEditRunnerServerXMLConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerEnableDDDisable As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerEnableRefresh As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerEnabled As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServerDisable As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rbiRunnerServer As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btnKillRunnerServer As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonClientPanel2 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonClientPanel10 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents clsRunnerServices As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents btnRunnerServiceStop As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceStart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceRestart As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceGet As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceCancel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceViewXMLConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceSetXMLConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceEnableRefresh As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceEnableDDDisable As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceEnabled As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnRunnerServiceDisable As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnEditRunnerServiceXMLConfig As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonClientPanel15 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonTabItem2 As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonTabItem3 As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonTabItem5 As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonTabItem6 As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents RibbonTabItem7 As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents ribPanMain As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents ButtonItem10 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SideNavItemMonitorDashboard As DevComponents.DotNetBar.SideNavItem
    Friend WithEvents SideNavItem1 As DevComponents.DotNetBar.SideNavItem
    Friend WithEvents ToolTipRunnerServer As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ToolTipRunnerService As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents ToolTipProxyServer As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents StyleManager As DevComponents.DotNetBar.StyleManager
    Friend WithEvents SideNav As DevComponents.DotNetBar.Controls.SideNav
    Friend WithEvents RibbonClientPanel6 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents SideNavPanelProxy As DevComponents.DotNetBar.SideNavPanel
End Class
