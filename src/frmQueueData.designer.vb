Partial Class frmQueueData
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmQueueData))
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.stStatus = New StatusStrip()
        Me.tslDate = New ToolStripStatusLabel()
        Me.tslTime = New ToolStripStatusLabel()
        Me.tslInfo = New ToolStripStatusLabel()
        Me.ToolStrip1 = New ToolStrip()
        Me.tsbSave = New ToolStripButton()
        Me.tsbSaveClose = New ToolStripButton()
        Me.tsbClose = New ToolStripButton()
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.tsbClear = New ToolStripButton()
        Me.ToolStripSeparatorClearBar = New ToolStripSeparator()
        Me.tsbFirst = New ToolStripButton()
        Me.tsbPrevious = New ToolStripButton()
        Me.tsbNext = New ToolStripButton()
        Me.tsbLast = New ToolStripButton()
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.tsbPrintForm = New ToolStripButton()
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        Me.tmrStatus = New Timer(Me.components)
        Me.mnuMain = New MenuStrip()
        Me.tsmFile = New ToolStripMenuItem()
        Me.tsmSave = New ToolStripMenuItem()
        Me.tsmSaveClose = New ToolStripMenuItem()
        Me.ToolStripSeparatorClearMenu = New ToolStripSeparator()
        Me.tsmClear = New ToolStripMenuItem()
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.tsmPrint = New ToolStripMenuItem()
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.tsmClose = New ToolStripMenuItem()
        Me.tsmNavigation = New ToolStripMenuItem()
        Me.tsmFirst = New ToolStripMenuItem()
        Me.tsmPrevious = New ToolStripMenuItem()
        Me.tsmNext = New ToolStripMenuItem()
        Me.tsmLast = New ToolStripMenuItem()
        Me.tmrRotate = New Timer(Me.components)
        Me.ssMessage = New StatusStrip()
        Me.tslQueue = New ToolStripStatusLabel()
        Me.tslMode = New ToolStripStatusLabel()
        Me.GroupBox1 = New GroupBox()
        Me.tsGrid = New ToolStrip()
        Me.tsbMoveUp = New ToolStripButton()
        Me.tsbMoveDown = New ToolStripButton()
        Me.tsbDelete = New ToolStripButton()
        Me.txtTimeOutDays = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblPeers = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboPeers = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.chkAutoApproval = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkTimeOutOrig = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.chkQueueType = New TELTANORSystem.GUI.Controls.TELTANORCheckBox()
        Me.cboAndOrUser = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboDefApproval = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboDefNotify = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblAndOrUser = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblTimeOutDays = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblDefApproval = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblDefNotify = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.qgUsers = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.txtNameAbbr = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.lblNameAbbr = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblName = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblQueue = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.txtQueue = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me._UserBindingSource = New BindingSource(Me.components)
        Me.stStatus.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.ssMessage.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.qgUsers, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._UserBindingSource, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'stStatus
        '
        Me.stStatus.GripStyle = ToolStripGripStyle.Visible
        Me.stStatus.Items.AddRange(New ToolStripItem() {Me.tslDate, Me.tslTime, Me.tslInfo})
        Me.stStatus.Location = New Point(0, 513)
        Me.stStatus.Name = "stStatus"
        Me.stStatus.RenderMode = ToolStripRenderMode.Professional
        Me.stStatus.RightToLeft = RightToLeft.Yes
        Me.stStatus.ShowItemToolTips = True
        Me.stStatus.Size = New Size(717, 22)
        Me.stStatus.TabIndex = 15
        Me.stStatus.Text = "StatusStrip1"
        '
        'tslDate
        '
        Me.tslDate.BorderSides = ToolStripStatusLabelBorderSides.All
        Me.tslDate.BorderStyle = Border3DStyle.SunkenInner
        Me.tslDate.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.tslDate.Name = "tslDate"
        Me.tslDate.RightToLeft = RightToLeft.No
        Me.tslDate.Size = New Size(136, 17)
        Me.tslDate.Text = "ToolStripStatusLabel1"
        '
        'tslTime
        '
        Me.tslTime.BorderSides = ToolStripStatusLabelBorderSides.All
        Me.tslTime.BorderStyle = Border3DStyle.SunkenInner
        Me.tslTime.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.tslTime.Name = "tslTime"
        Me.tslTime.RightToLeft = RightToLeft.No
        Me.tslTime.Size = New Size(136, 17)
        Me.tslTime.Text = "ToolStripStatusLabel1"
        '
        'tslInfo
        '
        Me.tslInfo.BorderSides = ToolStripStatusLabelBorderSides.All
        Me.tslInfo.BorderStyle = Border3DStyle.SunkenInner
        Me.tslInfo.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.tslInfo.Name = "tslInfo"
        Me.tslInfo.RightToLeft = RightToLeft.No
        Me.tslInfo.Size = New Size(136, 17)
        Me.tslInfo.Text = "ToolStripStatusLabel2"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.tsbSave, Me.tsbSaveClose, Me.tsbClose, Me.ToolStripSeparator1, Me.tsbClear, Me.ToolStripSeparatorClearBar, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator2, Me.tsbPrintForm, Me.ToolStripSeparator6})
        Me.ToolStrip1.Location = New Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New Size(717, 31)
        Me.ToolStrip1.TabIndex = 13
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSave
        '
        Me.tsbSave.AccessibleRole = AccessibleRole.ToolBar
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), Image)
        Me.tsbSave.ImageTransparentColor = Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New Size(59, 28)
        Me.tsbSave.Text = "Save"
        Me.tsbSave.ToolTipText = "Close this Form"
        '
        'tsbSaveClose
        '
        Me.tsbSaveClose.Image = CType(resources.GetObject("tsbSaveClose.Image"), Image)
        Me.tsbSaveClose.ImageTransparentColor = Color.Magenta
        Me.tsbSaveClose.Name = "tsbSaveClose"
        Me.tsbSaveClose.Size = New Size(114, 28)
        Me.tsbSaveClose.Text = "Save and Close"
        '
        'tsbClose
        '
        Me.tsbClose.Image = CType(resources.GetObject("tsbClose.Image"), Image)
        Me.tsbClose.ImageTransparentColor = Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New Size(64, 28)
        Me.tsbClose.Text = "Close"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New Size(6, 31)
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.tsbClear.Enabled = False
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), Image)
        Me.tsbClear.ImageTransparentColor = Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New Size(28, 28)
        Me.tsbClear.Text = "Clear"
        Me.tsbClear.Visible = False
        '
        'ToolStripSeparatorClearBar
        '
        Me.ToolStripSeparatorClearBar.Name = "ToolStripSeparatorClearBar"
        Me.ToolStripSeparatorClearBar.Size = New Size(6, 31)
        Me.ToolStripSeparatorClearBar.Visible = False
        '
        'tsbFirst
        '
        Me.tsbFirst.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.tsbFirst.Image = CType(resources.GetObject("tsbFirst.Image"), Image)
        Me.tsbFirst.ImageTransparentColor = Color.Magenta
        Me.tsbFirst.Name = "tsbFirst"
        Me.tsbFirst.Size = New Size(28, 28)
        Me.tsbFirst.ToolTipText = "First Record"
        '
        'tsbPrevious
        '
        Me.tsbPrevious.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.tsbPrevious.Image = CType(resources.GetObject("tsbPrevious.Image"), Image)
        Me.tsbPrevious.ImageTransparentColor = Color.Magenta
        Me.tsbPrevious.Name = "tsbPrevious"
        Me.tsbPrevious.Size = New Size(28, 28)
        '
        'tsbNext
        '
        Me.tsbNext.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.tsbNext.Image = CType(resources.GetObject("tsbNext.Image"), Image)
        Me.tsbNext.ImageTransparentColor = Color.Magenta
        Me.tsbNext.Name = "tsbNext"
        Me.tsbNext.Size = New Size(28, 28)
        Me.tsbNext.Text = "ToolStripButton3"
        '
        'tsbLast
        '
        Me.tsbLast.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.tsbLast.Image = CType(resources.GetObject("tsbLast.Image"), Image)
        Me.tsbLast.ImageTransparentColor = Color.Magenta
        Me.tsbLast.Name = "tsbLast"
        Me.tsbLast.Size = New Size(28, 28)
        Me.tsbLast.Text = "ToolStripButton4"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New Size(6, 31)
        '
        'tsbPrintForm
        '
        Me.tsbPrintForm.DisplayStyle = ToolStripItemDisplayStyle.Image
        Me.tsbPrintForm.Image = CType(resources.GetObject("tsbPrintForm.Image"), Image)
        Me.tsbPrintForm.ImageTransparentColor = Color.Magenta
        Me.tsbPrintForm.Name = "tsbPrintForm"
        Me.tsbPrintForm.Size = New Size(28, 28)
        Me.tsbPrintForm.Text = "Print this Form"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New Size(6, 31)
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New Size(717, 24)
        Me.mnuMain.TabIndex = 12
        Me.mnuMain.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New ToolStripItem() {Me.tsmSave, Me.tsmSaveClose, Me.ToolStripSeparatorClearMenu, Me.tsmClear, Me.ToolStripSeparator3, Me.tsmPrint, Me.ToolStripSeparator4, Me.tsmClose})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New Size(37, 20)
        Me.tsmFile.Text = "&File"
        '
        'tsmSave
        '
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.ShortcutKeys = Keys.F9
        Me.tsmSave.Size = New Size(199, 22)
        Me.tsmSave.Text = "Save"
        Me.tsmSave.ToolTipText = "Save this Form"
        '
        'tsmSaveClose
        '
        Me.tsmSaveClose.Name = "tsmSaveClose"
        Me.tsmSaveClose.ShortcutKeys = CType((Keys.Control Or Keys.F9), Keys)
        Me.tsmSaveClose.Size = New Size(199, 22)
        Me.tsmSaveClose.Text = "Save and Close"
        Me.tsmSaveClose.ToolTipText = "Save and Close this Form"
        '
        'ToolStripSeparatorClearMenu
        '
        Me.ToolStripSeparatorClearMenu.Name = "ToolStripSeparatorClearMenu"
        Me.ToolStripSeparatorClearMenu.Size = New Size(196, 6)
        Me.ToolStripSeparatorClearMenu.Visible = False
        '
        'tsmClear
        '
        Me.tsmClear.Enabled = False
        Me.tsmClear.Name = "tsmClear"
        Me.tsmClear.ShortcutKeys = Keys.F4
        Me.tsmClear.Size = New Size(199, 22)
        Me.tsmClear.Text = "Clear"
        Me.tsmClear.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New Size(196, 6)
        '
        'tsmPrint
        '
        Me.tsmPrint.Name = "tsmPrint"
        Me.tsmPrint.ShortcutKeys = Keys.F11
        Me.tsmPrint.Size = New Size(199, 22)
        Me.tsmPrint.Text = "Print.."
        Me.tsmPrint.ToolTipText = "Print this Form"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New Size(196, 6)
        '
        'tsmClose
        '
        Me.tsmClose.Name = "tsmClose"
        Me.tsmClose.ShortcutKeys = Keys.F12
        Me.tsmClose.Size = New Size(199, 22)
        Me.tsmClose.Text = "Close"
        Me.tsmClose.ToolTipText = "Close this Form"
        '
        'tsmNavigation
        '
        Me.tsmNavigation.DropDownItems.AddRange(New ToolStripItem() {Me.tsmFirst, Me.tsmPrevious, Me.tsmNext, Me.tsmLast})
        Me.tsmNavigation.Name = "tsmNavigation"
        Me.tsmNavigation.Size = New Size(77, 20)
        Me.tsmNavigation.Text = "&Navigation"
        '
        'tsmFirst
        '
        Me.tsmFirst.Name = "tsmFirst"
        Me.tsmFirst.ShortcutKeys = CType((Keys.Shift Or Keys.F5), Keys)
        Me.tsmFirst.Size = New Size(185, 22)
        Me.tsmFirst.Text = "First Queue"
        Me.tsmFirst.ToolTipText = "First Queue"
        '
        'tsmPrevious
        '
        Me.tsmPrevious.AutoToolTip = True
        Me.tsmPrevious.Name = "tsmPrevious"
        Me.tsmPrevious.ShortcutKeys = Keys.F5
        Me.tsmPrevious.Size = New Size(185, 22)
        Me.tsmPrevious.Text = "Previous Queue"
        '
        'tsmNext
        '
        Me.tsmNext.AutoToolTip = True
        Me.tsmNext.Name = "tsmNext"
        Me.tsmNext.ShortcutKeys = Keys.F6
        Me.tsmNext.Size = New Size(185, 22)
        Me.tsmNext.Text = "Next Queue"
        '
        'tsmLast
        '
        Me.tsmLast.AutoToolTip = True
        Me.tsmLast.Name = "tsmLast"
        Me.tsmLast.ShortcutKeys = CType((Keys.Shift Or Keys.F6), Keys)
        Me.tsmLast.Size = New Size(185, 22)
        Me.tsmLast.Text = "Last Queue"
        '
        'tmrRotate
        '
        Me.tmrRotate.Interval = 500
        '
        'ssMessage
        '
        Me.ssMessage.Dock = DockStyle.Top
        Me.ssMessage.Items.AddRange(New ToolStripItem() {Me.tslQueue, Me.tslMode})
        Me.ssMessage.Location = New Point(0, 55)
        Me.ssMessage.Name = "ssMessage"
        Me.ssMessage.Size = New Size(717, 22)
        Me.ssMessage.TabIndex = 16
        Me.ssMessage.Text = "StatusStrip1"
        '
        'tslQueue
        '
        Me.tslQueue.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Me.tslQueue.Name = "tslQueue"
        Me.tslQueue.Size = New Size(637, 17)
        Me.tslQueue.Spring = True
        Me.tslQueue.TextAlign = ContentAlignment.MiddleLeft
        '
        'tslMode
        '
        Me.tslMode.BorderSides = ToolStripStatusLabelBorderSides.All
        Me.tslMode.BorderStyle = Border3DStyle.Sunken
        Me.tslMode.DisplayStyle = ToolStripItemDisplayStyle.Text
        Me.tslMode.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
        Me.tslMode.Name = "tslMode"
        Me.tslMode.RightToLeft = RightToLeft.No
        Me.tslMode.Size = New Size(65, 17)
        Me.tslMode.Text = "No Status"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.tsGrid)
        Me.GroupBox1.Controls.Add(Me.txtTimeOutDays)
        Me.GroupBox1.Controls.Add(Me.lblPeers)
        Me.GroupBox1.Controls.Add(Me.cboPeers)
        Me.GroupBox1.Controls.Add(Me.chkAutoApproval)
        Me.GroupBox1.Controls.Add(Me.chkTimeOutOrig)
        Me.GroupBox1.Controls.Add(Me.chkQueueType)
        Me.GroupBox1.Controls.Add(Me.cboAndOrUser)
        Me.GroupBox1.Controls.Add(Me.cboDefApproval)
        Me.GroupBox1.Controls.Add(Me.cboDefNotify)
        Me.GroupBox1.Controls.Add(Me.lblAndOrUser)
        Me.GroupBox1.Controls.Add(Me.lblTimeOutDays)
        Me.GroupBox1.Controls.Add(Me.lblDefApproval)
        Me.GroupBox1.Controls.Add(Me.lblDefNotify)
        Me.GroupBox1.Controls.Add(Me.qgUsers)
        Me.GroupBox1.Controls.Add(Me.txtNameAbbr)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.lblNameAbbr)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.Controls.Add(Me.lblQueue)
        Me.GroupBox1.Controls.Add(Me.txtQueue)
        Me.GroupBox1.Location = New Point(10, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New Size(697, 392)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'tsGrid
        '
        Me.tsGrid.Dock = DockStyle.None
        Me.tsGrid.Items.AddRange(New ToolStripItem() {Me.tsbMoveUp, Me.tsbMoveDown, Me.tsbDelete})
        Me.tsGrid.Location = New Point(3, 166)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New Size(326, 25)
        Me.tsGrid.TabIndex = 111
        Me.tsGrid.Text = "ToolStrip2"
        '
        'tsbMoveUp
        '
        Me.tsbMoveUp.Image = CType(resources.GetObject("tsbMoveUp.Image"), Image)
        Me.tsbMoveUp.ImageTransparentColor = Color.Magenta
        Me.tsbMoveUp.Name = "tsbMoveUp"
        Me.tsbMoveUp.Size = New Size(101, 22)
        Me.tsbMoveUp.Text = "Move Row Up"
        Me.tsbMoveUp.ToolTipText = "Copy/Move selected Employee List(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Please note that this function only appl" &
    "ies to employee lists, not list-collections)"
        '
        'tsbMoveDown
        '
        Me.tsbMoveDown.Image = CType(resources.GetObject("tsbMoveDown.Image"), Image)
        Me.tsbMoveDown.ImageTransparentColor = Color.Magenta
        Me.tsbMoveDown.Name = "tsbMoveDown"
        Me.tsbMoveDown.Size = New Size(117, 22)
        Me.tsbMoveDown.Text = "Move Row Down"
        Me.tsbMoveDown.ToolTipText = "Edit existing Employee List(s)/Collection(s)"
        '
        'tsbDelete
        '
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), Image)
        Me.tsbDelete.ImageTransparentColor = Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New Size(96, 22)
        Me.tsbDelete.Text = "Remove Row"
        Me.tsbDelete.ToolTipText = "Delete selected Employee List(s)/Collections(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtTimeOutDays
        '
        Me.txtTimeOutDays.AllowNegativeNumbers = False
        Me.txtTimeOutDays.AssociateLabel = Nothing
        Me.txtTimeOutDays.AssociateLabelAutoSize = False
        Me.txtTimeOutDays.AssociateLabelHighlightOnFocus = False
        Me.txtTimeOutDays.AssociateLabelPadding = 0
        Me.txtTimeOutDays.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtTimeOutDays.AssociateLabelText = Nothing
        Me.txtTimeOutDays.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTimeOutDays.BackColorOnFocus = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTimeOutDays.BackColorOnUnEditable = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtTimeOutDays.ChangeBackColorOnFocus = True
        Me.txtTimeOutDays.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Numeric
        Me.txtTimeOutDays.Editable = True
        Me.txtTimeOutDays.EnforceLowerCase = False
        Me.txtTimeOutDays.EnforceNormalCase = False
        Me.txtTimeOutDays.EnforceUpperCase = False
        Me.txtTimeOutDays.HasAssociateLabel = False
        Me.txtTimeOutDays.Location = New Point(111, 132)
        Me.txtTimeOutDays.MaxLength = 4
        Me.txtTimeOutDays.MoneyPrecision = 2
        Me.txtTimeOutDays.Name = "txtTimeOutDays"
        Me.txtTimeOutDays.Size = New Size(33, 20)
        Me.txtTimeOutDays.StripTabsAndNewlinesFromClipboardText = False
        Me.txtTimeOutDays.StripTabsFromClipboardText = True
        Me.txtTimeOutDays.TabIndex = 10
        '
        'lblPeers
        '
        Me.lblPeers.BorderColor = Color.Blue
        Me.lblPeers.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblPeers.BorderWidth = 1.3!
        Me.lblPeers.Location = New Point(160, 17)
        Me.lblPeers.Name = "lblPeers"
        Me.lblPeers.OnFocusForeColor = Color.Blue
        Me.lblPeers.Size = New Size(72, 17)
        Me.lblPeers.TabIndex = 108
        Me.lblPeers.Text = "Queues : "
        Me.lblPeers.TextAlign = ContentAlignment.MiddleRight
        Me.lblPeers.WillDrawBorder = True
        '
        'cboPeers
        '
        Me.cboPeers.AssociateLabel = Nothing
        Me.cboPeers.AssociateLabelAutoSize = False
        Me.cboPeers.AssociateLabelHighlightOnFocus = False
        Me.cboPeers.AssociateLabelPadding = 0
        Me.cboPeers.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboPeers.AssociateLabelText = Nothing
        Me.cboPeers.BackColor = Color.LemonChiffon
        Me.cboPeers.BackColorOnUnEditable = Color.LemonChiffon
        Me.cboPeers.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboPeers.Editable = True
        Me.cboPeers.FormattingEnabled = True
        Me.cboPeers.GrowOnGotFocus = False
        Me.cboPeers.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboPeers.HasAssociateLabel = False
        Me.cboPeers.IsMasterFile = False
        Me.cboPeers.Location = New Point(238, 16)
        Me.cboPeers.Name = "cboPeers"
        Me.cboPeers.Size = New Size(299, 21)
        Me.cboPeers.Sorted = True
        Me.cboPeers.TabIndex = 1
        '
        'chkAutoApproval
        '
        Me.chkAutoApproval.AutoSize = True
        Me.chkAutoApproval.CheckAlign = ContentAlignment.MiddleRight
        Me.chkAutoApproval.Editable = True
        Me.chkAutoApproval.Location = New Point(252, 73)
        Me.chkAutoApproval.Name = "chkAutoApproval"
        Me.chkAutoApproval.Size = New Size(99, 17)
        Me.chkAutoApproval.TabIndex = 6
        Me.chkAutoApproval.Text = "Auto Approval :"
        Me.chkAutoApproval.UseVisualStyleBackColor = True
        '
        'chkTimeOutOrig
        '
        Me.chkTimeOutOrig.CheckAlign = ContentAlignment.MiddleRight
        Me.chkTimeOutOrig.Editable = True
        Me.chkTimeOutOrig.Location = New Point(136, 131)
        Me.chkTimeOutOrig.Name = "chkTimeOutOrig"
        Me.chkTimeOutOrig.Size = New Size(186, 24)
        Me.chkTimeOutOrig.TabIndex = 11
        Me.chkTimeOutOrig.Text = "Notify Originator on Time-Out :"
        Me.chkTimeOutOrig.TextAlign = ContentAlignment.MiddleRight
        Me.chkTimeOutOrig.UseVisualStyleBackColor = True
        '
        'chkQueueType
        '
        Me.chkQueueType.AutoSize = True
        Me.chkQueueType.CheckAlign = ContentAlignment.MiddleRight
        Me.chkQueueType.Editable = True
        Me.chkQueueType.Location = New Point(121, 73)
        Me.chkQueueType.Name = "chkQueueType"
        Me.chkQueueType.Size = New Size(107, 17)
        Me.chkQueueType.TabIndex = 5
        Me.chkQueueType.Text = "Advisory Queue :"
        Me.chkQueueType.UseVisualStyleBackColor = True
        '
        'cboAndOrUser
        '
        Me.cboAndOrUser.AssociateLabel = Nothing
        Me.cboAndOrUser.AssociateLabelAutoSize = False
        Me.cboAndOrUser.AssociateLabelHighlightOnFocus = False
        Me.cboAndOrUser.AssociateLabelPadding = 0
        Me.cboAndOrUser.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboAndOrUser.AssociateLabelText = Nothing
        Me.cboAndOrUser.BackColor = Color.White
        Me.cboAndOrUser.BackColorOnUnEditable = Color.LemonChiffon
        Me.cboAndOrUser.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboAndOrUser.Editable = True
        Me.cboAndOrUser.FormattingEnabled = True
        Me.cboAndOrUser.GrowOnGotFocus = False
        Me.cboAndOrUser.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboAndOrUser.HasAssociateLabel = False
        Me.cboAndOrUser.IsMasterFile = False
        Me.cboAndOrUser.Location = New Point(404, 131)
        Me.cboAndOrUser.Name = "cboAndOrUser"
        Me.cboAndOrUser.Size = New Size(270, 21)
        Me.cboAndOrUser.Sorted = True
        Me.cboAndOrUser.TabIndex = 12
        '
        'cboDefApproval
        '
        Me.cboDefApproval.AssociateLabel = Nothing
        Me.cboDefApproval.AssociateLabelAutoSize = False
        Me.cboDefApproval.AssociateLabelHighlightOnFocus = False
        Me.cboDefApproval.AssociateLabelPadding = 0
        Me.cboDefApproval.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboDefApproval.AssociateLabelText = Nothing
        Me.cboDefApproval.BackColor = Color.White
        Me.cboDefApproval.BackColorOnUnEditable = Color.LemonChiffon
        Me.cboDefApproval.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDefApproval.Editable = True
        Me.cboDefApproval.FormattingEnabled = True
        Me.cboDefApproval.GrowOnGotFocus = False
        Me.cboDefApproval.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDefApproval.HasAssociateLabel = False
        Me.cboDefApproval.IsMasterFile = False
        Me.cboDefApproval.Items.AddRange(New Object() {"N", "Y", "A"})
        Me.cboDefApproval.Location = New Point(446, 101)
        Me.cboDefApproval.Name = "cboDefApproval"
        Me.cboDefApproval.Size = New Size(228, 21)
        Me.cboDefApproval.TabIndex = 9
        '
        'cboDefNotify
        '
        Me.cboDefNotify.AssociateLabel = Nothing
        Me.cboDefNotify.AssociateLabelAutoSize = False
        Me.cboDefNotify.AssociateLabelHighlightOnFocus = False
        Me.cboDefNotify.AssociateLabelPadding = 0
        Me.cboDefNotify.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cboDefNotify.AssociateLabelText = Nothing
        Me.cboDefNotify.BackColor = Color.White
        Me.cboDefNotify.BackColorOnUnEditable = Color.LemonChiffon
        Me.cboDefNotify.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDefNotify.Editable = True
        Me.cboDefNotify.FormattingEnabled = True
        Me.cboDefNotify.GrowOnGotFocus = False
        Me.cboDefNotify.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboDefNotify.HasAssociateLabel = False
        Me.cboDefNotify.IsMasterFile = False
        Me.cboDefNotify.Items.AddRange(New Object() {"@", "D", "N", "A"})
        Me.cboDefNotify.Location = New Point(108, 101)
        Me.cboDefNotify.Name = "cboDefNotify"
        Me.cboDefNotify.Size = New Size(231, 21)
        Me.cboDefNotify.TabIndex = 8
        '
        'lblAndOrUser
        '
        Me.lblAndOrUser.BorderColor = Color.Blue
        Me.lblAndOrUser.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblAndOrUser.BorderWidth = 1.3!
        Me.lblAndOrUser.Location = New Point(326, 135)
        Me.lblAndOrUser.Name = "lblAndOrUser"
        Me.lblAndOrUser.OnFocusForeColor = Color.Blue
        Me.lblAndOrUser.Size = New Size(72, 15)
        Me.lblAndOrUser.TabIndex = 44
        Me.lblAndOrUser.Text = "and/or User : "
        Me.lblAndOrUser.TextAlign = ContentAlignment.MiddleRight
        Me.lblAndOrUser.WillDrawBorder = True
        '
        'lblTimeOutDays
        '
        Me.lblTimeOutDays.BorderColor = Color.Blue
        Me.lblTimeOutDays.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblTimeOutDays.BorderWidth = 1.3!
        Me.lblTimeOutDays.Location = New Point(22, 135)
        Me.lblTimeOutDays.Name = "lblTimeOutDays"
        Me.lblTimeOutDays.OnFocusForeColor = Color.Blue
        Me.lblTimeOutDays.Size = New Size(83, 15)
        Me.lblTimeOutDays.TabIndex = 43
        Me.lblTimeOutDays.Text = "Time-Out Days : "
        Me.lblTimeOutDays.TextAlign = ContentAlignment.MiddleRight
        Me.lblTimeOutDays.WillDrawBorder = True
        '
        'lblDefApproval
        '
        Me.lblDefApproval.AutoSize = True
        Me.lblDefApproval.BorderColor = Color.Blue
        Me.lblDefApproval.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblDefApproval.BorderWidth = 1.3!
        Me.lblDefApproval.Location = New Point(345, 105)
        Me.lblDefApproval.Name = "lblDefApproval"
        Me.lblDefApproval.OnFocusForeColor = Color.Blue
        Me.lblDefApproval.Size = New Size(95, 13)
        Me.lblDefApproval.TabIndex = 42
        Me.lblDefApproval.Text = "Default Approval : "
        Me.lblDefApproval.TextAlign = ContentAlignment.MiddleRight
        Me.lblDefApproval.WillDrawBorder = True
        '
        'lblDefNotify
        '
        Me.lblDefNotify.AutoSize = True
        Me.lblDefNotify.BorderColor = Color.Blue
        Me.lblDefNotify.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblDefNotify.BorderWidth = 1.3!
        Me.lblDefNotify.Location = New Point(22, 104)
        Me.lblDefNotify.Name = "lblDefNotify"
        Me.lblDefNotify.OnFocusForeColor = Color.Blue
        Me.lblDefNotify.Size = New Size(80, 13)
        Me.lblDefNotify.TabIndex = 40
        Me.lblDefNotify.Text = "Default Notify : "
        Me.lblDefNotify.TextAlign = ContentAlignment.MiddleRight
        Me.lblDefNotify.WillDrawBorder = True
        '
        'qgUsers
        '
        Me.qgUsers.AllowAddNew = False
        Me.qgUsers.AllowUserToAddRows = False
        DataGridViewCellStyle1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgUsers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.qgUsers.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
        Me.qgUsers.AutoTabInReadOnlyCell = False
        Me.qgUsers.BackgroundColor = SystemColors.Control
        Me.qgUsers.ChangeCellOnRightClick = False
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = SystemColors.Control
        DataGridViewCellStyle2.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = DataGridViewTriState.[True]
        Me.qgUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.qgUsers.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgUsers.ColumnType = TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType.Standard
        DataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = SystemColors.Window
        DataGridViewCellStyle3.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = DataGridViewTriState.[True]
        Me.qgUsers.DefaultCellStyle = DataGridViewCellStyle3
        Me.qgUsers.Editable = False
        Me.qgUsers.EditMode = DataGridViewEditMode.EditProgrammatically
        Me.qgUsers.FileSaveLocation = Nothing
        Me.qgUsers.GlobalGLDSYSDistrict = Nothing
        Me.qgUsers.GridBold = False
        Me.qgUsers.GridFont = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.qgUsers.GrowingCombo = False
        Me.qgUsers.HeaderBold = False
        Me.qgUsers.HeaderFont = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.qgUsers.ImportAllowFixedLengthFile = False
        Me.qgUsers.ImportAppendData = True
        Me.qgUsers.ImportBypassRowsWithDuplicateData = False
        Me.qgUsers.ImportColumns = 0
        Me.qgUsers.ImportFileLocation = Nothing
        Me.qgUsers.ImportFixedLengthFileFilter = ""
        Me.qgUsers.ImportFixedLengthFileFilterCol = -1
        Me.qgUsers.ImportMaximumRows = 10000
        Me.qgUsers.ImportProcessEveryAcctLine = False
        Me.qgUsers.ImportRemoveHeader = True
        Me.qgUsers.ImportReturnFixedLengthFileRow = False
        Me.qgUsers.InterceptTabs = True
        Me.qgUsers.JustCalculateNoOfPages = False
        Me.qgUsers.Location = New Point(2, 194)
        Me.qgUsers.MultiSelect = False
        Me.qgUsers.Name = "qgUsers"
        Me.qgUsers.Persistence = False
        Me.qgUsers.PresetNewAccountClassColumnWithWildCards = False
        Me.qgUsers.ProcessBackTabKeyPressed = False
        Me.qgUsers.RowHeadersWidth = 24
        Me.qgUsers.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.qgUsers.RowHeight = 22
        Me.qgUsers.Size = New Size(682, 192)
        Me.qgUsers.SmartCombo = False
        Me.qgUsers.TabIndex = 14
        Me.qgUsers.WordWrap = True
        '
        'txtNameAbbr
        '
        Me.txtNameAbbr.AllowNegativeNumbers = False
        Me.txtNameAbbr.AssociateLabel = Nothing
        Me.txtNameAbbr.AssociateLabelAutoSize = False
        Me.txtNameAbbr.AssociateLabelHighlightOnFocus = False
        Me.txtNameAbbr.AssociateLabelPadding = 0
        Me.txtNameAbbr.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtNameAbbr.AssociateLabelText = Nothing
        Me.txtNameAbbr.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNameAbbr.BackColorOnFocus = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNameAbbr.BackColorOnUnEditable = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNameAbbr.ChangeBackColorOnFocus = True
        Me.txtNameAbbr.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtNameAbbr.Editable = True
        Me.txtNameAbbr.EnforceLowerCase = False
        Me.txtNameAbbr.EnforceNormalCase = False
        Me.txtNameAbbr.EnforceUpperCase = False
        Me.txtNameAbbr.HasAssociateLabel = False
        Me.txtNameAbbr.Location = New Point(550, 43)
        Me.txtNameAbbr.MaxLength = 8
        Me.txtNameAbbr.MoneyPrecision = 2
        Me.txtNameAbbr.Name = "txtNameAbbr"
        Me.txtNameAbbr.Size = New Size(69, 20)
        Me.txtNameAbbr.StripTabsAndNewlinesFromClipboardText = False
        Me.txtNameAbbr.StripTabsFromClipboardText = True
        Me.txtNameAbbr.TabIndex = 4
        '
        'txtName
        '
        Me.txtName.AllowNegativeNumbers = False
        Me.txtName.AssociateLabel = Nothing
        Me.txtName.AssociateLabelAutoSize = False
        Me.txtName.AssociateLabelHighlightOnFocus = False
        Me.txtName.AssociateLabelPadding = 0
        Me.txtName.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtName.AssociateLabelText = Nothing
        Me.txtName.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.BackColorOnFocus = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.BackColorOnUnEditable = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtName.ChangeBackColorOnFocus = True
        Me.txtName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtName.Editable = True
        Me.txtName.EnforceLowerCase = False
        Me.txtName.EnforceNormalCase = False
        Me.txtName.EnforceUpperCase = False
        Me.txtName.HasAssociateLabel = False
        Me.txtName.Location = New Point(287, 43)
        Me.txtName.MaxLength = 30
        Me.txtName.MoneyPrecision = 2
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New Size(175, 20)
        Me.txtName.StripTabsAndNewlinesFromClipboardText = False
        Me.txtName.StripTabsFromClipboardText = True
        Me.txtName.TabIndex = 3
        '
        'lblNameAbbr
        '
        Me.lblNameAbbr.BorderColor = Color.Blue
        Me.lblNameAbbr.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblNameAbbr.BorderWidth = 1.3!
        Me.lblNameAbbr.Location = New Point(468, 45)
        Me.lblNameAbbr.Name = "lblNameAbbr"
        Me.lblNameAbbr.OnFocusForeColor = Color.Blue
        Me.lblNameAbbr.Size = New Size(76, 18)
        Me.lblNameAbbr.TabIndex = 7
        Me.lblNameAbbr.Text = "Abbreviation : "
        Me.lblNameAbbr.TextAlign = ContentAlignment.MiddleRight
        Me.lblNameAbbr.WillDrawBorder = True
        '
        'lblName
        '
        Me.lblName.BorderColor = Color.Blue
        Me.lblName.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblName.BorderWidth = 1.3!
        Me.lblName.Location = New Point(238, 47)
        Me.lblName.Name = "lblName"
        Me.lblName.OnFocusForeColor = Color.Blue
        Me.lblName.Size = New Size(43, 16)
        Me.lblName.TabIndex = 6
        Me.lblName.Text = "Name : "
        Me.lblName.TextAlign = ContentAlignment.MiddleRight
        Me.lblName.WillDrawBorder = True
        '
        'lblQueue
        '
        Me.lblQueue.BorderColor = Color.Blue
        Me.lblQueue.BorderDashStyle = Drawing2D.DashStyle.Dash
        Me.lblQueue.BorderWidth = 1.3!
        Me.lblQueue.Location = New Point(77, 45)
        Me.lblQueue.Name = "lblQueue"
        Me.lblQueue.OnFocusForeColor = Color.Blue
        Me.lblQueue.Size = New Size(50, 13)
        Me.lblQueue.TabIndex = 5
        Me.lblQueue.Text = "Queue : "
        Me.lblQueue.TextAlign = ContentAlignment.MiddleRight
        Me.lblQueue.WillDrawBorder = True
        '
        'txtQueue
        '
        Me.txtQueue.AllowNegativeNumbers = False
        Me.txtQueue.AssociateLabel = Nothing
        Me.txtQueue.AssociateLabelAutoSize = False
        Me.txtQueue.AssociateLabelHighlightOnFocus = False
        Me.txtQueue.AssociateLabelPadding = 0
        Me.txtQueue.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtQueue.AssociateLabelText = Nothing
        Me.txtQueue.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtQueue.BackColorOnFocus = Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtQueue.BackColorOnUnEditable = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtQueue.ChangeBackColorOnFocus = True
        Me.txtQueue.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.Normal
        Me.txtQueue.Editable = True
        Me.txtQueue.EnforceLowerCase = False
        Me.txtQueue.EnforceNormalCase = False
        Me.txtQueue.EnforceUpperCase = False
        Me.txtQueue.HasAssociateLabel = False
        Me.txtQueue.Location = New Point(133, 43)
        Me.txtQueue.MaxLength = 12
        Me.txtQueue.MoneyPrecision = 2
        Me.txtQueue.Name = "txtQueue"
        Me.txtQueue.Size = New Size(99, 20)
        Me.txtQueue.StripTabsAndNewlinesFromClipboardText = False
        Me.txtQueue.StripTabsFromClipboardText = True
        Me.txtQueue.TabIndex = 2
        '
        'frmQueueData
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(717, 535)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ssMessage)
        Me.Controls.Add(Me.stStatus)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.MinimumSize = New Size(725, 569)
        Me.Name = "frmQueueData"
        Me.Text = "HR Work Flow Master Files - Queue Maintenance"
        Me.stStatus.ResumeLayout(False)
        Me.stStatus.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ssMessage.ResumeLayout(False)
        Me.ssMessage.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        CType(Me.qgUsers, ComponentModel.ISupportInitialize).EndInit()
        CType(Me._UserBindingSource, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
