<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunctionData
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFunctionData))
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
        Me.cmbType = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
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
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.mnuMain.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(724, 24)
        Me.mnuMain.TabIndex = 2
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
        Me.ToolStrip1.Size = New System.Drawing.Size(724, 31)
        Me.ToolStrip1.TabIndex = 3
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
        Me.grpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMain.AutoSize = True
        Me.grpMain.Controls.Add(Me.cmbType)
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
        Me.grpMain.Controls.Add(Me.label2)
        Me.grpMain.Controls.Add(Me.label1)
        Me.grpMain.Location = New System.Drawing.Point(12, 82)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(699, 294)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        '
        'cmbType
        '
        Me.cmbType.AssociateLabel = Nothing
        Me.cmbType.AssociateLabelAutoSize = False
        Me.cmbType.AssociateLabelHighlightOnFocus = False
        Me.cmbType.AssociateLabelPadding = 0
        Me.cmbType.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.cmbType.AssociateLabelText = Nothing
        Me.cmbType.BackColor = System.Drawing.Color.White
        Me.cmbType.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Editable = True
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.GrowOnGotFocus = False
        Me.cmbType.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cmbType.HasAssociateLabel = False
        Me.cmbType.IsMasterFile = False
        Me.cmbType.Location = New System.Drawing.Point(83, 118)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(299, 21)
        Me.cmbType.TabIndex = 2
        '
        'lblPeers
        '
        Me.lblPeers.AutoSize = True
        Me.lblPeers.BorderColor = System.Drawing.Color.Blue
        Me.lblPeers.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPeers.BorderWidth = 1.3!
        Me.lblPeers.Location = New System.Drawing.Point(15, 40)
        Me.lblPeers.Name = "lblPeers"
        Me.lblPeers.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPeers.Size = New System.Drawing.Size(62, 13)
        Me.lblPeers.TabIndex = 110
        Me.lblPeers.Text = "Functions : "
        Me.lblPeers.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.cboPeers.BackColor = System.Drawing.Color.LemonChiffon
        Me.cboPeers.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboPeers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeers.Editable = True
        Me.cboPeers.FormattingEnabled = True
        Me.cboPeers.GrowOnGotFocus = False
        Me.cboPeers.GrowToFit = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs.None
        Me.cboPeers.HasAssociateLabel = False
        Me.cboPeers.IsMasterFile = False
        Me.cboPeers.Location = New System.Drawing.Point(83, 36)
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
        Me.txtNameAbbr.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtNameAbbr.AssociateLabelText = Nothing
        Me.txtNameAbbr.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNameAbbr.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNameAbbr.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtNameAbbr.ChangeBackColorOnFocus = True
        Me.txtNameAbbr.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtNameAbbr.Editable = True
        Me.txtNameAbbr.EnforceLowerCase = False
        Me.txtNameAbbr.EnforceNormalCase = False
        Me.txtNameAbbr.EnforceUpperCase = False
        Me.txtNameAbbr.HasAssociateLabel = False
        Me.txtNameAbbr.Location = New System.Drawing.Point(83, 197)
        Me.txtNameAbbr.MaxLength = 8
        Me.txtNameAbbr.MoneyPrecision = CType(2, Short)
        Me.txtNameAbbr.Name = "txtNameAbbr"
        Me.txtNameAbbr.Size = New System.Drawing.Size(106, 20)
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
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtName.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtName.ChangeBackColorOnFocus = True
        Me.txtName.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtName.Editable = True
        Me.txtName.EnforceLowerCase = False
        Me.txtName.EnforceNormalCase = False
        Me.txtName.EnforceUpperCase = False
        Me.txtName.HasAssociateLabel = False
        Me.txtName.Location = New System.Drawing.Point(83, 157)
        Me.txtName.MaxLength = 30
        Me.txtName.MoneyPrecision = CType(2, Short)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(341, 20)
        Me.txtName.StripTabsAndNewlinesFromClipboardText = False
        Me.txtName.StripTabsFromClipboardText = True
        Me.txtName.TabIndex = 3
        '
        'txtId
        '
        Me.txtId.AllowNegativeNumbers = False
        Me.txtId.AssociateLabel = Nothing
        Me.txtId.AssociateLabelAutoSize = False
        Me.txtId.AssociateLabelHighlightOnFocus = False
        Me.txtId.AssociateLabelPadding = 0
        Me.txtId.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtId.AssociateLabelText = Nothing
        Me.txtId.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtId.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtId.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtId.ChangeBackColorOnFocus = True
        Me.txtId.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtId.Editable = True
        Me.txtId.EnforceLowerCase = False
        Me.txtId.EnforceNormalCase = False
        Me.txtId.EnforceUpperCase = False
        Me.txtId.HasAssociateLabel = False
        Me.txtId.Location = New System.Drawing.Point(83, 77)
        Me.txtId.MaxLength = 12
        Me.txtId.MoneyPrecision = CType(2, Short)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(143, 20)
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
        Me.txtFlag10.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag10.AssociateLabelText = Nothing
        Me.txtFlag10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag10.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag10.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag10.ChangeBackColorOnFocus = True
        Me.txtFlag10.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag10.Editable = True
        Me.txtFlag10.EnforceLowerCase = False
        Me.txtFlag10.EnforceNormalCase = False
        Me.txtFlag10.EnforceUpperCase = False
        Me.txtFlag10.HasAssociateLabel = False
        Me.txtFlag10.Location = New System.Drawing.Point(641, 237)
        Me.txtFlag10.MaxLength = 1
        Me.txtFlag10.MoneyPrecision = CType(2, Short)
        Me.txtFlag10.Name = "txtFlag10"
        Me.txtFlag10.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag10.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag10.StripTabsFromClipboardText = True
        Me.txtFlag10.TabIndex = 14
        Me.txtFlag10.Visible = False
        '
        'txtFlag9
        '
        Me.txtFlag9.AllowNegativeNumbers = False
        Me.txtFlag9.AssociateLabel = Nothing
        Me.txtFlag9.AssociateLabelAutoSize = False
        Me.txtFlag9.AssociateLabelHighlightOnFocus = False
        Me.txtFlag9.AssociateLabelPadding = 0
        Me.txtFlag9.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag9.AssociateLabelText = Nothing
        Me.txtFlag9.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag9.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag9.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag9.ChangeBackColorOnFocus = True
        Me.txtFlag9.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag9.Editable = True
        Me.txtFlag9.EnforceLowerCase = False
        Me.txtFlag9.EnforceNormalCase = False
        Me.txtFlag9.EnforceUpperCase = False
        Me.txtFlag9.HasAssociateLabel = False
        Me.txtFlag9.Location = New System.Drawing.Point(579, 237)
        Me.txtFlag9.MaxLength = 1
        Me.txtFlag9.MoneyPrecision = CType(2, Short)
        Me.txtFlag9.Name = "txtFlag9"
        Me.txtFlag9.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag9.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag9.StripTabsFromClipboardText = True
        Me.txtFlag9.TabIndex = 13
        Me.txtFlag9.Visible = False
        '
        'txtFlag8
        '
        Me.txtFlag8.AllowNegativeNumbers = False
        Me.txtFlag8.AssociateLabel = Nothing
        Me.txtFlag8.AssociateLabelAutoSize = False
        Me.txtFlag8.AssociateLabelHighlightOnFocus = False
        Me.txtFlag8.AssociateLabelPadding = 0
        Me.txtFlag8.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag8.AssociateLabelText = Nothing
        Me.txtFlag8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag8.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag8.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag8.ChangeBackColorOnFocus = True
        Me.txtFlag8.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag8.Editable = True
        Me.txtFlag8.EnforceLowerCase = False
        Me.txtFlag8.EnforceNormalCase = False
        Me.txtFlag8.EnforceUpperCase = False
        Me.txtFlag8.HasAssociateLabel = False
        Me.txtFlag8.Location = New System.Drawing.Point(517, 237)
        Me.txtFlag8.MaxLength = 1
        Me.txtFlag8.MoneyPrecision = CType(2, Short)
        Me.txtFlag8.Name = "txtFlag8"
        Me.txtFlag8.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag8.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag8.StripTabsFromClipboardText = True
        Me.txtFlag8.TabIndex = 12
        Me.txtFlag8.Visible = False
        '
        'txtFlag7
        '
        Me.txtFlag7.AllowNegativeNumbers = False
        Me.txtFlag7.AssociateLabel = Nothing
        Me.txtFlag7.AssociateLabelAutoSize = False
        Me.txtFlag7.AssociateLabelHighlightOnFocus = False
        Me.txtFlag7.AssociateLabelPadding = 0
        Me.txtFlag7.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag7.AssociateLabelText = Nothing
        Me.txtFlag7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag7.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag7.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag7.ChangeBackColorOnFocus = True
        Me.txtFlag7.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag7.Editable = True
        Me.txtFlag7.EnforceLowerCase = False
        Me.txtFlag7.EnforceNormalCase = False
        Me.txtFlag7.EnforceUpperCase = False
        Me.txtFlag7.HasAssociateLabel = False
        Me.txtFlag7.Location = New System.Drawing.Point(455, 237)
        Me.txtFlag7.MaxLength = 1
        Me.txtFlag7.MoneyPrecision = CType(2, Short)
        Me.txtFlag7.Name = "txtFlag7"
        Me.txtFlag7.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag7.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag7.StripTabsFromClipboardText = True
        Me.txtFlag7.TabIndex = 11
        Me.txtFlag7.Visible = False
        '
        'txtFlag6
        '
        Me.txtFlag6.AllowNegativeNumbers = False
        Me.txtFlag6.AssociateLabel = Nothing
        Me.txtFlag6.AssociateLabelAutoSize = False
        Me.txtFlag6.AssociateLabelHighlightOnFocus = False
        Me.txtFlag6.AssociateLabelPadding = 0
        Me.txtFlag6.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag6.AssociateLabelText = Nothing
        Me.txtFlag6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag6.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag6.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag6.ChangeBackColorOnFocus = True
        Me.txtFlag6.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag6.Editable = True
        Me.txtFlag6.EnforceLowerCase = False
        Me.txtFlag6.EnforceNormalCase = False
        Me.txtFlag6.EnforceUpperCase = False
        Me.txtFlag6.HasAssociateLabel = False
        Me.txtFlag6.Location = New System.Drawing.Point(393, 237)
        Me.txtFlag6.MaxLength = 1
        Me.txtFlag6.MoneyPrecision = CType(2, Short)
        Me.txtFlag6.Name = "txtFlag6"
        Me.txtFlag6.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag6.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag6.StripTabsFromClipboardText = True
        Me.txtFlag6.TabIndex = 10
        Me.txtFlag6.Visible = False
        '
        'txtFlag5
        '
        Me.txtFlag5.AllowNegativeNumbers = False
        Me.txtFlag5.AssociateLabel = Nothing
        Me.txtFlag5.AssociateLabelAutoSize = False
        Me.txtFlag5.AssociateLabelHighlightOnFocus = False
        Me.txtFlag5.AssociateLabelPadding = 0
        Me.txtFlag5.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag5.AssociateLabelText = Nothing
        Me.txtFlag5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag5.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag5.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag5.ChangeBackColorOnFocus = True
        Me.txtFlag5.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag5.Editable = True
        Me.txtFlag5.EnforceLowerCase = False
        Me.txtFlag5.EnforceNormalCase = False
        Me.txtFlag5.EnforceUpperCase = False
        Me.txtFlag5.HasAssociateLabel = False
        Me.txtFlag5.Location = New System.Drawing.Point(331, 237)
        Me.txtFlag5.MaxLength = 1
        Me.txtFlag5.MoneyPrecision = CType(2, Short)
        Me.txtFlag5.Name = "txtFlag5"
        Me.txtFlag5.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag5.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag5.StripTabsFromClipboardText = True
        Me.txtFlag5.TabIndex = 9
        Me.txtFlag5.Visible = False
        '
        'txtFlag4
        '
        Me.txtFlag4.AllowNegativeNumbers = False
        Me.txtFlag4.AssociateLabel = Nothing
        Me.txtFlag4.AssociateLabelAutoSize = False
        Me.txtFlag4.AssociateLabelHighlightOnFocus = False
        Me.txtFlag4.AssociateLabelPadding = 0
        Me.txtFlag4.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag4.AssociateLabelText = Nothing
        Me.txtFlag4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag4.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag4.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag4.ChangeBackColorOnFocus = True
        Me.txtFlag4.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag4.Editable = True
        Me.txtFlag4.EnforceLowerCase = False
        Me.txtFlag4.EnforceNormalCase = False
        Me.txtFlag4.EnforceUpperCase = False
        Me.txtFlag4.HasAssociateLabel = False
        Me.txtFlag4.Location = New System.Drawing.Point(269, 237)
        Me.txtFlag4.MaxLength = 1
        Me.txtFlag4.MoneyPrecision = CType(2, Short)
        Me.txtFlag4.Name = "txtFlag4"
        Me.txtFlag4.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag4.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag4.StripTabsFromClipboardText = True
        Me.txtFlag4.TabIndex = 8
        Me.txtFlag4.Visible = False
        '
        'txtFlag3
        '
        Me.txtFlag3.AllowNegativeNumbers = False
        Me.txtFlag3.AssociateLabel = Nothing
        Me.txtFlag3.AssociateLabelAutoSize = False
        Me.txtFlag3.AssociateLabelHighlightOnFocus = False
        Me.txtFlag3.AssociateLabelPadding = 0
        Me.txtFlag3.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag3.AssociateLabelText = Nothing
        Me.txtFlag3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag3.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag3.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag3.ChangeBackColorOnFocus = True
        Me.txtFlag3.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag3.Editable = True
        Me.txtFlag3.EnforceLowerCase = False
        Me.txtFlag3.EnforceNormalCase = False
        Me.txtFlag3.EnforceUpperCase = False
        Me.txtFlag3.HasAssociateLabel = False
        Me.txtFlag3.Location = New System.Drawing.Point(207, 237)
        Me.txtFlag3.MaxLength = 1
        Me.txtFlag3.MoneyPrecision = CType(2, Short)
        Me.txtFlag3.Name = "txtFlag3"
        Me.txtFlag3.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag3.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag3.StripTabsFromClipboardText = True
        Me.txtFlag3.TabIndex = 7
        Me.txtFlag3.Visible = False
        '
        'txtFlag2
        '
        Me.txtFlag2.AllowNegativeNumbers = False
        Me.txtFlag2.AssociateLabel = Nothing
        Me.txtFlag2.AssociateLabelAutoSize = False
        Me.txtFlag2.AssociateLabelHighlightOnFocus = False
        Me.txtFlag2.AssociateLabelPadding = 0
        Me.txtFlag2.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag2.AssociateLabelText = Nothing
        Me.txtFlag2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag2.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag2.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag2.ChangeBackColorOnFocus = True
        Me.txtFlag2.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag2.Editable = True
        Me.txtFlag2.EnforceLowerCase = False
        Me.txtFlag2.EnforceNormalCase = False
        Me.txtFlag2.EnforceUpperCase = False
        Me.txtFlag2.HasAssociateLabel = False
        Me.txtFlag2.Location = New System.Drawing.Point(145, 237)
        Me.txtFlag2.MaxLength = 1
        Me.txtFlag2.MoneyPrecision = CType(2, Short)
        Me.txtFlag2.Name = "txtFlag2"
        Me.txtFlag2.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag2.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag2.StripTabsFromClipboardText = True
        Me.txtFlag2.TabIndex = 6
        Me.txtFlag2.Visible = False
        '
        'txtFlag1
        '
        Me.txtFlag1.AllowNegativeNumbers = False
        Me.txtFlag1.AssociateLabel = Nothing
        Me.txtFlag1.AssociateLabelAutoSize = False
        Me.txtFlag1.AssociateLabelHighlightOnFocus = False
        Me.txtFlag1.AssociateLabelPadding = 0
        Me.txtFlag1.AssociateLabelPosition = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition.Left
        Me.txtFlag1.AssociateLabelText = Nothing
        Me.txtFlag1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag1.BackColorOnFocus = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtFlag1.BackColorOnUnEditable = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.txtFlag1.ChangeBackColorOnFocus = True
        Me.txtFlag1.ContentSpec = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORTextSpec.None
        Me.txtFlag1.Editable = True
        Me.txtFlag1.EnforceLowerCase = False
        Me.txtFlag1.EnforceNormalCase = False
        Me.txtFlag1.EnforceUpperCase = False
        Me.txtFlag1.HasAssociateLabel = False
        Me.txtFlag1.Location = New System.Drawing.Point(83, 237)
        Me.txtFlag1.MaxLength = 1
        Me.txtFlag1.MoneyPrecision = CType(2, Short)
        Me.txtFlag1.Name = "txtFlag1"
        Me.txtFlag1.Size = New System.Drawing.Size(42, 20)
        Me.txtFlag1.StripTabsAndNewlinesFromClipboardText = False
        Me.txtFlag1.StripTabsFromClipboardText = True
        Me.txtFlag1.TabIndex = 5
        Me.txtFlag1.Visible = False
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(42, 241)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(35, 13)
        Me.label5.TabIndex = 27
        Me.label5.Text = "Flags:"
        Me.label5.Visible = False
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(33, 201)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(44, 13)
        Me.label4.TabIndex = 25
        Me.label4.Text = "Abbrev:"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(39, 161)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(38, 13)
        Me.label3.TabIndex = 23
        Me.label3.Text = "Name:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(43, 121)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(34, 13)
        Me.label2.TabIndex = 21
        Me.label2.Text = "Type:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(58, 81)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(19, 13)
        Me.label1.TabIndex = 19
        Me.label1.Text = "Id:"
        '
        'frmHrwfFunctionData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 413)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmHrwfFunctionData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Functions"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaveClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorClearMenu As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNavigation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparatorClearBar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintForm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Private WithEvents txtFlag10 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag9 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag8 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag7 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag6 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag5 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag4 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag3 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag2 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents txtFlag1 As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents txtId As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtName As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents txtNameAbbr As TELTANORSystem.GUI.Controls.TELTANORTextBox
    Friend WithEvents lblPeers As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboPeers As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cmbType As TELTANORSystem.GUI.Controls.TELTANORComboBox
End Class
