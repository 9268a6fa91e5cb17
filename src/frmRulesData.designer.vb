Partial Class frmRulesData
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRulesData))
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveClose = New System.Windows.Forms.ToolStripButton()
        Me.tsbClose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparatorClearBar = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbFirst = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tsbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbLast = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrintForm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.cboEvalAcctFields = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblEvalAcctFields = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboMultiAcct = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboEvalAs = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblMultiAcct = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblEvalAs = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.lblPeers = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboPeers = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.txtNameAbbr = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtName = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtId = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag10 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag9 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag8 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag7 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag6 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag5 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag4 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag3 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag2 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.txtFlag1 = New TELTANORSystem.GUI.Controls.TELTANORTextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.tsGrid = New System.Windows.Forms.ToolStrip()
        Me.tsbMoveUp = New System.Windows.Forms.ToolStripButton()
        Me.tsbMoveDown = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.qgRules = New TELTANORSystem.GUI.Controls.TELTANORGridNET()
        Me.colSeqNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFunctionType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVariable = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colOperator = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colLoValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHiValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tbMain = New System.Windows.Forms.TabControl()
        Me.tpRules = New System.Windows.Forms.TabPage()
        Me.tpAccounts = New System.Windows.Forms.TabPage()
        Me.cboAccount10 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount9 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount8 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount7 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount6 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount5 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount4 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount3 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount2 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.cboAccount1 = New TELTANORSystem.GUI.Controls.TELTANORAccountClass()
        Me.grpFilterVariables = New System.Windows.Forms.GroupBox()
        Me.cmbFunctionTypeFilter = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.mnuMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.tsGrid.SuspendLayout()
        CType(Me.qgRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbMain.SuspendLayout()
        Me.tpRules.SuspendLayout()
        Me.tpAccounts.SuspendLayout()
        Me.grpFilterVariables.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(856, 24)
        Me.mnuMain.TabIndex = 3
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
        Me.tsmFirst.Size = New System.Drawing.Size(179, 22)
        Me.tsmFirst.Text = "First Node"
        Me.tsmFirst.ToolTipText = "First Node"
        '
        'tsmPrevious
        '
        Me.tsmPrevious.AutoToolTip = True
        Me.tsmPrevious.Name = "tsmPrevious"
        Me.tsmPrevious.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmPrevious.Size = New System.Drawing.Size(179, 22)
        Me.tsmPrevious.Text = "Previous Node"
        '
        'tsmNext
        '
        Me.tsmNext.AutoToolTip = True
        Me.tsmNext.Name = "tsmNext"
        Me.tsmNext.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.tsmNext.Size = New System.Drawing.Size(179, 22)
        Me.tsmNext.Text = "Next Node"
        '
        'tsmLast
        '
        Me.tsmLast.AutoToolTip = True
        Me.tsmLast.Name = "tsmLast"
        Me.tsmLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.tsmLast.Size = New System.Drawing.Size(179, 22)
        Me.tsmLast.Text = "Last Node"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSaveClose, Me.tsbClose, Me.ToolStripSeparator1, Me.tsbClear, Me.ToolStripSeparatorClearBar, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator2, Me.tsbPrintForm, Me.ToolStripSeparator6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(856, 31)
        Me.ToolStrip1.TabIndex = 4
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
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
        'ToolStripSeparatorClearBar
        '
        Me.ToolStripSeparatorClearBar.Name = "ToolStripSeparatorClearBar"
        Me.ToolStripSeparatorClearBar.Size = New System.Drawing.Size(6, 31)
        Me.ToolStripSeparatorClearBar.Visible = False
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
        'grpMain
        '
        Me.grpMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMain.Controls.Add(Me.cboEvalAcctFields)
        Me.grpMain.Controls.Add(Me.lblEvalAcctFields)
        Me.grpMain.Controls.Add(Me.cboMultiAcct)
        Me.grpMain.Controls.Add(Me.cboEvalAs)
        Me.grpMain.Controls.Add(Me.lblMultiAcct)
        Me.grpMain.Controls.Add(Me.lblEvalAs)
        Me.grpMain.Controls.Add(Me.lblPeers)
        Me.grpMain.Controls.Add(Me.cboPeers)
        Me.grpMain.Controls.Add(Me.txtNameAbbr)
        Me.grpMain.Controls.Add(Me.txtName)
        Me.grpMain.Controls.Add(Me.txtId)
        Me.grpMain.Controls.Add(Me.txtFlag10)
        Me.grpMain.Controls.Add(Me.txtFlag9)
        Me.grpMain.Controls.Add(Me.txtFlag8)
        Me.grpMain.Controls.Add(Me.txtFlag7)
        Me.grpMain.Controls.Add(Me.txtFlag6)
        Me.grpMain.Controls.Add(Me.txtFlag5)
        Me.grpMain.Controls.Add(Me.txtFlag4)
        Me.grpMain.Controls.Add(Me.txtFlag3)
        Me.grpMain.Controls.Add(Me.txtFlag2)
        Me.grpMain.Controls.Add(Me.txtFlag1)
        Me.grpMain.Controls.Add(Me.label5)
        Me.grpMain.Controls.Add(Me.label4)
        Me.grpMain.Controls.Add(Me.label3)
        Me.grpMain.Controls.Add(Me.label1)
        Me.grpMain.Location = New System.Drawing.Point(16, 24)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(787, 114)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        '
        'cboEvalAcctFields
        '
        Me.cboEvalAcctFields.AssociateLabel = Nothing
        Me.cboEvalAcctFields.AssociateLabelAutoSize = False
        Me.cboEvalAcctFields.AssociateLabelHighlightOnFocus = False
        Me.cboEvalAcctFields.AssociateLabelPadding = 0
        Me.cboEvalAcctFields.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboEvalAcctFields.AssociateLabelText = Nothing
        Me.cboEvalAcctFields.BackColor = System.Drawing.Color.White
        Me.cboEvalAcctFields.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEvalAcctFields.Editable = True
        Me.cboEvalAcctFields.FormattingEnabled = True
        Me.cboEvalAcctFields.GrowOnGotFocus = False
        Me.cboEvalAcctFields.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboEvalAcctFields.HasAssociateLabel = False
        Me.cboEvalAcctFields.IsMasterFile = False
        Me.cboEvalAcctFields.Location = New System.Drawing.Point(351, 83)
        Me.cboEvalAcctFields.Name = "cboEvalAcctFields"
        Me.cboEvalAcctFields.Size = New System.Drawing.Size(101, 21)
        Me.cboEvalAcctFields.TabIndex = 112
        '
        'lblEvalAcctFields
        '
        Me.lblEvalAcctFields.BorderColor = System.Drawing.Color.Blue
        Me.lblEvalAcctFields.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblEvalAcctFields.BorderWidth = 1.3!
        Me.lblEvalAcctFields.Location = New System.Drawing.Point(252, 84)
        Me.lblEvalAcctFields.Name = "lblEvalAcctFields"
        Me.lblEvalAcctFields.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblEvalAcctFields.Size = New System.Drawing.Size(99, 19)
        Me.lblEvalAcctFields.TabIndex = 116
        Me.lblEvalAcctFields.Text = "Eval Acct Fields :  "
        Me.lblEvalAcctFields.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEvalAcctFields.WillDrawBorder = True
        '
        'cboMultiAcct
        '
        Me.cboMultiAcct.AssociateLabel = Nothing
        Me.cboMultiAcct.AssociateLabelAutoSize = False
        Me.cboMultiAcct.AssociateLabelHighlightOnFocus = False
        Me.cboMultiAcct.AssociateLabelPadding = 0
        Me.cboMultiAcct.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboMultiAcct.AssociateLabelText = Nothing
        Me.cboMultiAcct.BackColor = System.Drawing.Color.White
        Me.cboMultiAcct.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboMultiAcct.Editable = True
        Me.cboMultiAcct.FormattingEnabled = True
        Me.cboMultiAcct.GrowOnGotFocus = False
        Me.cboMultiAcct.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboMultiAcct.HasAssociateLabel = False
        Me.cboMultiAcct.IsMasterFile = False
        Me.cboMultiAcct.Location = New System.Drawing.Point(572, 83)
        Me.cboMultiAcct.Name = "cboMultiAcct"
        Me.cboMultiAcct.Size = New System.Drawing.Size(189, 21)
        Me.cboMultiAcct.TabIndex = 113
        '
        'cboEvalAs
        '
        Me.cboEvalAs.AssociateLabel = Nothing
        Me.cboEvalAs.AssociateLabelAutoSize = False
        Me.cboEvalAs.AssociateLabelHighlightOnFocus = False
        Me.cboEvalAs.AssociateLabelPadding = 0
        Me.cboEvalAs.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboEvalAs.AssociateLabelText = Nothing
        Me.cboEvalAs.BackColor = System.Drawing.Color.White
        Me.cboEvalAs.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboEvalAs.Editable = True
        Me.cboEvalAs.FormattingEnabled = True
        Me.cboEvalAs.GrowOnGotFocus = False
        Me.cboEvalAs.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboEvalAs.HasAssociateLabel = False
        Me.cboEvalAs.IsMasterFile = False
        Me.cboEvalAs.Location = New System.Drawing.Point(67, 83)
        Me.cboEvalAs.Name = "cboEvalAs"
        Me.cboEvalAs.Size = New System.Drawing.Size(185, 21)
        Me.cboEvalAs.TabIndex = 111
        '
        'lblMultiAcct
        '
        Me.lblMultiAcct.BorderColor = System.Drawing.Color.Blue
        Me.lblMultiAcct.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblMultiAcct.BorderWidth = 1.3!
        Me.lblMultiAcct.Location = New System.Drawing.Point(452, 84)
        Me.lblMultiAcct.Name = "lblMultiAcct"
        Me.lblMultiAcct.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblMultiAcct.Size = New System.Drawing.Size(120, 19)
        Me.lblMultiAcct.TabIndex = 115
        Me.lblMultiAcct.Text = "Mutliple Acct Option : "
        Me.lblMultiAcct.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMultiAcct.WillDrawBorder = True
        '
        'lblEvalAs
        '
        Me.lblEvalAs.BorderColor = System.Drawing.Color.Blue
        Me.lblEvalAs.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblEvalAs.BorderWidth = 1.3!
        Me.lblEvalAs.Location = New System.Drawing.Point(13, 84)
        Me.lblEvalAs.Name = "lblEvalAs"
        Me.lblEvalAs.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblEvalAs.Size = New System.Drawing.Size(54, 19)
        Me.lblEvalAs.TabIndex = 114
        Me.lblEvalAs.Text = "Eval as :  "
        Me.lblEvalAs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEvalAs.WillDrawBorder = True
        '
        'lblPeers
        '
        Me.lblPeers.AutoSize = True
        Me.lblPeers.BorderColor = System.Drawing.Color.Blue
        Me.lblPeers.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPeers.BorderWidth = 1.3!
        Me.lblPeers.Location = New System.Drawing.Point(125, 23)
        Me.lblPeers.Name = "lblPeers"
        Me.lblPeers.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPeers.Size = New System.Drawing.Size(43, 13)
        Me.lblPeers.TabIndex = 110
        Me.lblPeers.Text = "Rules : "
        Me.lblPeers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPeers.WillDrawBorder = True
        '
        'cboPeers
        '
        Me.cboPeers.AssociateLabel = Nothing
        Me.cboPeers.AssociateLabelAutoSize = False
        Me.cboPeers.AssociateLabelHighlightOnFocus = False
        Me.cboPeers.AssociateLabelPadding = 0
        Me.cboPeers.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboPeers.AssociateLabelText = Nothing
        Me.cboPeers.BackColor = System.Drawing.Color.LemonChiffon
        Me.cboPeers.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPeers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeers.Editable = True
        Me.cboPeers.FormattingEnabled = True
        Me.cboPeers.GrowOnGotFocus = False
        Me.cboPeers.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboPeers.HasAssociateLabel = False
        Me.cboPeers.IsMasterFile = False
        Me.cboPeers.Location = New System.Drawing.Point(174, 19)
        Me.cboPeers.Name = "cboPeers"
        Me.cboPeers.Size = New System.Drawing.Size(299, 21)
        Me.cboPeers.TabIndex = 0
        '
        'txtNameAbbr
        '
        Me.txtNameAbbr.AllowNegativeNumbers = False
        Me.txtNameAbbr.AssociateLabel = Nothing
        Me.txtNameAbbr.AssociateLabelAutoSize = False
        Me.txtNameAbbr.AssociateLabelHighlightOnFocus = False
        Me.txtNameAbbr.AssociateLabelPadding = 0
        Me.txtNameAbbr.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtNameAbbr.AssociateLabelText = Nothing
        Me.txtNameAbbr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNameAbbr.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNameAbbr.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNameAbbr.ChangeBackColorOnFocus = True
        Me.txtNameAbbr.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtNameAbbr.Editable = True
        Me.txtNameAbbr.EnforceLowerCase = False
        Me.txtNameAbbr.EnforceNormalCase = False
        Me.txtNameAbbr.EnforceUpperCase = False
        Me.txtNameAbbr.HasAssociateLabel = False
        Me.txtNameAbbr.Location = New System.Drawing.Point(572, 56)
        Me.txtNameAbbr.MaxLength = 8
        Me.txtNameAbbr.MoneyPrecision = 2
        Me.txtNameAbbr.Name = "txtNameAbbr"
        Me.txtNameAbbr.Size = New System.Drawing.Size(106, 20)
        Me.txtNameAbbr.StripTabsAndNewlinesFromClipboardText = False
        Me.txtNameAbbr.StripTabsFromClipboardText = True
        Me.txtNameAbbr.TabIndex = 3
        '
        'txtName
        '
        Me.txtName.AllowNegativeNumbers = False
        Me.txtName.AssociateLabel = Nothing
        Me.txtName.AssociateLabelAutoSize = False
        Me.txtName.AssociateLabelHighlightOnFocus = False
        Me.txtName.AssociateLabelPadding = 0
        Me.txtName.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtName.AssociateLabelText = Nothing
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtName.ChangeBackColorOnFocus = True
        Me.txtName.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtName.Editable = True
        Me.txtName.EnforceLowerCase = False
        Me.txtName.EnforceNormalCase = False
        Me.txtName.EnforceUpperCase = False
        Me.txtName.HasAssociateLabel = False
        Me.txtName.Location = New System.Drawing.Point(234, 56)
        Me.txtName.MaxLength = 30
        Me.txtName.MoneyPrecision = 2
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(218, 20)
        Me.txtName.StripTabsAndNewlinesFromClipboardText = False
        Me.txtName.StripTabsFromClipboardText = True
        Me.txtName.TabIndex = 2
        '
        'txtId
        '
        Me.txtId.AllowNegativeNumbers = False
        Me.txtId.AssociateLabel = Nothing
        Me.txtId.AssociateLabelAutoSize = False
        Me.txtId.AssociateLabelHighlightOnFocus = False
        Me.txtId.AssociateLabelPadding = 0
        Me.txtId.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtId.AssociateLabelText = Nothing
        Me.txtId.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtId.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtId.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtId.ChangeBackColorOnFocus = True
        Me.txtId.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtId.Editable = True
        Me.txtId.EnforceLowerCase = False
        Me.txtId.EnforceNormalCase = False
        Me.txtId.EnforceUpperCase = False
        Me.txtId.HasAssociateLabel = False
        Me.txtId.Location = New System.Drawing.Point(67, 56)
        Me.txtId.MaxLength = 12
        Me.txtId.MoneyPrecision = 2
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(112, 20)
        Me.txtId.StripTabsAndNewlinesFromClipboardText = False
        Me.txtId.StripTabsFromClipboardText = True
        Me.txtId.TabIndex = 1
        '
        'txtFlag10
        '
        Me.txtFlag10.AllowNegativeNumbers = False
        Me.txtFlag10.AssociateLabel = Nothing
        Me.txtFlag10.AssociateLabelAutoSize = False
        Me.txtFlag10.AssociateLabelHighlightOnFocus = False
        Me.txtFlag10.AssociateLabelPadding = 0
        Me.txtFlag10.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag10.AssociateLabelText = Nothing
        Me.txtFlag10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag10.ChangeBackColorOnFocus = True
        Me.txtFlag10.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag10.Editable = True
        Me.txtFlag10.EnforceLowerCase = False
        Me.txtFlag10.EnforceNormalCase = False
        Me.txtFlag10.EnforceUpperCase = False
        Me.txtFlag10.HasAssociateLabel = False
        Me.txtFlag10.Location = New System.Drawing.Point(644, 134)
        Me.txtFlag10.MaxLength = 1
        Me.txtFlag10.MoneyPrecision = 2
        Me.txtFlag10.Name = "txtFlag10"
        Me.txtFlag10.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag10.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag10.StripTabsFromClipboardText = True
        Me.txtFlag10.TabIndex = 13
        Me.txtFlag10.Visible = False
        '
        'txtFlag9
        '
        Me.txtFlag9.AllowNegativeNumbers = False
        Me.txtFlag9.AssociateLabel = Nothing
        Me.txtFlag9.AssociateLabelAutoSize = False
        Me.txtFlag9.AssociateLabelHighlightOnFocus = False
        Me.txtFlag9.AssociateLabelPadding = 0
        Me.txtFlag9.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag9.AssociateLabelText = Nothing
        Me.txtFlag9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag9.ChangeBackColorOnFocus = True
        Me.txtFlag9.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag9.Editable = True
        Me.txtFlag9.EnforceLowerCase = False
        Me.txtFlag9.EnforceNormalCase = False
        Me.txtFlag9.EnforceUpperCase = False
        Me.txtFlag9.HasAssociateLabel = False
        Me.txtFlag9.Location = New System.Drawing.Point(582, 134)
        Me.txtFlag9.MaxLength = 1
        Me.txtFlag9.MoneyPrecision = 2
        Me.txtFlag9.Name = "txtFlag9"
        Me.txtFlag9.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag9.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag9.StripTabsFromClipboardText = True
        Me.txtFlag9.TabIndex = 12
        Me.txtFlag9.Visible = False
        '
        'txtFlag8
        '
        Me.txtFlag8.AllowNegativeNumbers = False
        Me.txtFlag8.AssociateLabel = Nothing
        Me.txtFlag8.AssociateLabelAutoSize = False
        Me.txtFlag8.AssociateLabelHighlightOnFocus = False
        Me.txtFlag8.AssociateLabelPadding = 0
        Me.txtFlag8.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag8.AssociateLabelText = Nothing
        Me.txtFlag8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag8.ChangeBackColorOnFocus = True
        Me.txtFlag8.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag8.Editable = True
        Me.txtFlag8.EnforceLowerCase = False
        Me.txtFlag8.EnforceNormalCase = False
        Me.txtFlag8.EnforceUpperCase = False
        Me.txtFlag8.HasAssociateLabel = False
        Me.txtFlag8.Location = New System.Drawing.Point(520, 134)
        Me.txtFlag8.MaxLength = 1
        Me.txtFlag8.MoneyPrecision = 2
        Me.txtFlag8.Name = "txtFlag8"
        Me.txtFlag8.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag8.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag8.StripTabsFromClipboardText = True
        Me.txtFlag8.TabIndex = 11
        Me.txtFlag8.Visible = False
        '
        'txtFlag7
        '
        Me.txtFlag7.AllowNegativeNumbers = False
        Me.txtFlag7.AssociateLabel = Nothing
        Me.txtFlag7.AssociateLabelAutoSize = False
        Me.txtFlag7.AssociateLabelHighlightOnFocus = False
        Me.txtFlag7.AssociateLabelPadding = 0
        Me.txtFlag7.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag7.AssociateLabelText = Nothing
        Me.txtFlag7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag7.ChangeBackColorOnFocus = True
        Me.txtFlag7.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag7.Editable = True
        Me.txtFlag7.EnforceLowerCase = False
        Me.txtFlag7.EnforceNormalCase = False
        Me.txtFlag7.EnforceUpperCase = False
        Me.txtFlag7.HasAssociateLabel = False
        Me.txtFlag7.Location = New System.Drawing.Point(458, 134)
        Me.txtFlag7.MaxLength = 1
        Me.txtFlag7.MoneyPrecision = 2
        Me.txtFlag7.Name = "txtFlag7"
        Me.txtFlag7.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag7.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag7.StripTabsFromClipboardText = True
        Me.txtFlag7.TabIndex = 10
        Me.txtFlag7.Visible = False
        '
        'txtFlag6
        '
        Me.txtFlag6.AllowNegativeNumbers = False
        Me.txtFlag6.AssociateLabel = Nothing
        Me.txtFlag6.AssociateLabelAutoSize = False
        Me.txtFlag6.AssociateLabelHighlightOnFocus = False
        Me.txtFlag6.AssociateLabelPadding = 0
        Me.txtFlag6.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag6.AssociateLabelText = Nothing
        Me.txtFlag6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag6.ChangeBackColorOnFocus = True
        Me.txtFlag6.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag6.Editable = True
        Me.txtFlag6.EnforceLowerCase = False
        Me.txtFlag6.EnforceNormalCase = False
        Me.txtFlag6.EnforceUpperCase = False
        Me.txtFlag6.HasAssociateLabel = False
        Me.txtFlag6.Location = New System.Drawing.Point(396, 134)
        Me.txtFlag6.MaxLength = 1
        Me.txtFlag6.MoneyPrecision = 2
        Me.txtFlag6.Name = "txtFlag6"
        Me.txtFlag6.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag6.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag6.StripTabsFromClipboardText = True
        Me.txtFlag6.TabIndex = 9
        Me.txtFlag6.Visible = False
        '
        'txtFlag5
        '
        Me.txtFlag5.AllowNegativeNumbers = False
        Me.txtFlag5.AssociateLabel = Nothing
        Me.txtFlag5.AssociateLabelAutoSize = False
        Me.txtFlag5.AssociateLabelHighlightOnFocus = False
        Me.txtFlag5.AssociateLabelPadding = 0
        Me.txtFlag5.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag5.AssociateLabelText = Nothing
        Me.txtFlag5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag5.ChangeBackColorOnFocus = True
        Me.txtFlag5.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag5.Editable = True
        Me.txtFlag5.EnforceLowerCase = False
        Me.txtFlag5.EnforceNormalCase = False
        Me.txtFlag5.EnforceUpperCase = False
        Me.txtFlag5.HasAssociateLabel = False
        Me.txtFlag5.Location = New System.Drawing.Point(334, 134)
        Me.txtFlag5.MaxLength = 1
        Me.txtFlag5.MoneyPrecision = 2
        Me.txtFlag5.Name = "txtFlag5"
        Me.txtFlag5.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag5.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag5.StripTabsFromClipboardText = True
        Me.txtFlag5.TabIndex = 8
        Me.txtFlag5.Visible = False
        '
        'txtFlag4
        '
        Me.txtFlag4.AllowNegativeNumbers = False
        Me.txtFlag4.AssociateLabel = Nothing
        Me.txtFlag4.AssociateLabelAutoSize = False
        Me.txtFlag4.AssociateLabelHighlightOnFocus = False
        Me.txtFlag4.AssociateLabelPadding = 0
        Me.txtFlag4.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag4.AssociateLabelText = Nothing
        Me.txtFlag4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag4.ChangeBackColorOnFocus = True
        Me.txtFlag4.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag4.Editable = True
        Me.txtFlag4.EnforceLowerCase = False
        Me.txtFlag4.EnforceNormalCase = False
        Me.txtFlag4.EnforceUpperCase = False
        Me.txtFlag4.HasAssociateLabel = False
        Me.txtFlag4.Location = New System.Drawing.Point(272, 134)
        Me.txtFlag4.MaxLength = 1
        Me.txtFlag4.MoneyPrecision = 2
        Me.txtFlag4.Name = "txtFlag4"
        Me.txtFlag4.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag4.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag4.StripTabsFromClipboardText = True
        Me.txtFlag4.TabIndex = 7
        Me.txtFlag4.Visible = False
        '
        'txtFlag3
        '
        Me.txtFlag3.AllowNegativeNumbers = False
        Me.txtFlag3.AssociateLabel = Nothing
        Me.txtFlag3.AssociateLabelAutoSize = False
        Me.txtFlag3.AssociateLabelHighlightOnFocus = False
        Me.txtFlag3.AssociateLabelPadding = 0
        Me.txtFlag3.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag3.AssociateLabelText = Nothing
        Me.txtFlag3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag3.ChangeBackColorOnFocus = True
        Me.txtFlag3.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag3.Editable = True
        Me.txtFlag3.EnforceLowerCase = False
        Me.txtFlag3.EnforceNormalCase = False
        Me.txtFlag3.EnforceUpperCase = False
        Me.txtFlag3.HasAssociateLabel = False
        Me.txtFlag3.Location = New System.Drawing.Point(210, 134)
        Me.txtFlag3.MaxLength = 1
        Me.txtFlag3.MoneyPrecision = 2
        Me.txtFlag3.Name = "txtFlag3"
        Me.txtFlag3.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag3.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag3.StripTabsFromClipboardText = True
        Me.txtFlag3.TabIndex = 6
        Me.txtFlag3.Visible = False
        '
        'txtFlag2
        '
        Me.txtFlag2.AllowNegativeNumbers = False
        Me.txtFlag2.AssociateLabel = Nothing
        Me.txtFlag2.AssociateLabelAutoSize = False
        Me.txtFlag2.AssociateLabelHighlightOnFocus = False
        Me.txtFlag2.AssociateLabelPadding = 0
        Me.txtFlag2.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag2.AssociateLabelText = Nothing
        Me.txtFlag2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag2.ChangeBackColorOnFocus = True
        Me.txtFlag2.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag2.Editable = True
        Me.txtFlag2.EnforceLowerCase = False
        Me.txtFlag2.EnforceNormalCase = False
        Me.txtFlag2.EnforceUpperCase = False
        Me.txtFlag2.HasAssociateLabel = False
        Me.txtFlag2.Location = New System.Drawing.Point(148, 134)
        Me.txtFlag2.MaxLength = 1
        Me.txtFlag2.MoneyPrecision = 2
        Me.txtFlag2.Name = "txtFlag2"
        Me.txtFlag2.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag2.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag2.StripTabsFromClipboardText = True
        Me.txtFlag2.TabIndex = 5
        Me.txtFlag2.Visible = False
        '
        'txtFlag1
        '
        Me.txtFlag1.AllowNegativeNumbers = False
        Me.txtFlag1.AssociateLabel = Nothing
        Me.txtFlag1.AssociateLabelAutoSize = False
        Me.txtFlag1.AssociateLabelHighlightOnFocus = False
        Me.txtFlag1.AssociateLabelPadding = 0
        Me.txtFlag1.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.txtFlag1.AssociateLabelText = Nothing
        Me.txtFlag1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag1.ChangeBackColorOnFocus = True
        Me.txtFlag1.ContentSpec = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec)
        Me.txtFlag1.Editable = True
        Me.txtFlag1.EnforceLowerCase = False
        Me.txtFlag1.EnforceNormalCase = False
        Me.txtFlag1.EnforceUpperCase = False
        Me.txtFlag1.HasAssociateLabel = False
        Me.txtFlag1.Location = New System.Drawing.Point(86, 134)
        Me.txtFlag1.MaxLength = 1
        Me.txtFlag1.MoneyPrecision = 2
        Me.txtFlag1.Name = "txtFlag1"
        Me.txtFlag1.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag1.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag1.StripTabsFromClipboardText = True
        Me.txtFlag1.TabIndex = 4
        Me.txtFlag1.Visible = False
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(45, 138)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(35, 13)
        Me.label5.TabIndex = 27
        Me.label5.Text = "Flags:"
        Me.label5.Visible = False
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(522, 60)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(44, 13)
        Me.label4.TabIndex = 25
        Me.label4.Text = "Abbrev:"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(190, 60)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(38, 13)
        Me.label3.TabIndex = 23
        Me.label3.Text = "Name:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(42, 60)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(19, 13)
        Me.label1.TabIndex = 19
        Me.label1.Text = "Id:"
        '
        'grpDetails
        '
        Me.grpDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDetails.Controls.Add(Me.tsGrid)
        Me.grpDetails.Controls.Add(Me.qgRules)
        Me.grpDetails.Location = New System.Drawing.Point(16, 144)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(787, 350)
        Me.grpDetails.TabIndex = 5
        Me.grpDetails.TabStop = False
        '
        'tsGrid
        '
        Me.tsGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMoveUp, Me.tsbMoveDown, Me.tsbDelete})
        Me.tsGrid.Location = New System.Drawing.Point(3, 16)
        Me.tsGrid.Name = "tsGrid"
        Me.tsGrid.Size = New System.Drawing.Size(781, 25)
        Me.tsGrid.TabIndex = 9
        Me.tsGrid.Text = "ToolStrip2"
        '
        'tsbMoveUp
        '
        Me.tsbMoveUp.Image = CType(resources.GetObject("tsbMoveUp.Image"), System.Drawing.Image)
        Me.tsbMoveUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveUp.Name = "tsbMoveUp"
        Me.tsbMoveUp.Size = New System.Drawing.Size(101, 22)
        Me.tsbMoveUp.Text = "Move Row Up"
        Me.tsbMoveUp.ToolTipText = "Copy/Move selected Employee List(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Please note that this function only applie" & _
            "s to employee lists, not list-collections)"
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
        'qgRules
        '
        Me.qgRules.AllowAddNew = False
        Me.qgRules.AllowUserToAddRows = False
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.qgRules.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        Me.qgRules.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.qgRules.AutoTabInReadOnlyCell = False
        Me.qgRules.BackgroundColor = System.Drawing.SystemColors.Control
        Me.qgRules.ChangeCellOnRightClick = False
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgRules.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2
        Me.qgRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.qgRules.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSeqNo, Me.colFunctionType, Me.colVariable, Me.colOperator, Me.colLoValue, Me.colHiValue})
        Me.qgRules.ColumnType = CType(0, TELTANORSystem.GUI.Controls.TELTANORGridNET.GridColumnType)
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qgRules.DefaultCellStyle = dataGridViewCellStyle3
        Me.qgRules.Editable = False
        Me.qgRules.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.qgRules.FileSaveLocation = Nothing
        Me.qgRules.GlobalGLDSYSDistrict = Nothing
        Me.qgRules.GridBold = False
        Me.qgRules.GridFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgRules.GrowingCombo = False
        Me.qgRules.HeaderBold = False
        Me.qgRules.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.qgRules.ImportAllowFixedLengthFile = False
        Me.qgRules.ImportAppendData = True
        Me.qgRules.ImportBypassRowsWithDuplicateData = False
        Me.qgRules.ImportColumns = 0
        Me.qgRules.ImportFileLocation = Nothing
        Me.qgRules.ImportFixedLengthFileFilter = ""
        Me.qgRules.ImportFixedLengthFileFilterCol = -1
        Me.qgRules.ImportMaximumRows = 10000
        Me.qgRules.ImportProcessEveryAcctLine = False
        Me.qgRules.ImportRemoveHeader = True
        Me.qgRules.ImportReturnFixedLengthFileRow = False
        Me.qgRules.InterceptTabs = True
        Me.qgRules.JustCalculateNoOfPages = False
        Me.qgRules.Location = New System.Drawing.Point(6, 44)
        Me.qgRules.MultiSelect = False
        Me.qgRules.Name = "qgRules"
        Me.qgRules.Persistence = False
        Me.qgRules.PresetNewAccountClassColumnWithWildCards = False
        Me.qgRules.ProcessBackTabKeyPressed = False
        Me.qgRules.RowHeadersWidth = 24
        Me.qgRules.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.qgRules.RowHeight = 22
        Me.qgRules.Size = New System.Drawing.Size(775, 300)
        Me.qgRules.SmartCombo = False
        Me.qgRules.TabIndex = 7
        Me.qgRules.WordWrap = True
        '
        'colSeqNo
        '
        Me.colSeqNo.DataPropertyName = "Sequence"
        Me.colSeqNo.HeaderText = "Seq No"
        Me.colSeqNo.Name = "colSeqNo"
        Me.colSeqNo.ReadOnly = True
        '
        'colFunctionType
        '
        Me.colFunctionType.DataPropertyName = "FunctionType"
        Me.colFunctionType.HeaderText = "Function Type"
        Me.colFunctionType.Name = "colFunctionType"
        Me.colFunctionType.ReadOnly = True
        '
        'colVariable
        '
        Me.colVariable.DataPropertyName = "Variable"
        Me.colVariable.HeaderText = "Variable"
        Me.colVariable.MaxDropDownItems = 25
        Me.colVariable.Name = "colVariable"
        Me.colVariable.Width = 150
        '
        'colOperator
        '
        Me.colOperator.DataPropertyName = "Operator"
        Me.colOperator.HeaderText = "Operator"
        Me.colOperator.Name = "colOperator"
        '
        'colLoValue
        '
        Me.colLoValue.DataPropertyName = "LoValue"
        Me.colLoValue.HeaderText = "Low Value"
        Me.colLoValue.Name = "colLoValue"
        '
        'colHiValue
        '
        Me.colHiValue.DataPropertyName = "HiValue"
        Me.colHiValue.HeaderText = "High Value"
        Me.colHiValue.Name = "colHiValue"
        '
        'tbMain
        '
        Me.tbMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMain.Controls.Add(Me.tpRules)
        Me.tbMain.Controls.Add(Me.tpAccounts)
        Me.tbMain.Location = New System.Drawing.Point(12, 153)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(833, 546)
        Me.tbMain.TabIndex = 6
        '
        'tpRules
        '
        Me.tpRules.Controls.Add(Me.grpMain)
        Me.tpRules.Controls.Add(Me.grpDetails)
        Me.tpRules.Location = New System.Drawing.Point(4, 22)
        Me.tpRules.Name = "tpRules"
        Me.tpRules.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRules.Size = New System.Drawing.Size(825, 520)
        Me.tpRules.TabIndex = 0
        Me.tpRules.Text = "Rules"
        Me.tpRules.UseVisualStyleBackColor = True
        '
        'tpAccounts
        '
        Me.tpAccounts.Controls.Add(Me.cboAccount10)
        Me.tpAccounts.Controls.Add(Me.cboAccount9)
        Me.tpAccounts.Controls.Add(Me.cboAccount8)
        Me.tpAccounts.Controls.Add(Me.cboAccount7)
        Me.tpAccounts.Controls.Add(Me.cboAccount6)
        Me.tpAccounts.Controls.Add(Me.cboAccount5)
        Me.tpAccounts.Controls.Add(Me.cboAccount4)
        Me.tpAccounts.Controls.Add(Me.cboAccount3)
        Me.tpAccounts.Controls.Add(Me.cboAccount2)
        Me.tpAccounts.Controls.Add(Me.cboAccount1)
        Me.tpAccounts.Location = New System.Drawing.Point(4, 22)
        Me.tpAccounts.Name = "tpAccounts"
        Me.tpAccounts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAccounts.Size = New System.Drawing.Size(825, 520)
        Me.tpAccounts.TabIndex = 1
        Me.tpAccounts.Text = "Accounts"
        Me.tpAccounts.UseVisualStyleBackColor = True
        '
        'cboAccount10
        '
        Me.cboAccount10.AcctTitle = "Set Fields"
        Me.cboAccount10.AllowDropList = False
        Me.cboAccount10.AllowLookUp = False
        Me.cboAccount10.AllowPseudo = True
        Me.cboAccount10.AllowQuestionMark = True
        Me.cboAccount10.AllowQuestionMarksHistory = False
        Me.cboAccount10.AssociateLabelAutoSize = False
        Me.cboAccount10.AssociateLabelHighlightOnFocus = True
        Me.cboAccount10.AssociateLabelPadding = 5
        Me.cboAccount10.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount10.AssociateLabelText = "Set Fields"
        Me.cboAccount10.BackColor = System.Drawing.Color.White
        Me.cboAccount10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount10.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount10.ChangeBackColorOnFocus = True
        Me.cboAccount10.ClipText = ""
        Me.cboAccount10.DataName = "Account"
        Me.cboAccount10.Editable = True
        Me.cboAccount10.FldCount = 0
        Me.cboAccount10.FldPresetAllFields = ""
        Me.cboAccount10.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount10.FormattedText = ""
        Me.cboAccount10.FormattingEnabled = True
        Me.cboAccount10.GrowOnGotFocus = False
        Me.cboAccount10.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount10.HasAssociateLabel = False
        Me.cboAccount10.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount10.IsMasterFile = False
        Me.cboAccount10.Location = New System.Drawing.Point(24, 437)
        Me.cboAccount10.Name = "cboAccount10"
        Me.cboAccount10.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount10.PseudoMode = False
        Me.cboAccount10.SelLength = 0
        Me.cboAccount10.SelStart = 0
        Me.cboAccount10.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount10.TabIndex = 100
        '
        'cboAccount9
        '
        Me.cboAccount9.AcctTitle = "Set Fields"
        Me.cboAccount9.AllowDropList = False
        Me.cboAccount9.AllowLookUp = False
        Me.cboAccount9.AllowPseudo = True
        Me.cboAccount9.AllowQuestionMark = True
        Me.cboAccount9.AllowQuestionMarksHistory = False
        Me.cboAccount9.AssociateLabelAutoSize = False
        Me.cboAccount9.AssociateLabelHighlightOnFocus = True
        Me.cboAccount9.AssociateLabelPadding = 5
        Me.cboAccount9.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount9.AssociateLabelText = "Set Fields"
        Me.cboAccount9.BackColor = System.Drawing.Color.White
        Me.cboAccount9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount9.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount9.ChangeBackColorOnFocus = True
        Me.cboAccount9.ClipText = ""
        Me.cboAccount9.DataName = "Account"
        Me.cboAccount9.Editable = True
        Me.cboAccount9.FldCount = 0
        Me.cboAccount9.FldPresetAllFields = ""
        Me.cboAccount9.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount9.FormattedText = ""
        Me.cboAccount9.FormattingEnabled = True
        Me.cboAccount9.GrowOnGotFocus = False
        Me.cboAccount9.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount9.HasAssociateLabel = False
        Me.cboAccount9.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount9.IsMasterFile = False
        Me.cboAccount9.Location = New System.Drawing.Point(24, 394)
        Me.cboAccount9.Name = "cboAccount9"
        Me.cboAccount9.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount9.PseudoMode = False
        Me.cboAccount9.SelLength = 0
        Me.cboAccount9.SelStart = 0
        Me.cboAccount9.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount9.TabIndex = 99
        '
        'cboAccount8
        '
        Me.cboAccount8.AcctTitle = "Set Fields"
        Me.cboAccount8.AllowDropList = False
        Me.cboAccount8.AllowLookUp = False
        Me.cboAccount8.AllowPseudo = True
        Me.cboAccount8.AllowQuestionMark = True
        Me.cboAccount8.AllowQuestionMarksHistory = False
        Me.cboAccount8.AssociateLabelAutoSize = False
        Me.cboAccount8.AssociateLabelHighlightOnFocus = True
        Me.cboAccount8.AssociateLabelPadding = 5
        Me.cboAccount8.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount8.AssociateLabelText = "Set Fields"
        Me.cboAccount8.BackColor = System.Drawing.Color.White
        Me.cboAccount8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount8.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount8.ChangeBackColorOnFocus = True
        Me.cboAccount8.ClipText = ""
        Me.cboAccount8.DataName = "Account"
        Me.cboAccount8.Editable = True
        Me.cboAccount8.FldCount = 0
        Me.cboAccount8.FldPresetAllFields = ""
        Me.cboAccount8.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount8.FormattedText = ""
        Me.cboAccount8.FormattingEnabled = True
        Me.cboAccount8.GrowOnGotFocus = False
        Me.cboAccount8.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount8.HasAssociateLabel = False
        Me.cboAccount8.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount8.IsMasterFile = False
        Me.cboAccount8.Location = New System.Drawing.Point(24, 351)
        Me.cboAccount8.Name = "cboAccount8"
        Me.cboAccount8.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount8.PseudoMode = False
        Me.cboAccount8.SelLength = 0
        Me.cboAccount8.SelStart = 0
        Me.cboAccount8.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount8.TabIndex = 98
        '
        'cboAccount7
        '
        Me.cboAccount7.AcctTitle = "Set Fields"
        Me.cboAccount7.AllowDropList = False
        Me.cboAccount7.AllowLookUp = False
        Me.cboAccount7.AllowPseudo = True
        Me.cboAccount7.AllowQuestionMark = True
        Me.cboAccount7.AllowQuestionMarksHistory = False
        Me.cboAccount7.AssociateLabelAutoSize = False
        Me.cboAccount7.AssociateLabelHighlightOnFocus = True
        Me.cboAccount7.AssociateLabelPadding = 5
        Me.cboAccount7.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount7.AssociateLabelText = "Set Fields"
        Me.cboAccount7.BackColor = System.Drawing.Color.White
        Me.cboAccount7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount7.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount7.ChangeBackColorOnFocus = True
        Me.cboAccount7.ClipText = ""
        Me.cboAccount7.DataName = "Account"
        Me.cboAccount7.Editable = True
        Me.cboAccount7.FldCount = 0
        Me.cboAccount7.FldPresetAllFields = ""
        Me.cboAccount7.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount7.FormattedText = ""
        Me.cboAccount7.FormattingEnabled = True
        Me.cboAccount7.GrowOnGotFocus = False
        Me.cboAccount7.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount7.HasAssociateLabel = False
        Me.cboAccount7.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount7.IsMasterFile = False
        Me.cboAccount7.Location = New System.Drawing.Point(24, 308)
        Me.cboAccount7.Name = "cboAccount7"
        Me.cboAccount7.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount7.PseudoMode = False
        Me.cboAccount7.SelLength = 0
        Me.cboAccount7.SelStart = 0
        Me.cboAccount7.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount7.TabIndex = 97
        '
        'cboAccount6
        '
        Me.cboAccount6.AcctTitle = "Set Fields"
        Me.cboAccount6.AllowDropList = False
        Me.cboAccount6.AllowLookUp = False
        Me.cboAccount6.AllowPseudo = True
        Me.cboAccount6.AllowQuestionMark = True
        Me.cboAccount6.AllowQuestionMarksHistory = False
        Me.cboAccount6.AssociateLabelAutoSize = False
        Me.cboAccount6.AssociateLabelHighlightOnFocus = True
        Me.cboAccount6.AssociateLabelPadding = 5
        Me.cboAccount6.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount6.AssociateLabelText = "Set Fields"
        Me.cboAccount6.BackColor = System.Drawing.Color.White
        Me.cboAccount6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount6.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount6.ChangeBackColorOnFocus = True
        Me.cboAccount6.ClipText = ""
        Me.cboAccount6.DataName = "Account"
        Me.cboAccount6.Editable = True
        Me.cboAccount6.FldCount = 0
        Me.cboAccount6.FldPresetAllFields = ""
        Me.cboAccount6.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount6.FormattedText = ""
        Me.cboAccount6.FormattingEnabled = True
        Me.cboAccount6.GrowOnGotFocus = False
        Me.cboAccount6.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount6.HasAssociateLabel = False
        Me.cboAccount6.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount6.IsMasterFile = False
        Me.cboAccount6.Location = New System.Drawing.Point(24, 265)
        Me.cboAccount6.Name = "cboAccount6"
        Me.cboAccount6.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount6.PseudoMode = False
        Me.cboAccount6.SelLength = 0
        Me.cboAccount6.SelStart = 0
        Me.cboAccount6.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount6.TabIndex = 96
        '
        'cboAccount5
        '
        Me.cboAccount5.AcctTitle = "Set Fields"
        Me.cboAccount5.AllowDropList = False
        Me.cboAccount5.AllowLookUp = False
        Me.cboAccount5.AllowPseudo = True
        Me.cboAccount5.AllowQuestionMark = True
        Me.cboAccount5.AllowQuestionMarksHistory = False
        Me.cboAccount5.AssociateLabelAutoSize = False
        Me.cboAccount5.AssociateLabelHighlightOnFocus = True
        Me.cboAccount5.AssociateLabelPadding = 5
        Me.cboAccount5.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount5.AssociateLabelText = "Set Fields"
        Me.cboAccount5.BackColor = System.Drawing.Color.White
        Me.cboAccount5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount5.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount5.ChangeBackColorOnFocus = True
        Me.cboAccount5.ClipText = ""
        Me.cboAccount5.DataName = "Account"
        Me.cboAccount5.Editable = True
        Me.cboAccount5.FldCount = 0
        Me.cboAccount5.FldPresetAllFields = ""
        Me.cboAccount5.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount5.FormattedText = ""
        Me.cboAccount5.FormattingEnabled = True
        Me.cboAccount5.GrowOnGotFocus = False
        Me.cboAccount5.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount5.HasAssociateLabel = False
        Me.cboAccount5.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount5.IsMasterFile = False
        Me.cboAccount5.Location = New System.Drawing.Point(24, 222)
        Me.cboAccount5.Name = "cboAccount5"
        Me.cboAccount5.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount5.PseudoMode = False
        Me.cboAccount5.SelLength = 0
        Me.cboAccount5.SelStart = 0
        Me.cboAccount5.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount5.TabIndex = 95
        '
        'cboAccount4
        '
        Me.cboAccount4.AcctTitle = "Set Fields"
        Me.cboAccount4.AllowDropList = False
        Me.cboAccount4.AllowLookUp = False
        Me.cboAccount4.AllowPseudo = True
        Me.cboAccount4.AllowQuestionMark = True
        Me.cboAccount4.AllowQuestionMarksHistory = False
        Me.cboAccount4.AssociateLabelAutoSize = False
        Me.cboAccount4.AssociateLabelHighlightOnFocus = True
        Me.cboAccount4.AssociateLabelPadding = 5
        Me.cboAccount4.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount4.AssociateLabelText = "Set Fields"
        Me.cboAccount4.BackColor = System.Drawing.Color.White
        Me.cboAccount4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount4.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount4.ChangeBackColorOnFocus = True
        Me.cboAccount4.ClipText = ""
        Me.cboAccount4.DataName = "Account"
        Me.cboAccount4.Editable = True
        Me.cboAccount4.FldCount = 0
        Me.cboAccount4.FldPresetAllFields = ""
        Me.cboAccount4.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount4.FormattedText = ""
        Me.cboAccount4.FormattingEnabled = True
        Me.cboAccount4.GrowOnGotFocus = False
        Me.cboAccount4.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount4.HasAssociateLabel = False
        Me.cboAccount4.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount4.IsMasterFile = False
        Me.cboAccount4.Location = New System.Drawing.Point(24, 179)
        Me.cboAccount4.Name = "cboAccount4"
        Me.cboAccount4.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount4.PseudoMode = False
        Me.cboAccount4.SelLength = 0
        Me.cboAccount4.SelStart = 0
        Me.cboAccount4.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount4.TabIndex = 94
        '
        'cboAccount3
        '
        Me.cboAccount3.AcctTitle = "Set Fields"
        Me.cboAccount3.AllowDropList = False
        Me.cboAccount3.AllowLookUp = False
        Me.cboAccount3.AllowPseudo = True
        Me.cboAccount3.AllowQuestionMark = True
        Me.cboAccount3.AllowQuestionMarksHistory = False
        Me.cboAccount3.AssociateLabelAutoSize = False
        Me.cboAccount3.AssociateLabelHighlightOnFocus = True
        Me.cboAccount3.AssociateLabelPadding = 5
        Me.cboAccount3.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount3.AssociateLabelText = "Set Fields"
        Me.cboAccount3.BackColor = System.Drawing.Color.White
        Me.cboAccount3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount3.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount3.ChangeBackColorOnFocus = True
        Me.cboAccount3.ClipText = ""
        Me.cboAccount3.DataName = "Account"
        Me.cboAccount3.Editable = True
        Me.cboAccount3.FldCount = 0
        Me.cboAccount3.FldPresetAllFields = ""
        Me.cboAccount3.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount3.FormattedText = ""
        Me.cboAccount3.FormattingEnabled = True
        Me.cboAccount3.GrowOnGotFocus = False
        Me.cboAccount3.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount3.HasAssociateLabel = False
        Me.cboAccount3.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount3.IsMasterFile = False
        Me.cboAccount3.Location = New System.Drawing.Point(24, 136)
        Me.cboAccount3.Name = "cboAccount3"
        Me.cboAccount3.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount3.PseudoMode = False
        Me.cboAccount3.SelLength = 0
        Me.cboAccount3.SelStart = 0
        Me.cboAccount3.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount3.TabIndex = 93
        '
        'cboAccount2
        '
        Me.cboAccount2.AcctTitle = "Set Fields"
        Me.cboAccount2.AllowDropList = False
        Me.cboAccount2.AllowLookUp = False
        Me.cboAccount2.AllowPseudo = True
        Me.cboAccount2.AllowQuestionMark = True
        Me.cboAccount2.AllowQuestionMarksHistory = False
        Me.cboAccount2.AssociateLabelAutoSize = False
        Me.cboAccount2.AssociateLabelHighlightOnFocus = True
        Me.cboAccount2.AssociateLabelPadding = 5
        Me.cboAccount2.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount2.AssociateLabelText = "Set Fields"
        Me.cboAccount2.BackColor = System.Drawing.Color.White
        Me.cboAccount2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount2.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount2.ChangeBackColorOnFocus = True
        Me.cboAccount2.ClipText = ""
        Me.cboAccount2.DataName = "Account"
        Me.cboAccount2.Editable = True
        Me.cboAccount2.FldCount = 0
        Me.cboAccount2.FldPresetAllFields = ""
        Me.cboAccount2.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount2.FormattedText = ""
        Me.cboAccount2.FormattingEnabled = True
        Me.cboAccount2.GrowOnGotFocus = False
        Me.cboAccount2.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount2.HasAssociateLabel = False
        Me.cboAccount2.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount2.IsMasterFile = False
        Me.cboAccount2.Location = New System.Drawing.Point(24, 93)
        Me.cboAccount2.Name = "cboAccount2"
        Me.cboAccount2.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount2.PseudoMode = False
        Me.cboAccount2.SelLength = 0
        Me.cboAccount2.SelStart = 0
        Me.cboAccount2.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount2.TabIndex = 92
        '
        'cboAccount1
        '
        Me.cboAccount1.AcctTitle = "Set Fields"
        Me.cboAccount1.AllowDropList = False
        Me.cboAccount1.AllowLookUp = False
        Me.cboAccount1.AllowPseudo = True
        Me.cboAccount1.AllowQuestionMark = True
        Me.cboAccount1.AllowQuestionMarksHistory = False
        Me.cboAccount1.AssociateLabelAutoSize = False
        Me.cboAccount1.AssociateLabelHighlightOnFocus = True
        Me.cboAccount1.AssociateLabelPadding = 5
        Me.cboAccount1.AssociateLabelPosition = CType(2, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboAccount1.AssociateLabelText = "Set Fields"
        Me.cboAccount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAccount1.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboAccount1.ChangeBackColorOnFocus = True
        Me.cboAccount1.ClipText = ""
        Me.cboAccount1.DataName = "Account"
        Me.cboAccount1.Editable = True
        Me.cboAccount1.FldCount = 0
        Me.cboAccount1.FldPresetAllFields = ""
        Me.cboAccount1.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.cboAccount1.FormattedText = ""
        Me.cboAccount1.FormattingEnabled = True
        Me.cboAccount1.GrowOnGotFocus = False
        Me.cboAccount1.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboAccount1.HasAssociateLabel = True
        Me.cboAccount1.HeaderToolTip = "([Shift]+F1 for Help)"
        Me.cboAccount1.IsMasterFile = False
        Me.cboAccount1.Location = New System.Drawing.Point(24, 50)
        Me.cboAccount1.Name = "cboAccount1"
        Me.cboAccount1.PromptChar = Global.Microsoft.VisualBasic.ChrW(95)
        Me.cboAccount1.PseudoMode = False
        Me.cboAccount1.SelLength = 0
        Me.cboAccount1.SelStart = 0
        Me.cboAccount1.Size = New System.Drawing.Size(354, 22)
        Me.cboAccount1.TabIndex = 91
        '
        'grpFilterVariables
        '
        Me.grpFilterVariables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFilterVariables.Controls.Add(Me.cmbFunctionTypeFilter)
        Me.grpFilterVariables.Location = New System.Drawing.Point(12, 88)
        Me.grpFilterVariables.Name = "grpFilterVariables"
        Me.grpFilterVariables.Size = New System.Drawing.Size(829, 59)
        Me.grpFilterVariables.TabIndex = 7
        Me.grpFilterVariables.TabStop = False
        Me.grpFilterVariables.Text = "Function Type Filter"
        '
        'cmbFunctionTypeFilter
        '
        Me.cmbFunctionTypeFilter.AssociateLabel = Nothing
        Me.cmbFunctionTypeFilter.AssociateLabelAutoSize = False
        Me.cmbFunctionTypeFilter.AssociateLabelHighlightOnFocus = False
        Me.cmbFunctionTypeFilter.AssociateLabelPadding = 0
        Me.cmbFunctionTypeFilter.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cmbFunctionTypeFilter.AssociateLabelText = Nothing
        Me.cmbFunctionTypeFilter.BackColor = System.Drawing.Color.White
        Me.cmbFunctionTypeFilter.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbFunctionTypeFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFunctionTypeFilter.Editable = True
        Me.cmbFunctionTypeFilter.FormattingEnabled = True
        Me.cmbFunctionTypeFilter.GrowOnGotFocus = False
        Me.cmbFunctionTypeFilter.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cmbFunctionTypeFilter.HasAssociateLabel = False
        Me.cmbFunctionTypeFilter.IsMasterFile = False
        Me.cmbFunctionTypeFilter.Location = New System.Drawing.Point(20, 19)
        Me.cmbFunctionTypeFilter.Name = "cmbFunctionTypeFilter"
        Me.cmbFunctionTypeFilter.Size = New System.Drawing.Size(382, 21)
        Me.cmbFunctionTypeFilter.TabIndex = 20
        '
        'frmRulesData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(856, 733)
        Me.Controls.Add(Me.grpFilterVariables)
        Me.Controls.Add(Me.tbMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmRulesData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rules"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.tsGrid.ResumeLayout(False)
        Me.tsGrid.PerformLayout()
        CType(Me.qgRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbMain.ResumeLayout(False)
        Me.tpRules.ResumeLayout(False)
        Me.tpAccounts.ResumeLayout(False)
        Me.grpFilterVariables.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
