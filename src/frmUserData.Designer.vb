Partial Class frmUserData
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserData))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.stStatus = New System.Windows.Forms.StatusStrip()
        Me.tslDate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparatorClearBar = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintForm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorClearMenu = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrevious = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRotate = New System.Windows.Forms.Timer(Me.components)
        Me.ssMessage = New System.Windows.Forms.StatusStrip()
        Me.tslUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslMode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.qdatAbsenceEndDate = New TELTANORSystem.GUI.Controls.TELTANORDateTimePicker()
        Me.chkChgLog = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.lblPeers = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboPeers = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.chkDeleteReq = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkChangeReq = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkSuperUser = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkAbsentNotify = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkAbsent = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.cboNotifyMethod = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboUser = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.grpCanMaintain = New System.Windows.Forms.GroupBox()
        Me.chkMaintAssociations = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkMaintRoutes = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkMaintRules = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkMaintNodes = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkMaintQueues = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkMaintUsers = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkMaintGroups = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.txtNotifyAddress = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblAbsenceEndDate = New System.Windows.Forms.Label()
        Me.lblNotify = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.qgGroups = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.tsGrid2 = New System.Windows.Forms.ToolStrip()
        Me.tsbMoveUp2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbMoveDown2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete2 = New System.Windows.Forms.ToolStripButton()
        Me.qgQueues = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me._QueueBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me._GroupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSourceNull = New System.Windows.Forms.BindingSource(Me.components)
        Me.stStatus.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.ssMessage.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.grpCanMaintain.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.qgGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGrid2.SuspendLayout()
        CType(Me.qgQueues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._QueueBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._GroupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSourceNull, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stStatus
        '
        Me.stStatus.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.stStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslDate, Me.tslTime, Me.tslInfo})
        Me.stStatus.Location = New System.Drawing.Point(0, 650)
        Me.stStatus.Name = "stStatus"
        Me.stStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.stStatus.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.stStatus.ShowItemToolTips = True
        Me.stStatus.Size = New System.Drawing.Size(799, 22)
        Me.stStatus.TabIndex = 15
        Me.stStatus.Text = "StatusStrip1"
        '
        'tslDate
        '
        Me.tslDate.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslDate.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tslDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslDate.Name = "tslDate"
        Me.tslDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslDate.Size = New System.Drawing.Size(136, 17)
        Me.tslDate.Text = "ToolStripStatusLabel1"
        '
        'tslTime
        '
        Me.tslTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslTime.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tslTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslTime.Name = "tslTime"
        Me.tslTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslTime.Size = New System.Drawing.Size(136, 17)
        Me.tslTime.Text = "ToolStripStatusLabel1"
        '
        'tslInfo
        '
        Me.tslInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tslInfo.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tslInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslInfo.Name = "tslInfo"
        Me.tslInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tslInfo.Size = New System.Drawing.Size(136, 17)
        Me.tslInfo.Text = "ToolStripStatusLabel2"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSaveClose, Me.tsbClose, Me.ToolStripSeparatorClearBar, Me.tsbClear, Me.ToolStripSeparator1, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator2, Me.tsbPrintForm, Me.ToolStripSeparator6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(799, 31)
        Me.ToolStrip1.TabIndex = 13
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(59, 28)
        Me.tsbSave.Text = "Save"
        Me.tsbSave.ToolTipText = "Close this Form"
        '
        'tsbSaveClose
        '
        Me.tsbSaveClose.Image = CType(resources.GetObject("tsbSaveClose.Image"), System.Drawing.Image)
        Me.tsbSaveClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveClose.Name = "tsbSaveClose"
        Me.tsbSaveClose.Size = New System.Drawing.Size(114, 28)
        Me.tsbSaveClose.Text = "Save and Close"
        '
        'tsbClose
        '
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), System.Drawing.Image)
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(64, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparatorClearBar
        '
        Me.ToolStripSeparatorClearBar.Name = "ToolStripSeparatorClearBar"
        Me.ToolStripSeparatorClearBar.Size = New System.Drawing.Size(6, 31)
        Me.ToolStripSeparatorClearBar.Visible = False
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClear.Enabled = False
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
        Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New System.Drawing.Size(28, 28)
        Me.tsbClear.Text = "Clear"
        Me.tsbClear.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirst.Image = CType(resources.GetObject("tsbFirst.Image"), System.Drawing.Image)
        Me.tsbFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New System.Drawing.Size(28, 28)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.Image = CType(resources.GetObject("tsbPrevious.Image"), System.Drawing.Image)
        Me.tsbPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New System.Drawing.Size(28, 28)
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNext.Image = CType(resources.GetObject("tsbNext.Image"), System.Drawing.Image)
        Me.tsbNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New System.Drawing.Size(28, 28)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLast.Image = CType(resources.GetObject("tsbLast.Image"), System.Drawing.Image)
        Me.tsbLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New System.Drawing.Size(28, 28)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tsbPrintForm
        '
        Me.tsbPrintForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintForm.Image = CType(resources.GetObject("tsbPrintForm.Image"), System.Drawing.Image)
        Me.tsbPrintForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintForm.Name = "tsbPrintForm"
        Me.tsbPrintForm.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrintForm.Text = "Print this Form"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(799, 24)
        Me.mnuMain.TabIndex = 12
        Me.mnuMain.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSave, Me.tsmSaveClose, Me.ToolStripSeparatorClearMenu, Me.tsmClear, Me.ToolStripSeparator3, Me.tsmPrint, Me.ToolStripSeparator4, Me.tsmClose})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(37, 20)
        Me.tsmFile.Text = "&File"
        '
        'tsmSave
        '
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmSave.Size = New System.Drawing.Size(199, 22)
        Me.tsmSave.Text = "Save"
        Me.tsmSave.ToolTipText = "Save this Form"
        '
        'tsmSaveClose
        '
        Me.tsmSaveClose.Name = "tsmSaveClose"
        Me.tsmSaveClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me.tsmSaveClose.Size = New System.Drawing.Size(199, 22)
        Me.tsmSaveClose.Text = "Save and Close"
        Me.tsmSaveClose.ToolTipText = "Save and Close this Form"
        '
        'ToolStripSeparatorClearMenu
        '
        Me.ToolStripSeparatorClearMenu.Name = "ToolStripSeparatorClearMenu"
        Me.ToolStripSeparatorClearMenu.Size = New System.Drawing.Size(196, 6)
        Me.ToolStripSeparatorClearMenu.Visible = False
        '
        'tsmClear
        '
        Me.tsmClear.Enabled = False
        Me.tsmClear.Name = "tsmClear"
        Me.tsmClear.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.tsmClear.Size = New System.Drawing.Size(199, 22)
        Me.tsmClear.Text = "Clear"
        Me.tsmClear.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(196, 6)
        '
        'tsmPrint
        '
        Me.tsmPrint.Name = "tsmPrint"
        Me.tsmPrint.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.tsmPrint.Size = New System.Drawing.Size(199, 22)
        Me.tsmPrint.Text = "Print.."
        Me.tsmPrint.ToolTipText = "Print this Form"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(196, 6)
        '
        'tsmClose
        '
        Me.tsmClose.Name = "tsmClose"
        Me.tsmClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmClose.Size = New System.Drawing.Size(199, 22)
        Me.tsmClose.Text = "Close"
        Me.tsmClose.ToolTipText = "Close this Form"
        '
        'tsmNavigation
        '
        Me.tsmNavigation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFirst, Me.tsmPrevious, Me.tsmNext, Me.tsmLast})
        Me.tsmNavigation.Name = "tsmNavigation"
        Me.tsmNavigation.Size = New System.Drawing.Size(77, 20)
        Me.tsmNavigation.Text = "&Navigation"
        '
        'tsmFirst
        '
        Me.tsmFirst.Name = "tsmFirst"
        Me.tsmFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.tsmFirst.Size = New System.Drawing.Size(180, 22)
        Me.tsmFirst.Text = "First User"
        Me.tsmFirst.ToolTipText = "First User"
        '
        'tsmPrevious
        '
        Me.tsmPrevious.AutoToolTip = True
        Me.tsmPrevious.Name = "tsmPrevious"
        Me.tsmPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmPrevious.Size = New System.Drawing.Size(180, 22)
        Me.tsmPrevious.Text = "Previous User"
        '
        'tsmNext
        '
        Me.tsmNext.AutoToolTip = True
        Me.tsmNext.Name = "tsmNext"
        Me.tsmNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.tsmNext.Size = New System.Drawing.Size(180, 22)
        Me.tsmNext.Text = "Next User"
        '
        'tsmLast
        '
        Me.tsmLast.AutoToolTip = True
        Me.tsmLast.Name = "tsmLast"
        Me.tsmLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmLast.Size = New System.Drawing.Size(180, 22)
        Me.tsmLast.Text = "Last User"
        '
        'tmrRotate
        '
        Me.tmrRotate.Interval = 500
        '
        'ssMessage
        '
        Me.ssMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.ssMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslUser, Me.tslMode})
        Me.ssMessage.Location = New System.Drawing.Point(0, 55)
        Me.ssMessage.Name = "ssMessage"
        Me.ssMessage.Size = New System.Drawing.Size(799, 22)
        Me.ssMessage.TabIndex = 16
        Me.ssMessage.Text = "StatusStrip1"
        '
        'tslUser
        '
        Me.tslUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslUser.Name = "tslUser"
        Me.tslUser.Size = New System.Drawing.Size(719, 17)
        Me.tslUser.Spring = True
        Me.tslUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'grpMain
        '
        Me.grpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMain.Controls.Add(Me.qdatAbsenceEndDate)
        Me.grpMain.Controls.Add(Me.chkChgLog)
        Me.grpMain.Controls.Add(Me.lblPeers)
        Me.grpMain.Controls.Add(Me.cboPeers)
        Me.grpMain.Controls.Add(Me.chkDeleteReq)
        Me.grpMain.Controls.Add(Me.chkChangeReq)
        Me.grpMain.Controls.Add(Me.chkSuperUser)
        Me.grpMain.Controls.Add(Me.chkAbsentNotify)
        Me.grpMain.Controls.Add(Me.chkAbsent)
        Me.grpMain.Controls.Add(Me.cboNotifyMethod)
        Me.grpMain.Controls.Add(Me.cboUser)
        Me.grpMain.Controls.Add(Me.lblUser)
        Me.grpMain.Controls.Add(Me.grpCanMaintain)
        Me.grpMain.Controls.Add(Me.txtNotifyAddress)
        Me.grpMain.Controls.Add(Me.lblEmail)
        Me.grpMain.Controls.Add(Me.lblAbsenceEndDate)
        Me.grpMain.Controls.Add(Me.lblNotify)
        Me.grpMain.Controls.Add(Me.SplitContainer1)
        Me.grpMain.Location = New System.Drawing.Point(10, 80)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(777, 557)
        Me.grpMain.TabIndex = 99
        Me.grpMain.TabStop = False
        '
        'qdatAbsenceEndDate
        '
        Me.qdatAbsenceEndDate.AssociateLabel = Nothing
        Me.qdatAbsenceEndDate.AssociateLabelAutoSize = False
        Me.qdatAbsenceEndDate.AssociateLabelHighlightOnFocus = False
        Me.qdatAbsenceEndDate.AssociateLabelPadding = 0
        Me.qdatAbsenceEndDate.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qrAboveRight
        Me.qdatAbsenceEndDate.AssociateLabelText = Nothing
        Me.qdatAbsenceEndDate.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.qdatAbsenceEndDate.CustomFormat = "MM/dd/yyyy"
        Me.qdatAbsenceEndDate.DateOnError = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateOnErrorSpecs.qrNullDate
        Me.qdatAbsenceEndDate.DateOnScreen = New Date(2019, 6, 21, 0, 0, 0, 0)
        Me.qdatAbsenceEndDate.DateTimeFormat = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDateTimeFormat.qrShortdate
        Me.qdatAbsenceEndDate.Editable = True
        Me.qdatAbsenceEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.qdatAbsenceEndDate.HasAssociateLabel = False
        Me.qdatAbsenceEndDate.Location = New System.Drawing.Point(432, 92)
        Me.qdatAbsenceEndDate.Name = "qdatAbsenceEndDate"
        Me.qdatAbsenceEndDate.ShowCheckBox = True
        Me.qdatAbsenceEndDate.Size = New System.Drawing.Size(107, 20)
        Me.qdatAbsenceEndDate.Style = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORDatePickerStyle.qrDatePicker
        Me.qdatAbsenceEndDate.TabIndex = 7
        Me.qdatAbsenceEndDate.TabStop = False
        Me.qdatAbsenceEndDate.Value = New Date(2019, 6, 21, 0, 0, 0, 0)
        '
        'chkChgLog
        '
        Me.chkChgLog.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChgLog.Editable = True
        Me.chkChgLog.Location = New System.Drawing.Point(213, 163)
        Me.chkChgLog.Name = "chkChgLog"
        Me.chkChgLog.Size = New System.Drawing.Size(138, 19)
        Me.chkChgLog.TabIndex = 9
        Me.chkChgLog.Text = "Display Change Log :"
        Me.chkChgLog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChgLog.UseVisualStyleBackColor = True
        '
        'lblPeers
        '
        Me.lblPeers.BorderColor = System.Drawing.Color.Blue
        Me.lblPeers.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPeers.BorderWidth = 1.3!
        Me.lblPeers.Location = New System.Drawing.Point(151, 16)
        Me.lblPeers.Name = "lblPeers"
        Me.lblPeers.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPeers.Size = New System.Drawing.Size(72, 17)
        Me.lblPeers.TabIndex = 107
        Me.lblPeers.Text = "Users : "
        Me.lblPeers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPeers.WillDrawBorder = True
        '
        'cboPeers
        '
        Me.cboPeers.AssociateLabel = Nothing
        Me.cboPeers.AssociateLabelAutoSize = False
        Me.cboPeers.AssociateLabelHighlightOnFocus = False
        Me.cboPeers.AssociateLabelPadding = 0
        Me.cboPeers.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qrAboveRight
        Me.cboPeers.AssociateLabelText = Nothing
        Me.cboPeers.BackColor = System.Drawing.Color.LemonChiffon
        Me.cboPeers.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPeers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeers.Editable = True
        Me.cboPeers.FormattingEnabled = True
        Me.cboPeers.GrowOnGotFocus = False
        Me.cboPeers.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.qrNoGrowToFit
        Me.cboPeers.HasAssociateLabel = False
        Me.cboPeers.IsMasterFile = False
        Me.cboPeers.Location = New System.Drawing.Point(229, 13)
        Me.cboPeers.Name = "cboPeers"
        Me.cboPeers.Size = New System.Drawing.Size(299, 21)
        Me.cboPeers.TabIndex = 1
        '
        'chkDeleteReq
        '
        Me.chkDeleteReq.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteReq.Editable = True
        Me.chkDeleteReq.Location = New System.Drawing.Point(542, 165)
        Me.chkDeleteReq.Name = "chkDeleteReq"
        Me.chkDeleteReq.Size = New System.Drawing.Size(117, 17)
        Me.chkDeleteReq.TabIndex = 11
        Me.chkDeleteReq.Text = "Delete Authority :"
        Me.chkDeleteReq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDeleteReq.UseVisualStyleBackColor = True
        '
        'chkChangeReq
        '
        Me.chkChangeReq.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChangeReq.Editable = True
        Me.chkChangeReq.Location = New System.Drawing.Point(399, 165)
        Me.chkChangeReq.Name = "chkChangeReq"
        Me.chkChangeReq.Size = New System.Drawing.Size(117, 17)
        Me.chkChangeReq.TabIndex = 10
        Me.chkChangeReq.Text = "Change Authority :"
        Me.chkChangeReq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkChangeReq.UseVisualStyleBackColor = True
        '
        'chkSuperUser
        '
        Me.chkSuperUser.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSuperUser.Editable = False
        Me.chkSuperUser.Location = New System.Drawing.Point(62, 164)
        Me.chkSuperUser.Name = "chkSuperUser"
        Me.chkSuperUser.Size = New System.Drawing.Size(117, 18)
        Me.chkSuperUser.TabIndex = 8
        Me.chkSuperUser.Text = "Super User :"
        Me.chkSuperUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSuperUser.UseVisualStyleBackColor = True
        '
        'chkAbsentNotify
        '
        Me.chkAbsentNotify.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAbsentNotify.Editable = True
        Me.chkAbsentNotify.Location = New System.Drawing.Point(194, 95)
        Me.chkAbsentNotify.Name = "chkAbsentNotify"
        Me.chkAbsentNotify.Size = New System.Drawing.Size(117, 17)
        Me.chkAbsentNotify.TabIndex = 5
        Me.chkAbsentNotify.Text = "Absence Notify :"
        Me.chkAbsentNotify.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAbsentNotify.UseVisualStyleBackColor = True
        '
        'chkAbsent
        '
        Me.chkAbsent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAbsent.Editable = True
        Me.chkAbsent.Location = New System.Drawing.Point(62, 96)
        Me.chkAbsent.Name = "chkAbsent"
        Me.chkAbsent.Size = New System.Drawing.Size(117, 17)
        Me.chkAbsent.TabIndex = 4
        Me.chkAbsent.Text = "Absent :"
        Me.chkAbsent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAbsent.UseVisualStyleBackColor = True
        '
        'cboNotifyMethod
        '
        Me.cboNotifyMethod.AssociateLabel = Nothing
        Me.cboNotifyMethod.AssociateLabelAutoSize = False
        Me.cboNotifyMethod.AssociateLabelHighlightOnFocus = False
        Me.cboNotifyMethod.AssociateLabelPadding = 0
        Me.cboNotifyMethod.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qrAboveRight
        Me.cboNotifyMethod.AssociateLabelText = Nothing
        Me.cboNotifyMethod.BackColor = System.Drawing.Color.White
        Me.cboNotifyMethod.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboNotifyMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNotifyMethod.Editable = True
        Me.cboNotifyMethod.FormattingEnabled = True
        Me.cboNotifyMethod.GrowOnGotFocus = False
        Me.cboNotifyMethod.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.qrNoGrowToFit
        Me.cboNotifyMethod.HasAssociateLabel = False
        Me.cboNotifyMethod.IsMasterFile = False
        Me.cboNotifyMethod.Location = New System.Drawing.Point(90, 65)
        Me.cboNotifyMethod.Name = "cboNotifyMethod"
        Me.cboNotifyMethod.Size = New System.Drawing.Size(105, 21)
        Me.cboNotifyMethod.TabIndex = 1
        '
        'cboUser
        '
        Me.cboUser.AssociateLabel = Nothing
        Me.cboUser.AssociateLabelAutoSize = False
        Me.cboUser.AssociateLabelHighlightOnFocus = False
        Me.cboUser.AssociateLabelPadding = 0
        Me.cboUser.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qrAboveRight
        Me.cboUser.AssociateLabelText = Nothing
        Me.cboUser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboUser.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboUser.BackColor = System.Drawing.Color.White
        Me.cboUser.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboUser.Editable = True
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.GrowOnGotFocus = False
        Me.cboUser.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.qrNoGrowToFit
        Me.cboUser.HasAssociateLabel = False
        Me.cboUser.IsMasterFile = False
        Me.cboUser.Location = New System.Drawing.Point(90, 41)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(467, 21)
        Me.cboUser.TabIndex = 0
        '
        'lblUser
        '
        Me.lblUser.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUser.Location = New System.Drawing.Point(19, 40)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(65, 20)
        Me.lblUser.TabIndex = 2
        Me.lblUser.Text = "User : "
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpCanMaintain
        '
        Me.grpCanMaintain.Controls.Add(Me.chkMaintAssociations)
        Me.grpCanMaintain.Controls.Add(Me.chkMaintRoutes)
        Me.grpCanMaintain.Controls.Add(Me.chkMaintRules)
        Me.grpCanMaintain.Controls.Add(Me.chkMaintNodes)
        Me.grpCanMaintain.Controls.Add(Me.chkMaintQueues)
        Me.grpCanMaintain.Controls.Add(Me.chkMaintUsers)
        Me.grpCanMaintain.Controls.Add(Me.chkMaintGroups)
        Me.grpCanMaintain.Location = New System.Drawing.Point(25, 115)
        Me.grpCanMaintain.Name = "grpCanMaintain"
        Me.grpCanMaintain.Size = New System.Drawing.Size(736, 43)
        Me.grpCanMaintain.TabIndex = 98
        Me.grpCanMaintain.TabStop = False
        Me.grpCanMaintain.Text = "User Can Maintain :"
        '
        'chkMaintAssociations
        '
        Me.chkMaintAssociations.AutoSize = True
        Me.chkMaintAssociations.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintAssociations.Editable = True
        Me.chkMaintAssociations.Location = New System.Drawing.Point(610, 19)
        Me.chkMaintAssociations.Name = "chkMaintAssociations"
        Me.chkMaintAssociations.Size = New System.Drawing.Size(94, 17)
        Me.chkMaintAssociations.TabIndex = 7
        Me.chkMaintAssociations.Text = "Associations : "
        Me.chkMaintAssociations.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintAssociations.UseVisualStyleBackColor = True
        '
        'chkMaintRoutes
        '
        Me.chkMaintRoutes.AutoSize = True
        Me.chkMaintRoutes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintRoutes.Editable = True
        Me.chkMaintRoutes.Location = New System.Drawing.Point(507, 19)
        Me.chkMaintRoutes.Name = "chkMaintRoutes"
        Me.chkMaintRoutes.Size = New System.Drawing.Size(69, 17)
        Me.chkMaintRoutes.TabIndex = 5
        Me.chkMaintRoutes.Text = "Routes : "
        Me.chkMaintRoutes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintRoutes.UseVisualStyleBackColor = True
        '
        'chkMaintRules
        '
        Me.chkMaintRules.AutoSize = True
        Me.chkMaintRules.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintRules.Editable = True
        Me.chkMaintRules.Location = New System.Drawing.Point(411, 19)
        Me.chkMaintRules.Name = "chkMaintRules"
        Me.chkMaintRules.Size = New System.Drawing.Size(62, 17)
        Me.chkMaintRules.TabIndex = 4
        Me.chkMaintRules.Text = "Rules : "
        Me.chkMaintRules.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintRules.UseVisualStyleBackColor = True
        '
        'chkMaintNodes
        '
        Me.chkMaintNodes.AutoSize = True
        Me.chkMaintNodes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintNodes.Editable = True
        Me.chkMaintNodes.Location = New System.Drawing.Point(311, 19)
        Me.chkMaintNodes.Name = "chkMaintNodes"
        Me.chkMaintNodes.Size = New System.Drawing.Size(66, 17)
        Me.chkMaintNodes.TabIndex = 3
        Me.chkMaintNodes.Text = "Nodes : "
        Me.chkMaintNodes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintNodes.UseVisualStyleBackColor = True
        '
        'chkMaintQueues
        '
        Me.chkMaintQueues.AutoSize = True
        Me.chkMaintQueues.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintQueues.Editable = True
        Me.chkMaintQueues.Location = New System.Drawing.Point(205, 19)
        Me.chkMaintQueues.Name = "chkMaintQueues"
        Me.chkMaintQueues.Size = New System.Drawing.Size(72, 17)
        Me.chkMaintQueues.TabIndex = 2
        Me.chkMaintQueues.Text = "Queues : "
        Me.chkMaintQueues.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintQueues.UseVisualStyleBackColor = True
        '
        'chkMaintUsers
        '
        Me.chkMaintUsers.AutoSize = True
        Me.chkMaintUsers.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintUsers.Editable = True
        Me.chkMaintUsers.Location = New System.Drawing.Point(6, 19)
        Me.chkMaintUsers.Name = "chkMaintUsers"
        Me.chkMaintUsers.Size = New System.Drawing.Size(62, 17)
        Me.chkMaintUsers.TabIndex = 0
        Me.chkMaintUsers.Text = "Users : "
        Me.chkMaintUsers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintUsers.UseVisualStyleBackColor = True
        '
        'chkMaintGroups
        '
        Me.chkMaintGroups.AutoSize = True
        Me.chkMaintGroups.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintGroups.Editable = True
        Me.chkMaintGroups.Location = New System.Drawing.Point(102, 19)
        Me.chkMaintGroups.Name = "chkMaintGroups"
        Me.chkMaintGroups.Size = New System.Drawing.Size(69, 17)
        Me.chkMaintGroups.TabIndex = 1
        Me.chkMaintGroups.Text = "Groups : "
        Me.chkMaintGroups.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMaintGroups.UseVisualStyleBackColor = True
        '
        'txtNotifyAddress
        '
        Me.txtNotifyAddress.AllowNegativeNumbers = False
        Me.txtNotifyAddress.AssociateLabel = Nothing
        Me.txtNotifyAddress.AssociateLabelAutoSize = False
        Me.txtNotifyAddress.AssociateLabelHighlightOnFocus = False
        Me.txtNotifyAddress.AssociateLabelPadding = 0
        Me.txtNotifyAddress.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.qrAboveRight
        Me.txtNotifyAddress.AssociateLabelText = Nothing
        Me.txtNotifyAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNotifyAddress.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNotifyAddress.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNotifyAddress.ChangeBackColorOnFocus = True
        Me.txtNotifyAddress.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.qrAny
        Me.txtNotifyAddress.Editable = True
        Me.txtNotifyAddress.EnforceLowerCase = False
        Me.txtNotifyAddress.EnforceNormalCase = False
        Me.txtNotifyAddress.EnforceUpperCase = False
        Me.txtNotifyAddress.HasAssociateLabel = False
        Me.txtNotifyAddress.Location = New System.Drawing.Point(298, 66)
        Me.txtNotifyAddress.MaxLength = 50
        Me.txtNotifyAddress.MoneyPrecision = 2
        Me.txtNotifyAddress.Name = "txtNotifyAddress"
        Me.txtNotifyAddress.Size = New System.Drawing.Size(259, 20)
        Me.txtNotifyAddress.StripTabsAndNewlinesFromClipboardText = False
        Me.txtNotifyAddress.StripTabsFromClipboardText = True
        Me.txtNotifyAddress.TabIndex = 2
        '
        'lblEmail
        '
        Me.lblEmail.Location = New System.Drawing.Point(180, 66)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(112, 20)
        Me.lblEmail.TabIndex = 17
        Me.lblEmail.Text = "E-Mail Address : "
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAbsenceEndDate
        '
        Me.lblAbsenceEndDate.Location = New System.Drawing.Point(334, 92)
        Me.lblAbsenceEndDate.Name = "lblAbsenceEndDate"
        Me.lblAbsenceEndDate.Size = New System.Drawing.Size(92, 20)
        Me.lblAbsenceEndDate.TabIndex = 6
        Me.lblAbsenceEndDate.Text = "Return Date : "
        Me.lblAbsenceEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNotify
        '
        Me.lblNotify.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNotify.Location = New System.Drawing.Point(19, 66)
        Me.lblNotify.Name = "lblNotify"
        Me.lblNotify.Size = New System.Drawing.Size(65, 20)
        Me.lblNotify.TabIndex = 3
        Me.lblNotify.Text = "Notify : "
        Me.lblNotify.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(6, 188)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tsGrid)
        Me.SplitContainer1.Panel1.Controls.Add(Me.qgGroups)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tsGrid2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.qgQueues)
        Me.SplitContainer1.Size = New System.Drawing.Size(749, 320)
        Me.SplitContainer1.SplitterDistance = 160
        Me.SplitContainer1.TabIndex = 99
        '
        'tsGrid
        '
        Me.tsGrid.Dock = System.Windows.Forms.DockStyle.None
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMoveUp, Me.tsbMoveDown, Me.tsbDelete})
        Me.tsGrid.Location = New System.Drawing.Point(14, 1)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(326, 25)
        Me.tsGrid.TabIndex = 110
        Me.tsGrid.Text = "ToolStrip2"
        '
        'tsbMoveUp
        '
        Me.tsbMoveUp.Image = CType(resources.GetObject("tsbMoveUp.Image"), System.Drawing.Image)
        Me.tsbMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveUp.Name = "tsbMoveUp"
        Me.tsbMoveUp.Size = New System.Drawing.Size(101, 22)
        Me.tsbMoveUp.Text = "Move Row Up"
        Me.tsbMoveUp.ToolTipText = "Copy/Move selected Employee List(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Please note" &
            " that this function only applies to employee lists, not list-collections)"
        '
        'tsbMoveDown
        '
        Me.tsbMoveDown.Image = CType(resources.GetObject("tsbMoveDown.Image"), System.Drawing.Image)
        Me.tsbMoveDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveDown.Name = "tsbMoveDown"
        Me.tsbMoveDown.Size = New System.Drawing.Size(117, 22)
        Me.tsbMoveDown.Text = "Move Row Down"
        Me.tsbMoveDown.ToolTipText = "Edit existing Employee List(s)/Collection(s)"
        '
        'tsbDelete
        '
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(96, 22)
        Me.tsbDelete.Text = "Remove Row"
        Me.tsbDelete.ToolTipText = "Delete selected Employee List(s)/Collections(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'qgGroups
        '
        Me.qgGroups.AllowAddNew = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgGroups.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgGroups.AutoTabInReadOnlyCell = False
        Me.qgGroups.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgGroups.ChangeCellOnRightClick = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgGroups.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.qgGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgGroups.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.qrGroup
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgGroups.DefaultCellStyle = DataGridViewCellStyle4
        Me.qgGroups.Editable = False
        Me.qgGroups.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgGroups.FileSaveLocation = ""
        Me.qgGroups.GlobalGLDSYSDistrict = Nothing
        Me.qgGroups.GridBold = False
        Me.qgGroups.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgGroups.GrowingCombo = False
        Me.qgGroups.HeaderBold = False
        Me.qgGroups.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgGroups.ImportAllowFixedLengthFile = False
        Me.qgGroups.ImportAppendData = True
        Me.qgGroups.ImportBypassRowsWithDuplicateData = False
        Me.qgGroups.ImportColumns = 0
        Me.qgGroups.ImportFileLocation = Nothing
        Me.qgGroups.ImportFixedLengthFileFilter = ""
        Me.qgGroups.ImportFixedLengthFileFilterCol = -1
        Me.qgGroups.ImportMaximumRows = 10000
        Me.qgGroups.ImportProcessEveryAcctLine = False
        Me.qgGroups.ImportRemoveHeader = True
        Me.qgGroups.ImportReturnFixedLengthFileRow = False
        Me.qgGroups.InterceptTabs = True
        Me.qgGroups.JustCalculateNoOfPages = False
        Me.qgGroups.Location = New System.Drawing.Point(12, 29)
        Me.qgGroups.MultiSelect = False
        Me.qgGroups.Name = "qgGroups"
        Me.qgGroups.Persistence = True
        Me.qgGroups.PresetNewAccountClassColumnWithWildCards = False
        Me.qgGroups.ProcessBackTabKeyPressed = False
        Me.qgGroups.RowHeadersWidth = 24
        Me.qgGroups.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.qgGroups.RowHeight = 22
        Me.qgGroups.Size = New System.Drawing.Size(725, 120)
        Me.qgGroups.SmartCombo = False
        Me.qgGroups.TabIndex = 0
        Me.qgGroups.WordWrap = True
        '
        'tsGrid2
        '
        Me.tsGrid2.Dock = System.Windows.Forms.DockStyle.None
        Me.tsGrid2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMoveUp2, Me.tsbMoveDown2, Me.tsbDelete2})
        Me.tsGrid2.Location = New System.Drawing.Point(13, 0)
        Me.tsGrid2.Name = "tsGrid2"
        Me.tsGrid2.Size = New System.Drawing.Size(326, 25)
        Me.tsGrid2.TabIndex = 110
        Me.tsGrid2.Text = "ToolStrip2"
        '
        'tsbMoveUp2
        '
        Me.tsbMoveUp2.Image = CType(resources.GetObject("tsbMoveUp2.Image"), System.Drawing.Image)
        Me.tsbMoveUp2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveUp2.Name = "tsbMoveUp2"
        Me.tsbMoveUp2.Size = New System.Drawing.Size(101, 22)
        Me.tsbMoveUp2.Text = "Move Row Up"
        Me.tsbMoveUp2.ToolTipText = "Copy/Move selected Employee List(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Please note" &
            " that this function only applies to employee lists, not list-collections)"
        '
        'tsbMoveDown2
        '
        Me.tsbMoveDown2.Image = CType(resources.GetObject("tsbMoveDown2.Image"), System.Drawing.Image)
        Me.tsbMoveDown2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveDown2.Name = "tsbMoveDown2"
        Me.tsbMoveDown2.Size = New System.Drawing.Size(117, 22)
        Me.tsbMoveDown2.Text = "Move Row Down"
        Me.tsbMoveDown2.ToolTipText = "Edit existing Employee List(s)/Collection(s)"
        '
        'tsbDelete2
        '
        Me.tsbDelete2.Image = CType(resources.GetObject("tsbDelete2.Image"), System.Drawing.Image)
        Me.tsbDelete2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete2.Name = "tsbDelete2"
        Me.tsbDelete2.Size = New System.Drawing.Size(96, 22)
        Me.tsbDelete2.Text = "Remove Row"
        Me.tsbDelete2.ToolTipText = "Delete selected Employee List(s)/Collections(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'qgQueues
        '
        Me.qgQueues.AllowAddNew = True
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgQueues.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.qgQueues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgQueues.AutoTabInReadOnlyCell = False
        Me.qgQueues.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgQueues.ChangeCellOnRightClick = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgQueues.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.qgQueues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgQueues.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.qrGroup
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgQueues.DefaultCellStyle = DataGridViewCellStyle7
        Me.qgQueues.Editable = False
        Me.qgQueues.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.qgQueues.FileSaveLocation = ""
        Me.qgQueues.GlobalGLDSYSDistrict = Nothing
        Me.qgQueues.GridBold = False
        Me.qgQueues.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgQueues.GrowingCombo = False
        Me.qgQueues.HeaderBold = False
        Me.qgQueues.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgQueues.ImportAllowFixedLengthFile = False
        Me.qgQueues.ImportAppendData = True
        Me.qgQueues.ImportBypassRowsWithDuplicateData = False
        Me.qgQueues.ImportColumns = 0
        Me.qgQueues.ImportFileLocation = Nothing
        Me.qgQueues.ImportFixedLengthFileFilter = ""
        Me.qgQueues.ImportFixedLengthFileFilterCol = -1
        Me.qgQueues.ImportMaximumRows = 10000
        Me.qgQueues.ImportProcessEveryAcctLine = False
        Me.qgQueues.ImportRemoveHeader = True
        Me.qgQueues.ImportReturnFixedLengthFileRow = False
        Me.qgQueues.InterceptTabs = True
        Me.qgQueues.JustCalculateNoOfPages = False
        Me.qgQueues.Location = New System.Drawing.Point(12, 26)
        Me.qgQueues.MultiSelect = False
        Me.qgQueues.Name = "qgQueues"
        Me.qgQueues.Persistence = True
        Me.qgQueues.PresetNewAccountClassColumnWithWildCards = False
        Me.qgQueues.ProcessBackTabKeyPressed = False
        Me.qgQueues.RowHeadersWidth = 24
        Me.qgQueues.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.qgQueues.RowHeight = 22
        Me.qgQueues.Size = New System.Drawing.Size(725, 121)
        Me.qgQueues.SmartCombo = False
        Me.qgQueues.TabIndex = 0
        Me.qgQueues.WordWrap = True
        '
        'frmUserData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 672)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.ssMessage)
        Me.Controls.Add(Me.stStatus)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.MinimumSize = New System.Drawing.Size(708, 680)
        Me.Name = "frmUserData"
        Me.Text = "HR Work Flow Master Files - User Maintenance"
        Me.stStatus.ResumeLayout(False)
        Me.stStatus.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ssMessage.ResumeLayout(False)
        Me.ssMessage.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.grpCanMaintain.ResumeLayout(False)
        Me.grpCanMaintain.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        CType(Me.qgGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsGrid2.ResumeLayout(False)
        Me.tsGrid2.PerformLayout()
        CType(Me.qgQueues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._QueueBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._GroupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSourceNull, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
