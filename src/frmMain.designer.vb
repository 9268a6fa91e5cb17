Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Functions")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Users")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Queues")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Rules")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Nodes")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Routes")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Groups")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Associations")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("HR Work Flow Master Files", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7, TreeNode8})
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Task Definitions")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Task Lists")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Task Master Files", New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode11})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.treeMain = New System.Windows.Forms.TreeView()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInspect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmGridRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmChangeDist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorCD = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmGlobalRoutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGridOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbInspect = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddFrom = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbChange = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGlobalRoutes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbGridOutput = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsStatus = New System.Windows.Forms.StatusStrip()
        Me.tslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspStatus = New System.Windows.Forms.ToolStripProgressBar()
        Me.tspOption = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslMode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stStatus = New System.Windows.Forms.StatusStrip()
        Me.tslUserSec = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.qgResults = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.imgOther = New System.Windows.Forms.ImageList(Me.components)
        Me.imgToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.imgTree = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._GridBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me._DataSetBogus = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.mnuMain.SuspendLayout()
        Me.tsMain.SuspendLayout()
        Me.tsStatus.SuspendLayout()
        Me.stStatus.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._GridBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._DataSetBogus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeMain
        '
        Me.treeMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.treeMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treeMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.treeMain.FullRowSelect = True
        Me.treeMain.HideSelection = False
        Me.treeMain.HotTracking = True
        Me.treeMain.Location = New System.Drawing.Point(0, 0)
        Me.treeMain.Name = "treeMain"
        TreeNode1.Name = "NodeFunctions"
        TreeNode1.Text = "Functions"
        TreeNode2.Name = "NodeUsers"
        TreeNode2.Text = "Users"
        TreeNode3.Name = "NodeQueues"
        TreeNode3.Text = "Queues"
        TreeNode4.Name = "NodeRules"
        TreeNode4.Text = "Rules"
        TreeNode5.Name = "NodeNodes"
        TreeNode5.Text = "Nodes"
        TreeNode6.Name = "NodeRoutes"
        TreeNode6.Text = "Routes"
        TreeNode7.Name = "NodeGroups"
        TreeNode7.Text = "Groups"
        TreeNode8.Name = "NodeAssociations"
        TreeNode8.Text = "Associations"
        TreeNode9.Name = "NodeRoot"
        TreeNode9.Text = "HR Work Flow Master Files"
        TreeNode10.Name = "NodeTaskDefinitions"
        TreeNode10.Text = "Task Definitions"
        TreeNode11.Name = "NodeTaskList"
        TreeNode11.Text = "Task Lists"
        TreeNode12.Name = "NodeTaskMasterFiles"
        TreeNode12.Text = "Task Master Files"
        Me.treeMain.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode9, TreeNode12})
        Me.treeMain.Size = New System.Drawing.Size(225, 406)
        Me.treeMain.TabIndex = 0
        Me.treeMain.TabStop = False
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOptions, Me.mnuHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(853, 24)
        Me.mnuMain.TabIndex = 11
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowStatus, Me.mnuClearSettings, Me.ToolStripMenuItem1, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuShowStatus
        '
        Me.mnuShowStatus.Name = "mnuShowStatus"
        Me.mnuShowStatus.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.mnuShowStatus.Size = New System.Drawing.Size(190, 22)
        Me.mnuShowStatus.Text = "Show Status"
        '
        'mnuClearSettings
        '
        Me.mnuClearSettings.CheckOnClick = True
        Me.mnuClearSettings.Name = "mnuClearSettings"
        Me.mnuClearSettings.Size = New System.Drawing.Size(190, 22)
        Me.mnuClearSettings.Text = "Clear Settings on Exit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(187, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(190, 22)
        Me.mnuExit.Text = "Exit"
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddFrom, Me.tsmAddNew, Me.tsmChange, Me.tsmInspect, Me.ToolStripMenuItem2, Me.tsmDelete, Me.ToolStripSeparator6, Me.tsmGridRefresh, Me.ToolStripSeparator4, Me.tsmChangeDist, Me.ToolStripSeparatorCD, Me.tsmGlobalRoutes, Me.ToolStripSeparator7, Me.tsmClear, Me.tsmImport, Me.tsmGridOutput, Me.tsmPrint})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "&Options"
        '
        'tsmAddFrom
        '
        Me.tsmAddFrom.Name = "tsmAddFrom"
        Me.tsmAddFrom.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmAddFrom.Size = New System.Drawing.Size(244, 22)
        Me.tsmAddFrom.Text = "Add New"
        '
        'tsmAddNew
        '
        Me.tsmAddNew.Name = "tsmAddNew"
        Me.tsmAddNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmAddNew.Size = New System.Drawing.Size(244, 22)
        Me.tsmAddNew.Text = "Add New (No Preload)"
        '
        'tsmChange
        '
        Me.tsmChange.Name = "tsmChange"
        Me.tsmChange.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.tsmChange.Size = New System.Drawing.Size(244, 22)
        Me.tsmChange.Text = "Change"
        '
        'tsmInspect
        '
        Me.tsmInspect.Name = "tsmInspect"
        Me.tsmInspect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmInspect.Size = New System.Drawing.Size(244, 22)
        Me.tsmInspect.Text = "Inspect"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(241, 6)
        '
        'tsmDelete
        '
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me.tsmDelete.Size = New System.Drawing.Size(244, 22)
        Me.tsmDelete.Text = "Delete"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(241, 6)
        '
        'tsmGridRefresh
        '
        Me.tsmGridRefresh.Name = "tsmGridRefresh"
        Me.tsmGridRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmGridRefresh.Size = New System.Drawing.Size(244, 22)
        Me.tsmGridRefresh.Text = "Refresh Grid"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(241, 6)
        '
        'tsmChangeDist
        '
        Me.tsmChangeDist.Name = "tsmChangeDist"
        Me.tsmChangeDist.Size = New System.Drawing.Size(244, 22)
        Me.tsmChangeDist.Text = "Change District"
        '
        'ToolStripSeparatorCD
        '
        Me.ToolStripSeparatorCD.Name = "ToolStripSeparatorCD"
        Me.ToolStripSeparatorCD.Size = New System.Drawing.Size(241, 6)
        '
        'tsmGlobalRoutes
        '
        Me.tsmGlobalRoutes.Name = "tsmGlobalRoutes"
        Me.tsmGlobalRoutes.Size = New System.Drawing.Size(244, 22)
        Me.tsmGlobalRoutes.Text = "Global Routes"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(241, 6)
        '
        'tsmClear
        '
        Me.tsmClear.Enabled = False
        Me.tsmClear.Name = "tsmClear"
        Me.tsmClear.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.tsmClear.Size = New System.Drawing.Size(244, 22)
        Me.tsmClear.Text = "Clear Selection"
        Me.tsmClear.Visible = False
        '
        'tsmImport
        '
        Me.tsmImport.Enabled = False
        Me.tsmImport.Name = "tsmImport"
        Me.tsmImport.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsmImport.Size = New System.Drawing.Size(244, 22)
        Me.tsmImport.Text = "Import Data"
        Me.tsmImport.Visible = False
        '
        'tsmGridOutput
        '
        Me.tsmGridOutput.Name = "tsmGridOutput"
        Me.tsmGridOutput.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.tsmGridOutput.Size = New System.Drawing.Size(244, 22)
        Me.tsmGridOutput.Text = "Grid Output"
        '
        'tsmPrint
        '
        Me.tsmPrint.Name = "tsmPrint"
        Me.tsmPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrint.Size = New System.Drawing.Size(244, 22)
        Me.tsmPrint.Text = "Print Screen"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F12), System.Windows.Forms.Keys)
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'tsMain
        '
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbInspect, Me.tsbAddFrom, Me.tsbAddNew, Me.tsbChange, Me.ToolStripSeparator1, Me.tsbDelete, Me.ToolStripSeparator2, Me.tsbGridRefresh, Me.ToolStripSeparator3, Me.tsbGlobalRoutes, Me.ToolStripSeparator8, Me.tsbGridOutput, Me.tsbPrint})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(853, 31)
        Me.tsMain.TabIndex = 12
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbInspect
        '
        Me.tsbInspect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbInspect.Image = CType(resources.GetObject("tsbInspect.Image"), System.Drawing.Image)
        Me.tsbInspect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbInspect.Name = "tsbInspect"
        Me.tsbInspect.Size = New System.Drawing.Size(28, 28)
        Me.tsbInspect.Text = "Inspect [Ctrl+F5]"
        '
        'tsbAddFrom
        '
        Me.tsbAddFrom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddFrom.Enabled = False
        Me.tsbAddFrom.Image = CType(resources.GetObject("tsbAddFrom.Image"), System.Drawing.Image)
        Me.tsbAddFrom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddFrom.Name = "tsbAddFrom"
        Me.tsbAddFrom.Size = New System.Drawing.Size(28, 28)
        Me.tsbAddFrom.Text = "Add New [Ctrl+F6]"
        Me.tsbAddFrom.ToolTipText = "Add New [Ctrl+F6]"
        '
        'tsbAddNew
        '
        Me.tsbAddNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddNew.Enabled = False
        Me.tsbAddNew.Image = CType(resources.GetObject("tsbAddNew.Image"), System.Drawing.Image)
        Me.tsbAddNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddNew.Name = "tsbAddNew"
        Me.tsbAddNew.Size = New System.Drawing.Size(28, 28)
        Me.tsbAddNew.Text = "Add New (No Preload) [Shift+F6]"
        '
        'tsbChange
        '
        Me.tsbChange.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbChange.Enabled = False
        Me.tsbChange.Image = CType(resources.GetObject("tsbChange.Image"), System.Drawing.Image)
        Me.tsbChange.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbChange.Name = "tsbChange"
        Me.tsbChange.Size = New System.Drawing.Size(28, 28)
        Me.tsbChange.Text = "Change [Ctrl+F9]"
        Me.tsbChange.ToolTipText = "Change  [Ctrl+F9]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(28, 28)
        Me.tsbDelete.Text = "Delete [Ctrl+F8]"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGridRefresh
        '
        Me.tsbGridRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridRefresh.Image = CType(resources.GetObject("tsbGridRefresh.Image"), System.Drawing.Image)
        Me.tsbGridRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridRefresh.Name = "tsbGridRefresh"
        Me.tsbGridRefresh.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridRefresh.Text = "Refresh Grid [F5]"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGlobalRoutes
        '
        Me.tsbGlobalRoutes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGlobalRoutes.Image = CType(resources.GetObject("tsbGlobalRoutes.Image"), System.Drawing.Image)
        Me.tsbGlobalRoutes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGlobalRoutes.Name = "tsbGlobalRoutes"
        Me.tsbGlobalRoutes.Size = New System.Drawing.Size(28, 28)
        Me.tsbGlobalRoutes.Text = "Global Routes"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 31)
        '
        'tsbGridOutput
        '
        Me.tsbGridOutput.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGridOutput.Image = CType(resources.GetObject("tsbGridOutput.Image"), System.Drawing.Image)
        Me.tsbGridOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGridOutput.Name = "tsbGridOutput"
        Me.tsbGridOutput.Size = New System.Drawing.Size(28, 28)
        Me.tsbGridOutput.Text = "Grid Output [Shift+F11]"
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrint.Text = "Print Screen [F11]"
        Me.tsbPrint.ToolTipText = "Print Screen [F11]"
        '
        'tsStatus
        '
        Me.tsStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslStatus, Me.tspStatus, Me.tspOption, Me.tslMode})
        Me.tsStatus.Location = New System.Drawing.Point(0, 55)
        Me.tsStatus.Name = "tsStatus"
        Me.tsStatus.Size = New System.Drawing.Size(853, 22)
        Me.tsStatus.TabIndex = 13
        Me.tsStatus.Text = "StatusStrip1"
        '
        'tslStatus
        '
        Me.tslStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslStatus.Name = "tslStatus"
        Me.tslStatus.Size = New System.Drawing.Size(773, 17)
        Me.tslStatus.Spring = True
        Me.tslStatus.Text = "Connecting..."
        Me.tslStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspStatus
        '
        Me.tspStatus.ForeColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.tspStatus.Name = "tspStatus"
        Me.tspStatus.Size = New System.Drawing.Size(100, 16)
        Me.tspStatus.Visible = False
        '
        'tspOption
        '
        Me.tspOption.Name = "tspOption"
        Me.tspOption.Size = New System.Drawing.Size(0, 17)
        '
        'tslMode
        '
        Me.tslMode.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslMode.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tslMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslMode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tslMode.Name = "tslMode"
        Me.tslMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslMode.Size = New System.Drawing.Size(65, 17)
        Me.tslMode.Text = "No Status"
        '
        'stStatus
        '
        Me.stStatus.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.stStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslUserSec, Me.tslInfo, Me.tslTime, Me.tslDate})
        Me.stStatus.Location = New System.Drawing.Point(0, 515)
        Me.stStatus.Name = "stStatus"
        Me.stStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.stStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.stStatus.ShowItemToolTips = True
        Me.stStatus.Size = New System.Drawing.Size(853, 22)
        Me.stStatus.TabIndex = 14
        Me.stStatus.Text = "StatusStrip1"
        '
        'tslUserSec
        '
        Me.tslUserSec.Name = "tslUserSec"
        Me.tslUserSec.Size = New System.Drawing.Size(727, 17)
        Me.tslUserSec.Spring = True
        Me.tslUserSec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslInfo
        '
        Me.tslInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tslInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslInfo.Name = "tslInfo"
        Me.tslInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslInfo.Size = New System.Drawing.Size(34, 17)
        Me.tslInfo.Text = "Info"
        '
        'tslTime
        '
        Me.tslTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslTime.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tslTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslTime.Name = "tslTime"
        Me.tslTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslTime.Size = New System.Drawing.Size(39, 17)
        Me.tslTime.Text = "Time"
        '
        'tslDate
        '
        Me.tslDate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslDate.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tslDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslDate.Name = "tslDate"
        Me.tslDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslDate.Size = New System.Drawing.Size(38, 17)
        Me.tslDate.Text = "Date"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.SplitContainer1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(829, 425)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 13)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.treeMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Size = New System.Drawing.Size(817, 406)
        Me.SplitContainer1.SplitterDistance = 225
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.qgResults)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(559, 387)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Results"
        '
        'qgResults
        '
        Me.qgResults.AllowAddNew = False
        Me.qgResults.AllowUserToAddRows = False
        Me.qgResults.AllowUserToDeleteRows = False
        Me.qgResults.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.qgResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.qgResults.AutoTabInReadOnlyCell = False
        Me.qgResults.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgResults.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.qgResults.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.List
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgResults.Editable = False
        Me.qgResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgResults.FileSaveLocation = ""
        Me.qgResults.GlobalGLDSYSDistrict = Nothing
        Me.qgResults.GridBold = False
        Me.qgResults.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.qgResults.GrowingCombo = False
        Me.qgResults.HeaderBold = False
        Me.qgResults.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgResults.ImportAllowFixedLengthFile = False
        Me.qgResults.ImportAppendData = True
        Me.qgResults.ImportBypassRowsWithDuplicateData = False
        Me.qgResults.ImportColumns = CType(0, Short)
        Me.qgResults.ImportFileLocation = Nothing
        Me.qgResults.ImportFixedLengthFileFilter = ""
        Me.qgResults.ImportFixedLengthFileFilterCol = -1
        Me.qgResults.ImportMaximumRows = CType(10000, Short)
        Me.qgResults.ImportProcessEveryAcctLine = False
        Me.qgResults.ImportRemoveHeader = True
        Me.qgResults.ImportReturnFixedLengthFileRow = False
        Me.qgResults.InterceptTabs = True
        Me.qgResults.JustCalculateNoOfPages = False
        Me.qgResults.Location = New System.Drawing.Point(21, 19)
        Me.qgResults.MultiSelect = False
        Me.qgResults.Name = "qgResults"
        Me.qgResults.Persistence = False
        Me.qgResults.PresetNewAccountClassColumnWithWildCards = False
        Me.qgResults.ProcessBackTabKeyPressed = False
        Me.qgResults.RowHeadersWidth = 24
        Me.qgResults.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.qgResults.RowHeight = 22
        Me.qgResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.qgResults.Size = New System.Drawing.Size(520, 353)
        Me.qgResults.SmartCombo = False
        Me.qgResults.TabIndex = 0
        Me.qgResults.WordWrap = True
        '
        'imgOther
        '
        Me.imgOther.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgOther.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgOther.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgToolbar
        '
        Me.imgToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgToolbar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'imgTree
        '
        Me.imgTree.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgTree.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTree.TransparentColor = System.Drawing.Color.Transparent
        '
        '_DataSetBogus
        '
        Me._DataSetBogus.DataSetName = "BogusDataSet"
        Me._DataSetBogus.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.TableName = "Table1"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(853, 537)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.stStatus)
        Me.Controls.Add(Me.tsStatus)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Enabled = False
        Me.MinimumSize = New System.Drawing.Size(861, 564)
        Me.Name = "frmMain"
        Me.Text = "HR Work Flow Master Files"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.tsStatus.ResumeLayout(False)
        Me.tsStatus.PerformLayout()
        Me.stStatus.ResumeLayout(False)
        Me.stStatus.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.qgResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._GridBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._DataSetBogus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
