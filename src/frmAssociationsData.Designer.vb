Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssociationsData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssociationsData))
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
        Me.grpMain = New System.Windows.Forms.GroupBox()
        Me.lblDeleteAuthority = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbDeleteAuthority = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblChangeAuthority = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbChangeAuthority = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblDisplayChangeLog = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbDisplayChangeLog = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblSuperUser = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cmbSuperUser = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboId = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboTypes = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.cboFunctions = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.lblPeers = New TELTANORSystem.GUI.Controls.TELTANORLabel()
        Me.cboPeers = New TELTANORSystem.GUI.Controls.TELTANORComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.grpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbSaveClose, Me.tsbClose, Me.ToolStripSeparator1, Me.tsbClear, Me.ToolStripSeparatorClearBar, Me.tsbFirst, Me.tsbPrevious, Me.tsbNext, Me.tsbLast, Me.ToolStripSeparator2, Me.tsbPrintForm, Me.ToolStripSeparator6})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(908, 31)
        Me.ToolStrip1.TabIndex = 5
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
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmNavigation})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(908, 24)
        Me.mnuMain.TabIndex = 4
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
        'grpMain
        '
        Me.grpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMain.AutoSize = True
        Me.grpMain.Controls.Add(Me.lblDeleteAuthority)
        Me.grpMain.Controls.Add(Me.cmbDeleteAuthority)
        Me.grpMain.Controls.Add(Me.lblChangeAuthority)
        Me.grpMain.Controls.Add(Me.cmbChangeAuthority)
        Me.grpMain.Controls.Add(Me.lblDisplayChangeLog)
        Me.grpMain.Controls.Add(Me.cmbDisplayChangeLog)
        Me.grpMain.Controls.Add(Me.lblSuperUser)
        Me.grpMain.Controls.Add(Me.cmbSuperUser)
        Me.grpMain.Controls.Add(Me.cboId)
        Me.grpMain.Controls.Add(Me.Label3)
        Me.grpMain.Controls.Add(Me.cboTypes)
        Me.grpMain.Controls.Add(Me.cboFunctions)
        Me.grpMain.Controls.Add(Me.lblPeers)
        Me.grpMain.Controls.Add(Me.cboPeers)
        Me.grpMain.Controls.Add(Me.label2)
        Me.grpMain.Controls.Add(Me.label1)
        Me.grpMain.Location = New System.Drawing.Point(23, 87)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(863, 264)
        Me.grpMain.TabIndex = 0
        Me.grpMain.TabStop = False
        '
        'lblDeleteAuthority
        '
        Me.lblDeleteAuthority.AutoSize = True
        Me.lblDeleteAuthority.BorderColor = System.Drawing.Color.Blue
        Me.lblDeleteAuthority.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDeleteAuthority.BorderWidth = 1.3!
        Me.lblDeleteAuthority.Location = New System.Drawing.Point(630, 203)
        Me.lblDeleteAuthority.Name = "lblDeleteAuthority"
        Me.lblDeleteAuthority.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDeleteAuthority.Size = New System.Drawing.Size(82, 13)
        Me.lblDeleteAuthority.TabIndex = 121
        Me.lblDeleteAuthority.Text = "Delete Authority"
        Me.lblDeleteAuthority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDeleteAuthority.WillDrawBorder = True
        '
        'cmbDeleteAuthority
        '
        Me.cmbDeleteAuthority.AssociateLabel = Nothing
        Me.cmbDeleteAuthority.AssociateLabelAutoSize = False
        Me.cmbDeleteAuthority.AssociateLabelHighlightOnFocus = False
        Me.cmbDeleteAuthority.AssociateLabelPadding = 0
        Me.cmbDeleteAuthority.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cmbDeleteAuthority.AssociateLabelText = Nothing
        Me.cmbDeleteAuthority.BackColor = System.Drawing.Color.White
        Me.cmbDeleteAuthority.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbDeleteAuthority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDeleteAuthority.Editable = True
        Me.cmbDeleteAuthority.FormattingEnabled = True
        Me.cmbDeleteAuthority.GrowOnGotFocus = False
        Me.cmbDeleteAuthority.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cmbDeleteAuthority.HasAssociateLabel = False
        Me.cmbDeleteAuthority.IsMasterFile = False
        Me.cmbDeleteAuthority.Location = New System.Drawing.Point(633, 224)
        Me.cmbDeleteAuthority.Name = "cmbDeleteAuthority"
        Me.cmbDeleteAuthority.Size = New System.Drawing.Size(143, 21)
        Me.cmbDeleteAuthority.TabIndex = 7
        '
        'lblChangeAuthority
        '
        Me.lblChangeAuthority.AutoSize = True
        Me.lblChangeAuthority.BorderColor = System.Drawing.Color.Blue
        Me.lblChangeAuthority.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblChangeAuthority.BorderWidth = 1.3!
        Me.lblChangeAuthority.Location = New System.Drawing.Point(463, 203)
        Me.lblChangeAuthority.Name = "lblChangeAuthority"
        Me.lblChangeAuthority.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblChangeAuthority.Size = New System.Drawing.Size(88, 13)
        Me.lblChangeAuthority.TabIndex = 119
        Me.lblChangeAuthority.Text = "Change Authority"
        Me.lblChangeAuthority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblChangeAuthority.WillDrawBorder = True
        '
        'cmbChangeAuthority
        '
        Me.cmbChangeAuthority.AssociateLabel = Nothing
        Me.cmbChangeAuthority.AssociateLabelAutoSize = False
        Me.cmbChangeAuthority.AssociateLabelHighlightOnFocus = False
        Me.cmbChangeAuthority.AssociateLabelPadding = 0
        Me.cmbChangeAuthority.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cmbChangeAuthority.AssociateLabelText = Nothing
        Me.cmbChangeAuthority.BackColor = System.Drawing.Color.White
        Me.cmbChangeAuthority.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbChangeAuthority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChangeAuthority.Editable = True
        Me.cmbChangeAuthority.FormattingEnabled = True
        Me.cmbChangeAuthority.GrowOnGotFocus = False
        Me.cmbChangeAuthority.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cmbChangeAuthority.HasAssociateLabel = False
        Me.cmbChangeAuthority.IsMasterFile = False
        Me.cmbChangeAuthority.Location = New System.Drawing.Point(466, 224)
        Me.cmbChangeAuthority.Name = "cmbChangeAuthority"
        Me.cmbChangeAuthority.Size = New System.Drawing.Size(143, 21)
        Me.cmbChangeAuthority.TabIndex = 6
        '
        'lblDisplayChangeLog
        '
        Me.lblDisplayChangeLog.AutoSize = True
        Me.lblDisplayChangeLog.BorderColor = System.Drawing.Color.Blue
        Me.lblDisplayChangeLog.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblDisplayChangeLog.BorderWidth = 1.3!
        Me.lblDisplayChangeLog.Location = New System.Drawing.Point(296, 203)
        Me.lblDisplayChangeLog.Name = "lblDisplayChangeLog"
        Me.lblDisplayChangeLog.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblDisplayChangeLog.Size = New System.Drawing.Size(102, 13)
        Me.lblDisplayChangeLog.TabIndex = 117
        Me.lblDisplayChangeLog.Text = "Display Change Log"
        Me.lblDisplayChangeLog.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDisplayChangeLog.WillDrawBorder = True
        '
        'cmbDisplayChangeLog
        '
        Me.cmbDisplayChangeLog.AssociateLabel = Nothing
        Me.cmbDisplayChangeLog.AssociateLabelAutoSize = False
        Me.cmbDisplayChangeLog.AssociateLabelHighlightOnFocus = False
        Me.cmbDisplayChangeLog.AssociateLabelPadding = 0
        Me.cmbDisplayChangeLog.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cmbDisplayChangeLog.AssociateLabelText = Nothing
        Me.cmbDisplayChangeLog.BackColor = System.Drawing.Color.White
        Me.cmbDisplayChangeLog.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbDisplayChangeLog.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisplayChangeLog.Editable = True
        Me.cmbDisplayChangeLog.FormattingEnabled = True
        Me.cmbDisplayChangeLog.GrowOnGotFocus = False
        Me.cmbDisplayChangeLog.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cmbDisplayChangeLog.HasAssociateLabel = False
        Me.cmbDisplayChangeLog.IsMasterFile = False
        Me.cmbDisplayChangeLog.Location = New System.Drawing.Point(299, 224)
        Me.cmbDisplayChangeLog.Name = "cmbDisplayChangeLog"
        Me.cmbDisplayChangeLog.Size = New System.Drawing.Size(143, 21)
        Me.cmbDisplayChangeLog.TabIndex = 5
        '
        'lblSuperUser
        '
        Me.lblSuperUser.AutoSize = True
        Me.lblSuperUser.BorderColor = System.Drawing.Color.Blue
        Me.lblSuperUser.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblSuperUser.BorderWidth = 1.3!
        Me.lblSuperUser.Location = New System.Drawing.Point(129, 203)
        Me.lblSuperUser.Name = "lblSuperUser"
        Me.lblSuperUser.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblSuperUser.Size = New System.Drawing.Size(60, 13)
        Me.lblSuperUser.TabIndex = 115
        Me.lblSuperUser.Text = "Super User"
        Me.lblSuperUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSuperUser.WillDrawBorder = True
        '
        'cmbSuperUser
        '
        Me.cmbSuperUser.AssociateLabel = Nothing
        Me.cmbSuperUser.AssociateLabelAutoSize = False
        Me.cmbSuperUser.AssociateLabelHighlightOnFocus = False
        Me.cmbSuperUser.AssociateLabelPadding = 0
        Me.cmbSuperUser.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cmbSuperUser.AssociateLabelText = Nothing
        Me.cmbSuperUser.BackColor = System.Drawing.Color.White
        Me.cmbSuperUser.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cmbSuperUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSuperUser.Editable = True
        Me.cmbSuperUser.FormattingEnabled = True
        Me.cmbSuperUser.GrowOnGotFocus = False
        Me.cmbSuperUser.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cmbSuperUser.HasAssociateLabel = False
        Me.cmbSuperUser.IsMasterFile = False
        Me.cmbSuperUser.Location = New System.Drawing.Point(132, 224)
        Me.cmbSuperUser.Name = "cmbSuperUser"
        Me.cmbSuperUser.Size = New System.Drawing.Size(143, 21)
        Me.cmbSuperUser.TabIndex = 4
        '
        'cboId
        '
        Me.cboId.AssociateLabel = Nothing
        Me.cboId.AssociateLabelAutoSize = False
        Me.cboId.AssociateLabelHighlightOnFocus = False
        Me.cboId.AssociateLabelPadding = 0
        Me.cboId.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboId.AssociateLabelText = Nothing
        Me.cboId.BackColor = System.Drawing.Color.White
        Me.cboId.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboId.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboId.Editable = True
        Me.cboId.FormattingEnabled = True
        Me.cboId.GrowOnGotFocus = False
        Me.cboId.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboId.HasAssociateLabel = False
        Me.cboId.IsMasterFile = False
        Me.cboId.Location = New System.Drawing.Point(132, 168)
        Me.cboId.Name = "cboId"
        Me.cboId.Size = New System.Drawing.Size(195, 21)
        Me.cboId.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(107, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 13)
        Me.Label3.TabIndex = 113
        Me.Label3.Text = "Id:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboTypes
        '
        Me.cboTypes.AssociateLabel = Nothing
        Me.cboTypes.AssociateLabelAutoSize = False
        Me.cboTypes.AssociateLabelHighlightOnFocus = False
        Me.cboTypes.AssociateLabelPadding = 0
        Me.cboTypes.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboTypes.AssociateLabelText = Nothing
        Me.cboTypes.BackColor = System.Drawing.Color.White
        Me.cboTypes.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypes.Editable = True
        Me.cboTypes.FormattingEnabled = True
        Me.cboTypes.GrowOnGotFocus = False
        Me.cboTypes.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboTypes.HasAssociateLabel = False
        Me.cboTypes.IsMasterFile = False
        Me.cboTypes.Location = New System.Drawing.Point(132, 127)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Size = New System.Drawing.Size(195, 21)
        Me.cboTypes.TabIndex = 2
        '
        'cboFunctions
        '
        Me.cboFunctions.AssociateLabel = Nothing
        Me.cboFunctions.AssociateLabelAutoSize = False
        Me.cboFunctions.AssociateLabelHighlightOnFocus = False
        Me.cboFunctions.AssociateLabelPadding = 0
        Me.cboFunctions.AssociateLabelPosition = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORCaptionlabelPosition)
        Me.cboFunctions.AssociateLabelText = Nothing
        Me.cboFunctions.BackColor = System.Drawing.Color.White
        Me.cboFunctions.BackColorOnUnEditable = System.Drawing.Color.LemonChiffon
        Me.cboFunctions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFunctions.Editable = True
        Me.cboFunctions.FormattingEnabled = True
        Me.cboFunctions.GrowOnGotFocus = False
        Me.cboFunctions.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboFunctions.HasAssociateLabel = False
        Me.cboFunctions.IsMasterFile = False
        Me.cboFunctions.Location = New System.Drawing.Point(132, 86)
        Me.cboFunctions.Name = "cboFunctions"
        Me.cboFunctions.Size = New System.Drawing.Size(195, 21)
        Me.cboFunctions.TabIndex = 1
        '
        'lblPeers
        '
        Me.lblPeers.AutoSize = True
        Me.lblPeers.BorderColor = System.Drawing.Color.Blue
        Me.lblPeers.BorderDashStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.lblPeers.BorderWidth = 1.3!
        Me.lblPeers.Location = New System.Drawing.Point(54, 48)
        Me.lblPeers.Name = "lblPeers"
        Me.lblPeers.OnFocusForeColor = System.Drawing.Color.Blue
        Me.lblPeers.Size = New System.Drawing.Size(72, 13)
        Me.lblPeers.TabIndex = 110
        Me.lblPeers.Text = "Associations: "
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
        Me.cboPeers.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPeers.FormattingEnabled = True
        Me.cboPeers.GrowOnGotFocus = False
        Me.cboPeers.GrowToFit = CType(0, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORControlGrowToFitSpecs)
        Me.cboPeers.HasAssociateLabel = False
        Me.cboPeers.IsMasterFile = False
        Me.cboPeers.Location = New System.Drawing.Point(132, 42)
        Me.cboPeers.Name = "cboPeers"
        Me.cboPeers.Size = New System.Drawing.Size(352, 24)
        Me.cboPeers.TabIndex = 0
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(75, 90)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(51, 13)
        Me.label2.TabIndex = 21
        Me.label2.Text = "Function:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(92, 131)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(34, 13)
        Me.label1.TabIndex = 19
        Me.label1.Text = "Type:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmHrwfAssociationsData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(908, 385)
        Me.Controls.Add(Me.grpMain)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Name = "frmHrwfAssociationsData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Associations"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.grpMain.ResumeLayout(False)
        Me.grpMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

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
    Friend WithEvents grpMain As System.Windows.Forms.GroupBox
    Friend WithEvents cboFunctions As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblPeers As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cboPeers As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents cboTypes As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents cboId As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbSuperUser As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblSuperUser As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents lblChangeAuthority As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cmbChangeAuthority As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblDisplayChangeLog As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cmbDisplayChangeLog As TELTANORSystem.GUI.Controls.TELTANORComboBox
    Friend WithEvents lblDeleteAuthority As TELTANORSystem.GUI.Controls.TELTANORLabel
    Friend WithEvents cmbDeleteAuthority As TELTANORSystem.GUI.Controls.TELTANORComboBox
End Class
